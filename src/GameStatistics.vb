''' <summary>
''' A player's statistics panel: the time and the number of turns of the current round and of the
''' whole game. The clocks run only while the timer is enabled.
''' </summary>
Public Class GameStatistics

    ''' <summary>
    ''' ResetRound clears only the round figure; ResetBoth clears the whole game's as well. The
    ''' round figure is cleared either way.
    ''' </summary>
    Public Enum gsReset
        ResetRound
        ResetBoth
    End Enum

    ''' <summary>
    ''' Seconds, one per Timer1 tick. ShowFigures splits them into minutes and two-digit seconds, so
    ''' 125 shows as 2:05.
    ''' </summary>
    Private m_iRoundSecs As Integer
    Private m_iGameSecs As Integer
    Private m_iRoundTurns As Integer
    Private m_iGameTurns As Integer

    Public Sub New()
        InitializeComponent()
        ShowFigures()
    End Sub

    Public Sub ResetClock(ByVal what As gsReset)
        m_iRoundSecs = 0
        If what = gsReset.ResetBoth Then m_iGameSecs = 0
        ShowFigures()
    End Sub

    Public Sub ResetTurns(ByVal what As gsReset)
        m_iRoundTurns = 0
        If what = gsReset.ResetBoth Then m_iGameTurns = 0
        ShowFigures()
    End Sub

    Public Sub EnableTimer()
        Timer1.Enabled = True
    End Sub

    Public Sub DisableTimer()
        Timer1.Enabled = False
    End Sub

    Public ReadOnly Property TimerEnabled() As Boolean
        Get
            Return Timer1.Enabled
        End Get
    End Property

    Public Sub IncrementTurns()
        m_iRoundTurns += 1
        m_iGameTurns += 1
        ShowFigures()
    End Sub

    ''' <summary>
    ''' Both clocks advance together, and no reset clears the game clock alone, so the game time
    ''' never falls below the round time.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        m_iRoundSecs += 1
        m_iGameSecs += 1
        ShowFigures()
    End Sub

    ''' <summary>
    ''' Five lines split by vbLf. HelpAndStatisticsTests reads the round's figures from the second
    ''' line and the game's from the fourth, so the line order matters.
    ''' </summary>
    Private Sub ShowFigures()
        lblStats.Text = String.Format("This Round" & vbLf & "  Time {0}:{1:00}   Turns {2}" & vbLf & _
            "Whole Game" & vbLf & "  Time {3}:{4:00}   Turns {5}", _
            m_iRoundSecs \ 60, m_iRoundSecs Mod 60, m_iRoundTurns, m_iGameSecs \ 60, m_iGameSecs Mod 60, m_iGameTurns)
    End Sub
End Class
