''' <summary>
''' The game's state, which frmSurface creates on its first Load and hands to the cards and to
''' frmRegister.
''' </summary>
Public Class MyApp
    Public ImageList1 As ImageList
    Public ImageList2 As ImageList
    Public ValidXYs As New ValidXYList
    Public JokersYN As Boolean = My.Settings.JokersYN
    Public JokersWildYN As Boolean = My.Settings.JokersWildYN
    Public ShowStats As Boolean = My.Settings.ShowStatsYN
    Public ShowedWinner As Boolean
    Public LicenseState As Consts.LicenseState = Consts.LicenseState.Unlicensed
    Public TrialExpiration As Date

    Public Sub New()
        VerifyRegistration()
    End Sub

    ''' <summary>
    ''' A licence code is checked against the saved address. A trial code is its expiry date as
    ''' yyyyMMdd followed by the service's signature of the address and that date.
    ''' </summary>
    Public Sub VerifyRegistration()
        Dim addr As String = My.Settings.UserEmailAddr
        Dim trial As String = My.Settings.TrialCode

        LicenseState = Consts.LicenseState.Unlicensed
        If Consts.IsValidLicense(My.Settings.UnlockCode, addr) Then
            LicenseState = Consts.LicenseState.Licensed
        ElseIf Len(trial) > 8 AndAlso Date.TryParseExact(Left(trial, 8), "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, TrialExpiration) _
                AndAlso Consts.IsValidLicense(Mid(trial, 9), addr & "|" & Left(trial, 8)) Then
            If TrialExpiration < Today Then
                LicenseState = Consts.LicenseState.TrialLicenseExpired
            Else
                LicenseState = Consts.LicenseState.TrialLicenseGood
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lays out the spots for the card size. Player 2's two rows lie on top, turned towards player
    ''' 1, whose rows lie below; each row holds five slots. Left of the slots one column holds
    ''' P2Temp, Deck, Discard and P1Temp, clear of the turn arrow at x 5 to 82 (96 where Mono
    ''' scales it up). Every player's spots are laid out, whatever the number of players.
    ''' </summary>
    Public Sub ResetPlayerCount(ByVal cdSize As Consts.CardSize, ByVal iPlayers As Integer)
        Dim stepX As Integer = 70
        Dim stepY As Integer = 110
        Dim rows(3) As Integer
        Dim i As Integer

        If cdSize = Consts.CardSize.Big Then
            stepX = 90
            stepY = 136
        End If
        rows(0) = 60
        rows(1) = rows(0) + stepY
        rows(2) = rows(1) + stepY + 15
        rows(3) = rows(2) + stepY

        ValidXYs.Clear()
        ValidXYs.Add(New ValidXY("P2Temp", 100, rows(0)))
        ValidXYs.Add(New ValidXY("Deck", 100, rows(1)))
        ValidXYs.Add(New ValidXY("Discard", 100, rows(2)))
        ValidXYs.Add(New ValidXY("P1Temp", 100, rows(3)))
        For i = 1 To 5
            ValidXYs.Add(New ValidXY("P2C" & (i + 5), 100 + stepX * (6 - i), rows(0)))
            ValidXYs.Add(New ValidXY("P2C" & i, 100 + stepX * (6 - i), rows(1)))
            ValidXYs.Add(New ValidXY("P1C" & i, 100 + stepX * i, rows(2)))
            ValidXYs.Add(New ValidXY("P1C" & (i + 5), 100 + stepX * i, rows(3)))
        Next
    End Sub
End Class
