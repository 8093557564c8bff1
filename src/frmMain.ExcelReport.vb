' Builds a redundant-links report in a new Excel workbook from the rows in xlArray, and holds the
' handlers that switch the trace direction and release the project reference when the form
' unloads. Output_To_Excel writes the headings, draws borders over the used columns, highlights
' the header row and freezes it below row 1. It then copies each stored row, sorts by From ID then
' To ID, and saves the workbook beside the active project. xlArray and ixlCount must be filled
' before it is called, and WorkingProfile.RemoveLinks decides whether the extra "Link Removed"
' column is written.
Imports System.IO

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Drives Excel through late binding with CreateObject, so the With block acts on the
	''' Application object. Column D is left as a blank spacer between the From and To groups. For a
	''' project named Plan.mpp in C:\Work, the report is saved as C:\Work\Plan Redundant-links.xls
	''' in format 56, the Excel 97-2003 workbook format.
	''' </summary>
	Public Sub Output_To_Excel()
10:		On Error GoTo errHandler
20:		Dim xlApp As Object
30:		Dim intRowCount As Integer
40:		Dim strSaveAsName As String
50:		Dim col As String
110:		Call StatBar("Opening Excel Interface")
120:		xlApp = CreateObject("Excel.Application")

140:		With xlApp
			' set up the headings on row (1) of the spreadsheet
150:			Call StatBar("Creating redundant Links Report")
160:			.Workbooks.Add()
170:			.Application.Visible = False
180:			.Application.DisplayAlerts = False
190:			.Sheets("Sheet1").Name = "Redundant Links"
200:			.Range("A1").FormulaR1C1 = "From ID"
210:			.Range("B1").FormulaR1C1 = "From UID"
220:			.Range("C1").FormulaR1C1 = "From Name"
230:			.Range("E1").FormulaR1C1 = "To ID"
240:			.Range("F1").FormulaR1C1 = "To UID"
250:			.Range("G1").FormulaR1C1 = "To Name"
260:			If WorkingProfile.RemoveLinks Then
270:				.Range("H1").FormulaR1C1 = "Link Removed"
280:				Col = "H"
290:			Else
300:				Col = "G"
310:			End If
320:			.Columns("A:" & Col).Select
330:			With .Selection.Borders(xlEdgeLeft)
340:				.LineStyle = xlContinuous
350:				.Weight = xlThin
360:				.ColorIndex = xlAutomatic
370:			End With
			With .Selection.Borders(xlEdgeTop)
380:				.LineStyle = xlContinuous
390:				.Weight = xlThin
400:				.ColorIndex = xlAutomatic
410:			End With
			With .Selection.Borders(xlEdgeBottom)
420:				.LineStyle = xlContinuous
430:				.Weight = xlThin
440:				.ColorIndex = xlAutomatic
450:			End With
			With .Selection.Borders(xlEdgeRight)
460:				.LineStyle = xlContinuous
470:				.Weight = xlThin
480:				.ColorIndex = xlAutomatic
490:			End With
			With .Selection.Borders(xlInsideVertical)
500:				.LineStyle = xlContinuous
510:				.Weight = xlThin
520:				.ColorIndex = xlAutomatic
530:			End With
			With .Selection.Borders(xlInsideHorizontal)
540:				.LineStyle = xlContinuous
550:				.Weight = xlThin
560:				.ColorIndex = xlAutomatic
570:			End With
			' Selects the header cells while skipping the spacer column D, so with RemoveLinks set
			' this becomes "A1:C1,E1:H1", which is then filled yellow.
			.Range("A1:C1,E1:" & Col & "1").Select
580:			.Range("E1").Activate
590:			With .Selection.Interior
600:				.ColorIndex = 6
610:				.Pattern = xlSolid
620:			End With
			.Selection.Font.Bold = True
630:			.Rows("2:2").Select
640:			.ActiveWindow.FreezePanes = True
650:			For intRowCount = 1 To ixlCount
660:				Call StatBar("Writing to Excel row " & intRowCount & " of " & ixlCount)
670:				.Cells(intRowCount + 1, 1).Value = xlArray(intRowCount, ixlFromID)
680:				.Cells(intRowCount + 1, 2).Value = xlArray(intRowCount, ixlFromUID)
690:				.Cells(intRowCount + 1, 3).Value = xlArray(intRowCount, ixlFromName)
700:				.Cells(intRowCount + 1, 4).Value = " "
710:				.Cells(intRowCount + 1, 5).Value = xlArray(intRowCount, ixlToID)
720:				.Cells(intRowCount + 1, 6).Value = xlArray(intRowCount, ixlToUID)
730:				.Cells(intRowCount + 1, 7).Value = xlArray(intRowCount, ixlToName)
740:				If WorkingProfile.RemoveLinks Then .Cells(intRowCount + 1, 8).Value = xlArray(intRowCount, ixlDeleted)
750:			Next intRowCount
760:			.Cells.Select
770:			.Selection.Sort(Key1:=.Range("A2"), Order1:=1, Key2:=.Range("E2"), Order2:=1, Header:=1, OrderCustom:=1, MatchCase:=False, Orientation:=1, DataOption1:=0, DataOption2:=0)
780:			.Cells.EntireColumn.AutoFit
790:			.Range("A2").Select
800:			strSaveAsName = objProject.ActiveProject.Path & "\" & Replace(objProject.ActiveProject.Name, ".mpp", " Redundant-links.xls")
810:			If File.Exists(strSaveAsName) Then
				Kill(strSaveAsName)
			End If
820:			.Application.ActiveWorkbook.SaveAs(strSaveAsName, 56)
830:			.Visible = True
840:			.DisplayAlerts = True
850:		End With
860:		Call StatBar("")
870:		xlApp = Nothing
880:		Exit Sub
' Erl returns the numeric label of the failing statement, which is why the statements above carry
' labels. Excel is then shown, so its workbook is not left open out of sight.
errHandler:
890:		ShowError(Erl, Err.Number & "-" & Err.Description, "Output_To_Excel", "frmMain", "")
900:		If Not xlApp Is Nothing Then xlApp.Visible = True
	End Sub

	''' <summary>
	''' Total slack tracing is offered only for backward traces, and only while Append is unchecked.
	''' </summary>
	Private Sub optTraceBackward_Click() Handles rbtnTraceBackward.CheckedChanged
		Me.btnTraceOneWay.Text = "Trace Back"
		Me.lblDirection.Text = "Trace Backward"
		Me.lblCount.Text = Me.lstView.Items.Count & " items to " & Me.lblDirection.Text
		If Me.chkAppend.Checked = False Then
			Me.chkTotalSlackTrace.Enabled = True
		End If
	End Sub

	''' <summary>
	''' A forward trace always turns off the total slack option.
	''' </summary>
	Private Sub optTraceForward_Click() Handles rbtnTraceForward.CheckedChanged
		Me.btnTraceOneWay.Text = "Trace Forward"
		Me.lblDirection.Text = "Trace Forward"
		Me.lblCount.Text = Me.lstView.Items.Count & " items to " & Me.lblDirection.Text
		Me.chkTotalSlackTrace.Enabled = False
	End Sub
	''' <summary>
	''' Drops the form's reference to the Project application when the form closes.
	''' </summary>
	Private Sub Form_UnLoad() Handles Me.FormClosed
		If Not objProject Is Nothing Then
			objProject = Nothing
		End If
	End Sub
End Class
