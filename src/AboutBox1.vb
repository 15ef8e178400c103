' Fills the About box's caption, labels and description from the application's assembly
' information when the form loads, and opens a separate browser form when the home-page button is
' clicked. Only the load handler and the button handler are wired to events by Handles clauses. A
' failure to open the browser form ends in a message box rather than an unhandled exception.
Partial Public NotInheritable Class AboutBox1

    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set the title of the form.
        Dim applicationTitle As String
        ' An empty title falls back to the assembly name without its extension, so the caption is
        ' never just "About ".
        If My.Application.Info.Title <> "" Then
            applicationTitle = My.Application.Info.Title
        Else
            applicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("About {0}", applicationTitle)
        ' Initialize all of the text displayed on the About Box.
        Me.LabelProductName.Text = My.Application.Info.ProductName
        Me.LabelVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName
        Me.TextBoxDescription.Text = My.Application.Info.Description
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub btnHomePg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHomePg.Click
        ' Any exception from creating or showing the browser form is caught, reported as a
        ' permissions problem, and the handler returns.
        Try
            Dim oFrm As New frmBrowser
            oFrm.Show()
        Catch ex As Exception
            Dim sStr As String
            sStr = "It seems the program was not granted permission when installed to allow it to"
            sStr &= " open a browser window." + vbLf + _
                "Cannot display www.cardgames.example at this time."
            MessageBox.Show(sStr, "Unable To Display Window")
            Return
        End Try
    End Sub
End Class
