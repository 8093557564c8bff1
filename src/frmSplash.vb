' Shows the startup screen with the version and the current year. After the designer's one-second
' timer fires, it checks that a project is open and that activation passes. The tick handler sets
' bShowMain and closes the form. FormClosed then opens frmMain modally only when bShowMain is
' True, so the main form runs inside the splash's closing handler.
Imports Microsoft.VisualBasic

Public Class frmSplash
    Public AppInstance As Object
    Dim bSplashLoaded As Boolean
    Dim bShowMain As Boolean

    Private Sub frmSplash_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim sAppVersion As String

        sAppEXEName = My.Application.Info.AssemblyName.ToLower()

        sAppVersion = My.Application.Info.Version.Major & "." &
                      My.Application.Info.Version.Minor & "." &
                      My.Application.Info.Version.Build

        lblVersion.Text = "Version " & sAppVersion
        lblCopyright.Text = "© " & Year(Now) & " OBTEREL - All Rights Reserved."

        bSplashLoaded = False

    End Sub

    Private Sub SplashTimer_Tick(sender As System.Object, e As System.EventArgs) Handles SplashTimer.Tick
        SplashTimer.Stop()
        SplashTimer.Enabled = False
        ' The flag keeps the checks to a single pass even if another tick arrives.
        If bSplashLoaded = False Then
            bSplashLoaded = True

            If objProject.Projects.Count <> 0 Then

                If checkActivation() Then
                    bShowMain = True
                    Me.Close()
                Else
                    bShowMain = False
                    bSplashLoaded = False
                    Me.Close()
                End If

            Else
                ShowMessage("No Microsoft Project File Loaded. Closing Application")
                bSplashLoaded = False
                Me.Close()

            End If
        End If

        bSplashLoaded = True
    End Sub

    Private Sub frmSplash_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If bShowMain Then
            oMainForm = New frmMain
            oMainForm.ShowDialog()
        End If
    End Sub
End Class
