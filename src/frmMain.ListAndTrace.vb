' Builds a list of task IDs on the form and traces the project's dependency network from each of
' them. GetFieldValues filters the project down to the tasks whose chosen field is not blank,
' sorts them by finish and loads each task's ID, a field value and its finish date into the list,
' dropping older rows with the same ID. The trace button clears the output custom fields, then
' passes each listed row to TraceForward or TraceBackward, and stops early once bStopTrace is set.
' Both routines save the active filter in sCurrFilter, and bracket their work with prepare and
' end_prepare.
Option Strict Off
Option Explicit On

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Requires both sTraceField and sEndingField to be set. sField is the field the filter tests
    ''' for a non-blank value, and sFieldVal is the field ID read with GetField into the second
    ''' column. If the filter leaves 3 tasks, task1 is redimensioned to rows 0 to 2 and columns 0 to
    ''' 2, replacing the initial 2 by 2 array.
    ''' </summary>
    Private Sub GetFieldValues(ByVal sField As String, ByVal sFieldVal As Long)
10:     Dim iCount As Integer
20:     Dim ta As Object
30:     Dim t As Integer
40:     Dim task1(,) As String = New String(1, 1) {} '  Array with task info

        '**********************************************************************
        '   Macro written to perform a network trace from the first task with
        '   one displayed on a ListView control.
        '**********************************************************************

80:     On Error GoTo GetFieldValues_Err

90:     If sTraceField = "" Or sEndingField = "" Then
100:        ShowMessage("Please enter the trace field and the ending point field.")
110:        Exit Sub
        End If

130:    prepare()

        'save the current filter to re-apply it later
140:    sCurrFilter = objProject.ActiveProject.CurrentFilter

150:    objProject.FilterApply(Name:="All Tasks") 'remove all filters
160:    objProject.Sort(Key1:="ID", Ascending1:=True, Renumber:=False)
        'turn on the filter to show those that DO NOT meet the criteria 
170:    Call Do_OutlineShowAllTasks()
180:    objProject.FilterEdit(Name:=sMYfilter, TaskFilter:=True, Create:=True, OverwriteExisting:=True, fieldName:=sField, test:="does not equal", Value:="", ShowInMenu:=False, ShowSummaryTasks:=False)
        'apply the filter to show those that DO NOT meet the criteria 
190:    objProject.FilterApply(Name:=sMYfilter)
        'see if any exceptions were found
200:    If AreThereRecords() = False Then
210:        ShowMessage("No values found")
            'prepare for end
220:    Else
            'fine, we have records, so do a sort
240:        objProject.Sort(Key1:="Finish", Outline:=False)
            'select all the filtered tasks
250:        objProject.SelectSheet()
260:        ta = objProject.ActiveSelection.Tasks
            'count number of tasks
270:        Dim iCb As Integer
            ' Before each selected task is stored, any list row whose text equals its ID is
            ' removed, so reloading the same tasks does not duplicate them. The comparison relies
            ' on Option Strict Off to compare the string with the late-bound ID.
            Dim taitem As Object
280:        iCb = ta.Count

290:        ReDim task1(iCb - 1, 2)
300:        iCount = 1
310:        For Each taitem In ta
                'remove items that will be duplicated
320:            For t = lstView.Items.Count - 1 To 0 Step -1
330:                If lstView.Items.Item(t).Text = taitem.ID Then
                        ' The removal loop counts down from the last index, so removing a row
                        ' never shifts a row that has not been checked yet.
                        lstView.Items.Remove(lstView.Items.Item(t))
                    End If
340:            Next
350:            task1(iCount - 1, 0) = CStr(taitem.ID)
360:            task1(iCount - 1, 1) = CStr(taitem.GetField(sFieldVal))
370:            task1(iCount - 1, 2) = Format(taitem.Finish, "Short Date")
380:            iCount += 1
390:        Next

            'call the function that will update the ListView
400:        Call updateListView(task1)

410:        lblCount.Text = lstView.Items.Count & " items to " & lblDirection.Text   'number of items shown on ListView
        End If

        'This will get rid of extra filters showing all tasks and re-apply original filter
420:    objProject.FilterApply(Name:=sCurrFilter)
430:    objProject.Sort(Key1:="ID", Ascending1:=True, Renumber:=False)

440:    end_prepare()

450:    Exit Sub

' After logging the error with its line label, the handler still reapplies sCurrFilter and the ID
' sort. This keeps the project from being left under the temporary filter.
GetFieldValues_Err:
460:    ShowError(Erl(), Err.Number & "-" & Err.Description, "GetFieldValues", "frmMain", "")

        'This will get rid of extra filters showing all tasks and re-apply original filter
470:    objProject.FilterApply(Name:=sCurrFilter)
480:    objProject.Sort(Key1:="ID", Ascending1:=True, Renumber:=False)

490:    end_prepare()

    End Sub


    ''' <summary>
    ''' Moves the selection to the first row and reads the selected task count. IsNumeric of a count
    ''' is true, so the result depends on whether that read raises an error, not on the count's
    ''' value.
    ''' </summary>
    Function AreThereRecords() As Boolean
        'this function will return true if records are found.
10:     On Error GoTo ArethereRecords_Err
20:     objProject.SelectBeginning()
30:     If IsNumeric(objProject.ActiveSelection.Tasks.Count) = True Then
40:         AreThereRecords = True
50:     Else
60:         AreThereRecords = False
70:     End If
80:     On Error GoTo 0
90:     Exit Function

' Any error while selecting or counting is treated as no records.
ArethereRecords_Err:
100:    AreThereRecords = False
    End Function


    ''' <summary>
    ''' The field checks run before prepare, so a failed check exits without needing end_prepare.
    ''' bStopTrace is reset before tracing so an earlier stop request cannot cut this run short.
    ''' With a total slack backward trace, each listed task gets its target date as a
    ''' finish-no-later-than constraint and the project is recalculated, so slack reflects that date
    ''' during TraceBackward. The task is then returned to as soon as possible, and milestones are
    ''' released before the loop and restored after it. For three rows, the status bar shows "Trace
    ''' back Item 2 of 3" on the second row.
    ''' </summary>
    Private Sub btnTraceOneWay_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnTraceOneWay.Click
10:     Dim LB As ListViewItem
20:     Dim i As Integer

30:     On Error GoTo btnTraceOneWay_Click_Err

        'save the current filter to re-apply it later
40:     sCurrFilter = objProject.ActiveProject.CurrentFilter

        'hide ms project warnings
50:     objProject.DisplayAlerts = False

60:     If Verify_Trace_Field() = False Then Exit Sub
70:     If Verify_Slack_Trace_Fields() = False Then Exit Sub

        'prepare procedure for speed since we are going to do possibly thousands of tasks
80:     prepare()

        'create ending field
90:     If lstView.Items.Count = 0 Then
100:        ShowMessage("Please enter at least one ID to trace.")
110:    Else

130:        objProject.CustomFieldSetFormula(FieldID:=lTraceFieldID, Formula:="""""")
140:        objProject.CustomFieldProperties(FieldID:=lTraceFieldID, Attribute:=1, SummaryCalc:=11, GraphicalIndicators:=False, Required:=False)
150:        objProject.CustomFieldProperties(FieldID:=lTraceFieldID, Attribute:=0, SummaryCalc:=10, GraphicalIndicators:=False, Required:=False)

160:        If chkTotalSlackTrace.Checked = True Then
170:            objProject.CustomFieldSetFormula(FieldID:=lDurationFieldID, Formula:="""""")
180:            objProject.CustomFieldProperties(FieldID:=lDurationFieldID, Attribute:=1, SummaryCalc:=11, GraphicalIndicators:=False, Required:=False)
190:            objProject.CustomFieldProperties(FieldID:=lDurationFieldID, Attribute:=0, SummaryCalc:=10, GraphicalIndicators:=False, Required:=False)

200:            objProject.CustomFieldSetFormula(FieldID:=lSecondaryFieldID, Formula:="""""")
210:            objProject.CustomFieldProperties(FieldID:=lSecondaryFieldID, Attribute:=1, SummaryCalc:=11, GraphicalIndicators:=False, Required:=False)
220:            objProject.CustomFieldProperties(FieldID:=lSecondaryFieldID, Attribute:=0, SummaryCalc:=10, GraphicalIndicators:=False, Required:=False)
230:        End If

240:        bStopTrace = False 'force this to false

250:        If rbtnTraceForward.Checked = True Then
260:            StatBar("Trace forward in progress")
                'this process doesn't run in the background since a status bar is used.  In addition, the
                'data needed is already in the listview
270:            txtStartID.Enabled = False
280:            txtEndID.Enabled = False
290:            i = 1
300:            For Each LB In lstView.Items
310:                StatBar("Trace forward Item " & i & " of " & lstView.Items.Count)
320:                TraceForward(CInt(LB.Text), LB.SubItems(1).Text, i, lstView.Items.Count)
330:                i += 1 'increment record counter
340:                If bStopTrace = True Then Exit For
350:            Next LB
360:        End If

370:        If rbtnTraceBackward.Checked = True Then
380:            StatBar("Trace back in progress")
                'this process doesn't run in the background since a status bar is used.  In addition, the
                'data needed is already in the listview
390:            txtStartID.Enabled = False
400:            txtEndID.Enabled = False
410:            i = 1

420:            If chkTotalSlackTrace.Checked = True Then Call Release_Milestone()

430:            For Each LB In lstView.Items
440:                StatBar("Trace back Item " & i & " of " & lstView.Items.Count)
450:                If chkTotalSlackTrace.Checked = True Then
460:                    objProject.ActiveProject.Tasks(CLng(LB.Text)).ConstraintDate = objProject.ActiveProject.Tasks(CLng(LB.Text)).GetField(lTargetDateID)
470:                    objProject.ActiveProject.Tasks(CLng(LB.Text)).ConstraintType = 7 'finish no later than
480:                    objProject.CalculateAll()
490:                End If

500:                TraceBackward(CInt(LB.Text), LB.SubItems(1).Text, i, lstView.Items.Count)
510:                If chkTotalSlackTrace.Checked = True Then
520:                    objProject.ActiveProject.Tasks(CLng(LB.Text)).ConstraintDate = "NA"
530:                    objProject.ActiveProject.Tasks(CLng(LB.Text)).ConstraintType = 0 'as soon as possible
540:                End If

550:                i += 1 'increment record counter
560:                If bStopTrace = True Then Exit For
570:            Next LB

580:            If chkTotalSlackTrace.Checked = True Then Call Restore_Milestones()

                'This will get rid of extra filters showing all tasks and re-apply original filter
590:            objProject.SelectBeginning()
600:            objProject.FilterApply(Name:=sCurrFilter)
610:            objProject.Sort(Key1:="ID", Ascending1:=True, Renumber:=False)
620:        End If


630:        StatBar("")
640:        ShowMessage("Process Complete")
650:        On Error GoTo 0
        End If
660:    end_prepare()

670:    Exit Sub

' Reports the error with the failing line label. A failed backward trace first puts back the task
' constraint, the released milestones and the saved filter, then calls end_prepare.
btnTraceOneWay_Click_Err:
680:    ShowError(Erl(), Err.Number & "-" & Err.Description, "btnTraceOneWay_Click", "frmMain", "")
681:    If rbtnTraceBackward.Checked = True And Not LB Is Nothing Then
682:        If chkTotalSlackTrace.Checked = True Then
683:            objProject.ActiveProject.Tasks(CLng(LB.Text)).ConstraintDate = "NA"
684:            objProject.ActiveProject.Tasks(CLng(LB.Text)).ConstraintType = 0 'as soon as possible
685:            Call Restore_Milestones()
686:        End If
687:        objProject.SelectBeginning()
688:        objProject.FilterApply(Name:=sCurrFilter)
689:        objProject.Sort(Key1:="ID", Ascending1:=True, Renumber:=False)
        End If
690:    end_prepare()
    End Sub


End Class
