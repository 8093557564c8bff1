' Stand-in for the spreadsheet program that CreateObject("Excel.Application") starts. It keeps one
' workbook's cells, sorts rows under a header by key columns, and SaveAs writes an .xls through
' NPOI's HSSF. Formatting members take their values and leave the file plain.
Imports System.IO
Imports System.Runtime.InteropServices
Imports NPOI.HSSF.UserModel

Namespace Excel

    <ProgId("Excel.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Public Property DisplayAlerts As Boolean = True
        Public Property Selection As Range
        Public ReadOnly Property ActiveWindow As New Window
        Public ReadOnly Property ActiveWorkbook As New Workbook
        Friend ReadOnly Cells_ As New Dictionary(Of Integer, Dictionary(Of Integer, Object))

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return New Workbooks With {.App = Me}
            End Get
        End Property

        ''' <summary>
        ''' Ignores Index and returns the one workbook, where Excel returns a worksheet chosen by
        ''' name or number.
        ''' </summary>
        Public Function Sheets(Index As Object) As Workbook
            Return ActiveWorkbook
        End Function

        Public Function Range(Address As String) As Range
            Return New Range With {.App = Me, .Address = Address}
        End Function

        Public Function Columns(Address As String) As Range
            Return Range(Address)
        End Function

        Public Function Rows(Address As String) As Range
            Return Range(Address)
        End Function

        Public Function Cells(Optional Row As Integer = 0, Optional Column As Integer = 0) As Range
            Return New Range With {.App = Me, .Row = Row, .Column = Column}
        End Function
    End Class

    Public Class Workbooks
        Friend App As Application

        ''' <summary>
        ''' Returns the same single workbook on every call, where Excel adds a new one each time.
        ''' </summary>
        Public Function Add() As Workbook
            App.ActiveWorkbook.App = App
            Return App.ActiveWorkbook
        End Function
    End Class

    Public Class Workbook
        Public Property Name As String = "Sheet1"
        Friend App As Application

        ''' <summary>Writes the cells as an Excel 97-2003 workbook (format 56).</summary>
        Public Sub SaveAs(Filename As String, Optional FileFormat As Integer = 56)
            ' FileFormat is ignored: the file is always written as .xls, whatever format Excel
            ' would be asked for.
            Dim book As New HSSFWorkbook()
            Dim sheet = book.CreateSheet(Name)
            For Each r In App.Cells_
                Dim row = sheet.CreateRow(r.Key - 1)
                For Each c In r.Value
                    Dim cell = row.CreateCell(c.Key - 1)
                    If TypeOf c.Value Is Boolean Then
                        cell.SetCellValue(CBool(c.Value))
                    ElseIf IsNumeric(c.Value) AndAlso Not TypeOf c.Value Is String Then
                        cell.SetCellValue(CDbl(c.Value))
                    Else
                        cell.SetCellValue(CStr(c.Value))
                    End If
                Next
            Next
            If App.ActiveWindow.FreezePanes Then sheet.CreateFreezePane(0, 1)
            Using f = File.Create(Filename.Replace("\"c, Path.DirectorySeparatorChar))
                book.Write(f)
            End Using
        End Sub
    End Class

    Public Class Window
        Public Property FreezePanes As Boolean
    End Class

    Public Class Range
        Friend App As Application
        Friend Address As String
        Friend Row, Column As Integer
        Public ReadOnly Property Interior As New Format
        Public ReadOnly Property Font As New Format

        Public Property Value As Object
            Get
                Dim r As Dictionary(Of Integer, Object) = Nothing
                If App.Cells_.TryGetValue(Row, r) AndAlso r.ContainsKey(Column) Then Return r(Column)
                Return Nothing
            End Get
            Set(v As Object)
                If Not App.Cells_.ContainsKey(Row) Then App.Cells_(Row) = New Dictionary(Of Integer, Object)
                App.Cells_(Row)(Column) = v
            End Set
        End Property

        ''' <summary>A single cell such as "A1" as text.</summary>
        Public WriteOnly Property FormulaR1C1 As Object
            Set(v As Object)
                Locate()
                Value = v
            End Set
        End Property

        ''' <summary>
        ''' Reads only a one-letter column, so an address such as AA1 is not located as Excel would
        ''' locate it.
        ''' </summary>
        Private Sub Locate()
            Row = CInt(Address.Substring(1))
            Column = Asc(Address(0)) - Asc("A"c) + 1
        End Sub

        Public ReadOnly Property EntireColumn As Range
            Get
                Return Me
            End Get
        End Property

        Public Sub [Select]()
            App.Selection = Me
        End Sub

        Public Sub Activate()
        End Sub

        Public Sub AutoFit()
        End Sub

        Public Function Borders(Index As Integer) As Format
            Return New Format
        End Function

        ''' <summary>Sorts the rows under the header by the key cells' columns, numbers as numbers, text after them.</summary>
        Public Sub Sort(Key1 As Range, Optional Order1 As Integer = 1, Optional Key2 As Range = Nothing, Optional Order2 As Integer = 1, Optional Header As Integer = 1,
                        Optional OrderCustom As Integer = 1, Optional MatchCase As Boolean = False, Optional Orientation As Integer = 1, Optional DataOption1 As Integer = 0, Optional DataOption2 As Integer = 0)
            ' Sorts every row below row 1 whatever the range or the Header argument, and ignores
            ' MatchCase, OrderCustom, Orientation and both DataOptions; Excel sorts only the range
            ' and honours all of them.
            Key1.Locate()
            If Key2 IsNot Nothing Then Key2.Locate()
            Dim keyOf = Function(r As Dictionary(Of Integer, Object), k As Range) As IComparable
                            Dim v As Object = Nothing
                            If k Is Nothing OrElse Not r.TryGetValue(k.Column, v) Then Return ""
                            Return If(IsNumeric(v), CType(CDbl(v), IComparable), "~" & CStr(v))
                        End Function
            Dim body = App.Cells_.Where(Function(r) r.Key > 1).OrderBy(Function(r) r.Key).Select(Function(r) r.Value).ToList()
            Dim sorted = body.OrderBy(Function(r) keyOf(r, Key1), New MixedComparer(Order1)).ThenBy(Function(r) keyOf(r, Key2), New MixedComparer(Order2)).ToList()
            For i = 0 To sorted.Count - 1
                App.Cells_(i + 2) = sorted(i)
            Next
        End Sub

        Private Class MixedComparer
            Implements IComparer(Of IComparable)
            Private ReadOnly mSign As Integer

            Public Sub New(order As Integer)
                mSign = If(order = 2, -1, 1)
            End Sub

            Public Function Compare(a As IComparable, b As IComparable) As Integer Implements IComparer(Of IComparable).Compare
                If a.GetType() IsNot b.GetType() Then Return mSign * If(TypeOf a Is Double, -1, 1)
                Return mSign * a.CompareTo(b)
            End Function
        End Class
    End Class

    ''' <summary>Border, interior or font settings, kept and not drawn.</summary>
    Public Class Format
        Public Property LineStyle As Integer
        Public Property Weight As Integer
        Public Property ColorIndex As Integer
        Public Property Pattern As Integer
        Public Property Bold As Boolean
    End Class
End Namespace
