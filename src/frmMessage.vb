' Shows one message from ShowMessage with an OK button that closes it.
Public Class frmMessage
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
