''' <summary>
''' Checks the rules window, the statistics panels and the About box on a freshly dealt, licensed
''' table from NewTable. Each test drives the form as a person would, through menus, toolbar
''' buttons, shortcut keys and card drags. Dispose then disposes every open form, so a rules or
''' browser window left by one test cannot make another test's Single lookups fail.
''' </summary>
Public Class HelpAndStatisticsTests
    Implements IDisposable
    Private frm As frmSurface = NewTable()

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList copies the list first, because disposing a form takes it out of
        ' Application.OpenForms while the loop runs.
        For Each open As Form In Application.OpenForms.Cast(Of Form).ToList
            open.Dispose()
        Next
    End Sub

    <Fact>
    Public Sub RulesWindowShowsEveryRule()
        ' The rules must open both from the Ctrl+F1 shortcut and from the toolbar button. Closing
        ' the window after each pass keeps Single from finding two.
        For Each showRules As Action In {Sub() Press(frm, Keys.Control Or Keys.F1), Sub() frm.HelpToolStripButton.PerformClick()}
            showRules()
            Dim rules As frmRules = Application.OpenForms.OfType(Of frmRules).Single
            Dim text As String = rules.RichTextBox1.Text
            For Each part As String In {"The Game of Trash", "The Deck", "Deal", "Play The Game", "Discarding", "As The Game Progresses",
                    "Winning a Round", "Winning the Game", "Jokers", "Jokers Wild", "Statistics", "the Show Statistics option on or off."}
                Assert.Contains(part, text)
            Next
            rules.Close()
        Next
    End Sub

    ''' <summary>
    ''' The round's and the whole game's time and turns, as the panel shows them.
    ''' </summary>
    Private Function Figures(ByVal stats As GameStatistics) As String()
        Dim lines() As String = stats.lblStats.Text.Split(vbLf)
        Return {lines(1).Trim, lines(3).Trim}
    End Function

    <Fact>
    Public Sub StatisticsCountTimeAndTurnsOfRoundAndGame()
        Dim panels As List(Of GameStatistics) = frm.Controls.OfType(Of GameStatistics).OrderBy(Function(g) g.Top).ToList
        Dim mine As GameStatistics = panels(1)
        Dim pcs As GameStatistics = panels(0)
        ' Player 1's panel is the lower one and lies right of P1C10. The computer's panel lies
        ' right of P2C1, which is player 2's rightmost slot because P2 slots run from right to
        ' left.
        Assert.True(mine.Left > frm.app.ValidXYs.GetXY("P1C10").X AndAlso pcs.Left > frm.app.ValidXYs.GetXY("P2C1").X)

        Dim played As Card = Flip(frm, "X")
        Assert.True(mine.TimerEnabled)
        ' Turning up a card starts this player's clock. Pumping messages until 0:01 shows lets
        ' Timer1 tick once.
        Pump(Function() Figures(mine)(0).StartsWith("Time 0:01"))
        Assert.Equal({"Time 0:01   Turns 0", "Time 0:01   Turns 0"}, Figures(mine))
        Drag(frm, played, "Discard")
        ' The discard ends the turn, which stops the clock and adds one turn to both figures. The
        ' computer's panel has counted its own turn too.
        Assert.False(mine.TimerEnabled)
        Assert.Equal({"Time 0:01   Turns 1", "Time 0:01   Turns 1"}, Figures(mine))
        Assert.EndsWith("Turns 1", Figures(pcs)(1))

        ' Here PrepGame clears only the round figures, while File New clears the whole game on
        ' both panels.
        frm.PrepGame(2, -1)
        Assert.Equal({"Time 0:00   Turns 0", "Time 0:01   Turns 1"}, Figures(mine))
        frm.mnuFileNew.PerformClick()
        Assert.Equal({"Time 0:00   Turns 0", "Time 0:00   Turns 0"}, Figures(mine))
        Assert.Equal({"Time 0:00   Turns 0", "Time 0:00   Turns 0"}, Figures(pcs))
    End Sub

    <Fact>
    Public Sub AboutBoxAndItsHomePage()
        Dim labels As New List(Of String)
        ' The About box is modal, so its labels are read and its home page button is pressed from
        ' onShown while it is still open.
        Using dlg As New Dialogs(onShown:=Sub(f)
                                              Dim about As AboutBox1 = f
                                              labels.AddRange({about.LabelProductName.Text, about.LabelVersion.Text, about.LabelCopyright.Text,
                                                               about.LabelCompanyName.Text, about.TextBoxDescription.Text})
                                              about.btnHomePg.PerformClick()
                                          End Sub)
            frm.AboutToolStripMenuItem.PerformClick()
            Assert.Equal({"About The Game of Trash"}, dlg.Seen)
        End Using
        Assert.Equal({"The Game of Trash", "Version 1.0.0.0", "Copyright © cardgames.example", "cardgames.example",
                      "The Game of Trash: a card game for one player, or for you against the computer."}, labels)
        Assert.True(Application.OpenForms.OfType(Of frmBrowser).Single.Visible)
    End Sub
End Class
