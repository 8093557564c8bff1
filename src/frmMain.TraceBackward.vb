' Traces a task's predecessor network backwards, one level at a time, and marks every task it
' reaches with a trace code. TraceBackward first marks the end task and its direct predecessors,
' then repeatedly expands the previous level's predecessors into a new level until a pass marks
' nothing new. The two checkboxes choose the mode: chkAppend adds comma-delimited codes and takes
' precedence, chkTotalSlackTrace records slack through addTotalSlack and writes the tag to the
' secondary field, and with neither checked only empty trace fields are filled. prepare and
' end_prepare share lCurrCalc, so end_prepare must follow prepare.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' alPred holds the current level from index 1 (index 0 is unused) and alTempArray gathers the
    ''' next one. The first step fills alPred with the direct predecessors without checking their
    ''' marks. Deeper tasks are expanded only the first time they are marked, which stops cycles and
    ''' repeats. A task counts as already marked when its trace field contains ",tag," in append
    ''' mode, its secondary field equals the tag in slack mode, or its trace field is non-empty in
    ''' overwrite mode.
    ''' </summary>
    Private Sub TraceBackward(ByVal endID As Long, ByVal tagText As String, ByVal currentCount As Integer, ByVal totalCount As Integer)
10:     On Error GoTo PROC_ERR

20:     Dim objPredTask As Object
30:     Dim lTempArrayIndex As Integer
40:     Dim lPredIndex As Integer
50:     Dim tempString As String
60:     Dim alPred() As Object
70:     Dim alTempArray() As Object
80:     Dim lMaxArrayIndex As Integer
90:     Dim x As Integer

100:    lMaxArrayIndex = 0
110:    lPredIndex = 0
        'determine predecessors
120:    ReDim alPred(objProject.ActiveProject.Tasks(endID).PredecessorTasks.Count)
        ''check trace field
130:    If chkAppend.Checked Then
140:        tempString = objProject.ActiveProject.Tasks(endID).GetField(lTraceFieldID)
145:        objProject.ActiveProject.Tasks(endID).SetField(lTraceFieldID, If(tempString = "", ",", tempString) & tagText & ",") 'std add, max 255 characters
150:    Else
160:        If chkTotalSlackTrace.Checked Then
170:            Call addTotalSlack(endID, tagText)
180:            objProject.ActiveProject.Tasks(endID).SetField(lSecondaryFieldID, tagText) 'overwrite
190:        Else
200:            objProject.ActiveProject.Tasks(endID).SetField(lTraceFieldID, tagText) 'overwrite
210:        End If
220:    End If

230:    For Each objPredTask In objProject.ActiveProject.Tasks(endID).PredecessorTasks
            'set predecessor as element in the temp array
240:        lPredIndex = lPredIndex + 1
250:        alPred(lPredIndex) = objPredTask.ID

            'add trace tag to predecessor task
260:        lTempArrayIndex = lTempArrayIndex + 1
270:        tempString = objPredTask.GetField(lTraceFieldID)
            ''check if trace code already exists
280:        If chkAppend.Checked Then
290:            If tempString = "" Then
300:                objPredTask.SetField(lTraceFieldID, "," & tagText & ",")
310:            Else
320:                objPredTask.SetField(lTraceFieldID, tempString & tagText & ",")
330:            End If
340:        Else
350:            If chkTotalSlackTrace.Checked Then
360:                addTotalSlack(objPredTask.ID, tagText)
370:                objPredTask.SetField(lSecondaryFieldID, tagText) 'overwrite
380:            Else
390:                If tempString = "" Then objPredTask.SetField(lTraceFieldID, tagText)
400:            End If
410:        End If
420:    Next objPredTask

        ' Each pass handles one level. Example: the end task has predecessors 7 and 8, and task 7
        ' has predecessor 3. Pass one marks 3, pass two finds no unmarked predecessor of 3, and
        ' the loop exits. In append mode the trace also stops with bStopTrace when a field would
        ' pass 255 characters: ",A," plus "B," gives 5.
        Do
430:        ReDim alTempArray(60000)  ''options: Setting your arrays to large(enough) depths or resizing within the loops - But don’t ReDim a value that is equal to the Upper Bound already at run time.

440:        For x = 1 To lTempArrayIndex
450:            Call Common.StatBar("Trace backward item " & currentCount & " of " & totalCount & " (" & x & ":" & lTempArrayIndex & ")")
                'get level of predecessors
460:            For Each objPredTask In objProject.ActiveProject.Tasks(alPred(x)).PredecessorTasks
470:                tempString = objPredTask.GetField(lTraceFieldID)
480:                If chkAppend.Checked Then
490:                    If InStr(1, tempString, "," & tagText & ",") = 0 Then
500:                        lMaxArrayIndex = lMaxArrayIndex + 1 'keep max array index for resizing alTempArray
510:                        alTempArray(lMaxArrayIndex) = objPredTask.ID
520:                        If tempString = "" Then
530:                            objPredTask.SetField(lTraceFieldID, "," & tagText & ",")
540:                        Else
550:                            If Len(tempString & tagText & ",") > 255 Then
560:                                Call Common.ShowMessage("Trace field " & Common.sTraceField & " has exceeded its 255 character limit. Try tracing less items or assigning shorter trace codes")
570:                                bStopTrace = True
580:                                Exit Sub
590:                            Else
600:                                objPredTask.SetField(lTraceFieldID, tempString & tagText & ",")
610:                            End If
620:                        End If
630:                    End If
640:                Else
650:                    If tempString = "" Or chkTotalSlackTrace.Checked Then
660:                        If objPredTask.GetField(lSecondaryFieldID) <> tagText And chkTotalSlackTrace.Checked Then
670:                            lMaxArrayIndex = lMaxArrayIndex + 1 'keep max array index for resizing alTempArray
680:                            alTempArray(lMaxArrayIndex) = objPredTask.ID
690:                            Call addTotalSlack(objPredTask.ID, tagText)
700:                            objPredTask.SetField(lSecondaryFieldID, tagText) 'overwrite
710:                        ElseIf tempString = "" And chkTotalSlackTrace.Checked = False Then
720:                            lMaxArrayIndex = lMaxArrayIndex + 1 'keep max array index for resizing alTempArray
730:                            alTempArray(lMaxArrayIndex) = objPredTask.ID
740:                            objPredTask.SetField(lTraceFieldID, tagText)
750:                        End If
760:                    End If
770:                End If
780:            Next objPredTask
790:        Next

800:        If lMaxArrayIndex = 0 Then Exit Do
810:        ReDim alPred(lMaxArrayIndex)

820:        For x = 1 To lMaxArrayIndex
830:            alPred(x) = alTempArray(x)
840:        Next
850:        lTempArrayIndex = lMaxArrayIndex
860:        lMaxArrayIndex = 0

870:    Loop

880:    lTempArrayIndex = 0

890:    Exit Sub

' Reports the failing statement's label and the error, and sets bStopTrace so the caller can halt
' any further tracing.
PROC_ERR:
900:    Call Common.ShowError(Erl, Err.Number & "-" & Err.Description, "TraceBackward", "frmMain", "")
910:    bStopTrace = True
    End Sub

    Public Sub prepare()
        ' Blocks user input on the form while the trace runs.
        Me.Enabled = False
        ' Kept so end_prepare can restore the user's own setting.
        lCurrCalc = objProject.Calculation
        objProject.Calculation = 0 'pjManual
    End Sub

    Public Sub end_prepare()
        objProject.Calculation = lCurrCalc
        ' Alerts are turned back on whatever their earlier state.
        objProject.DisplayAlerts = True
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns True only when the string converts to an ID whose task can be read. A non-numeric
    ''' string or a failed lookup raises an error, which jumps to noTask with the result still
    ''' False.
    ''' </summary>
    Private Function isTask(ByVal taskID As String) As Boolean
10:     On Error GoTo noTask

20:     isTask = False
30:     If IsNumeric(objProject.ActiveProject.Tasks(CLng(taskID)).ID) Then
40:         isTask = True
50:     End If

60:     On Error GoTo 0
70:
noTask:
    End Function

End Class
