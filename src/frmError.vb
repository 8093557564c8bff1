' Shows an error's line, description, procedure and module. Send passes the report to SendError;
' ShowError enables it only when checkActivation found the network.
Public Class frmError
    Private Sub btnSend_Click(sender As System.Object, e As System.EventArgs) Handles btnSend.Click
        SendError("Line: " & lblLineNumber.Text & vbCrLf & "Description: " & lblDescription.Text & vbCrLf &
                  "Procedure: " & lblProcedure.Text & vbCrLf & "Module: " & lblModule.Text & vbCrLf & "Status: " & lblStatus.Text)
        Me.Close()
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
