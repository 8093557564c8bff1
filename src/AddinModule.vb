' The add-in's module, which the host creates and connects, handing it HostApplication. Its command
' opens the tool: the splash checks for an open project and the licence before the main form opens.
Public Class AddinModule
    Inherits AddinExpress.MSO.ADXAddinModule

    ''' <summary>
    ''' The module the host created; checkActivation and the documentation link read it.
    ''' </summary>
    Public Shared CurrentInstance As AddinModule

    Public Sub New()
        CurrentInstance = Me
    End Sub

    Public Sub NetworkTraceButton_Click(sender As Object, e As EventArgs)
        objProject = HostApplication
        CheckForPastProfs()
        Dim oSplash As New frmSplash
        oSplash.AppInstance = HostApplication
        oSplash.ShowDialog()
    End Sub
End Class
