' Runs the add-in's main window. It keeps the smallest remaining slack found for each task,
' answers the menu commands, and shows major events in a list that sorts by whichever column is
' clicked. addTotalSlack writes into the active project's tasks, and on failure it raises the
' shared bStopTrace flag. Loading the form and picking a profile both go through LoadRoutine. The
' list draws only its headers itself, and each column click passes the column, the direction and
' the column's Tag to lvwColSorter before sorting.
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Converts TotalSlack from minutes to working days and keeps the smaller of that value and any
    ''' value already in the duration field, writing tagText along with it, so repeated calls keep
    ''' the minimum. For example, 960 minutes at 8 hours per day gives 2: a stored 3 is replaced by
    ''' 2 and the new tag, while a stored 1 is left alone with its old tag. Assigning the Double to
    ''' an Integer rounds, so 720 minutes gives 1.5, which is stored as 2.
    ''' </summary>
    Public Sub addTotalSlack(ByVal endID As Long, ByVal tagText As String)
10:     Dim iTotalSlack As Integer
20:     Dim Slack As Integer
30:     On Error GoTo errHandler

40:     iTotalSlack = objProject.ActiveProject.Tasks(endID).TotalSlack / 60 / objProject.ActiveProject.HoursPerDay
        '*********************** check slack here ****************************
50:     If objProject.ActiveProject.Tasks(endID).GetField(lDurationFieldID) <> "" Then
60:         Slack = objProject.ActiveProject.Tasks(endID).GetField(lDurationFieldID)
70:         If iTotalSlack < Slack Then
80:             objProject.ActiveProject.Tasks(endID).SetField(lDurationFieldID, CStr(iTotalSlack))
90:             objProject.ActiveProject.Tasks(endID).SetField(lTraceFieldID, tagText)
100:        End If
110:    Else
120:        objProject.ActiveProject.Tasks(endID).SetField(lDurationFieldID, CStr(iTotalSlack))
130:        objProject.ActiveProject.Tasks(endID).SetField(lTraceFieldID, tagText)
140:    End If
150:    Exit Sub

' Any failure ends up here, including a field value that cannot be read as a number; the error is
' reported and bStopTrace is raised.
errHandler:
160:    Call ShowError(Erl, Err.Number & "-" & Err.Description, "AddTotalSlack", "frmMain", "")
170:    bStopTrace = True
    End Sub

    Private Sub RemoveLinksToolStripMenuItem_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RemoveLinksToolStripMenuItem.CheckedChanged
        WorkingProfile.RemoveLinks = RemoveLinksToolStripMenuItem.Checked
    End Sub

    Private Sub SettingsToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles SettingsToolStripMenuItem.Click
        Dim frm As New frmSettings
        ShowAndPositionForm(frm)
    End Sub

    ''' <summary>
    ''' bProductUpdate is True only while the prompt is open, and it is cleared whether or not the
    ''' user accepts.
    ''' </summary>
    Private Sub DownloadUpdateToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DownloadUpdateToolStripMenuItem.Click
        bProductUpdate = True
        Dim sUpgradeLink As String

        sUpgradeLink = "https://www.obterel.example/" & sUpdatePage

        If MsgBox("An update for your product is available for download." & vbCrLf & vbCrLf &
                  "Would you like to visit the download website now?", vbQuestion + vbYesNo, "OBTEREL Network Trace 2020") = vbYes Then

            Call System.Diagnostics.Process.Start(sUpgradeLink)

        End If

        bProductUpdate = False
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub DocumentationToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DocumentationToolStripMenuItem.Click
        Dim sUserGuideLink As String
        ' The path is built from the add-in assembly's folder, so the lookup does not depend on
        ' the host application's current folder.
        sUserGuideLink = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(AddinModule.CurrentInstance.GetType().Assembly.Location), USERGUIDEFILENAME)

        If System.IO.File.Exists(sUserGuideLink) Then
            System.Diagnostics.Process.Start(sUserGuideLink)
        Else
            ShowMessage("Could not find the offline help documentation installed on your computer. The tool expects the file to be installed here:" & vbCrLf & vbCrLf & sUserGuideLink)
        End If

    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Dim frm As New frmAbout
        ShowAndPositionForm(frm)
    End Sub

    Private Sub cbProfile_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbProfile.SelectedIndexChanged
        ' While bSettingProfile is True the change is ignored, so code that sets the combo under
        ' that flag does not trigger LoadRoutine.
        If bSettingProfile = False Then
            sCurrentProfile = cbProfile.Text
            WorkingProfile.ProfileName = sCurrentProfile
            LoadRoutine()
        End If
    End Sub

    Private Sub lstView_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstView.SelectedIndexChanged
        ' This handler only ever enables the button; nothing here disables it again when the
        ' selection is cleared.
        If lstView.Items.Count > 0 Then
            btnDelete.Enabled = True
        End If
    End Sub

    Private Sub frmMain_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Call LoadRoutine()

        colID.Width = WIDTH_ID
        colMajorEvent.Width = WIDTH_MajorEvent
        colDate.Width = WIDTH_Date
    End Sub

    Private Sub LimitedToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles LimitedToolStripMenuItem.Click
        Call RedundantLinkReport(True)
    End Sub

    Private Sub FullToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FullToolStripMenuItem.Click
        Call RedundantLinkReport(False)
    End Sub

    Private Sub lstView_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles lstView.DrawColumnHeader

        Dim backBrush As New SolidBrush(SystemColors.ControlLight)
        Dim foreBrush As New SolidBrush(SystemColors.ControlDarkDark)
        Dim myPen As New Pen(foreBrush)
        ' The outline is one pixel shorter than the bounds because DrawRectangle covers Height + 1
        ' rows; without this, the bottom edge would fall outside the header.
        Dim myRect As New Rectangle(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height - 1)

        e.Graphics.FillRectangle(backBrush, e.Bounds)
        e.Graphics.DrawRectangle(myPen, myRect)
        e.DrawText(TextFormatFlags.VerticalCenter)
        myPen.Dispose() : foreBrush.Dispose() : backBrush.Dispose()
    End Sub

    Private Sub lstView_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles lstView.DrawItem
        ' With owner drawing on, rows and cells go back to the default renderer, so only the
        ' headers look custom.
        e.DrawDefault = True
    End Sub

    Private Sub lstView_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles lstView.DrawSubItem
        e.DrawDefault = True
    End Sub

    ''' <summary>
    ''' A new column always starts ascending, and clicking the same column again flips the
    ''' direction. For example, clicking column 1 three times gives Ascending, Descending,
    ''' Ascending, and a click on column 2 after that gives Ascending.
    ''' </summary>
    Private Sub lstView_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lstView.ColumnClick
        ' Determine the new sort order. 
        If e.Column <> iSortCol Then
            iSortCol = e.Column
            mySortOrder = SortOrder.Ascending
        Else
            If mySortOrder = SortOrder.Ascending Then
                mySortOrder = SortOrder.Descending
            Else
                mySortOrder = SortOrder.Ascending
            End If
        End If

        ' Re-assign the default ListViewItem Comparer 
        ' with the custom Comparer with appropriate information. 
        ' The CustomSorter does not sort.
        ' It just contains the comparer information
        lstView.ListViewItemSorter = lvwColSorter
        ' Set the parameters on which the Custom Sort will happen. 
        lvwColSorter.SortColumn = e.Column
        lvwColSorter.SortOrder = mySortOrder
        ' The comparison type is read from the clicked column's Tag on every click.
        lvwColSorter.SortDataType = lstView.Columns(e.Column).Tag
        ' Perform the sort with these new sort options. 
        lstView.Sort()
    End Sub
End Class
