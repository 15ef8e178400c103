''' <summary>
''' Tells who won the round, from Consts.TheWinner, which frmSurface.ShowWinner sets.
''' </summary>
Public Class frmWinner

    Private Sub frmWinner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Consts.TheWinner = Consts.WhoWon.WinnerIsYou Then
            lblWinner.Text = "You win!"
        Else
            lblWinner.Text = "I win!"
        End If
    End Sub
End Class
