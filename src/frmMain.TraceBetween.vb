' Marks, in a text field the user chose, every task on a predecessor chain that runs back from an
' end task to a start task. It then shows only those tasks through a named filter, sorted by start
' and finish. TraceBetween rejects summary tasks and any pair that CheckCR rejects. It blanks the
' field through a formula, stamps both end tasks and walks predecessors pass by pass from the end
' task. Verify_Trace_Field sets lTraceFieldID, which TraceBetween writes through, and
' Verify_Slack_Trace_Fields resolves the slack fields into shared IDs.
Imports System.Diagnostics
Imports System.Runtime.InteropServices
Imports System.Drawing.Color
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms.VisualStyles
Imports VB = Microsoft.VisualBasic


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Trace network between two user defined activities
    ''' </summary>
    Public Sub TraceBetween(ByVal startID As Long, ByVal endID As Long)

10:     On Error GoTo ErrHandler

        ' The start task is stamped before the walk, so when it turns up as a predecessor it is
        ' skipped as already marked and its own predecessors are never expanded. Each pass expands
        ' every ID in iActivitiesFrom. Any unmarked predecessor that passes CheckCR against the
        ' start task is stamped and queued for the next pass. Since marked tasks are skipped, no
        ' task is queued twice, and the loop ends on the first pass that finds nothing new.
        Const msProcName As String = "TraceBetween"

        'Contained here is the code for tracing the network between two activities specified by the user.

        'The sub works as follows:
        '   - Assign a value of ""/blank to the CF
        '   - Post the first activity into this CF
        '   - Post the second activity Id into the CF
        '   - Use the predecessors of the Id until all of the activies between the two are marked.

        ' The user can create custom filter with results being a network trace.

        ' Custom Fields used.
        ' Type: Text field
        ' Name: Trace


20:     Dim objTask As Object
30:     Dim objTask2 As Object
40:     Dim objPredTask As Object

100:    Dim sTrace As String = "Trace"

110:    Dim iActivities As Integer = 0           '# of tasks in the last iteration
120:    Dim iTaskCntr As Integer = 0             '# of tasks found

130:    Dim i As Integer, ii As Integer
        ' A 1-based list of the task IDs to expand in the current pass, with element 0 unused; it
        ' starts as just endID. Example: if end task 40 has predecessors 30 and 35 and both pass
        ' CheckCR, the next pass holds 30 and 35 with iActivities = 2.
        Dim iActivitiesFrom() As Object

        ' It is reallocated to 10000 slots on every pass and filled from index 1 by iTaskCntr.
        ' More new tasks than that in one pass raises an index error, which goes to ErrHandler.
        Dim iNewActivities() As Object       'tasks found in this pass

        'Clear CF
        ' put the first ID in the CF
        'Take predecessor activities
        'Repeat until we break or untill we get up to the end point

140:    objTask = objProject.ActiveProject.Tasks(startID)
150:    objTask2 = objProject.ActiveProject.Tasks(endID)

        'Check for summary tasks
160:    If (objTask.Summary = True) Or (objTask2.Summary = True) Then
170:        ShowMessage("Tracing using summaray tasks is not allowed")
180:        Return
        End If

200:    If Not CheckCR(objTask, objTask2) Then
210:        ShowMessage("The activities entered do not intersect")
220:        Return
        End If

240:    objProject.CustomFieldSetFormula(FieldID:=lTraceFieldID, Formula:="""""")

250:    objProject.CustomFieldProperties(FieldID:=lTraceFieldID, Attribute:=1, SummaryCalc:=11, GraphicalIndicators:=False, Required:=False)
260:    objProject.CustomFieldProperties(FieldID:=lTraceFieldID, Attribute:=0, SummaryCalc:=10, GraphicalIndicators:=False, Required:=False)

270:    objTask.SetField(lTraceFieldID, sTrace)
280:    objTask2.SetField(lTraceFieldID, sTrace)

290:    ReDim iActivitiesFrom(1)

300:    iActivitiesFrom(1) = endID

310:    iActivities = 1  'add the base ID here

        'Check CF enters for each loop

        Do
            '...Total # of items we want to search...
320:        ReDim iNewActivities(10000)

330:        For i = 1 To iActivities
340:            StatBar("Processing " & i & " of " & iActivities)

350:            For Each objPredTask In objProject.ActiveProject.Tasks(iActivitiesFrom(i)).PredecessorTasks
                    'activites we want to look into...
                    'Checking
                    'Trace field at the beginning of the network
                    'or the activity at the end of the trace from the Start activity.
360:                If objPredTask.GetField(lTraceFieldID) <> sTrace Then
370:                    If CheckCR(objTask, objPredTask) Then
380:                        objPredTask.SetField(lTraceFieldID, sTrace)
390:                        iTaskCntr = iTaskCntr + 1
400:                        iNewActivities(iTaskCntr) = objPredTask.ID
410:                    End If
420:                End If
430:            Next
440:        Next
            'here test iTaskCntr
            'if <> 0 then test how many new activites have been found
            'if = 0the no new activities have been found..exit
450:        If iTaskCntr = 0 Then Exit Do
460:        ReDim iActivitiesFrom(iTaskCntr)
470:        For ii = 1 To iTaskCntr
                'this is what we take iNewActivities to make iActivitiesFrom
480:            iActivitiesFrom(ii) = iNewActivities(ii)
490:        Next
500:        iActivities = iTaskCntr
510:        iTaskCntr = 0
520:    Loop

        'Draw a filter to see this trace.
530:    objProject.FilterEdit(Name:=sMYfilter, TaskFilter:=True, Create:=True, OverwriteExisting:=True, fieldName:=sTraceField, test:="equals", Value:=sTrace, ShowInMenu:=False, ShowSummaryTasks:=False)

        ' Filter Summary Tasks
540:    objProject.FilterEdit(Name:=sMYfilter, TaskFilter:=True, fieldName:="", NewFieldName:="Summary", test:="equals", Value:="No", Operation:="And", ShowSummaryTasks:=False)

550:    objProject.FilterApply(Name:=sMYfilter)
560:    objProject.Sort(Key1:="Start", Key2:="Finish", Outline:=False)

570:    Return

' Any error reaches this point before the filter is applied, so tasks already stamped keep the
' trace value.
ErrHandler:
580:    ShowError(Erl(), Err.Number & "-" & Err.Description, msProcName, "frmMain", "")

    End Sub
    ''' <summary>
    ''' Returns True only when sTraceField starts with "Text", compared without regard to case. It
    ''' then stores the field's constant in lTraceFieldID and applies the same Attribute 0
    ''' properties that TraceBetween sets. Any other name shows a prompt and returns False.
    ''' </summary>
    Private Function Verify_Trace_Field() As Boolean

10:     On Error GoTo ErrHandler

        Const msProcName As String = "Verify_Trace_Field"

20:     Verify_Trace_Field = False

30:     If StrComp(Strings.Left(sTraceField, 4), "Text", CompareMethod.Text) <> 0 Then
40:         Verify_Trace_Field = False
50:         ShowMessage("Please identify the empty MSProject text field to store the trace code.")
60:     Else
            'Verify trace field definion
70:         lTraceFieldID = objProject.FieldNameToFieldConstant(sTraceField, 0)
80:         objProject.CustomFieldProperties(FieldID:=lTraceFieldID, Attribute:=0, SummaryCalc:=10, GraphicalIndicators:=False, Required:=False)

90:         Verify_Trace_Field = True
100:    End If

110:    On Error GoTo 0
120:    Exit Function

' Any runtime error, including one raised by the field lookup, returns False after the error is
' reported.
ErrHandler:

130:    Verify_Trace_Field = False
140:    ShowError(Erl(), Err.Number & "-" & Err.Description, msProcName, "frmMain", "")

    End Function

    ''' <summary>
    ''' Returns True right away when the slack trace box is unchecked. When it is checked, all three
    ''' names must be non-empty. Each name is then turned into a field constant with no check of its
    ''' type, unlike the trace field's "Text" prefix test.
    ''' </summary>
    Private Function Verify_Slack_Trace_Fields() As Boolean

10:     On Error GoTo ErrHandler

        Const msProcName As String = "Verify_Slack_Trace_Fields"

20:     Verify_Slack_Trace_Fields = False

30:     If chkTotalSlackTrace.Checked() Then

40:         If sDurationField = "" Or sTargetDate = "" Or sSecondaryField = "" Then
50:             Verify_Slack_Trace_Fields = False
60:             ShowMessage("Please identify the the empty MSProject duration field, target date, and an empty text field.")
70:         Else
                'Verify duration field
80:             lDurationFieldID = objProject.FieldNameToFieldConstant(sDurationField, 0)

                'Verify target field
90:             lTargetDateID = objProject.FieldNameToFieldConstant(sTargetDate, 0)

                'Verify CF field
100:            lSecondaryFieldID = objProject.FieldNameToFieldConstant(sSecondaryField, 0)

110:            Verify_Slack_Trace_Fields = True
120:        End If

130:    Else

140:        Verify_Slack_Trace_Fields = True

150:    End If

160:    On Error GoTo 0
170:    Exit Function

' Any error from the field lookups returns False. IDs resolved before the failure stay set.
ErrHandler:

180:    Verify_Slack_Trace_Fields = False
190:    ShowError(Erl(), Err.Number & "-" & Err.Description, msProcName, "frmMain", "")

    End Function

End Class
