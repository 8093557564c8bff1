' Finds predecessor links of not-yet-started tasks that CheckCR flags, and can delete them.
' RedundantLinkReport walks the tasks and, for each ordered pair of a task's predecessors, asks
' CheckCR whether a test link from the second to the first fails. Each hit becomes a row in
' xlArray, counted by ixlCount. When the profile allows it, the hit also goes through RemoveLink,
' which keeps a deletion only if no dates move. The filled array is passed to Output_To_Excel,
' while updateListView and ArraySort merge three-column rows into the list view in date order.
Imports MSProject = Microsoft.Office.Interop.MSProject

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Profiles are reloaded at first open and when the combo box text differs from WorkingProfile.ProfileName.
    ''' </summary>
    Public Sub LoadFormValues()
        Dim sTemp As String

        If WorkingProfile.ProfileName Is Nothing OrElse WorkingProfile.ProfileName <> cbProfile.Text Then
            LoadProfiles(Me)
        End If

        sTemp = WorkingProfile.RemoveLinks
        If sTemp <> "" Then WorkingProfile.RemoveLinks = sTemp

    End Sub

    ''' <summary>
    ''' Merges the shown rows and arrToAdd into arrCurrent, sorts them and rebuilds the list. iSize
    ''' is a last index, not a count: with 2 rows shown and arrToAdd indexed 0 to 1, iSize is 2 + 1
    ''' = 3, so rows 0 to 3 are used. Column 2 of every row must parse with CDate.
    ''' </summary>
    Private Sub updateListView(ByRef arrToAdd(,) As String)
        '*****************************************
        'This routine writes the trace results from the current user to the screen
        'This is the only routine that should update the screen
        '*****************************************
10:     On Error GoTo vbErrorHandler
20:     Dim lstRow As System.Windows.Forms.ListViewItem
30:     Dim lstItem As System.Windows.Forms.ListViewItem
40:     Dim arrRowSplit() As String
50:     Dim arrCurrent(,) As String
60:     Dim i As Integer
70:     Dim j As Integer
80:     Dim iSize As Integer

        'Set row(s) to be added
90:     If lstView.Items.Count = 0 Then
100:        iSize = UBound(arrToAdd)
110:    Else
120:        iSize = lstView.Items.Count + UBound(arrToAdd)
130:    End If

140:    ReDim arrCurrent(iSize, 2)

        'Add existing elements to local working array
150:    i = 0
160:    For Each lstItem In lstView.Items
170:        arrCurrent(i, 0) = lstItem.Text
180:        arrCurrent(i, 1) = lstItem.SubItems(1).Text
190:        arrCurrent(i, 2) = lstItem.SubItems(2).Text
200:        i = i + 1
210:    Next
220:    lstView.Items.Clear()

        'Add new elements to local working array
230:    For j = 0 To UBound(arrToAdd)
240:        arrCurrent(i + j, 0) = arrToAdd(j, 0)
250:        arrCurrent(i + j, 1) = arrToAdd(j, 1)
260:        arrCurrent(i + j, 2) = arrToAdd(j, 2)
270:    Next

        'Sort the working array (currently sorts by last modified date)
280:    ArraySort(arrCurrent)

        'Add items to listview control
290:    For i = 0 To UBound(arrCurrent)
300:        arrRowSplit = {arrCurrent(i, 0), arrCurrent(i, 1), Format(CDate(arrCurrent(i, 2)), "Short Date")}
310:        lstRow = New System.Windows.Forms.ListViewItem(arrRowSplit)
320:        lstView.Items.Add(lstRow)
330:    Next

340:    Exit Sub
' An error reaching here after Clear leaves only the rows added before it on screen.
vbErrorHandler:
350:    Call ShowError(Erl, Err.Number & "-" & Err.Description, "updateListView", "frmMain", "")

    End Sub

    ''' <summary>
    ''' Every row is compared with every row, and whole rows are swapped when row ii's date is
    ''' earlier than row jj's, which leaves column 2 ascending. For dates 2 then 1, the check at
    ''' ii=1, jj=0 swaps them into 1 then 2. Equal dates are never swapped.
    ''' </summary>
    Private Sub ArraySort(ByRef arrToSort(,) As String)
        Dim ii As Integer
        Dim jj As Integer
        Dim xx As String
        Dim yy As String
        Dim zz As String

        For ii = 0 To UBound(arrToSort)
            For jj = 0 To UBound(arrToSort)
                If CDate(arrToSort(ii, 2)) < CDate(arrToSort(jj, 2)) Then
                    xx = arrToSort(jj, 0)
                    yy = arrToSort(jj, 1)
                    zz = arrToSort(jj, 2)
                    arrToSort(jj, 0) = arrToSort(ii, 0)
                    arrToSort(jj, 1) = arrToSort(ii, 1)
                    arrToSort(jj, 2) = arrToSort(ii, 2)
                    arrToSort(ii, 0) = xx
                    arrToSort(ii, 1) = yy
                    arrToSort(ii, 2) = zz
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Tasks are skipped when they are empty, have an ActualStart that is not a date, or have fewer
    ''' than two predecessors. For each objPred1, the inner loop stops at the first objPred2 for
    ''' which CheckCR returns True, so each link is reported at most once. With bLimited, a task
    ''' with 5 predecessors and a threshold of 3 pairs only the first 3 and shows counts such as
    ''' 2:3.
    ''' </summary>
    Private Sub RedundantLinkReport(ByVal bLimited As Boolean)
10:     On Error GoTo vbErrorHandler

20:     Dim i As Integer
30:     Dim j As Integer
40:     Dim k As Integer
50:     Dim l As Integer
60:     Dim iStartingTaskCount As Integer
70:     Dim objTask As MSProject.Task
80:     Dim objPred1 As MSProject.Task
90:     Dim objPred2 As MSProject.Task

120:    If Not Verify_Trace_Field() Then Exit Sub

130:    Call prepare()
140:    ixlCount = 0
150:    iStartingTaskCount = objProject.ActiveProject.Tasks.Count

160:    ReDim xlArray(10000, ixlCols)

170:    For Each objTask In objProject.ActiveProject.Tasks
180:        i = i + 1
190:        Call StatBar("Evaluating " & i & " of " & iStartingTaskCount)

200:        If Not objTask Is Nothing Then
210:            If Not IsDate(objTask.ActualStart) Then
220:                j = objTask.PredecessorTasks.Count
230:                If j > 1 Then
240:                    If bLimited And j > iRLRPredThresh Then j = iRLRPredThresh
250:                    k = 0
260:                    For Each objPred1 In objTask.PredecessorTasks
270:                        k = k + 1
280:                        If bLimited AndAlso k > iRLRPredThresh Then Exit For
290:                        l = 0
300:                        For Each objPred2 In objTask.PredecessorTasks
310:                            l = l + 1
320:                            If bLimited AndAlso l > iRLRPredThresh Then Exit For
330:                            Call StatBar("Evaluating " & i & " of " & iStartingTaskCount & " (" & k & ":" & j & "," & l & ":" & j & ")")

340:                            If objPred1.UniqueID <> objPred2.UniqueID Then
350:                                If CheckCR(objPred1, objPred2) Then

360:                                    ixlCount = ixlCount + 1

370:                                    xlArray(ixlCount, ixlFromID) = objPred1.ID
380:                                    xlArray(ixlCount, ixlFromUID) = objPred1.UniqueID
390:                                    xlArray(ixlCount, ixlFromName) = objPred1.Name
400:                                    xlArray(ixlCount, ixlToID) = objTask.ID
410:                                    xlArray(ixlCount, ixlToUID) = objTask.UniqueID
420:                                    xlArray(ixlCount, ixlToName) = objTask.Name
430:                                    If WorkingProfile.RemoveLinks Then xlArray(ixlCount, ixlDeleted) = RemoveLink(objPred1, objTask)

440:                                    If bLimited AndAlso ixlCount = iRLRCountThresh Then GoTo Done
450:                                    Exit For
460:                                End If
470:                            End If
480:                        Next
490:                    Next
500:                End If
510:            End If
520:        End If
530:    Next
' This point is reached after the loop or through the bLimited cap. Excel output happens only when
' at least one finding exists.
Done:
540:    If ixlCount <> 0 Then
550:        Call Output_To_Excel()
560:    Else
570:        Call ShowMessage("No redundant links identified")
580:    End If

590:    Call end_prepare()

600:    Call StatBar("")
610:    Call ShowMessage("Process Complete")
620:    Exit Sub

' On an error nothing is exported and end_prepare still runs, but the status bar is not cleared.
vbErrorHandler:
630:    Call ShowError(Erl, Err.Number & "-" & Err.Description, "RedundantLinkReport", "frmMain", "")
640:    Call end_prepare()

    End Sub

    ''' <summary>
    ''' Start and Finish of both tasks are cut to Short Date, so a shift within the same day does
    ''' not count. The function deletes the first dependency of oFromTask whose To task has
    ''' oToTask's ID, recalculates, and returns True only if all four dates match. Otherwise it
    ''' re-adds the link with the saved type and lag. Lag is kept as text divided by 480, so 960 is
    ''' restored as 2.
    ''' </summary>
    Public Function RemoveLink(ByVal oFromTask As MSProject.Task,
                               ByVal oToTask As MSProject.Task) As Boolean
10:     Dim oDependency As Object
20:     Dim sLag As String
30:     Dim iLinkType As Integer
40:     Dim dFromTaskStart As Date
50:     Dim dFromTaskFinish As Date
60:     Dim dToTaskStart As Date
70:     Dim dToTaskFinish As Date
80:     Dim dFromTaskStart2 As Date
90:     Dim dFromTaskFinish2 As Date
100:    Dim dToTaskStart2 As Date
110:    Dim dToTaskFinish2 As Date

120:    Dim sStatus As String

130:    On Error GoTo vbErrorHandler
140:    sStatus = StatusStrip.Text
150:    Call StatBar(sStatus & " - Attempting Delete")

160:    dFromTaskStart = Format(oFromTask.Start, "Short Date")
170:    dFromTaskFinish = Format(oFromTask.Finish, "Short Date")
180:    dToTaskStart = Format(oToTask.Start, "Short Date")
190:    dToTaskFinish = Format(oToTask.Finish, "Short Date")

200:    For Each oDependency In oFromTask.TaskDependencies
210:        If oDependency.To.ID = oToTask.ID Then

220:            iLinkType = oDependency.Type
230:            If oDependency.Lag = 0 Then
240:                sLag = 0
250:            Else
260:                sLag = oDependency.Lag / 480
270:            End If
280:            oDependency.Delete()
290:            GoTo Deleted
300:        End If
310:    Next

320:    Call ShowError("NA", "Unexpected process error. Unable to locate dependency (" & oFromTask.ID & ":" & oToTask.ID & "). Close this project file without saving. ", "RemoveLink", "frmMain", "")

' This label is also reached after the "unable to locate" message, so the comparison still runs
' even though nothing was deleted.
Deleted:
330:    Call StatBar(sStatus & " - Analyzing Impact")
340:    objProject.CalculateProject()

350:    dFromTaskStart2 = Format(oFromTask.Start, "Short Date")
360:    dFromTaskFinish2 = Format(oFromTask.Finish, "Short Date")
370:    dToTaskStart2 = Format(oToTask.Start, "Short Date")
380:    dToTaskFinish2 = Format(oToTask.Finish, "Short Date")

390:    If dFromTaskStart <> dFromTaskStart2 Or
            dFromTaskFinish <> dFromTaskFinish2 Or
            dToTaskStart <> dToTaskStart2 Or
            dToTaskFinish <> dToTaskFinish2 Then

400:        Call StatBar(sStatus & " - Delete Unsuccessful")
410:        RemoveLink = False

420:        oToTask.TaskDependencies.Add(
                oFromTask, iLinkType, sLag
                )
430:        objProject.CalculateProject()

440:        dFromTaskStart2 = Format(oFromTask.Start, "Short Date")
450:        dFromTaskFinish2 = Format(oFromTask.Finish, "Short Date")
460:        dToTaskStart2 = Format(oToTask.Start, "Short Date")
470:        dToTaskFinish2 = Format(oToTask.Finish, "Short Date")

480:        If dFromTaskStart <> dFromTaskStart2 Or
                dFromTaskFinish <> dFromTaskFinish2 Or
                dToTaskStart <> dToTaskStart2 Or
                dToTaskFinish <> dToTaskFinish2 Then

490:            Call ShowError("NA", "Unexpected process error. A removed dependency caused dates to be changed and the program was unable to replace it successfully (" & oFromTask.ID & ":" & oToTask.ID & "). Close this project file without saving. ", "RemoveLink", "frmMain", "")
500:        End If
510:    Else
520:        Call StatBar(sStatus & " - Delete Successful")
530:        RemoveLink = True
540:    End If

550:    On Error GoTo 0
560:    Exit Function

' Any runtime error leaves the result at its default of False.
vbErrorHandler:
570:    Call ShowError(Erl, Err.Number & "-" & Err.Description & " (" & oFromTask.ID & ":" & oToTask.ID & ")", "RedundantLinkReport", "frmMain", "")

    End Function

    ''' <summary>
    ''' Returns False at once when an entry of oFromTask's Predecessors text starts with oToTask's
    ''' whole ID, so 1 does not match 12 but does match 1FS+2d. Otherwise
    ''' it adds a test link that makes oToTask a predecessor of oFromTask, checks that the count
    ''' rose, and deletes the link under On Error Resume Next. A failed delete is therefore caught
    ''' only by the count differing from iLast. Every path that ends without an error returns False.
    ''' </summary>
    Public Function CheckCR(ByVal oFromTask As Object,
                            ByVal oToTask As Object) As Boolean
10:     On Error GoTo vbErrorHandler
20:     Dim iLast As Integer
30:     Dim oTDep As Object

50:     iLast = oFromTask.PredecessorTasks.Count

        'Check to see if a link exists where a task is it's own predecessor
60:     If ("," & oFromTask.Predecessors & ",") Like ("*," & oToTask.ID & "[!0-9]*") Then

            'This is a self link. This means we can remove it without testing.
            'It is most likely a weeks link after a task has already begun, but might be for other reasons.
70:         Return False
90:     End If

        'Add the new link through which a path already exists
100:    oTDep = oFromTask.TaskDependencies.Add(From:=oToTask, Type:=1)

110:    If iLast = oFromTask.PredecessorTasks.Count Then
120:        CheckCR = False
130:        Call ShowError("NA", "Unexpected process error (" & oFromTask.ID & ":" & oToTask.ID & "). An added dependency was not recognized. Close this project file without saving.", "CheckCR", "frmMain", "")
140:        Exit Function
150:    End If

        'Now remove it
160:    On Error Resume Next
170:    oTDep.Delete()
180:    If iLast <> oFromTask.PredecessorTasks.Count Then
190:        CheckCR = False
200:        Call ShowError("NA", "Unexpected process error (" & oFromTask.ID & ":" & oToTask.ID & "). An added dependency was unable to be removed. Close this project file without saving.", "CheckCR", "frmMain", "")
210:        Exit Function
220:    End If
230:    CheckCR = False
240:    On Error GoTo 0
250:    Exit Function

' Only errors raised before the On Error Resume Next step reach here. RedundantLinkReport records
' a True result as a finding for the link from oFromTask to its task.
vbErrorHandler:
260:    Return True

    End Function

    Private Sub lstView_Click() Handles lstView.Click
        btnDelete.Enabled = True
    End Sub

    ''' <summary>
    ''' An error from selecting row 0 is read as edit mode.
    ''' </summary>
    Public Function InEditMode() As Boolean
10:     On Error GoTo vbErrorHandler
20:     objProject.SelectRow(Row:=0)
30:     InEditMode = False
40:     On Error GoTo 0
50:     Exit Function
vbErrorHandler:
60:     Return True
    End Function

    ''' <summary>
    ''' True when SelectSheet succeeds and False when it raises an error.
    ''' </summary>
    Public Function InGanttMode() As Boolean
10:     On Error GoTo vbErrorHandler
20:     objProject.SelectSheet()
30:     InGanttMode = True
40:     On Error GoTo 0
50:     Exit Function
vbErrorHandler:
60:     Return False
    End Function

End Class
