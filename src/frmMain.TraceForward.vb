' Traces a task's successor network forwards, one level at a time, and marks every task it reaches
' with a trace code: the successor-side twin of TraceBackward. A forward trace has two modes:
' chkAppend adds comma-delimited codes, and otherwise only empty trace fields are filled.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' alSucc holds the current level from index 1 and alTempArray gathers the next one. Deeper
    ''' tasks are expanded only the first time they are marked, which stops repeats.
    ''' </summary>
    Private Sub TraceForward(ByVal endID As Long, ByVal tagText As String, ByVal currentCount As Integer, ByVal totalCount As Integer)
10:     On Error GoTo PROC_ERR

20:     Dim objSuccTask As Object
30:     Dim lTempArrayIndex As Integer
40:     Dim tempString As String
50:     Dim alSucc() As Object
60:     Dim alTempArray() As Object
70:     Dim lMaxArrayIndex As Integer
80:     Dim x As Integer

90:     ReDim alSucc(objProject.ActiveProject.Tasks(endID).SuccessorTasks.Count)
100:    If chkAppend.Checked Then
110:        objProject.ActiveProject.Tasks(endID).SetField(lTraceFieldID, "," & tagText & ",")
120:    Else
130:        objProject.ActiveProject.Tasks(endID).SetField(lTraceFieldID, tagText) 'overwrite
140:    End If

150:    For Each objSuccTask In objProject.ActiveProject.Tasks(endID).SuccessorTasks
160:        lTempArrayIndex = lTempArrayIndex + 1
170:        alSucc(lTempArrayIndex) = objSuccTask.ID
180:        tempString = objSuccTask.GetField(lTraceFieldID)
190:        If chkAppend.Checked Then
200:            If tempString = "" Then
210:                objSuccTask.SetField(lTraceFieldID, "," & tagText & ",")
220:            ElseIf InStr(1, tempString, "," & tagText & ",") = 0 Then
230:                objSuccTask.SetField(lTraceFieldID, tempString & tagText & ",")
240:            End If
250:        ElseIf tempString = "" Then
260:            objSuccTask.SetField(lTraceFieldID, tagText)
270:        End If
280:    Next objSuccTask

        Do
290:        ReDim alTempArray(60000)
300:        For x = 1 To lTempArrayIndex
310:            Call Common.StatBar("Trace forward item " & currentCount & " of " & totalCount & " (" & x & ":" & lTempArrayIndex & ")")
320:            For Each objSuccTask In objProject.ActiveProject.Tasks(alSucc(x)).SuccessorTasks
330:                tempString = objSuccTask.GetField(lTraceFieldID)
340:                If chkAppend.Checked Then
350:                    If InStr(1, tempString, "," & tagText & ",") = 0 Then
360:                        lMaxArrayIndex = lMaxArrayIndex + 1
370:                        alTempArray(lMaxArrayIndex) = objSuccTask.ID
380:                        If tempString = "" Then
390:                            objSuccTask.SetField(lTraceFieldID, "," & tagText & ",")
400:                        ElseIf Len(tempString & tagText & ",") > 255 Then
410:                            Call Common.ShowMessage("Trace field " & Common.sTraceField & " has exceeded its 255 character limit. Try tracing less items or assigning shorter trace codes")
420:                            bStopTrace = True
430:                            Exit Sub
440:                        Else
450:                            objSuccTask.SetField(lTraceFieldID, tempString & tagText & ",")
460:                        End If
470:                    End If
480:                ElseIf tempString = "" Then
490:                    lMaxArrayIndex = lMaxArrayIndex + 1
500:                    alTempArray(lMaxArrayIndex) = objSuccTask.ID
510:                    objSuccTask.SetField(lTraceFieldID, tagText)
520:                End If
530:            Next objSuccTask
540:        Next

550:        If lMaxArrayIndex = 0 Then Exit Do
560:        ReDim alSucc(lMaxArrayIndex)
570:        For x = 1 To lMaxArrayIndex
580:            alSucc(x) = alTempArray(x)
590:        Next
600:        lTempArrayIndex = lMaxArrayIndex
610:        lMaxArrayIndex = 0
        Loop

620:    Exit Sub

' Reports the failing statement's label and sets bStopTrace so the caller halts further tracing.
PROC_ERR:
630:    Call Common.ShowError(Erl, Err.Number & "-" & Err.Description, "TraceForward", "frmMain", "")
640:    bStopTrace = True
    End Sub

End Class
