''' <summary>
''' Plays the table through its menus, shortcut keys, toolbar and card drags. It checks the deal,
''' the turn order, the drop rules, the jokers, winning rounds, the saved options and the layout
''' after resizing. Each test builds its own licensed table with NewTable, so card moves are
''' allowed. Dispose disposes that table and reloads the settings, so options switched in one test
''' do not carry over. Deck cards are picked by type through InDeck and Flip, because the shuffle
''' differs between runs.
''' </summary>
Public Class TableTests
    Implements IDisposable
    Private frm As frmSurface

    Public Sub Dispose() Implements IDisposable.Dispose
        frm.Dispose()
        Global.Trash.My.MySettings.Default.Reload()
    End Sub

    <Fact>
    Public Sub StartDealsTwoPlayerGame()
        frm = NewTable()
        ' Each of the ten slots of both players holds exactly one face-down card, and 32 cards
        ' remain on Deck.
        For i As Integer = 1 To 10
            Assert.False(CardsAt(frm, "P1C" & i).Single.FaceUp)
            Assert.False(CardsAt(frm, "P2C" & i).Single.FaceUp)
        Next
        Assert.Equal(32, CardsAt(frm, "Deck").Count)
        Assert.Equal("Discard", frm.cdDiscard.ClosestValidXY.Name)
        Assert.True(frm.picTurn.Visible)
        Assert.Equal("Your Turn", frm.StatusStrip.Items(0).Text)
        Assert.Equal(2, frm.Controls.OfType(Of GameStatistics).Count)
    End Sub

    <Fact>
    Public Sub NewGameDealsAgainFromMenuShortcutAndToolbar()
        frm = NewTable()
        ' Each of the three ways to start a new game is tried after a card has been played, to
        ' show that the new deal replaces the played card.
        Dim deal As New List(Of Action) From {
            Sub() frm.mnuFileNew.PerformClick(),
            Sub() Press(frm, Keys.Control Or Keys.N),
            Sub() frm.NewToolStripButton.PerformClick()}
        For Each newGame As Action In deal
            ' A number card belongs on the slot of its own number, so n names both the card type
            ' and the target slot.
            Dim n As String = InDeck(frm, Numbers)
            Dim played As Card = Flip(frm, n)
            Drag(frm, played, "P1C" & n)
            newGame()
            ' The old game's cards are disposed rather than reused.
            Assert.True(played.IsDisposed)
            Assert.Equal("Two Players", frm.Text)
            Assert.Equal(10, DealtTo(frm, "P1"))
            Assert.Equal(10, DealtTo(frm, "P2"))
            Assert.True(frm.Cards.All(Function(c) Not c.FaceUp))
        Next
    End Sub

    <Fact>
    Public Sub NewGameOnePlayer()
        frm = NewTable()
        ' Ctrl+1 starts a one-player game: player 2 gets no cards, the turn arrow is hidden and
        ' only one statistics panel is shown.
        Press(frm, Keys.Control Or Keys.D1)
        Assert.Equal("One Player", frm.Text)
        Assert.Equal(1, frm.m_iPlayers)
        Assert.Equal(10, DealtTo(frm, "P1"))
        Assert.Equal(0, DealtTo(frm, "P2"))
        Assert.False(frm.picTurn.Visible)
        Assert.Equal(1, frm.Controls.OfType(Of GameStatistics).Count)
    End Sub

    <Fact>
    Public Sub TurnPlayedByDragging()
        frm = NewTable()
        frm.mnuFileNew1.PerformClick()
        Dim n As String = InDeck(frm, Numbers)
        Dim number As Card = Flip(frm, n)
        Assert.True(number.FaceUp)
        ' The card dealt to the target slot is the one that the played card pushes into P1Temp,
        ' turned face up.
        Dim dealt As Card = CardsAt(frm, "P1C" & n).Single
        Drag(frm, number, "P1C" & n)
        Assert.Same(number, CardsAt(frm, "P1C" & n).Last)
        Assert.Same(dealt, CardsAt(frm, "P1Temp").Single)
        Assert.True(dealt.FaceUp)
        ' The card turned up while held shows the selection outline; the one uncovered does not.
        Assert.Equal(Color.Black.ToArgb, CType(number.Image, Bitmap).GetPixel(0, 0).ToArgb)
        Assert.Equal(Color.White.ToArgb, CType(dealt.Image, Bitmap).GetPixel(0, 0).ToArgb)

        ' While a card waits in the Holding Bin no deck card turns up, and a drop on the other
        ' player's slots snaps back.
        Dim deckCard As Card = CardsAt(frm, "Deck").Last
        Click(deckCard)
        Assert.False(deckCard.FaceUp)
        Drag(frm, dealt, "P2C1")
        Assert.Equal("P1Temp", dealt.ClosestValidXY.Name)

        ' Discarding the held card ends the turn; after the computer's reply, m_iRound reads 2 and
        ' the turn is the player's again.
        Drag(frm, dealt, "Discard")
        Assert.Equal("Discard", dealt.ClosestValidXY.Name)
        Assert.Empty(CardsAt(frm, "P1Temp"))
        Assert.Equal(2, frm.m_iRound)
        Assert.Equal("Your Turn", frm.StatusStrip.Items(0).Text)
    End Sub

    <Fact>
    Public Sub IllegalDropsSnapBack()
        frm = NewTable()
        Dim trash As Card = Flip(frm, "X")
        ' An X card dropped on a slot snaps back to Deck, and a face-down dealt card cannot be
        ' dragged to Discard or turned up by the attempt.
        Drag(frm, trash, "P1C1")
        Assert.Equal("Deck", trash.ClosestValidXY.Name)
        Dim four As Card = CardsAt(frm, "P1C4").Single
        Drag(frm, four, "Discard")
        Assert.Equal("P1C4", four.ClosestValidXY.Name)
        Assert.False(four.FaceUp)
    End Sub

    <Fact>
    Public Sub ComputerPlaysAfterPlayersDiscard()
        frm = NewTable()
        Dim mine As Card = Flip(frm, "X")
        Drag(frm, mine, "Discard")
        ' The discard makes the computer play at once: the discard pile gets a new face-up top
        ' card, and the turn comes back to the player.
        Assert.Equal(1, frm.m_iInRound)
        Assert.Equal("Your Turn", frm.StatusStrip.Items(0).Text)
        Assert.Equal(2, frm.m_iRound)
        Dim top As Card = CardsAt(frm, "Discard").Last
        Assert.NotSame(mine, top)
        Assert.True(top.FaceUp)
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub JokersPlayAnywhereAndMoveOnOnlyWhenWild(ByVal wild As Boolean)
        frm = NewTable()
        frm.app.JokersWildYN = wild
        ' Deals again until the deck still holds a joker to flip.
        Do
            frm.mnuFileNew1.PerformClick()
        Loop Until CardsAt(frm, "Deck").Any(Function(c) c.Type = "J")
        ' Card number 0, a One, passes for no card in the joker rules, so the slot is 2 to 9.
        Dim slot As String = InDeck(frm, Numbers.Skip(1).Take(8).ToArray)
        Dim joker As Card = Flip(frm, "J")
        ' The joker takes the slot, and the card it uncovers lands in P1Temp; discarding that card
        ' ends the turn.
        Drag(frm, joker, "P1C" & slot)
        Assert.Equal("P1C" & slot, joker.ClosestValidXY.Name)
        Drag(frm, CardsAt(frm, "P1Temp").Single, "Discard")

        ' A card that fits the joker's slot turns up, so a wild joker may move to a face-down slot.
        Dim fits As Card = Flip(frm, slot)
        Drag(frm, joker, "P1C10")
        ' When jokers are wild, the joker moves on to P1C10, the fitting card takes its old slot,
        ' and the card that was at P1C10 is held face up in P1Temp. Otherwise the drag snaps back,
        ' and the fitting card stays on Deck.
        If wild Then
            Assert.Equal("P1C10", joker.ClosestValidXY.Name)
            Assert.Equal("P1C" & slot, fits.ClosestValidXY.Name)
            Assert.True(CardsAt(frm, "P1Temp").Single.FaceUp)
        Else
            Assert.Equal("P1C" & slot, joker.ClosestValidXY.Name)
            Assert.Equal("Deck", fits.ClosestValidXY.Name)
        End If
    End Sub

    <Fact>
    Public Sub PlayerWinsRoundAndIsDealtOneSlotFewer()
        frm = NewTable()
        frm.PrepGame(1, 2)
        Using dlg As New Dialogs
            ' The One fills P1C1. If the held card it uncovers is a Two or a joker, it fills P1C2
            ' at once; otherwise it is discarded and a Two from the deck fills P1C2.
            Drag(frm, Flip(frm, "1"), "P1C1")
            Dim held As Card = CardsAt(frm, "P1Temp").Single
            If held.Type = "2" OrElse held.Type = "J" Then
                Drag(frm, held, "P1C2")
            Else
                Drag(frm, held, "Discard")
                Drag(frm, Flip(frm, "2"), "P1C2")
            End If
            Assert.Equal({"You win!"}, dlg.Seen)
        End Using
        ' The next round deals one slot fewer, a single face-down card on P1C1.
        Assert.Equal(1, DealtTo(frm, "P1"))
        Assert.False(CardsAt(frm, "P1C1").Single.FaceUp)
    End Sub

    <Theory>
    <InlineData(DialogResult.Yes, 10)>
    <InlineData(DialogResult.No, 0)>
    Public Sub ComputerWinsLastRoundAndAsksToPlayAgain(ByVal answer As DialogResult, ByVal slots As Integer)
        frm = NewTable()
        frm.PrepGame(2, 1)
        Using dlg As New Dialogs(answer)
            ' The computer takes the discarded One for its only slot.
            Drag(frm, Flip(frm, "1"), "Discard")
            Assert.Equal({"I win!", "Play again?"}, dlg.Seen)
        End Using
        ' Answering Yes deals a fresh game with ten slots for the computer; answering No leaves it
        ' none.
        Assert.Equal(slots, DealtTo(frm, "P2"))
    End Sub

    <Fact>
    Public Sub ToolsOptionsAreSavedAndUsedAtTheNextDeal()
        frm = NewTable()
        Assert.True(frm.Cards.Any(Function(c) c.Type = "J"))
        ' Turning jokers off saves the setting and disables the wild option, but the jokers
        ' already dealt stay. Only the next deal leaves them out, and that deck holds 12 X cards.
        frm.mnuToolsJokersYN.PerformClick()
        Assert.False(Global.Trash.My.MySettings.Default.JokersYN)
        Assert.False(frm.mnuToolsJokersWildYN.Enabled)
        Assert.True(frm.Cards.Any(Function(c) c.Type = "J"))
        frm.mnuFileNew.PerformClick()
        Assert.False(frm.Cards.Any(Function(c) c.Type = "J"))
        Assert.Equal(12, frm.Cards.Count(Function(c) c.Type = "X"))

        ' With jokers back on and wild switched on, the next deal holds four jokers. Turning Show
        ' Statistics off leaves no panels.
        frm.mnuToolsJokersYN.PerformClick()
        frm.mnuToolsJokersWildYN.PerformClick()
        Assert.True(Global.Trash.My.MySettings.Default.JokersWildYN)
        Assert.True(frm.app.JokersWildYN)
        frm.mnuToolsShowStats.PerformClick()
        Assert.False(Global.Trash.My.MySettings.Default.ShowStatsYN)
        frm.mnuFileNew.PerformClick()
        Assert.Equal(4, frm.Cards.Count(Function(c) c.Type = "J"))
        Assert.Empty(frm.Controls.OfType(Of GameStatistics))
    End Sub

    <Fact>
    Public Sub ShowStatisticsTurnedOnInAGameTakesEffectAtTheNextDeal()
        frm = NewTable()
        ' Statistics are turned off and the game dealt without panels. Turning them back on
        ' mid-game adds none, and play goes on without them until File New brings both panels
        ' back.
        frm.mnuToolsShowStats.PerformClick()
        frm.mnuFileNew.PerformClick()
        frm.mnuToolsShowStats.PerformClick()
        Dim mine As Card = Flip(frm, "X")
        Assert.True(mine.FaceUp)
        Drag(frm, mine, "Discard")
        Assert.Equal(2, frm.m_iRound)
        Assert.NotSame(mine, CardsAt(frm, "Discard").Last)
        Assert.Empty(frm.Controls.OfType(Of GameStatistics))
        frm.mnuFileNew.PerformClick()
        Assert.Equal(2, frm.Controls.OfType(Of GameStatistics).Count)

        ' A round won before the next deal is shown without panels too.
        frm.mnuToolsShowStats.PerformClick()
        frm.PrepGame(2, 1)
        frm.mnuToolsShowStats.PerformClick()
        Using dlg As New Dialogs(DialogResult.No)
            Drag(frm, Flip(frm, "1"), "Discard")
            Assert.Equal({"I win!", "Play again?"}, dlg.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub ResizingKeepsEveryCardOnItsSpot()
        frm = NewTable()
        ' The card width follows the window size: 81 at 1024 by 768, and 65 at 800 by 600. After
        ' each resize, every card is back on the spot it had before.
        frm.WindowState = FormWindowState.Normal
        frm.Size = New Size(800, 600)
        Dim n As String = InDeck(frm, Numbers)
        Drag(frm, Flip(frm, n), "P1C" & n)
        Dim spots As Dictionary(Of Card, String) = frm.Cards.ToDictionary(Function(c) c, Function(c) c.ClosestValidXY.Name)
        For Each size As Size In {New Size(1024, 768), New Size(800, 600)}
            frm.Size = size
            Dim w As Integer = If(size.Width = 1024, 81, 65)
            For Each cd As Card In frm.Cards
                Assert.Equal(frm.app.ValidXYs.GetXY(spots(cd)).Point, cd.Location)
                Assert.Equal(w, cd.Width)
            Next
            Assert.Equal(frm.app.ValidXYs.GetXY("Discard").Point, frm.cdDiscard.Location)
            Dim spot As Func(Of ValidXY, Rectangle) = Function(xy) New Rectangle(xy.Point, frm.cdDiscard.Size)
            Dim all As List(Of Rectangle) = frm.app.ValidXYs.Select(spot).ToList
            ' At every size, no two spots overlap at card size, all lie right of the turn arrow
            ' and between the tool and status strips, each player's slots lie right of that
            ' player's Temp spot, and the panels stay inside the client area.
            Assert.False(all.Any(Function(a) all.Any(Function(b) a <> b AndAlso a.IntersectsWith(b))))
            Assert.True(all.All(Function(r) r.Left > frm.picTurn.Right AndAlso r.Top >= frm.ToolStrip.Bottom AndAlso r.Bottom <= frm.StatusStrip.Top))
            For Each player As String In {"P1", "P2"}
                Assert.True(frm.app.ValidXYs.Where(Function(xy) xy.Name.StartsWith(player & "C")).All(Function(xy) xy.X > spot(frm.app.ValidXYs.GetXY(player & "Temp")).Right))
            Next
            Assert.True(frm.Controls.OfType(Of GameStatistics).All(Function(g) g.Right <= frm.ClientSize.Width AndAlso g.Top >= 0))
        Next
    End Sub

    <Fact>
    Public Sub ExitClosesTheTable()
        frm = NewTable()
        frm.ExitToolStripMenuItem.PerformClick()
        ' Exit either disposes the form or hides it; the test accepts both.
        Assert.True(frm.IsDisposed OrElse Not frm.Visible)
    End Sub
End Class
