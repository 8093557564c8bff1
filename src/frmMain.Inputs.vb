' Collects the user's trace inputs, such as milestone IDs with names, or a start and end task ID,
' and runs traces against the active Microsoft Project schedule through objProject.
' Release_Milestone filters the schedule with a reusable task filter, saves each unfinished task's
' constraint and deadline into vMilestones and vDeadlines, then clears them so the schedule can
' recalculate freely. Restore_Milestones puts those saved values back, so it must follow
' Release_Milestone. Each activation of the form copies the working profile's field choices into
' the trace settings, and LoadRoutine disables tracing when Project is in edit mode or has no
' tasks.
Partial Public Class frmMain
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Two filtered passes over unfinished tasks: the first keeps tasks whose ending field is set
  ''' (non-zero when the field name contains "Number", otherwise a greater-than text test), saves
  ''' their constraint and sets it to As Soon As Possible; the second keeps tasks with a deadline,
  ''' saves it and sets it to NA. Arrays are sized to the selection count plus one, so for 3
  ''' selected tasks ReDim gives rows 0 to 3 and row 0 stays empty. If a selected task is finished
  ''' or has a blank ending field, the filter did not take effect, and the user is warned.
  ''' </summary>
  Sub Release_Milestone()

10:     Dim bStillCalculating As Boolean
20:     Dim iTask As Integer
30:     Dim objTask As Object

60:     On Error GoTo L0

70:     bStillCalculating = False

80:     StatBar("Releasing Major Events")

90:     Do_OutlineShowAllTasks()

100:    objProject.FilterApply("ALL TASKS")

110:    If InStr(sEndingField, "Number") Then
120:        objProject.FilterEdit(Name:=sMYfilter, TaskFilter:=True, Create:=True _
           , OverwriteExisting:=True, fieldName:=sEndingField, test:="does not equal" _
           , Value:="0", ShowInMenu:=False, ShowSummaryTasks:=False)
130:        objProject.FilterEdit(Name:=sMYfilter, TaskFilter:=True, fieldName:="", NewFieldName:="Actual Finish", test:="equals" _
           , Value:="NA", Operation:="And", ShowSummaryTasks:=False)
    Else
150:        objProject.FilterEdit(Name:=sMYfilter, TaskFilter:=True, Create:=True _
           , OverwriteExisting:=True, fieldName:=sEndingField, test:="is greater than" _
           , Value:="                  ", ShowInMenu:=False, ShowSummaryTasks:=False)
160:        objProject.FilterEdit(Name:=sMYfilter, TaskFilter:=True, fieldName:="", NewFieldName:="Actual Finish", test:="equals" _
           , Value:="NA", Operation:="And", ShowSummaryTasks:=False)
    End If

180:    objProject.FilterApply(Name:=sMYfilter)

190:    If AreThereRecords() Then
200:        objProject.SelectSheet()
210:        ReDim vMilestones(objProject.ActiveSelection.Tasks.Count, 2)
220:        iTask = 1
230:        For Each objTask In objProject.ActiveSelection.Tasks
240:            If IsDate(objTask.ActualFinish) Or Trim(objTask.GetField(objProject.FieldNameToFieldConstant(sEndingField))) = "" Then bStillCalculating = True

250:            vMilestones(iTask, 0) = objTask.ID
260:            vMilestones(iTask, 1) = objTask.ConstraintType
270:            vMilestones(iTask, 2) = objTask.ConstraintDate

280:            objTask.ConstraintType = "As Soon As Possible"
290:            iTask = iTask + 1
        Next
    Else
320:        vMilestones = VariantType.Null
    End If

340:    StatBar("Releasing Deadlines")

350:    objProject.FilterEdit(Name:=sMYfilter, TaskFilter:=True, Create:=True _
       , OverwriteExisting:=True, fieldName:="Deadline", test:="does not equal" _
       , Value:="NA", ShowInMenu:=False, ShowSummaryTasks:=False)

360:    objProject.FilterEdit(Name:=sMYfilter, TaskFilter:=True, fieldName:="", NewFieldName:="Actual Finish", test:="equals" _
       , Value:="NA", Operation:="And", ShowSummaryTasks:=False)

370:    objProject.FilterApply(Name:=sMYfilter)

380:    If AreThereRecords() Then
390:        objProject.SelectSheet()
400:        ReDim vDeadlines(objProject.ActiveSelection.Tasks.Count, 1)
410:        iTask = 1
420:        For Each objTask In objProject.ActiveSelection.Tasks

430:            vDeadlines(iTask, 0) = objTask.ID
440:            vDeadlines(iTask, 1) = objTask.Deadline
450:            objTask.Deadline = "NA"
460:            iTask = iTask + 1
        Next
    Else
490:        vDeadlines = VariantType.Null
    End If

510:    If bStillCalculating Then ShowMessage("The Filter_Network_Trace filter is not being accepted by MS Project. Please ensure your Gantt view is not corrupted and will accept filters.")

520:    objProject.CalculateAll()

530:    On Error GoTo 0
540:    Exit Sub

' Erl reports the last numbered label reached before the failure, which is why each statement
' carries a label.
L0:
550:    ShowError(Erl, Err.Number & "-" & Err.Description, "Release_Milestone", "frmMain", "")

  End Sub

  ''' <summary>
  ''' Skips either array when it is not an array, for example when the release pass found no
  ''' records. Loops start at 1 to match the fill, and rows with a non-numeric ID are passed over.
  ''' Milestones are restored before deadlines, and the schedule is recalculated once at the end.
  ''' </summary>
  Sub Restore_Milestones()
10:     Dim iTask As Integer

20:     On Error GoTo L0

30:     If vMilestones IsNot Nothing And IsArray(vMilestones) Then
40:         StatBar("Restoring Major Events")
50:         For iTask = 1 To UBound(vMilestones)
60:             If IsNumeric(vMilestones(iTask, 0)) Then
70:                 objProject.ActiveProject.Tasks(vMilestones(iTask, 0)).ConstraintType = vMilestones(iTask, 1)
80:                 objProject.ActiveProject.Tasks(vMilestones(iTask, 0)).ConstraintDate = vMilestones(iTask, 2)
          End If
      Next
    End If

120:    If vDeadlines IsNot Nothing And IsArray(vDeadlines) Then
130:        StatBar("Restoring Deadlines")
140:        For iTask = 1 To UBound(vDeadlines)
150:            If IsNumeric(vDeadlines(iTask, 0)) Then
160:                objProject.ActiveProject.Tasks(vDeadlines(iTask, 0)).Deadline = vDeadlines(iTask, 1)
          End If
      Next
    End If

200:    objProject.CalculateAll()

210:    On Error GoTo 0
220:    Exit Sub

' A failure on any row stops the rest of the restore and reports the label reached.
L0:
230:    ShowError(Erl, Err.Number & "-" & Err.Description, "Restore_Milestones", "frmMain", "")

  End Sub

  ''' <summary>
  ''' Expands the outline so collapsed subtasks can be selected by the filters. Any error from
  ''' Project is ignored.
  ''' </summary>
  Private Sub Do_OutlineShowAllTasks()
10:     On Error Resume Next

20:     objProject.OutlineShowAllTasks()
  End Sub


  ''' <summary>
  ''' Adds a row of ID, milestone name and the task's current finish date, but only when the ID
  ''' names an existing task and is not already listed. The duplicate check compares text exactly,
  ''' so "5" and "05" count as different entries. Both boxes are cleared after a valid ID even if it
  ''' was a duplicate.
  ''' </summary>
  Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
10:     Const iNumCol As Integer = 2

20:     Dim vSelection(0, iNumCol) As String
30:     Dim dtFinishDate As Date
40:     Dim bAlreadyInList As Integer
    Dim objListViewItem As ListViewItem

50:     bAlreadyInList = 0

60:     On Error GoTo L0

70:     If txtID.Text = "" Or txtMilestone.Text = "" Then
80:         ShowMessage("Please enter a value for ID and Milestone.")
90:         Exit Sub
    End If

110:    If isTask(txtID.Text) Then
120:        dtFinishDate = objProject.ActiveProject.Tasks(CLng(txtID.Text)).Finish
130:        For Each objListViewItem In lstView.Items
140:            If objListViewItem.Text = txtID.Text Then
150:                bAlreadyInList = 1
        End If
      Next
180:        If bAlreadyInList = 0 Then
190:            vSelection(0, 0) = txtID.Text
200:            vSelection(0, 1) = txtMilestone.Text
210:            vSelection(0, 2) = dtFinishDate
220:            updateListView(vSelection)
      End If
240:        txtID.Text = ""
250:        txtMilestone.Text = ""
    Else
270:        ShowMessage("ID not found")
    End If


290:    txtID.Focus()

300:    lblCount.Text = lstView.Items.Count & " items to " & lblDirection.Text

310:    On Error GoTo 0
320:    Exit Sub

' Reports the failing label through ShowError, as the other handlers do.
L0:
330:    ShowError(Erl, Err.Number & "-" & Err.Description, "btnAdd_Click", "frmMain", "")

  End Sub


  ''' <summary>
  ''' Removes every selected row and refreshes the count caption, which keeps the same format as in
  ''' btnAdd_Click.
  ''' </summary>
  Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
    Dim counter As Integer

    ' Walking backwards keeps the index of each row not yet visited unchanged as earlier rows are
    ' removed.
    For counter = lstView.Items.Count - 1 To 0 Step -1
      If lstView.Items(counter).Selected = True Then
        lstView.Items(counter).Remove()
      End If
    Next counter
    ' No row is selected after removal, so delete is disabled until a new selection is made.
    btnDelete.Enabled = False
    lblCount.Text = lstView.Items.Count & " items to " & lblDirection.Text

  End Sub

  ''' <summary>
  ''' Both IDs must be filled in. Each is then checked on its own, so the user can get two "not
  ''' found" messages in one click. Tracing runs only when both exist, inside the prepare and
  ''' end_prepare pair.
  ''' </summary>
  Private Sub btnTraceBetween_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTraceBetween.Click
10:     On Error GoTo L0

20:     Dim bOK As Boolean

30:     bOK = True

40:     If Not Verify_Trace_Field() Then Exit Sub

50:     If txtStartID.Text <> "" And txtEndID.Text <> "" Then
60:         If Not isTask(txtStartID.Text) Then
70:             bOK = False
80:             ShowMessage("Starting ID not found")
      End If
100:        If Not isTask(txtEndID.Text) Then
110:            bOK = False
120:            ShowMessage("Ending ID not found")
      End If
140:        If bOK Then
150:            StatBar("TraceBetween in progress")
160:            prepare()
170:            TraceBetween(txtStartID.Text, txtEndID.Text)
180:            end_prepare()
190:            StatBar("")
200:            ShowMessage("Process Complete")
      End If
    Else
230:        ShowMessage("You must enter a starting task ID and an ending task ID")
240:        txtStartID.Focus()
    End If

260:    Exit Sub

' Any error from the trace steps jumps here, and the completion message is not shown.
L0:
270:    ShowError(Erl, Err.Number & "-" & Err.Description, "btnTraceBetween_Click", "frmMain", "")

  End Sub

  ''' <summary>
  ''' Total slack tracing and appending exclude each other: checking one disables the other box.
  ''' </summary>
  Private Sub chkTotalSlackTrace_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTotalSlackTrace.CheckStateChanged
    If chkTotalSlackTrace.Checked Then
      chkAppend.Enabled = False
    Else
      chkAppend.Enabled = True
    End If
  End Sub

  ''' <summary>
  ''' The mirror of the handler above, keeping the two options mutually exclusive.
  ''' </summary>
  Private Sub chkAppend_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAppend.CheckStateChanged
    If chkAppend.Checked Then
      chkTotalSlackTrace.Enabled = False
    Else
      chkTotalSlackTrace.Enabled = True
    End If
  End Sub


  ''' <summary>
  ''' Runs on every activation, not just the first, so changes to the working profile made while the
  ''' form was hidden are picked up when it returns.
  ''' </summary>
  Private Sub Form_Activate() Handles Me.Activated
20:     On Error GoTo L0

30:     If bFromLoad Then
40:         bFromLoad = False
    End If
60:     sEndingField = WorkingProfile.cbEndingField
70:     sTraceField = WorkingProfile.cbTraceField
80:     sDurationField = WorkingProfile.cbDurationField
90:     sTargetDate = WorkingProfile.cbTargetDate
100:    sSecondaryField = WorkingProfile.cbSecondaryField
110:    iRLRPredThresh = WorkingProfile.iRLRPredThresh
120:    iRLRCountThresh = WorkingProfile.iRLRCountThresh

130:    LoadFormValues()

140:    Select Case WorkingProfile.cbTraceField
      ' A non-empty trace field is shown by its custom name, after parseFieldName extracts the
      ' field part.
      Case Is <> ""
160:            lblPointsIdentifier.Text = GetCustomName(parseFieldName(WorkingProfile.cbTraceField))
      Case Else
180:            lblPointsIdentifier.Text = "None Selected"
    End Select


200:    On Error GoTo 0
210:    Exit Sub
' Reports the failing label through ShowError.
L0:
220:    ShowError(Erl, Err.Number & "-" & Err.Description, "Form_Activate", "frmMain", "")

  End Sub

  ''' <summary>
  ''' With Project in edit mode, or with a schedule of zero tasks, both trace buttons and the
  ''' redundant links menu are disabled, but form values still load. Backward tracing is selected by
  ''' default. The download menu is enabled only when sUpdatePage is non-empty.
  ''' </summary>
  Private Sub LoadRoutine()
10:     Dim iTotalRecords As Integer

60:     On Error GoTo L0


70:     If InEditMode() Then
80:         ShowMessage("This tool cannot be utilized while Microsoft Project is in edit mode.")
90:         btnTraceOneWay.Enabled = False
100:        btnTraceBetween.Enabled = False
110:        RedundantLinksToolStripMenuItem.Enabled = False
    Else
130:        iTotalRecords = objProject.ActiveProject.Tasks.Count
140:        If iTotalRecords < 1 Then
150:            ShowMessage("This tool cannot be utilized without a valid schedule loaded.")
160:            btnTraceOneWay.Enabled = False
170:            btnTraceBetween.Enabled = False
180:            RedundantLinksToolStripMenuItem.Enabled = False
      End If
    End If

210:    LoadFormValues()

220:    rbtnTraceBackward.Checked = True

230:    DownloadUpdateToolStripMenuItem.Enabled = sUpdatePage <> ""

240:    Exit Sub
' Reports the failing label through ShowError.
L0:
250:    ShowError(Erl, Err.Number & "-" & Err.Description, "LoadRoutine", "frmMain", "")

  End Sub

End Class
