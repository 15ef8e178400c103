''' <summary>
''' Shows the user's saved email address, trial code and unlock code, and sets the form's controls
''' and message from the license state of the shared MyApp instance. From here the user can request
''' a trial code or a license from a SOAP service, or type in a license and save it. SetMyApp must
''' be called before the form loads, because the Load handler and every successful path use that app
''' reference. Each success writes the new value to My.Settings, saves, and then calls
''' app.VerifyRegistration.
''' </summary>
Public Class frmRegister

    ''' <summary>
    ''' Nothing until SetMyApp runs, and the Load handler reads app.LicenseState without a check.
    ''' </summary>
    Private app As MyApp
    ''' <summary>
    ''' One service proxy is created with the form and reused by the trial-code and license buttons.
    ''' </summary>
    Private SOAPSvc As New solmera.Service()

    Public Sub SetMyApp(ByVal Value As MyApp)
        app = Value
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmRegister_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim msg As String = ""

        txtEmailAddr.Text = My.Settings.UserEmailAddr
        txtTrialCode.Text = My.Settings.TrialCode
        txtLicense.Text = My.Settings.UnlockCode

        ' The confirmation field starts hidden and is shown again only in the Unlicensed case, the
        ' one state that enables the trial-code button.
        txtEmailAddr2.Visible = False

        ' Only these four states are handled; any other value leaves the buttons as designed and
        ' the message empty.
        Select Case app.LicenseState

            Case Consts.LicenseState.Licensed
                btnGetTrialCode.Enabled = False
                btnGetLicense.Enabled = False
                btnSaveLicense.Enabled = False
                txtLicense.ReadOnly = True
                txtEmailAddr.ReadOnly = True
                msg = "Thank you for purchasing our game. We really appreciate it and hope you enjoy playing The Game of Trash."

            Case Consts.LicenseState.Unlicensed
                btnGetTrialCode.Enabled = True
                msg = "Please obtain a Trial Code so you can evaluate our game. " _
                    & "We hope you will purchase our game for the modest " _
                    & "amount we request, but we want you to try it first because we do not offer refunds."
                txtEmailAddr2.Visible = True

            Case Consts.LicenseState.TrialLicenseExpired
                btnGetTrialCode.Enabled = False
                msg = "Your trial code has expired. We hope you will purchase a License Code for the modest " _
                    & "amount we request so that you can continue to enjoy our game."

            Case Consts.LicenseState.TrialLicenseGood
                btnGetTrialCode.Enabled = False
                msg = "Thank you for trying our game. We hope you will purchase it for the modest " _
                    & "amount we request, but we want you to try it first because we do not offer refunds."

        End Select

        ' The label always follows the confirmation field's visibility.
        lblEmailAddr2.Visible = txtEmailAddr2.Visible

        ' With the confirmation row hidden, the trial-code row moves up into its place and the
        ' license row is aligned to the trial-code column. The license controls are shown only in
        ' this case.
        If Not txtEmailAddr2.Visible Then
            lblTrialCode.Top = lblEmailAddr2.Top
            txtTrialCode.Top = txtEmailAddr2.Top
            lblLicense.Left = lblTrialCode.Left
            txtLicense.Left = txtTrialCode.Left
            lblLicense.Visible = True
            txtLicense.Visible = True
        End If

        txtMsg.Text = msg
        txtMsg.Visible = True

    End Sub

    Private Sub btnGetCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetTrialCode.Click

        Dim ok As Boolean
        Dim msg As String = ""

        If txtEmailAddr.Text = "" Then
            ok = False
            msg = "Please enter an email address before continuing."
        Else
            ok = Consts.IsValidEmailAddr(txtEmailAddr.Text)
            If Not ok Then
                msg = "Please fix the email address and try again."
            End If
        End If

        If ok Then
            ' A second, matching entry is required before a trial code is requested.
            If txtEmailAddr2.Text = "" Then
                ok = False
                msg = "Please re-enter your email address to cofirm the spelling."
            Else
                ok = (txtEmailAddr2.Text.ToUpper = txtEmailAddr.Text.ToUpper)
                If Not ok Then
                    msg = "The email addresses you entered do not match. Please fix and try again."
                End If
            End If

            If ok Then
                Try
                    Dim code As String

                    ' Any exception from this call or the saves below goes to the catch, which
                    ' only shows a generic message. A failed call therefore stores nothing.
                    code = SOAPSvc.GetTrialCode(txtEmailAddr.Text)
                    txtTrialCode.Text = code
                    ' The code and email are saved before VerifyRegistration is called.
                    My.Settings.TrialCode = code
                    My.Settings.UserEmailAddr = txtEmailAddr.Text
                    My.Settings.Save()
                    app.VerifyRegistration()

                    ' The code variable is reused here to hold the success message.
                    code = "Your Trial Code is all set. We hope you enjoy playing The Game of Trash."
                    txtMsg.Text = code

                Catch ex As Exception
                    msg = "An unexpected error occurred. Sorry for the inconvenience."
                    MessageBox.Show(msg)
                End Try
            Else
                MessageBox.Show(msg)
            End If
        Else
            MessageBox.Show(msg)
        End If

    End Sub

    Private Sub btnGetLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetLicense.Click

        Dim ok As Boolean
        Dim msg As String = ""

        If txtEmailAddr.Text = "" Then
            ok = False
            msg = "Please enter an email address before continuing."
        Else
            ok = Consts.IsValidEmailAddr(txtEmailAddr.Text)
            If Not ok Then
                msg = "Please fix the email address and try again."
            End If
        End If

        If ok Then
            Dim lic As String
            ' A failed service call is handled the same way as an empty reply, so the user is sent
            ' to the purchase offer.
            Try
                lic = SOAPSvc.GetLicense(txtEmailAddr.Text)
            Catch ex As Exception
                lic = ""
            End Try

            If lic = "" Then
                ok = False
            Else
                ' A license from the service is still checked locally against the typed email. A
                ' license that fails this check is not stored and leads to the purchase offer.
                ok = Consts.IsValidLicense(lic, txtEmailAddr.Text)
                If ok Then
                    txtLicense.Text = lic
                    My.Settings.UnlockCode = lic
                    My.Settings.Save()
                    app.VerifyRegistration()
                    lic = "Thank you for purchasing our game. " _
                        & "We really appreciate it and hope you enjoy playing The Game of Trash."
                    txtMsg.Text = lic
                End If
            End If

            ' Reached when there is no license or when it is invalid.
            If Not ok Then
                msg = "You will be taken to PayPal's web site to purchase your License Code." _
                    & " You do not need a PayPal account to use their site (you can use a credit card instead)." _
                    & vbLf & "Please be sure to provide your email account on the " _
                    & "PayPal form - we will send your personal License Code to that email address within one business day." _
                    & vbLf & "Ready to continue?"
                Dim ans As Integer = MsgBox(msg, MsgBoxStyle.YesNo, "Purchase a License Code")
                If ans = MsgBoxResult.Yes Then
                    ' The browser form opens modeless, so this form stays open.
                    Dim b As New frmBrowser
                    b.Text = "Purchase a Licence Code using PayPal"
                    b.WebBrowser1.Url = New System.Uri("https://www.paypal.com/cgi-bin/webscr?cmd=_s-xclick&hosted_button_id=YOUR_BUTTON_ID", UriKind.Absolute)
                    b.Show()
                End If
            End If

        Else
            MessageBox.Show(msg)
        End If

    End Sub

    Private Sub btnSaveLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveLicense.Click

        ' Both fields are needed to check a license. When either is empty, the handler only beeps
        ' and shows no message.
        If txtLicense.Text = "" OrElse txtEmailAddr.Text = "" Then
            Beep()
            Exit Sub
        End If

        ' The license is checked against the email typed now, and that email is saved with it. A
        ' license is never stored with an address it was not checked against.
        Dim ok As Boolean = Consts.IsValidLicense(txtLicense.Text, txtEmailAddr.Text)

        If ok Then
            My.Settings.UserEmailAddr = txtEmailAddr.Text
            My.Settings.UnlockCode = txtLicense.Text
            My.Settings.Save()
            ' Only the license field is locked here. The buttons keep their current state until
            ' the form is loaded again.
            txtLicense.ReadOnly = True
            app.VerifyRegistration()

        Else
            Dim msg As String = "The License Code you entered is not valid."
            MsgBox(msg, MsgBoxStyle.Exclamation)
        End If

    End Sub

End Class
