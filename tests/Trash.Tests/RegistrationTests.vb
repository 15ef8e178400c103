''' <summary>
''' Checks the registration form, the licence state read from saved settings, the licence gate on
''' card moves, and every call to the licence web service. Tests that reach the service first start
''' the HTTP listener from StartService at the address the settings name. That listener answers
''' every SOAP request with a fault, so no code is ever granted. Dispose closes every open form and
''' reloads the settings, undoing what a test set.
''' </summary>
Public Class RegistrationTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each open As Form In Application.OpenForms.Cast(Of Form).ToList
            open.Dispose()
        Next
        ' Reload reads the settings back from their store, dropping the addresses and codes a test
        ' assigned without saving.
        Global.Trash.My.MySettings.Default.Reload()
    End Sub

    ''' <summary>
    ''' The state is forced after the MyApp constructor has already run VerifyRegistration. The
    ''' service is started first because the form's buttons call it.
    ''' </summary>
    Private Function RegisterForm(ByVal state As Consts.LicenseState) As frmRegister
        StartService()
        Dim app As New MyApp
        app.LicenseState = state
        Dim reg As New frmRegister
        reg.SetMyApp(app)
        reg.Show()
        Return reg
    End Function

    ''' <summary>
    ''' Only the unlicensed form enables the trial-code button and shows the confirmation field in
    ''' place of the licence field. Every form except the licensed one enables Get Licence, and only
    ''' the licensed form makes the licence field read-only.
    ''' </summary>
    <Theory>
    <InlineData(Consts.LicenseState.Licensed, False, False, "Thank you for purchasing our game.")>
    <InlineData(Consts.LicenseState.Unlicensed, True, True, "Please obtain a Trial Code")>
    <InlineData(Consts.LicenseState.TrialLicenseExpired, False, False, "Your trial code has expired.")>
    <InlineData(Consts.LicenseState.TrialLicenseGood, False, False, "Thank you for trying our game.")>
    Public Sub RegisterMenuOpensTheFormForTheLicenceState(ByVal state As Consts.LicenseState, ByVal trialButton As Boolean, ByVal confirmField As Boolean, ByVal msg As String)
        Dim frm As frmSurface = NewTable(licensed:=False)
        frm.app.LicenseState = state
        Dim shown As frmRegister = Nothing
        Dim seen As New List(Of Boolean)
        ' Dialogs hands the modal form over before answering it, so its controls are read while it
        ' is still shown.
        Using dlg As New Dialogs(onShown:=Sub(f)
                                              shown = f
                                              seen.AddRange({shown.btnGetTrialCode.Enabled, shown.txtEmailAddr2.Visible, shown.txtLicense.Visible,
                                                             shown.btnGetLicense.Enabled, shown.txtLicense.ReadOnly})
                                              Assert.StartsWith(msg, shown.txtMsg.Text)
                                          End Sub)
            frm.mnuToolsRegInfo.PerformClick()
            Assert.Equal({"Registration"}, dlg.Seen)
        End Using
        Dim licensed As Boolean = state = Consts.LicenseState.Licensed
        Assert.Equal({trialButton, confirmField, Not confirmField, Not licensed, licensed}, seen)
    End Sub

    <Fact>
    Public Sub GetTrialCodeChecksTheAddressThenAsksTheService()
        Dim reg As frmRegister = RegisterForm(Consts.LicenseState.Unlicensed)
        Using dlg As New Dialogs
            ' Each entry trips the next check in turn: an empty address, an address with no dot
            ' after the @, an empty confirmation, and a confirmation that differs. The last pair
            ' differs only in letter case and passes, so the form asks the service, whose refusal
            ' yields the error message.
            For Each entry As String() In {({"", ""}), ({"player@example", ""}), ({"player@example.com", ""}),
                                           ({"player@example.com", "player@example.org"}), ({"player@example.com", "PLAYER@example.com"})}
                reg.txtEmailAddr.Text = entry(0)
                reg.txtEmailAddr2.Text = entry(1)
                reg.btnGetTrialCode.PerformClick()
            Next
            Assert.Equal({"Please enter an email address before continuing.", "Please fix the email address and try again.",
                          "Please re-enter your email address to cofirm the spelling.",
                          "The email addresses you entered do not match. Please fix and try again.",
                          "An unexpected error occurred. Sorry for the inconvenience."}, dlg.Seen)
        End Using
        ' After the refusal, no trial code is left in the field or in the settings.
        Assert.Equal("", reg.txtTrialCode.Text)
        Assert.Equal("", Global.Trash.My.MySettings.Default.TrialCode)
    End Sub

    <Fact>
    Public Sub GetLicenseCodeRefusedOffersThePurchasePage()
        Dim reg As frmRegister = RegisterForm(Consts.LicenseState.TrialLicenseGood)
        Using dlg As New Dialogs(DialogResult.Yes)
            ' With no address, the first click only warns. With an address, the service refuses
            ' the licence, and the form asks about the purchase page. Dialogs answers Yes, so that
            ' page opens in frmBrowser.
            reg.btnGetLicense.PerformClick()
            reg.txtEmailAddr.Text = "player@example.com"
            reg.btnGetLicense.PerformClick()
            Assert.Equal(2, dlg.Seen.Count)
            Assert.Equal("Please enter an email address before continuing.", dlg.Seen(0))
            Assert.StartsWith("You will be taken to PayPal's web site", dlg.Seen(1))
        End Using
        Assert.Equal("Purchase a Licence Code using PayPal", Application.OpenForms.OfType(Of frmBrowser).Single.Text)
        Assert.Equal("", reg.txtLicense.Text)
    End Sub

    <Fact>
    Public Sub SaveLicenseBeepsWhenEmptyAndRefusesAWrongCode()
        Dim reg As frmRegister = RegisterForm(Consts.LicenseState.TrialLicenseGood)
        Using dlg As New Dialogs
            ' An empty code raises no dialog.
            reg.btnSaveLicense.PerformClick()
            Assert.Empty(dlg.Seen)
            reg.txtEmailAddr.Text = "player@example.com"
            ' This text decodes as Base64 but was never signed by the service for this address, so
            ' it reaches the signature check and is refused. The field stays editable and nothing
            ' is saved.
            reg.txtLicense.Text = Convert.ToBase64String(New Byte(255) {})
            reg.btnSaveLicense.PerformClick()
            Assert.Equal({"The License Code you entered is not valid."}, dlg.Seen)
        End Using
        Assert.False(reg.txtLicense.ReadOnly)
        Assert.Equal("", Global.Trash.My.MySettings.Default.UnlockCode)
    End Sub

    <Fact>
    Public Sub SavedCodesThatTheServiceDidNotSignLicenseNothing()
        ' The unlock code fails the signature check. The trial code starts with a date that parses
        ' as yyyyMMdd, but its tail is only the Base64 of the address-and-date text itself, not a
        ' signature of it. VerifyRegistration therefore leaves the state Unlicensed through both
        ' branches.
        With Global.Trash.My.MySettings.Default
            .UserEmailAddr = "player@example.com"
            .UnlockCode = Convert.ToBase64String(New Byte(255) {})
            .TrialCode = "29991231" & Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("PLAYER@EXAMPLE.COM|29991231"))
        End With
        Assert.Equal(Consts.LicenseState.Unlicensed, New MyApp().LicenseState)
        ' Text that is not Base64 makes FromBase64String throw FormatException, which
        ' IsValidLicense turns into False. The trial code fails sooner, because its first eight
        ' characters are not a date.
        Global.Trash.My.MySettings.Default.UnlockCode = "not a code"
        Global.Trash.My.MySettings.Default.TrialCode = "not a code"
        Assert.Equal(Consts.LicenseState.Unlicensed, New MyApp().LicenseState)
    End Sub

    <Fact>
    Public Sub LicenceGateOnCardMoves()
        Dim frm As frmSurface = NewTable(licensed:=False)
        Using dlg As New Dialogs
            ' On an unlicensed table the click turns nothing up, and a message points the player
            ' to the Tools menu.
            Dim cd As Card = Flip(frm, "X")
            Assert.False(cd.FaceUp)
            Assert.Equal({"You have not obtained a valid License Code for this game. Please see the Tools menu."}, dlg.Seen)

            ' A trial that ran out three days ago nags on every tenth click but still plays.
            frm.app.LicenseState = Consts.LicenseState.TrialLicenseExpired
            ' The expiry date is set directly because the state alone does not say how long ago
            ' the trial ended. The message count staying at 1 shows this click raised no nag.
            frm.app.TrialExpiration = Today.AddDays(-3)
            cd = Flip(frm, "X")
            Assert.True(cd.FaceUp)
            Assert.Equal(1, dlg.Seen.Count)

            ' After a month it nags on every click and moves nothing.
            frm.app.TrialExpiration = Today.AddDays(-40)
            ' The drag is refused, so the card stays on Deck, and the nag is the second message
            ' recorded.
            Drag(frm, cd, "Discard")
            Assert.Equal("Deck", cd.ClosestValidXY.Name)
            Assert.StartsWith("Your Trial License Code has expired.", dlg.Seen(1))
        End Using
    End Sub

    <Fact>
    Public Sub EveryServiceOperationReachesTheServiceAndReportsItsRefusal()
        Dim url As String = StartService()
        Dim svc As New solmera.Service
        ' The client's Url equals the settings address that StartService reads, so every call
        ' reaches the local listener.
        Assert.Equal(url, svc.Url)
        Dim calls As New Dictionary(Of String, Action) From {
            {"WebAdd", Sub() svc.WebAdd(1, 2)}, {"WebMultiply", Sub() svc.WebMultiply(3, 4)},
            {"GetLicense", Sub() svc.GetLicense("player@example.com")}, {"GetTrialCode", Sub() svc.GetTrialCode("player@example.com")},
            {"AddLicense", Sub() svc.AddLicense("player@example.com", "code")}, {"NotTaken", Sub() svc.NotTaken("code", True)}}
        For Each op As KeyValuePair(Of String, Action) In calls
            ' The listener's fault arrives as a SoapException whose message is the faultstring:
            ' the operation name, its arguments in brackets, then the refusal.
            Dim ex As Web.Services.Protocols.SoapException = Assert.Throws(Of Web.Services.Protocols.SoapException)(op.Value)
            Assert.StartsWith(op.Key & "(", ex.Message)
            Assert.EndsWith("refused: this licence service grants nothing.", ex.Message)
        Next
    End Sub

    <Fact>
    Public Sub EveryAsyncOperationReportsTheRefusalThroughItsCompletedEvent()
        StartService()
        Dim svc As New solmera.Service
        Dim errors As New Concurrent.ConcurrentDictionary(Of String, Exception)
        ' Calls under way together each need their own user state, and may complete on other threads.
        AddHandler svc.WebAddCompleted, Sub(s, e) errors(e.UserState) = e.Error
        AddHandler svc.WebMultiplyCompleted, Sub(s, e) errors(e.UserState) = e.Error
        AddHandler svc.GetLicenseCompleted, Sub(s, e) errors(e.UserState) = e.Error
        AddHandler svc.GetTrialCodeCompleted, Sub(s, e) errors(e.UserState) = e.Error
        AddHandler svc.AddLicenseCompleted, Sub(s, e) errors(e.UserState) = e.Error
        AddHandler svc.NotTakenCompleted, Sub(s, e) errors(e.UserState) = e.Error
        ' Each call passes its operation name as user state, and the handlers use it as the
        ' dictionary key, so six keys mean every completion arrived.
        svc.WebAddAsync(1, 2, "WebAdd")
        svc.WebMultiplyAsync(3, 4, "WebMultiply")
        svc.GetLicenseAsync("player@example.com", "GetLicense")
        svc.GetTrialCodeAsync("player@example.com", "GetTrialCode")
        svc.AddLicenseAsync("player@example.com", "code", "AddLicense")
        svc.NotTakenAsync("code", False, "NotTaken")
        ' Pump waits at most twenty seconds; if a completion never comes, the final count check
        ' fails.
        Pump(Function() errors.Count = 6)
        For Each op As KeyValuePair(Of String, Exception) In errors
            Assert.IsType(Of Web.Services.Protocols.SoapException)(op.Value)
            Assert.StartsWith(op.Key & "(", op.Value.Message)
        Next
        Assert.Equal(6, errors.Count)
    End Sub
End Class
