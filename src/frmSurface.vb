' Runs a card game where each player fills numbered face-down slots with cards of matching rank,
' taken from a deck or a discard pile. PrepGame starts each round through CreateCards, ShuffleDeck
' and DealCards. Drags pass through cdMouseDown, cdMouseMove and cdMouseUp. cdMouseUp enforces
' placement, uncovers dealt cards into a temp spot, counts remaining slots and passes the turn on
' a discard. PCsTurn picks the computer's targets with CanIUseThisCard and HandleMovingJoker and
' drops cards through cdMouseUp, which calls PCsTurn again while player 2 is still to move.
' Card_Mouseup deals the next round, with one slot fewer for whoever cleared theirs.
Partial Friend Class frmSurface

    'List Variables first - but not really *all* - some above
    Friend app As MyApp
    ''' <summary>
    ''' Set to 1 or 2, and only by ShuffleDeck. It decides whether player 2's slots are dealt and
    ''' checked, and whether a discard hands the turn to the other player.
    ''' </summary>
    Friend m_iPlayers As Integer
    ''' <summary>
    ''' Starts at 1 on each deal. It advances when the turn wraps back to player 1, or on every
    ''' discard in a one-player game.
    ''' </summary>
    Friend m_iRound As Integer
    ''' <summary>
    ''' Whose turn it is: 1 for the human player, 2 for the second player. It is 0 only between the
    ''' reset in PrepGame and the deal. Most rules in cdMouseUp read it to choose which slots, temp
    ''' spot, clock and remaining-slot counter apply.
    ''' </summary>
    Friend m_iInRound As Integer
    ''' <summary>
    ''' The 52 card controls. A card's index here is not its identity: CreateCards stores card
    ''' number n at index m_aryCdNrs(n), and cdMouseUp re-sorts the array. Lookups by number
    ''' therefore go through GetCard.
    ''' </summary>
    Friend Cards(51) As Card
    ''' <summary>
    ''' Filled only while resizing. For each card it holds the card number and the name of its
    ''' nearest layout location, so the card can be returned to the same named spot under the new
    ''' coordinates.
    ''' </summary>
    Friend m_aryCdPlaces() As CardPlacement
    ''' <summary>
    ''' Marker control drawn at the Discard location with card number 52, kept outside the Cards
    ''' array. Discarded cards are stacked over it.
    ''' </summary>
    Friend cdDiscard As Card
    ''' <summary>
    ''' When True, a two-player turn handed to player 2 is played at once by PCsTurn instead of
    ''' waiting for mouse input.
    ''' </summary>
    Friend bPCPlays As Boolean = True
    ''' <summary>
    ''' Statistics panel for player 1. It exists only while app.ShowStats is on, and its clock runs
    ''' during player 1's turn.
    ''' </summary>
    Private m_objGmStats1 As GameStatistics
    ''' <summary>
    ''' Statistics panel for player 2, created only in two-player games with statistics shown.
    ''' </summary>
    Private m_objGmStats2 As GameStatistics
    ''' <summary>
    ''' Current size category, Default or Big. frmSurface_Resize changes it, and the cards and the
    ''' layout are built at this size.
    ''' </summary>
    Private m_cdSize As Consts.CardSize
    ''' <summary>
    ''' The card being dragged. It is set by cdMouseDown, or by PCsTurn and HandleMovingJoker before
    ''' a simulated drop, and cleared at the end of cdMouseUp. cdMouseMove ignores every other card.
    ''' </summary>
    Private MovingCard As Card
    Private ClickedCard As Card
    'Declare each Card w/Events
    Private WithEvents Cd1 As Card
    Private WithEvents Cd2 As Card
    Private WithEvents Cd3 As Card
    Private WithEvents Cd4 As Card
    Private WithEvents Cd5 As Card
    Private WithEvents Cd6 As Card
    Private WithEvents Cd7 As Card
    Private WithEvents Cd8 As Card
    Private WithEvents Cd9 As Card
    Private WithEvents Cd10 As Card
    Private WithEvents Cd11 As Card
    Private WithEvents Cd12 As Card
    Private WithEvents Cd13 As Card
    Private WithEvents Cd14 As Card
    Private WithEvents Cd15 As Card
    Private WithEvents Cd16 As Card
    Private WithEvents Cd17 As Card
    Private WithEvents Cd18 As Card
    Private WithEvents Cd19 As Card
    Private WithEvents Cd20 As Card
    Private WithEvents Cd21 As Card
    Private WithEvents Cd22 As Card
    Private WithEvents Cd23 As Card
    Private WithEvents Cd24 As Card
    Private WithEvents Cd25 As Card
    Private WithEvents Cd26 As Card
    Private WithEvents Cd27 As Card
    Private WithEvents Cd28 As Card
    Private WithEvents Cd29 As Card
    Private WithEvents Cd30 As Card
    Private WithEvents Cd31 As Card
    Private WithEvents Cd32 As Card
    Private WithEvents Cd33 As Card
    Private WithEvents Cd34 As Card
    Private WithEvents Cd35 As Card
    Private WithEvents Cd36 As Card
    Private WithEvents Cd37 As Card
    Private WithEvents Cd38 As Card
    Private WithEvents Cd39 As Card
    Private WithEvents Cd40 As Card
    Private WithEvents Cd41 As Card
    Private WithEvents Cd42 As Card
    Private WithEvents Cd43 As Card
    Private WithEvents Cd44 As Card
    Private WithEvents Cd45 As Card
    Private WithEvents Cd46 As Card
    Private WithEvents Cd47 As Card
    Private WithEvents Cd48 As Card
    Private WithEvents Cd49 As Card
    Private WithEvents Cd50 As Card
    Private WithEvents Cd51 As Card
    Private WithEvents Cd52 As Card
    ''' <summary>
    ''' Source of the shuffle. CreateCards takes a fresh instance each time the cards are rebuilt
    ''' and reads its number permutation and its keys.
    ''' </summary>
    Private m_objCdNrs As ShuffledCards
    ''' <summary>
    ''' Maps a card number to its index in Cards, as read by CreateCards.
    ''' </summary>
    Private m_aryCdNrs As Array
    ''' <summary>
    ''' Per-index values that ShuffleDeck assigns as ZOrder while the cards sit on the deck.
    ''' </summary>
    Private m_aryKeys As Array
    ''' <summary>
    ''' Re-entry flag for PCsTurn. False means the next call starts a fresh computer turn by looking
    ''' at the discard and then the deck. True means the call is a continuation that plays the card
    ''' waiting in player 2's temp spot.
    ''' </summary>
    Private m_AlreadyInHere As Boolean = False
    ''' <summary>
    ''' Raised while PCsTurn runs, so card clicks made during its pauses are dropped.
    ''' </summary>
    Private m_bIgnoreMouse As Boolean
    Private m_imgLst As ImageList
    ''' <summary>
    ''' Makes sure one turn is counted only once, whether the count comes from the discard in
    ''' cdMouseUp or from CallShowWinner.
    ''' </summary>
    Private m_bIncrementedTurn As Boolean
    ''' <summary>
    ''' Nearest layout location of the card when it was picked up. cdMouseUp judges the move by its
    ''' name and snaps a rejected card back to it.
    ''' </summary>
    Private m_xyPrevPos As ValidXY
    Private m_strLastTag As String
    Private mbMove As Boolean
    ''' <summary>
    ''' Offset between the pointer's screen position and the card's top-left at mouse down, so a
    ''' dragged card keeps the same grab point.
    ''' </summary>
    Private m_iDeltaX As Integer
    Private m_iDeltaY As Integer
    ''' <summary>
    ''' Number of the card waiting in player 1's temp spot after being uncovered from a slot, or -1
    ''' when there is none. A deck card may be turned over only while this is -1.
    ''' </summary>
    Private m_iP1TempCdNr As Object = -1
    Private m_iP2TempCdNr As Object = -1
    ''' <summary>
    ''' Number of the card most recently taken from the deck, or 0 after a pick from the discard or
    ''' a temp spot. It is one of the sources for the replacement card when a joker moves between
    ''' slots.
    ''' </summary>
    Private m_iRecentDeckCd As Integer
    ''' <summary>
    ''' Number of the card most recently taken from the discard or a temp spot. It is the last
    ''' fallback in the same joker check.
    ''' </summary>
    Private m_iRecentTrashCd As Integer
    ''' <summary>
    ''' Ever-rising stacking value. Each card the game places takes the current value and increments
    ''' it, so the last placed card lies on top. PrepGame resets it to 2.
    ''' </summary>
    Private m_iZOrderCounter As Integer = 2
    ''' <summary>
    ''' Card numbers dealt face down into each player's slots, indexed by slot number starting at 1.
    ''' </summary>
    Private aDealt1() As Integer
    Private aDealt2() As Integer
    ''' <summary>
    ''' Number of the card currently lying on each slot, indexed like the dealt arrays. It is filled
    ''' as cards are placed and stays zero until then.
    ''' </summary>
    Private aHands1() As Integer
    Private aHands2() As Integer
    ''' <summary>
    ''' Slots each player still has to fill this round. Reaching zero wins the round.
    ''' </summary>
    Private m_iCardsLeftP1 As Integer
    Private m_iCardsLeftP2 As Integer
    ''' <summary>
    ''' Number of slots each player is dealt. It starts at the new-game count and drops by one each
    ''' time that player clears a round.
    ''' </summary>
    Private m_iRoundsToGoP1 As Integer
    Private m_iRoundsToGoP2 As Integer

    'Preload Procedures
    Friend Function GetCard(ByVal CdNr As Integer) As Card
        Dim crd As Card = Nothing
        Dim i As Integer

        For i = 0 To 51
            If Cards(i).CardNumber = CdNr Then
                crd = Cards(i)
                Exit For
            End If
        Next

        Return crd
    End Function

    Private Sub frmSurface_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Static flag, so the shared MyApp instance and its image lists are set up only on the
        ' first Load. The menu sync and the new game below run every time.
        Static bLoaded As Boolean

        'When App starts, sets up a default game
        If Not bLoaded Then
            Me.WindowState = FormWindowState.Maximized

            app = New MyApp
            app.ImageList1 = Me.ImageList1
            app.ImageList2 = Me.ImageList2

            bLoaded = True
        End If


        ' Menu ticks follow the app settings. Jokers-wild can be chosen only while jokers are in
        ' the deck.
        mnuToolsJokersYN.Checked = app.JokersYN
        mnuToolsJokersWildYN.Checked = app.JokersWildYN
        mnuToolsJokersWildYN.Enabled = app.JokersYN
        mnuToolsShowStats.Checked = app.ShowStats

        ' Licensed and valid-trial states show registration info; every other state shows the
        ' prompt to register.
        Select Case app.LicenseState
            Case Consts.LicenseState.Licensed, _
                    Consts.LicenseState.TrialLicenseGood
                mnuToolsRegInfo.Text = "Registration Information..."
            Case Else
                mnuToolsRegInfo.Text = "Please Register..."
        End Select

        Me.WindowState = FormWindowState.Maximized

        ' Seeds Rnd, which DealCards uses to decide who is dealt first.
        Randomize()
        ' Starts a two-player game with ten slots per player.
        PrepGame(2, 10)

    End Sub

    ''' <summary>
    ''' Starts a round. An iRoundsToGo above zero begins a new game with that many slots for both
    ''' players. The value -1, passed by Card_Mouseup, keeps each player's current count; this is
    ''' how a player who cleared a round gets one card fewer. ResetPlayerCount receives the size and
    ''' player count before CreateCards and ShuffleDeck read named locations from app.ValidXYs, and
    ''' ShuffleDeck ends by dealing.
    ''' </summary>
    Sub PrepGame(Optional ByVal iPlayers As Integer = 2, Optional ByVal iRoundsToGo As Integer = -1)
        m_iDeltaX = 0
        m_iDeltaY = 0
        m_iInRound = 0
        m_iP1TempCdNr = -1
        m_iP2TempCdNr = -1
        m_iRecentDeckCd = 0
        m_iRecentTrashCd = 0
        m_iZOrderCounter = 2
        m_strLastTag = ""
        m_xyPrevPos = Nothing
        If iRoundsToGo > 0 Then
            m_iRoundsToGoP1 = iRoundsToGo
            m_iRoundsToGoP2 = iRoundsToGo
        End If

        ' Each player must fill as many slots as they were dealt. Example: a new game with 10
        ' gives 10 each; after player 1 clears a round, player 1 gets 9 and player 2 keeps 10.
        m_iCardsLeftP1 = m_iRoundsToGoP1
        m_iCardsLeftP2 = m_iRoundsToGoP2

        ' Clearing these lets PCsTurn start a fresh turn and lets ShowWinner show a result again
        ' this round.
        m_AlreadyInHere = False
        app.ShowedWinner = False

        app.ResetPlayerCount(m_cdSize, iPlayers)

        CreateCards(m_cdSize)
        ShuffleDeck(iPlayers)
        ' Statistics panels follow app.ShowStats: a missing panel is created, an existing one is
        ' reset, and panels are removed when the option is off.
        If app.ShowStats Then
            If m_objGmStats1 Is Nothing Then
                m_objGmStats1 = New GameStatistics
                m_objGmStats1.Visible = True
                Me.Controls.Add(m_objGmStats1)
            Else
                ' A count of exactly 10 marks a new game, which resets both the game and the round
                ' figures. Any other value resets only the round. A player-1 panel created just
                ' above skips this reset.
                If iRoundsToGo = 10 Then
                    m_objGmStats1.ResetClock(GameStatistics.gsReset.ResetBoth)
                    m_objGmStats1.ResetTurns(GameStatistics.gsReset.ResetBoth)
                Else
                    m_objGmStats1.ResetClock(GameStatistics.gsReset.ResetRound)
                    m_objGmStats1.ResetTurns(GameStatistics.gsReset.ResetRound)
                End If
                ' An existing clock is stopped here. cdMouseUp starts it again on player 1's first
                ' drop of the turn.
                m_objGmStats1.DisableTimer()
            End If
        Else
            If m_objGmStats1 IsNot Nothing Then
                Me.Controls.Remove(m_objGmStats1)
                m_objGmStats1 = Nothing
            End If
        End If

        ' Two-player games show the turn marker. One-player games hide it and remove the second
        ' panel.
        If iPlayers = 2 Then
            If app.ShowStats Then
                If m_objGmStats2 Is Nothing Then
                    m_objGmStats2 = New GameStatistics
                    Me.Controls.Add(m_objGmStats2)
                    m_objGmStats2.Visible = True
                End If
                If iRoundsToGo = 10 Then
                    m_objGmStats2.ResetClock(GameStatistics.gsReset.ResetBoth)
                    m_objGmStats2.ResetTurns(GameStatistics.gsReset.ResetBoth)
                Else
                    m_objGmStats2.ResetClock(GameStatistics.gsReset.ResetRound)
                    m_objGmStats2.ResetTurns(GameStatistics.gsReset.ResetRound)
                End If
            Else
                If m_objGmStats2 IsNot Nothing Then
                    Me.Controls.Remove(m_objGmStats2)
                    m_objGmStats2 = Nothing
                End If
            End If

            ' Centres the turn marker vertically on player 1's temp row, since every deal gives
            ' player 1 the first move.
            picTurn.Top = (app.ValidXYs.GetXY("P1Temp").Y + (Cd1.Height() / 2)) - (picTurn.Height / 2)
            picTurn.Visible = True
        Else
            picTurn.Visible = False
            If m_objGmStats2 IsNot Nothing Then
                Me.Controls.Remove(m_objGmStats2)
                m_objGmStats2 = Nothing
            End If

        End If

        ' The panels are positioned after the layout for the current size is in place.
        PositionGameStatsControls()

    End Sub

    Private Sub DealCards()
        'Deals the cards from the top of the deck to the players' spaces,
        'randomly choosing which player is dealt first

        Dim i As Integer
        Dim j As Integer
        Dim n As Integer
        Dim l As Integer
        Dim x As Integer
        ' Arrays get one element more than the slot count because slots are numbered from 1,
        ' leaving element 0 unused. Player 2's arrays are resized only in two-player games.
        ReDim aDealt1(m_iRoundsToGoP1)
        ReDim aHands1(UBound(aDealt1))
        If m_iPlayers = 2 Then
            ReDim aDealt2(m_iRoundsToGoP2)
            ReDim aHands2(UBound(aDealt2))
        End If

        ' Retries until it has a random multiple of 13 between 0 and 10000. Values up to 5000 deal
        ' player 1 first, larger ones deal player 2 first. Example: x = 4992 with ten slots each
        ' sends Cards(0..9) to player 1 and Cards(10..19) to player 2.
        x = CInt(Rnd() * 10000)
        Do While x Mod 13 <> 0
            x = CInt(Rnd() * 10000)
        Loop

        i = 0
        If x < 5001 Then
            ' Cards are taken in order from the front of the already shuffled Cards array. i
            ' carries on across both players, so no card is dealt twice.
            For j = 1 To m_iRoundsToGoP1
                Dim crd As Card
                ' Slot locations are named "P1C1" upward. The card keeps the face-down state
                ' ShuffleDeck gave it.
                Dim xy As ValidXY = app.ValidXYs.GetXY("P1C" & j)
                crd = Cards(i)
                crd.X = xy.X
                crd.Y = xy.Y
                aDealt1(j) = crd.CardNumber
                crd = Nothing

                i = i + 1
            Next
            If m_iPlayers = 2 Then
                For l = 1 To m_iRoundsToGoP2
                    Dim crd As Card
                    Dim xy As ValidXY = app.ValidXYs.GetXY("P2C" & l)
                    crd = Cards(i)
                    crd.X = xy.X
                    crd.Y = xy.Y
                    aDealt2(l) = crd.CardNumber
                    crd = Nothing

                    i = i + 1
                Next
            End If
        Else
            If m_iPlayers = 2 Then
                For l = 1 To m_iRoundsToGoP2
                    Dim crd As Card
                    Dim xy As ValidXY = app.ValidXYs.GetXY("P2C" & l)
                    crd = Cards(i)
                    crd.X = xy.X
                    crd.Y = xy.Y
                    aDealt2(l) = crd.CardNumber
                    crd = Nothing

                    i = i + 1
                Next
            End If
            For j = 1 To m_iRoundsToGoP1
                Dim crd As Card
                Dim xy As ValidXY = app.ValidXYs.GetXY("P1C" & j)
                crd = Cards(i)
                crd.X = xy.X
                crd.Y = xy.Y
                aDealt1(j) = crd.CardNumber
                crd = Nothing

                i = i + 1
            Next
        End If

        ' Every deal starts round 1 with player 1 to move.
        m_iRound = 1
        m_iInRound = 1
        Dim str As String = "Round " & m_iRound
        If m_iPlayers = 2 Then
            str = str & " Player " & m_iInRound
        End If
        ' The turn text replaces the round text built above, so the status bar shows "Your Turn"
        ' for player 1 and "My Turn" for player 2.
        If m_iInRound = 1 Then
            str = "Your Turn"
        Else
            str = "My Turn"
        End If
        StatusStrip.Items(0).Text = str

    End Sub

    ''' <summary>
    ''' Rebuilds every card control, disposing any earlier ones first. A card's identity is its
    ''' CardNumber: numbers 0–39 are ranks 1 to 10 in four colours, 40–43 are jokers or blanks
    ''' depending on app.JokersYN, and 44–51 are blanks of type "X" that never fit a slot. Each card
    ''' is stored at index m_aryCdNrs(number), and that placement is the shuffle.
    ''' </summary>
    Sub CreateCards(ByVal cdSize As Consts.CardSize)
        'call from NewGame menu from user or Form_Load
        Dim bm As System.Drawing.Bitmap
        Dim hb As System.Drawing.Drawing2D.HatchBrush
        Dim brBox As Drawing.Brush = System.Drawing.Brushes.Aquamarine
        Dim crd As Card
        Dim gr As System.Drawing.Graphics
        Dim i As Integer
        Dim j As Integer
        Dim br As Drawing.Brush
        Dim strBrush As String
        Dim xy As ValidXY = app.ValidXYs.GetXY("Deck")
        Dim xyDisc As ValidXY = app.ValidXYs.GetXY("Discard")

        crd = New Card(cdSize)
        bm = New Bitmap(crd.Width, crd.Height)
        gr = Graphics.FromImage(bm)

        ' Existing controls are disposed before their replacements are added to the form.
        If Not (Cards(0) Is Nothing) Then
            'Need to remove the cards from the Form
            cdDiscard.Dispose()
            Cd1.Dispose()
            Cd2.Dispose()
            Cd3.Dispose()
            Cd4.Dispose()
            Cd5.Dispose()
            Cd6.Dispose()
            Cd7.Dispose()
            Cd8.Dispose()
            Cd9.Dispose()
            Cd10.Dispose()
            Cd11.Dispose()
            Cd12.Dispose()
            Cd13.Dispose()
            Cd14.Dispose()
            Cd15.Dispose()
            Cd16.Dispose()
            Cd17.Dispose()
            Cd18.Dispose()
            Cd19.Dispose()
            Cd20.Dispose()
            Cd21.Dispose()
            Cd22.Dispose()
            Cd23.Dispose()
            Cd24.Dispose()
            Cd25.Dispose()
            Cd26.Dispose()
            Cd27.Dispose()
            Cd28.Dispose()
            Cd29.Dispose()
            Cd30.Dispose()
            Cd31.Dispose()
            Cd32.Dispose()
            Cd33.Dispose()
            Cd34.Dispose()
            Cd35.Dispose()
            Cd36.Dispose()
            Cd37.Dispose()
            Cd38.Dispose()
            Cd39.Dispose()
            Cd40.Dispose()
            Cd41.Dispose()
            Cd42.Dispose()
            Cd43.Dispose()
            Cd44.Dispose()
            Cd45.Dispose()
            Cd46.Dispose()
            Cd47.Dispose()
            Cd48.Dispose()
            Cd49.Dispose()
            Cd50.Dispose()
            Cd51.Dispose()
            Cd52.Dispose()

            For i = 0 To 51
                Cards(i).Dispose()
            Next
        End If

        ' One hatch brush is shared by all cards and passed to each Card together with the box and
        ' face brushes.
        hb = New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.DottedDiamond, Color.Blue, Color.Green)
        ' The discard marker takes number 52, one past the regular cards, and is shown face up.
        cdDiscard = New Card(app, "Discard", 52, xyDisc.X, xyDisc.Y, _
            "(Discard)", "Red", hb, brBox, System.Drawing.Brushes.Black, m_cdSize)
        cdDiscard.FaceUp = True
        Me.Controls.Add(cdDiscard)

        ' Fresh permutation for this round. m_aryCdNrs must hold each index 0–51 exactly once;
        ' otherwise a Cards element would stay Nothing and the bindings and 0–51 loops below would
        ' fail.
        m_objCdNrs = New ShuffledCards
        m_aryCdNrs = m_objCdNrs.CardNumbers
        m_aryKeys = m_objCdNrs.Keys

        'Now instantiate the Regular Cards
        ReDim Cards(51)
        ' Runs twice, for i = 51 and i = 47. Each pass creates four blanks in red, green, blue and
        ' goldenrod: numbers 51–48, then 47–44.
        For i = 51 To 47 Step -4
            Cards(m_aryCdNrs(i)) = New Card(app, "X", i, xy.X, xy.Y, "", "Red", hb, brBox, System.Drawing.Brushes.Red, m_cdSize)
            Cards(m_aryCdNrs(i - 1)) = New Card(app, "X", i - 1, xy.X, xy.Y, "", "Green", hb, brBox, System.Drawing.Brushes.Green, m_cdSize)
            Cards(m_aryCdNrs(i - 2)) = New Card(app, "X", i - 2, xy.X, xy.Y, "", "Blue", hb, brBox, System.Drawing.Brushes.Blue, m_cdSize)
            Cards(m_aryCdNrs(i - 3)) = New Card(app, "X", i - 3, xy.X, xy.Y, "", "Goldenrod", hb, brBox, System.Drawing.Brushes.Orange, m_cdSize)
        Next

        ' Numbers 43–40 become jokers of type "J" only when jokers are enabled; otherwise they are
        ' blanks too. The setting is read only here, so a change applies at the next rebuild.
        If app.JokersYN Then
            Cards(m_aryCdNrs(43)) = New Card(app, "J", 43, xy.X, xy.Y, "", "Red", hb, brBox, System.Drawing.Brushes.Red, m_cdSize)
            Cards(m_aryCdNrs(42)) = New Card(app, "J", 42, xy.X, xy.Y, "", "Green", hb, brBox, System.Drawing.Brushes.Green, m_cdSize)
            Cards(m_aryCdNrs(41)) = New Card(app, "J", 41, xy.X, xy.Y, "", "Blue", hb, brBox, System.Drawing.Brushes.Blue, m_cdSize)
            Cards(m_aryCdNrs(40)) = New Card(app, "J", 40, xy.X, xy.Y, "", "Goldenrod", hb, brBox, System.Drawing.Brushes.Orange, m_cdSize)
        Else
            Cards(m_aryCdNrs(43)) = New Card(app, "X", 43, xy.X, xy.Y, "", "Red", hb, brBox, System.Drawing.Brushes.Red, m_cdSize)
            Cards(m_aryCdNrs(42)) = New Card(app, "X", 42, xy.X, xy.Y, "", "Green", hb, brBox, System.Drawing.Brushes.Green, m_cdSize)
            Cards(m_aryCdNrs(41)) = New Card(app, "X", 41, xy.X, xy.Y, "", "Blue", hb, brBox, System.Drawing.Brushes.Blue, m_cdSize)
            Cards(m_aryCdNrs(40)) = New Card(app, "X", 40, xy.X, xy.Y, "", "Goldenrod", hb, brBox, System.Drawing.Brushes.Orange, m_cdSize)
        End If


        ' Covers numbers 0–39. The colour band comes from i (31–40 red, 21–30 green, 11–20 blue,
        ' 1–10 goldenrod) and the rank is i Mod 10, with 0 read as 10. Examples: i = 40 gives
        ' number 39, type "10", red; i = 31 gives number 30, type "1", red; i = 7 gives number 6,
        ' type "7", goldenrod.
        For i = 40 To 1 Step -1
            If i > 30 Then
                br = System.Drawing.Brushes.Red
                strBrush = "Red"
            ElseIf i > 20 Then
                br = System.Drawing.Brushes.Green
                strBrush = "Green"
            ElseIf i > 10 Then
                br = System.Drawing.Brushes.Blue
                strBrush = "Blue"
            Else
                br = System.Drawing.Brushes.Orange
                strBrush = "Goldenrod"
            End If
            j = i Mod 10
            If j = 0 Then j = 10

            Cards(m_aryCdNrs(i - 1)) = New Card(app, j.ToString, i - 1, xy.X, xy.Y, _
            "", strBrush, hb, brBox, br, m_cdSize)
        Next

        ' Binds the event fields to the new cards so the mouse handlers fire for them.
        Cd1 = Cards(0)
        Cd2 = Cards(1)
        Cd3 = Cards(2)
        Cd4 = Cards(3)
        Cd5 = Cards(4)
        Cd6 = Cards(5)
        Cd7 = Cards(6)
        Cd8 = Cards(7)
        Cd9 = Cards(8)
        Cd10 = Cards(9)
        Cd11 = Cards(10)
        Cd12 = Cards(11)
        Cd13 = Cards(12)
        Cd14 = Cards(13)
        Cd15 = Cards(14)
        Cd16 = Cards(15)
        Cd17 = Cards(16)
        Cd18 = Cards(17)
        Cd19 = Cards(18)
        Cd20 = Cards(19)
        Cd21 = Cards(20)
        Cd22 = Cards(21)
        Cd23 = Cards(22)
        Cd24 = Cards(23)
        Cd25 = Cards(24)
        Cd26 = Cards(25)
        Cd27 = Cards(26)
        Cd28 = Cards(27)
        Cd29 = Cards(28)
        Cd30 = Cards(29)
        Cd31 = Cards(30)
        Cd32 = Cards(31)
        Cd33 = Cards(32)
        Cd34 = Cards(33)
        Cd35 = Cards(34)
        Cd36 = Cards(35)
        Cd37 = Cards(36)
        Cd38 = Cards(37)
        Cd39 = Cards(38)
        Cd40 = Cards(39)
        Cd41 = Cards(40)
        Cd42 = Cards(41)
        Cd43 = Cards(42)
        Cd44 = Cards(43)
        Cd45 = Cards(44)
        Cd46 = Cards(45)
        Cd47 = Cards(46)
        Cd48 = Cards(47)
        Cd49 = Cards(48)
        Cd50 = Cards(49)
        Cd51 = Cards(50)
        Cd52 = Cards(51)

        ' The cards appear only once they are added to the form's controls.
        For j = 0 To 51
            Me.Controls.Add(Cards(j))
        Next
        gr.Dispose()
        bm.Dispose()
        crd.Dispose()
    End Sub


    ''' <summary>
    ''' Any value other than 1 counts as two players. The cards are stacked face down on the deck in
    ''' shuffled stacking order and then dealt.
    ''' </summary>
    Sub ShuffleDeck(Optional ByVal iPlayers As Integer = 2)
        'players: 1 or 2?  Default to 2 if neither is sent

        Dim i As Integer

        'set players
        If iPlayers = 1 Then
            Me.Text = "One Player"
            m_iPlayers = 1
        Else
            Me.Text = "Two Players"
            m_iPlayers = 2

        End If

        Dim xy As ValidXY = app.ValidXYs.GetXY("Deck")

        'Need to move cards to Deck location & facedown
        For i = 0 To 51
            ' ZOrder comes from the shuffle keys, so the visual stack follows the shuffle.
            With Cards(i)
                .X = xy.Point.X
                .Y = xy.Point.Y
                .FaceUp = False
                .ZOrder = m_aryKeys(i)
            End With
        Next

        DealCards()
    End Sub


    Private Sub Card_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Cd10.MouseDown, Cd9.MouseDown, Cd8.MouseDown, Cd7.MouseDown, Cd6.MouseDown, Cd51.MouseDown, Cd50.MouseDown, Cd5.MouseDown, Cd49.MouseDown, Cd48.MouseDown, Cd47.MouseDown, Cd46.MouseDown, Cd45.MouseDown, Cd44.MouseDown, Cd43.MouseDown, Cd42.MouseDown, Cd41.MouseDown, Cd40.MouseDown, Cd4.MouseDown, Cd39.MouseDown, Cd38.MouseDown, Cd37.MouseDown, Cd36.MouseDown, Cd35.MouseDown, Cd34.MouseDown, Cd33.MouseDown, Cd32.MouseDown, Cd31.MouseDown, Cd30.MouseDown, Cd3.MouseDown, Cd29.MouseDown, Cd28.MouseDown, Cd27.MouseDown, Cd26.MouseDown, Cd25.MouseDown, Cd24.MouseDown, Cd23.MouseDown, Cd22.MouseDown, Cd21.MouseDown, Cd20.MouseDown, Cd2.MouseDown, Cd19.MouseDown, Cd18.MouseDown, Cd17.MouseDown, Cd16.MouseDown, Cd15.MouseDown, Cd14.MouseDown, Cd13.MouseDown, Cd12.MouseDown, Cd11.MouseDown, Cd1.MouseDown, Cd52.MouseDown

        Static j As Integer

        ' License checks run before any card handling. Without a license the click is refused
        ' outright. With an expired trial, a reminder appears every few clicks.
        If app.LicenseState = Consts.LicenseState.Unlicensed Then
            MsgBox("You have not obtained a valid License Code for this game. Please see the Tools menu.", MsgBoxStyle.Information)
            Exit Sub
        ElseIf app.LicenseState = Consts.LicenseState.TrialLicenseExpired Then
            'I am going to pop this up periodically
            j = j + 1
            ' Clicks between reminders. The gap tightens as the expiry ages: 10 in the first seven
            ' days, then 5, 3 and 2, and every click after 28 days. Example: 16 days past gives 3,
            ' so the reminder shows on every third click.
            Dim iMod As Integer = 10
            ' Indicates how many clicks before MsgBox Pops up
            Dim iDaysPast As Integer = DateDiff(DateInterval.Day, app.TrialExpiration, Today)

            'Figure out how many days it's been since expired & if > 28 then just give them the MsgBox each click
            If iDaysPast > 28 Then
                iMod = 1
            ElseIf iDaysPast > 21 Then
                iMod = 2
            ElseIf iDaysPast > 14 Then
                iMod = 3
            ElseIf iDaysPast > 7 Then
                iMod = 5
            End If

            If j Mod iMod = 0 Then
                Dim strTxt As String = "Your Trial License Code has expired. Please obtain a valid License Code."
                strTxt = strTxt & vbLf & "(See the Tools menu)"

                System.Windows.Forms.MessageBox.Show(strTxt, "Trial Code Expired On " & app.TrialExpiration, _
                    MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

            ' From 32 days past expiry onward, clicks never reach the game.
            If iDaysPast > 31 Then
                Exit Sub
            End If

        End If

        ' Clicks are dropped while the computer plays, and so are double clicks.
        If m_bIgnoreMouse Then Exit Sub
        If e.Clicks <> 1 Then Exit Sub

        Dim cd As Card = DirectCast(sender, Card)
        cdMouseDown(cd, e.Location)
    End Sub

    ''' <summary>
    ''' Starts a drag. It clears every selection, raises the card, records the grab offset and the
    ''' location the card left, and notes whether the card came from the deck or from the discard or
    ''' a temp spot. cdMouseUp's joker checks read that note.
    ''' </summary>
    Private Sub cdMouseDown(ByVal cd As Card, ByVal e As Point)
        m_bIncrementedTurn = False
        ClickedCard = cd
        MovingCard = Nothing

        For i As Integer = 0 To UBound(Cards)
            Cards(i).Selected = False
        Next

        mbMove = True
        With cd
            .BringToFront()
            'capture the associated point from the event
            Dim p As Point = .PointToScreen(e)
            m_iDeltaX = p.X - .Left
            m_iDeltaY = p.Y - .Top
            MovingCard = cd
            m_xyPrevPos = app.ValidXYs.ClosestValidXY(MovingCard.X, MovingCard.Y)
            MovingCard.Selected = True

            ' Taking from the deck records the deck card. Taking from the discard or any "Temp"
            ' spot clears that record and stores the card as the latest discard card instead.
            If m_xyPrevPos.Name = "Deck" Then
                m_iRecentDeckCd = MovingCard.CardNumber
            ElseIf m_xyPrevPos.Name = "Discard" OrElse _
                    Strings.Right(m_xyPrevPos.Name, 4) = "Temp" Then
                m_iRecentDeckCd = 0
                m_iRecentTrashCd = MovingCard.CardNumber
            End If

        End With

    End Sub

    Private Sub Card_Mouseup(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Cd10.MouseUp, Cd9.MouseUp, Cd8.MouseUp, Cd7.MouseUp, Cd6.MouseUp, Cd51.MouseUp, Cd50.MouseUp, Cd5.MouseUp, Cd49.MouseUp, Cd48.MouseUp, Cd47.MouseUp, Cd46.MouseUp, Cd45.MouseUp, Cd44.MouseUp, Cd43.MouseUp, Cd42.MouseUp, Cd41.MouseUp, Cd40.MouseUp, Cd4.MouseUp, Cd39.MouseUp, Cd38.MouseUp, Cd37.MouseUp, Cd36.MouseUp, Cd35.MouseUp, Cd34.MouseUp, Cd33.MouseUp, Cd32.MouseUp, Cd31.MouseUp, Cd30.MouseUp, Cd3.MouseUp, Cd29.MouseUp, Cd28.MouseUp, Cd27.MouseUp, Cd26.MouseUp, Cd25.MouseUp, Cd24.MouseUp, Cd23.MouseUp, Cd22.MouseUp, Cd21.MouseUp, Cd20.MouseUp, Cd2.MouseUp, Cd19.MouseUp, Cd18.MouseUp, Cd17.MouseUp, Cd16.MouseUp, Cd15.MouseUp, Cd14.MouseUp, Cd13.MouseUp, Cd12.MouseUp, Cd11.MouseUp, Cd1.MouseUp, Cd52.MouseUp
        If m_bIgnoreMouse Then Exit Sub

        ' Only left-button releases finish a drag and trigger the end-of-round checks.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim cd As Card = DirectCast(sender, Card)
            cdMouseUp(cd, e.Location)
            'Need to determine if either player is out of cards
            'If so, start a new game/round

            If m_iCardsLeftP1 <= 0 Then
                m_iRoundsToGoP1 = m_iRoundsToGoP1 - 1
                PrepGame(m_iPlayers, -1)
            ElseIf m_iCardsLeftP2 <= 0 Then
                m_iRoundsToGoP2 = m_iRoundsToGoP2 - 1
                PrepGame(2, -1)
            End If

            ' When either player's slot count reaches zero the match is over and the player is
            ' asked to play again. Yes starts a new game with the same player count and 10 slots
            ' each; No leaves the board as it is.
            If m_iRoundsToGoP1 <= 0 OrElse m_iRoundsToGoP2 <= 0 Then

                Dim iVar As Integer
                Dim strTxt As String = "Play again?"


                iVar = MessageBox.Show(strTxt, "", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                If iVar = DialogResult.Yes Then
                    'Player wants to play again
                    PrepGame(m_iPlayers, 10)
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Applies the rules to a dropped card. A face-down card is flipped if allowed; the drop target
    ''' is the nearest location; the card is then either placed (uncovering the dealt card below
    ''' into a temp spot and counting down) or snapped back. A discard ends the turn. OverRide
    ''' places the card regardless of the rules. PCsTurn positions its cards itself and then calls
    ''' this method, so its moves get the same checks and bookkeeping.
    ''' </summary>
    Private Sub cdMouseUp(ByVal cd As Card, ByVal e As Point, Optional ByVal OverRide As Boolean = False)
        'performs fine-tuning of the card's position on the formm and allows for
        'how-to-treat-this-card-exception-handles assigning to the user v compy

        Dim bOK As Boolean

        mbMove = False
        cd.BringToFront()
        ' Player 1's clock starts on the first drop of their turn.
        If m_iInRound = 1 Then
            If app.ShowStats Then
                If Not (m_objGmStats1 Is Nothing) AndAlso Not m_objGmStats1.TimerEnabled Then
                    m_objGmStats1.EnableTimer()
                End If

            End If
        End If

        If MovingCard IsNot Nothing Then
            Dim cdOther As Card = Nothing
            Dim xy As ValidXY
            Dim xyd As ValidXY = Nothing
            With MovingCard
                ' A face-down card is turned over only when it is picked from an allowed place and
                ' is not one of the dealt slot cards.
                If Not .FaceUp Then
                    Dim i As Integer

                    'Can the first card in a round for any player be turned over
                    'Or just the person who's round it is?
                    'If the person who's round it is, is "First", ignore this
                    If .ClosestValidXY.Name = "Deck" Then
                        If m_iInRound = 1 Then
                            bOK = m_iP1TempCdNr = -1
                        Else
                            bOK = m_iP2TempCdNr = -1
                        End If
                    Else
                        bOK = True
                    End If

                    If bOK Then
                        ' Cards dealt into either player's slots stay face down when dragged; only
                        ' uncovering turns them over.
                        For i = 1 To UBound(aDealt1)
                            If .CardNumber = aDealt1(i) Then
                                bOK = False
                                Exit For
                            End If
                        Next
                        If bOK AndAlso m_iPlayers = 2 Then
                            For i = 1 To UBound(aDealt2)
                                If .CardNumber = aDealt2(i) Then
                                    bOK = False
                                    Exit For
                                End If
                            Next

                        End If

                        If bOK AndAlso m_iInRound = 1 Then
                            If app.ShowStats Then
                                If Not (m_objGmStats1 Is Nothing) AndAlso Not m_objGmStats1.TimerEnabled Then
                                    m_objGmStats1.EnableTimer()
                                End If
                            End If
                        End If

                        .FaceUp = bOK
                    End If

                End If

                ' The drop target is the layout location nearest to where the card was released.
                xy = app.ValidXYs.ClosestValidXY(.X, .Y)
                ' A target is accepted for checking only if it is the discard or a location of the
                ' player to move. Otherwise bOK keeps the value left by the flip check.
                If xy.Name = "Discard" Then
                    bOK = True
                ElseIf (m_iInRound = 1 And Strings.Left(xy.Name, 2) = "P1") OrElse _
                    (m_iInRound = 2 And Strings.Left(xy.Name, 2) = "P2") Then
                    bOK = True
                End If


                If bOK Then
                    'Legal locations for the moving card: Discard, one of the card spaces
                    'or the Temp location of the player that's in round
                    'Determine if that's a legal location for be in the original location it's being moved from
                    bOK = False
                    ' Each kind of target has its own rule. Any rejection sends the card back to
                    ' m_xyPrevPos below.
                    If Not .FaceUp Then
                        bOK = False 'Isn't facing up, so certainly not allowed to be moved
                    ElseIf xy.Name = "Deck" Then
                        'Only OK if it had been in this same location just after being clicked on
                        bOK = m_xyPrevPos.Name = "Deck"
                    ElseIf xy.Name = "Discard" Then
                        'newly desired location = discard
                        'Then only legal if not from one of the card spaces
                        bOK = Not (Strings.Left(m_xyPrevPos.Name, 1) = "P" AndAlso Strings.Right(m_xyPrevPos.Name, 4) <> "Temp")

                        ' Any drop on the discard from another location ends the turn: the running
                        ' clock stops and the turn is counted once. With one player the round
                        ' simply advances. With two, player 1 hands over to player 2, and player 2
                        ' hands back to player 1 with the round advanced.
                        If Not m_xyPrevPos.Name = "Discard" Then
                            If Not (m_objGmStats1 Is Nothing) AndAlso m_objGmStats1.TimerEnabled Then
                                m_objGmStats1.DisableTimer()
                                m_objGmStats1.IncrementTurns()
                                m_bIncrementedTurn = True
                            ElseIf Not (m_objGmStats2 Is Nothing) AndAlso m_objGmStats2.TimerEnabled Then
                                m_objGmStats2.DisableTimer()
                                If Not m_bIncrementedTurn Then
                                    m_objGmStats2.IncrementTurns()
                                End If
                                m_bIncrementedTurn = True
                            End If

                            If m_iPlayers = 1 Then
                                m_iRound = m_iRound + 1
                            Else
                                If m_iInRound = 1 Then
                                    m_iInRound = 2

                                Else
                                    'Was in round = 2 for one of many times, now 1
                                    'Next round
                                    m_iInRound = 1
                                    m_iRound = m_iRound + 1
                                End If

                            End If
                        End If


                        Dim str As String
                        ' Moves the turn marker beside the temp row of the player now to move,
                        ' then updates the status text.
                        If m_iInRound = 1 Then
                            xyd = app.ValidXYs.GetXY("P1Temp")
                        Else
                            xyd = app.ValidXYs.GetXY("P2Temp")
                        End If

                        picTurn.Top = (xyd.Y + (cd.Height() / 2)) - (picTurn.Height / 2)

                        str = "Round " & m_iRound
                        If m_iPlayers = 2 Then
                            str = str & " Player " & m_iInRound
                        End If
                        If m_iInRound = 1 Then
                            str = "Your Turn"
                        Else
                            str = "My Turn"
                        End If
                        StatusStrip.Items(0).Text = str


                    ElseIf Strings.Right(xy.Name, 4) = "Temp" Then
                        bOK = False
                    Else
                        'Legal locations from hands/temp

                        Dim iPlayer As Integer
                        Dim iCard As Integer
                        ' Slot names have the form "P<player>C<slot>". Example: "P2C10" gives
                        ' player 2 and slot 10, the slot being everything after the "C".
                        iPlayer = CInt(Mid(xy.Name, 2, 1))
                        iCard = CInt(Strings.Right(xy.Name, Len(xy.Name) - InStr(1, xy.Name, "C")))

                        ' A numbered card fits only the slot of its own rank, and only while that
                        ' slot's dealt card is still face down. cdOther becomes that dealt card so
                        ' it can be uncovered below.
                        If IsNumeric(.Type) AndAlso iCard = CDbl(.Type) Then
                            If CDbl(.Type) = iCard Then
                                If iPlayer = 1 Then
                                    cdOther = GetCard(aDealt1(iCard))
                                Else
                                    cdOther = GetCard(aDealt2(iCard))
                                End If
                                bOK = Not cdOther.FaceUp

                            End If

                        ' A joker may target any slot of the player. cdOther is the dealt card at
                        ' that slot.
                        ElseIf .Type = "J" Then

                            If Strings.Right(xy.Name, 2) = "10" Then
                                iCard = 10
                            Else
                                iCard = CInt(Strings.Right(xy.Name, 1))
                            End If

                            If iPlayer = 1 Then
                                cdOther = GetCard(aDealt1(iCard))
                            Else
                                cdOther = GetCard(aDealt2(iCard))
                            End If

                            ' A joker coming straight from a temp spot or the deck is placed
                            ' without further checks.
                            If m_xyPrevPos IsNot Nothing Then
                                If Strings.Right(m_xyPrevPos.Name, 4) = "Temp" OrElse _
                                        Strings.Right(m_xyPrevPos.Name, 4) = "Deck" Then
                                    bOK = True
                                    GoTo Legal_drop_location
                                End If
                            End If

                            ' A joker moved from one numbered slot to another leaves a gap. The
                            ' move is allowed only with wild jokers, and only when the card the
                            ' player just took matches the rank of the slot being left. That card
                            ' is the temp card, else the last deck card, else the last discard
                            ' card, and it then fills the vacated slot.
                            If m_xyPrevPos IsNot Nothing AndAlso Mid(m_xyPrevPos.Name, 3, 1) = "C" Then
                                Dim bJkr As Boolean = False
                                Dim cdJkr As Card = Nothing

                                ' Example: the joker sits in P1C4 and a 4 waits in P1Temp.
                                ' Dragging the joker to P1C9 is legal, the 4 moves onto P1C4, and
                                ' the dealt card under P1C9 is uncovered.
                                If Mid(m_xyPrevPos.Name, 2, 1) = "1" Then
                                    If m_iP1TempCdNr > -1 Then
                                        cdJkr = GetCard(m_iP1TempCdNr)
                                        bJkr = app.JokersWildYN AndAlso cdJkr.Type = Strings.Right(m_xyPrevPos.Name, Len(m_xyPrevPos.Name) - 3)
                                        bOK = bJkr
                                    ElseIf m_iRecentDeckCd > 0 Then
                                        cdJkr = GetCard(m_iRecentDeckCd)
                                        bJkr = app.JokersWildYN AndAlso cdJkr.Type = Strings.Right(m_xyPrevPos.Name, Len(m_xyPrevPos.Name) - 3)
                                        bOK = bJkr
                                    Else
                                        cdJkr = GetCard(m_iRecentTrashCd)
                                        bJkr = app.JokersWildYN AndAlso cdJkr.Type = Strings.Right(m_xyPrevPos.Name, Len(m_xyPrevPos.Name) - 3)
                                        bOK = bJkr
                                    End If
                                ElseIf Mid(m_xyPrevPos.Name, 2, 1) = "2" Then
                                    If m_iP2TempCdNr > -1 Then
                                        cdJkr = GetCard(m_iP2TempCdNr)
                                        bJkr = app.JokersWildYN AndAlso cdJkr.Type = Strings.Right(m_xyPrevPos.Name, Len(m_xyPrevPos.Name) - 3)
                                        bOK = bJkr
                                    ElseIf m_iRecentDeckCd > 0 Then
                                        cdJkr = GetCard(m_iRecentDeckCd)
                                        bJkr = app.JokersWildYN AndAlso cdJkr.Type = Strings.Right(m_xyPrevPos.Name, Len(m_xyPrevPos.Name) - 3)
                                        bOK = bJkr
                                    Else
                                        cdJkr = GetCard(m_iRecentTrashCd)
                                        bJkr = app.JokersWildYN AndAlso cdJkr.Type = Strings.Right(m_xyPrevPos.Name, Len(m_xyPrevPos.Name) - 3)
                                        bOK = bJkr
                                    End If
                                Else
                                    bOK = False
                                End If

                                ' The matching card takes the place the joker left and is stacked
                                ' above whatever lies there.
                                If bJkr Then
                                    cdJkr.X = m_xyPrevPos.X
                                    cdJkr.Y = m_xyPrevPos.Y
                                    cdJkr.ZOrder = m_iZOrderCounter
                                    m_iZOrderCounter = m_iZOrderCounter + 1
                                End If
                            Else
                                ' A joker from any other place, such as the discard, may be
                                ' placed.
                                bOK = True
                            End If

                        Else
                            bOK = False
                        End If
                    End If
                End If

Legal_drop_location:
                ' Placement: the card snaps to the target, goes on top of the stack, and is
                ' recorded in the hand array of the slot's player.
                If bOK OrElse OverRide Then
                    .X = xy.X
                    .Y = xy.Y
                    .ZOrder = m_iZOrderCounter
                    m_iZOrderCounter = m_iZOrderCounter + 1
                    Dim i, j As Integer
                    j = -1
                    If Strings.Left(xy.Name, 3) = "P1C" Then
                        j = CInt(Strings.Right(xy.Name, Len(xy.Name) - 3))
                        aHands1(j) = .CardNumber
                    ElseIf Strings.Left(xy.Name, 3) = "P2C" Then
                        j = CInt(Strings.Right(xy.Name, Len(xy.Name) - 3))
                        aHands2(j) = .CardNumber
                    End If

                    ' With no uncovered card nothing is waiting, so both temp markers are cleared.
                    If cdOther Is Nothing Then
                        m_iP1TempCdNr = -1
                        m_iP2TempCdNr = -1
                    Else
                        With cdOther
                            ' The uncovered card is assigned to the temp spot of the slot's
                            ' player, turned face up, and counted as a filled slot for the player
                            ' to move. If that brings the count to zero, the winner is shown and
                            ' the method leaves at once, so the card is not moved to the temp
                            ' spot.
                            If Mid(xy.Name, 2, 1) = 1 Then
                                xyd = app.ValidXYs.GetXY("P1Temp")
                                m_iP1TempCdNr = .CardNumber
                            Else
                                xyd = app.ValidXYs.GetXY("P2Temp")
                                m_iP2TempCdNr = .CardNumber
                            End If
                            .FaceUp = True
                            If m_iInRound = 1 Then
                                'Set winner if necessary
                                m_iCardsLeftP1 = m_iCardsLeftP1 - 1
                                If m_iCardsLeftP1 <= 0 Then
                                    CallShowWinner(Consts.WhoWon.WinnerIsYou)
                                    Exit Sub
                                End If
                            Else
                                'Set winner if necessary
                                m_iCardsLeftP2 = m_iCardsLeftP2 - 1
                                If m_iCardsLeftP2 <= 0 Then
                                    CallShowWinner(Consts.WhoWon.WinnerIsPC)
                                    Exit Sub
                                End If
                            End If
                            .X = xyd.X
                            .Y = xyd.Y
                            .ZOrder = m_iZOrderCounter
                            m_iZOrderCounter = m_iZOrderCounter + 1
                        End With
                    End If

                    ' Reorders Cards by the Card type's own comparison. GetCard is unaffected
                    ' because it searches by number, but scans that pick cards by index, such as
                    ' PCsTurn's search for a face-down card, see the new order.
                    Array.Sort(Of Card)(Cards)

                Else
                    ' A rejected drop returns the card to where it was picked up.
                    .X = m_xyPrevPos.X
                    .Y = m_xyPrevPos.Y
                End If
            End With
            MovingCard = Nothing
            m_xyPrevPos = Nothing

            ' After player 1 discards in a two-player game, the computer plays while the mouse is
            ' blocked. PCsTurn calls back into this method for most of its moves, and this check
            ' then calls PCsTurn again while player 2 is still to move. The chain ends once the
            ' turn returns to player 1 or PCsTurn finds nothing left to play.
            If bPCPlays AndAlso m_iPlayers = 2 AndAlso m_iInRound = 2 Then
                m_bIgnoreMouse = True
                PCsTurn()
                If Not (m_objGmStats2 Is Nothing) AndAlso m_objGmStats2.TimerEnabled Then
                    m_objGmStats2.DisableTimer()
                End If
                m_bIgnoreMouse = False
            End If

        End If

        Refresh()
    End Sub

    Private Sub Card_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Cd10.MouseMove, Cd9.MouseMove, Cd8.MouseMove, Cd7.MouseMove, Cd6.MouseMove, Cd51.MouseMove, Cd50.MouseMove, Cd5.MouseMove, Cd49.MouseMove, Cd48.MouseMove, Cd47.MouseMove, Cd46.MouseMove, Cd45.MouseMove, Cd44.MouseMove, Cd43.MouseMove, Cd42.MouseMove, Cd41.MouseMove, Cd40.MouseMove, Cd4.MouseMove, Cd39.MouseMove, Cd38.MouseMove, Cd37.MouseMove, Cd36.MouseMove, Cd35.MouseMove, Cd34.MouseMove, Cd33.MouseMove, Cd32.MouseMove, Cd31.MouseMove, Cd30.MouseMove, Cd3.MouseMove, Cd29.MouseMove, Cd28.MouseMove, Cd27.MouseMove, Cd26.MouseMove, Cd25.MouseMove, Cd24.MouseMove, Cd23.MouseMove, Cd22.MouseMove, Cd21.MouseMove, Cd20.MouseMove, Cd2.MouseMove, Cd19.MouseMove, Cd18.MouseMove, Cd17.MouseMove, Cd16.MouseMove, Cd15.MouseMove, Cd14.MouseMove, Cd13.MouseMove, Cd12.MouseMove, Cd11.MouseMove, Cd1.MouseMove, Cd52.MouseMove

        ' Only left-button drags move cards.
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        Dim cd As Card = DirectCast(sender, Card)
        cdMouseMove(cd, e.Location)

    End Sub

    Private Sub cdMouseMove(ByVal cd As Card, ByVal e As Point)
        'Handles movement of the MovingCard object

        If (MovingCard Is Nothing) Then Exit Sub

        ' Events from any other card under the pointer are ignored. Example: pressing at screen
        ' (500, 300) on a card with Left 480 and Top 250 gives an offset of (20, 50). Moving the
        ' pointer to (600, 320) then puts the card at X 580, Y 270.
        If cd.CardNumber <> MovingCard.CardNumber Then Exit Sub

        With cd

            Dim p As Point = .PointToScreen(e)
            MovingCard.Y = p.Y - m_iDeltaY
            MovingCard.X = p.X - m_iDeltaX
        End With

    End Sub


    ''' <summary>
    ''' The computer's turn, run re-entrantly. A first call, with m_AlreadyInHere False, looks at
    ''' the top discard card, then at a drawn deck card, and plays the first one that fits; if
    ''' neither fits it discards the drawn card. Later calls, made from cdMouseUp or by recursion
    ''' here, play the card waiting in player 2's temp spot.
    ''' </summary>
    Sub PCsTurn()
        Dim bFromDeck As Boolean
        Dim bCdUsed As Boolean

        Dim cd As Card = Nothing
        Dim s As Double
        Dim IsJoker As Boolean
        Dim xy As ValidXY = Nothing
        Dim i As Integer

        ' A fresh turn starts from the discard. A continuation works on the temp card.
        bFromDeck = Not m_AlreadyInHere
        ' Pauses about one second while processing window messages with DoEvents, so the board
        ' repaints and the window stays responsive between moves.
        s = DateAndTime.Timer + 1
        Do Until DateAndTime.Timer >= s
            Windows.Forms.Application.DoEvents()
        Loop

        m_bIncrementedTurn = False
        Refresh()

        ' Player 2's clock starts when the computer begins to move.
        If m_iInRound = 2 Then
            If app.ShowStats Then
                If Not (m_objGmStats2 Is Nothing) AndAlso Not m_objGmStats2.TimerEnabled Then
                    m_objGmStats2.EnableTimer()
                End If

            End If

        End If

        If bFromDeck Then
            m_AlreadyInHere = True

            ' The top discard card is the card nearest the Discard location that has the highest
            ' ZOrder.
            For i = 0 To 51
                If Cards(i).ClosestValidXY.Name = "Discard" Then
                    'this cards in the correct location
                    If cd Is Nothing Then
                        cd = Cards(i)
                    ElseIf Cards(i).ZOrder > cd.ZOrder Then
                        cd = Cards(i)
                    End If
                End If
            Next


            'If trash card is not useable then flip from deck & see what we have
            bCdUsed = CanIUseThisCard(cd, IsJoker, xy)

            ' The card's slot is held by a joker. HandleMovingJoker moves the joker on, and the
            ' recursive call plays the card that was uncovered.
            If IsJoker Then
                HandleMovingJoker(cd, xy)
                PCsTurn()
            ElseIf bCdUsed Then
                ' A usable discard card goes into its slot. m_xyPrevPos records the discard as its
                ' source before cdMouseUp judges the drop.
                m_iRecentDeckCd = 0
                m_xyPrevPos = app.ValidXYs.ClosestValidXY(cd.X, cd.Y)
                cd.X = xy.X
                cd.Y = xy.Y
                MovingCard = cd
                cdMouseUp(cd, xy.Point)
            Else


                ' With no usable discard, the face-down card with the highest index in Cards is
                ' drawn. It is recorded as the latest deck card, turned face up and raised,
                ' followed by a second pause.
                For i = 51 To 0 Step -1
                    If Not Cards(i).FaceUp Then
                        cd = Cards(i)
                        Exit For
                    End If
                Next

                m_iRecentDeckCd = cd.CardNumber
                cd.FaceUp = True
                cd.BringToFront()
                Refresh()

                s = DateAndTime.Timer + 1
                Do Until DateAndTime.Timer >= s
                    Windows.Forms.Application.DoEvents()
                Loop

                bCdUsed = CanIUseThisCard(cd, IsJoker, xy)

                If IsJoker Then
                    HandleMovingJoker(cd, xy)
                    PCsTurn()
                    ' Once either count reaches zero, player 2 is announced only if its own count
                    ' is zero. The flag is cleared so the next computer turn starts fresh.
                    If m_iCardsLeftP1 <= 0 OrElse m_iCardsLeftP2 <= 0 Then
                        If m_AlreadyInHere AndAlso m_iCardsLeftP2 <= 0 Then
                            CallShowWinner(Consts.WhoWon.WinnerIsPC)
                        End If
                        m_AlreadyInHere = False
                    End If

                ElseIf bCdUsed Then
                    ' A usable drawn card goes straight into its slot through cdMouseUp.
                    m_xyPrevPos = app.ValidXYs.ClosestValidXY(cd.X, cd.Y)
                    cd.X = xy.X
                    cd.Y = xy.Y
                    MovingCard = cd
                    cdMouseUp(cd, xy.Point)
                    If m_iCardsLeftP1 <= 0 OrElse m_iCardsLeftP2 <= 0 Then
                        If m_AlreadyInHere AndAlso m_iCardsLeftP2 <= 0 Then
                            CallShowWinner(Consts.WhoWon.WinnerIsPC)
                        End If
                        m_AlreadyInHere = False
                    End If
                Else
                    ' An unusable drawn card goes to the discard, and cdMouseUp then passes the
                    ' turn to player 1.
                    m_xyPrevPos = app.ValidXYs.ClosestValidXY(cd.X, cd.Y)
                    xy = app.ValidXYs.GetXY("Discard")
                    cd.X = xy.X
                    cd.Y = xy.Y
                    MovingCard = cd
                    cdMouseUp(cd, xy.Point)
                    If m_iCardsLeftP1 <= 0 OrElse m_iCardsLeftP2 <= 0 Then
                        If m_AlreadyInHere AndAlso m_iCardsLeftP2 <= 0 Then
                            CallShowWinner(Consts.WhoWon.WinnerIsPC)
                        End If
                    End If
                    m_AlreadyInHere = False
                End If

            End If

        ElseIf m_iP2TempCdNr = -1 Then
            ' A continuation with no temp card has nothing left to play this turn.
            m_AlreadyInHere = False
            Exit Sub
        Else
            ' Stops continuing once either player has filled all their slots.
            If m_iCardsLeftP1 <= 0 OrElse m_iCardsLeftP2 <= 0 Then
                If m_AlreadyInHere AndAlso m_iCardsLeftP2 <= 0 Then
                    CallShowWinner(Consts.WhoWon.WinnerIsPC)
                End If
                m_AlreadyInHere = False
                Exit Sub
            End If

            ' Plays the uncovered card waiting in player 2's temp spot.
            cd = GetCard(m_iP2TempCdNr)

            bCdUsed = CanIUseThisCard(cd, IsJoker, xy)

            ' The card's slot holds a joker. The joker is swapped out, and play continues unless
            ' the swap ended the round.
            If IsJoker Then
                HandleMovingJoker(cd, xy)
                If m_iCardsLeftP1 <= 0 OrElse m_iCardsLeftP2 <= 0 Then
                    If m_AlreadyInHere AndAlso m_iCardsLeftP2 <= 0 Then
                        CallShowWinner(Consts.WhoWon.WinnerIsPC)
                    End If
                    m_AlreadyInHere = False
                    Exit Sub
                    'If one of the Player's cards are gone
                    'The computer wins
                Else
                    PCsTurn()
                End If
            Else
                ' A usable temp card is dropped into its slot. This may uncover the next card and
                ' continue the chain through cdMouseUp.
                If bCdUsed Then
                    m_xyPrevPos = app.ValidXYs.ClosestValidXY(cd.X, cd.Y)
                    cd.X = xy.X
                    cd.Y = xy.Y
                    MovingCard = cd
                    m_iRecentDeckCd = 0
                    cdMouseUp(cd, xy.Point)
                    If m_iCardsLeftP1 <= 0 OrElse m_iCardsLeftP2 <= 0 Then
                        If m_AlreadyInHere AndAlso m_iCardsLeftP2 <= 0 Then
                            CallShowWinner(Consts.WhoWon.WinnerIsPC)
                        End If
                        m_AlreadyInHere = False
                    End If
                Else
                    ' An unusable temp card is discarded and recorded as the latest discard card.
                    ' cdMouseUp then passes the turn.
                    xy = app.ValidXYs.GetXY("Discard")
                    With cd
                        m_xyPrevPos = app.ValidXYs.ClosestValidXY(.X, .Y)
                        .X = xy.X
                        .Y = xy.Y
                        m_iRecentTrashCd = .CardNumber

                    End With
                    MovingCard = cd
                    cdMouseUp(cd, xy.Point)
                    If m_iCardsLeftP1 <= 0 OrElse m_iCardsLeftP2 <= 0 Then
                        If m_AlreadyInHere AndAlso m_iCardsLeftP2 <= 0 Then
                            CallShowWinner(Consts.WhoWon.WinnerIsPC)
                        End If
                    End If
                    m_AlreadyInHere = False
                End If

            End If

        End If

    End Sub

    Private Sub CallShowWinner(ByVal iWinner As Consts.WhoWon)
        ' Stops both clocks and counts the winning turn before the result is shown, unless the
        ' discard already counted it. The count goes to panel 2 when player 2 is to move.
        If app.ShowStats AndAlso m_objGmStats1 IsNot Nothing Then
            m_objGmStats1.DisableTimer()
            If m_objGmStats2 IsNot Nothing Then
                m_objGmStats2.DisableTimer()
            End If
            If Not m_bIncrementedTurn Then
                If m_iInRound = 1 Then
                    m_objGmStats1.IncrementTurns()
                Else
                    m_objGmStats2.IncrementTurns()
                End If

            End If
            m_bIncrementedTurn = True

        End If

        ShowWinner(iWinner)
    End Sub

    ''' <summary>
    ''' Handles a numbered card whose slot holds a joker, when jokers are wild. The joker moves to
    ''' the lowest open slot of the player to move and the card takes the joker's slot. The dealt
    ''' card under the joker's new slot is turned up and sent to the temp spot. Returns False with
    ''' no change when jokers are not wild.
    ''' </summary>
    Private Function HandleMovingJoker(ByVal cd As Card, ByVal xy As ValidXY) As Boolean


        Dim bCdUsed As Boolean
        Dim cdHand As Card
        Dim cdNew As Card
        Dim xyd As ValidXY = Nothing
        Dim xyTemp As ValidXY = Nothing

        If Not app.JokersWildYN Then
            Return False
        End If

        ' The card now lying in the target slot, read from the hand array of the slot's player.
        ' CanIUseThisCard only reports a joker case when this card is a joker.
        If Mid(xy.Name, 2, 1) = "1" Then
            cdHand = GetCard(aHands1(CInt(Strings.Right(xy.Name, Len(xy.Name) - 3))))
        Else
            cdHand = GetCard(aHands2(CInt(Strings.Right(xy.Name, Len(xy.Name) - 3))))
        End If

        ' The literal True passed for the ByRef joker flag is a temporary, so only xyTemp comes
        ' back: the first slot whose dealt card is still face down.
        bCdUsed = CanIUseThisCard(cdHand, True, xyTemp)

        If bCdUsed Then

            'if so, switch it with the joker
            If Mid(xy.Name, 2, 1) = "1" Then
                ' The dealt card under the slot the joker is moving to.
                cdNew = GetCard(aDealt1(CInt(Strings.Right(xyTemp.Name, Len(xyTemp.Name) - 3))))
            Else
                cdNew = GetCard(aDealt2(CInt(Strings.Right(xyTemp.Name, Len(xyTemp.Name) - 3))))
            End If

            'first move Hand existing Hand card to the temp location
            '& set xy to the Temp point on the form
            xyd = app.ValidXYs.GetXY(Strings.Left(xy.Name, 2) & "Temp")
            ' The joker moves to the open slot and is recorded there. xyd, computed just above, is
            ' the temp spot of the player whose slot the incoming card takes.
            cdHand.X = xyTemp.X
            cdHand.Y = xyTemp.Y
            cdHand.ZOrder = m_iZOrderCounter
            m_iZOrderCounter = m_iZOrderCounter + 1
            If Mid(xyTemp.Name, 2, 1) = "1" Then
                aHands1(CInt(Strings.Right(xyTemp.Name, Len(xyTemp.Name) - 3))) = cdHand.CardNumber
                m_iP1TempCdNr = 1
            Else
                aHands2(CInt(Strings.Right(xyTemp.Name, Len(xyTemp.Name) - 3))) = cdHand.CardNumber
                m_iP2TempCdNr = 2
            End If


            'move joker to the hand
            cd.X = xy.X
            cd.Y = xy.Y
            ' The incoming card, already placed on the joker's former slot, goes on top of the
            ' stack and is recorded in that player's hand array.
            cd.ZOrder = m_iZOrderCounter
            m_iZOrderCounter = m_iZOrderCounter + 1
            If Mid(xy.Name, 2, 1) = "1" Then
                aHands1(CInt(Strings.Right(xy.Name, Len(xy.Name) - 3))) = cd.CardNumber
            Else
                aHands2(CInt(Strings.Right(xy.Name, Len(xy.Name) - 3))) = cd.CardNumber
            End If
            m_iRecentDeckCd = 0

            ' Uncovering counts as a filled slot for the player to move. If it empties the count,
            ' the function returns False at once and the uncovered card stays at its slot, under
            ' the joker.
            With cdNew
                .FaceUp = True
                If m_iInRound = 1 Then
                    m_iCardsLeftP1 = m_iCardsLeftP1 - 1
                    If m_iCardsLeftP1 <= 0 Then GoTo Dont_do_this2
                Else
                    m_iCardsLeftP2 = m_iCardsLeftP2 - 1
                    If m_iCardsLeftP2 <= 0 Then GoTo Dont_do_this2
                End If

                .X = xyd.X
                .Y = xyd.Y
                .ZOrder = m_iZOrderCounter
                m_iZOrderCounter = m_iZOrderCounter + 1

                ' The uncovered card becomes the temp card and the MovingCard for PCsTurn's next
                ' recursive call.
                If Mid(xyTemp.Name, 2, 1) = "1" Then
                    m_iP1TempCdNr = .CardNumber
                Else
                    m_iP2TempCdNr = .CardNumber
                End If

            End With

            'set the MovingCard to the handcard
            MovingCard = cdNew
        End If

        Return bCdUsed

Dont_do_this2:
        Return False
    End Function

    ''' <summary>
    ''' Decides where a card could go for the player to move. It returns True with xy set to the
    ''' slot, and sets IsJoker to True when that slot is held by a joker the card can displace.
    ''' Blanks never fit and leave xy as Nothing.
    ''' </summary>
    Private Function CanIUseThisCard(ByVal cd As Card, ByRef IsJoker As Boolean, _
        ByRef xy As ValidXY) As Boolean

        Dim bValid As Boolean = False
        Dim iNr As Integer = cd.CardNumber
        Dim sVal As String = cd.Type
        Dim xyS As String = Nothing
        Dim i As Integer

        IsJoker = False

        If sVal = "X" Then
            bValid = False
            xy = Nothing
        ElseIf sVal = "J" Then
            'Find highest number, unused card in there
            If m_iInRound = 1 Then
                For i = 1 To m_iRoundsToGoP1
                    bValid = Not GetCard(aDealt1(i)).FaceUp
                    If bValid Then
                        xy = app.ValidXYs.GetXY("P1C" & i)
                        Exit For
                    End If
                Next
            Else
                For i = 1 To m_iRoundsToGoP2
                    bValid = Not GetCard(aDealt2(i)).FaceUp
                    If bValid Then
                        xy = app.ValidXYs.GetXY("P2C" & i)
                        Exit For
                    End If
                Next
            End If
        Else

            ' A numbered card fits only the slot of its rank. For player 2, a rank above the
            ' current slot count is rejected: with 8 slots, a drawn 9 cannot be used.
            If m_iInRound = 1 Then
                xyS = "P1C" & CInt(sVal)
                bValid = Not GetCard(aDealt1(CInt(sVal))).FaceUp
            Else
                xyS = "P2C" & CInt(sVal)
                If CInt(sVal) > UBound(aDealt2) Then
                    bValid = False
                Else
                    bValid = Not GetCard(aDealt2(CInt(sVal))).FaceUp
                End If

            End If

            ' If the slot is already filled, the card can still be used when jokers are wild and
            ' the slot holds a joker, which HandleMovingJoker then displaces.
            If Not bValid Then
                If m_iInRound = 1 Then
                    IsJoker = app.JokersWildYN AndAlso GetCard(aHands1(CInt(sVal))).Type = "J"
                Else
                    If CInt(sVal) > UBound(aDealt2) Then
                        bValid = False
                    Else
                        IsJoker = app.JokersWildYN AndAlso GetCard(aHands2(CInt(sVal))).Type = "J"
                    End If

                End If
                bValid = IsJoker
            End If

            ' xy is assigned only on success. The callers shown read it only when True is returned
            ' or IsJoker is set.
            If bValid Then
                xy = app.ValidXYs.GetXY(xyS)
            End If
        End If

        Return bValid

    End Function

    Private Sub frmSurface_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        'Resize the cards
        'Find the top, left positions for each card for Big or normal sizes
        'Resize, re-color, reposition card back to that location

        ReDim m_aryCdPlaces(0)
        ' Big cards are used when the form is at least 750 high or 1000 wide. Example: 1024×700 is
        ' Big because of the width; 900×700 stays Default.
        Dim t As Consts.CardSize = Consts.CardSize.Default

        If Me.Height >= 750 OrElse Me.Width >= 1000 Then
            t = Consts.CardSize.Big
        End If

        ' Work is done only when the size category changes. m_cdSize is stored before the check
        ' for cards, so a resize before the first deal still sets the size the cards are built at,
        ' and that early exit comes before any use of app.
        If t <> m_cdSize Then
            m_cdSize = t

            If Cards(0) Is Nothing Then Exit Sub

            ' Each card's nearest named location is recorded before the layout changes.
            ReDim m_aryCdPlaces(51)

            'First get the location that corresponds to it, so that it can be moved there
            Dim i As Integer
            Dim j As Integer
            Dim xy As ValidXY
            Dim cd As Card
            For i = 0 To 51
                Dim cdP As New CardPlacement
                cd = Cards(i)
                cdP.CardNumber = cd.CardNumber
                cdP.ValidXYName = cd.ClosestValidXY.Name
                cd = Nothing
                m_aryCdPlaces(i) = cdP
            Next

            'Next reinit the app w/the bigger validxy locations
            app.ResetPlayerCount(t, 2)

            ' ResetPlayerCount above is always given two players. The discard marker is resized
            ' and moved to the new Discard coordinates first.
            xy = app.ValidXYs.GetXY("Discard")
            With cdDiscard
                .SetCardSize(t)
                .X = xy.X
                .Y = xy.Y
                .DrawBox()
            End With

            'Move every card back to its respective place

            For i = 0 To 51
                ' Each card is matched to its saved entry by number, moved to that named
                ' location's new coordinates, then resized and redrawn.
                cd = Cards(i)
                For j = 0 To 51
                    With m_aryCdPlaces(j)
                        If .CardNumber = cd.CardNumber Then
                            xy = app.ValidXYs.GetXY(.ValidXYName)
                            cd.X = xy.X
                            cd.Y = xy.Y
                            cd.SetCardSize(t)
                            cd.DrawBox()
                            Exit For
                        End If
                    End With
                Next
                cd = Nothing
            Next
            ' Re-centres the turn marker on player 1's temp row at the new size.
            picTurn.Top = (app.ValidXYs.GetXY("P1Temp").Y + (Cd1.Height() / 2)) - (picTurn.Height / 2)

            PositionGameStatsControls()

        End If

    End Sub

    Private Sub PositionGameStatsControls()
        'Set the actual Top/left positions of the two controls, if set to be used
        Dim cdS As Consts.CardSize
        ' A throwaway card of the current size supplies the card width. Each panel sits 50 pixels
        ' right of its reference slot (P1C10 for player 1, P2C1 for player 2), with its vertical
        ' middle 5 pixels above that slot's Y.
        Dim xy As ValidXY = app.ValidXYs.GetXY("P1C10")
        cdS = Consts.CardSize.Default

        If Me.Height >= 750 OrElse Me.Width >= 1000 Then
            cdS = Consts.CardSize.Big
        End If
        Dim cd As New Card(cdS)

        If m_objGmStats1 IsNot Nothing Then
            With m_objGmStats1
                .Left = xy.X + cd.Width + 50
                .Top = (xy.Y - 5) - (.Height / 2)
            End With
        End If
        If m_objGmStats2 IsNot Nothing Then
            xy = app.ValidXYs.GetXY("P2C1")
            With m_objGmStats2
                .Left = xy.X + cd.Width + 50
                .Top = (xy.Y - 5) - (.Height / 2)
            End With

        End If
        cd.Dispose()

    End Sub

    Sub ShowWinner(ByVal iWinner As Consts.WhoWon)
        ' Shows the result once per round: app.ShowedWinner is set after display and cleared by
        ' PrepGame. The winner reaches the dialog through Consts.TheWinner. If the dialog fails, a
        ' plain message box shows the same result and the flag is still set.
        If app.ShowedWinner Then Exit Sub

        Try
            Consts.TheWinner = iWinner
            Using frm As New frmWinner
                frm.WindowState = FormWindowState.Normal
                frm.ShowDialog()
            End Using

        Catch ex As Exception
            If iWinner = Consts.WhoWon.WinnerIsYou Then
                MessageBox.Show("You win!", "We Have a Winner!")
            Else
                MessageBox.Show("I win!", "We Have a Winner!")
            End If

        End Try

        app.ShowedWinner = True
    End Sub

    Private Sub mnuHelpGmRules_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpGmRules.Click
        frmRules.Show()
    End Sub

    Private Sub mnuToolsJokersYN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsJokersYN.Click
        ' Each toggle flips the app setting, the menu tick and the saved user setting together.
        ' Jokers-wild stays disabled while jokers are off. Jokers themselves are read by
        ' CreateCards, so the change applies from the next deal.
        If mnuToolsJokersYN.Checked Then
            app.JokersYN = False
            mnuToolsJokersYN.Checked = False
            My.Settings.JokersYN = False
            mnuToolsJokersWildYN.Enabled = False
        Else
            app.JokersYN = True
            mnuToolsJokersYN.Checked = True
            My.Settings.JokersYN = True
            mnuToolsJokersWildYN.Enabled = True
        End If

    End Sub

    Private Sub mnuToolsJokersWildYN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsJokersWildYN.Click
        ' The placement rules read jokers-wild when they run, so this change applies from the next
        ' move.
        If mnuToolsJokersWildYN.Checked Then
            app.JokersWildYN = False
            mnuToolsJokersWildYN.Checked = False
            My.Settings.JokersWildYN = False
        Else
            app.JokersWildYN = True
            mnuToolsJokersWildYN.Checked = True
            My.Settings.JokersWildYN = True
        End If

    End Sub

    Private Sub HelpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripButton.Click
        frmRules.Show()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        ' The About dialog shows its home-page and OK buttons and is disposed once closed.
        Dim abox As New AboutBox1
        abox.btnHomePg.Visible = True
        abox.OKButton.Visible = True
        abox.ShowDialog()
        abox.Dispose()

    End Sub

    Private Sub mnuToolsShowStats_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsShowStats.Click
        ' Statistics panels are created or removed by PrepGame, so this toggle applies from the
        ' next round.
        If mnuToolsShowStats.Checked Then
            app.ShowStats = False
            mnuToolsShowStats.Checked = False
            My.Settings.ShowStatsYN = False
        Else
            app.ShowStats = True
            mnuToolsShowStats.Checked = True
            My.Settings.ShowStatsYN = True
        End If

    End Sub


    Private Sub NewGame(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileNew.Click, NewToolStripButton.Click
        ' New game for two players with ten slots each.
        PrepGame(2, 10)
    End Sub

    Private Sub NewGameOnePlayer(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileNew1.Click, OpenToolStripButton.Click
        ' New game for one player with ten slots, also bound to the open toolbar button.
        PrepGame(1, 10)
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub HelpMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpMenu.Click

    End Sub

    Private Sub mnuToolsRegInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsRegInfo.Click
        ' The caption is refreshed only for the licensed state. The register dialog receives the
        ' shared app and is disposed after it closes.
        Select Case app.LicenseState
            Case Consts.LicenseState.Licensed

                mnuToolsRegInfo.Text = "Registration Information..."

        End Select

        Dim frm As New frmRegister
        frm.SetMyApp(app)

        frm.ShowDialog()
        frm.Dispose()
    End Sub
End Class
