' On load, sets the version text and attaches link data to both link labels; each click handler
' passes that data to Process.Start, so the shell opens it.
Public Class frmAbout
    Private Sub frmAbout_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.lblVersion.Text = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision
        lnklblEmail.Text = "support@vendor.example"
        lnklblWeb.Text = "www.vendor.example"
        ' The link covers the whole text, so this must come after the Text is set.
        lnklblEmail.Links.Add(0, Len(lnklblEmail.Text), "mailto:support@vendor.example")
        lnklblWeb.Links.Add(0, Len(lnklblWeb.Text), "www.vendor.example")
    End Sub

    Private Sub lnklblEmail_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnklblEmail.LinkClicked
        ' The mailto: prefix makes the shell open the default mail client.
        System.Diagnostics.Process.Start(e.Link.LinkData.ToString)
    End Sub

    Private Sub lnklblWeb_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnklblWeb.LinkClicked
        System.Diagnostics.Process.Start(e.Link.LinkData.ToString)
    End Sub

End Class
