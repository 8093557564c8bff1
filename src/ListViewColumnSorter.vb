' Compares two list view rows by the text of one sub-item column, for use as a list view's item
' sorter. The column, direction and data type sit in fields set through the constructors and
' properties, and Compare reads them on each call. A data type other than DATE, NUMBER or TEXT is
' stored as empty, which compares as text. Any exception while parsing falls back to a
' case-insensitive text comparison, and a descending order only flips the sign of the result.
Imports System
Imports System.Windows.Forms
Imports System.Collections

Public Class ListViewColumnSorter
    Implements System.Collections.IComparer

    Private Col As Integer
    Private order As SortOrder
    ''' <summary>
    ''' Always "DATE", "NUMBER", "TEXT" or empty, because the SortDataType setter uppercases the
    ''' value and maps anything else to empty.
    ''' </summary>
    Private DataType As String = ""
    Private ObjCompare As CaseInsensitiveComparer

    Public Sub New()
        ' Initialize the column to '0'.
        Col = 0
        order = SortOrder.Ascending
        ObjCompare = New CaseInsensitiveComparer()
    End Sub

    Public Sub New(ByVal column As Integer, ByVal order As SortOrder)
        Col = column
        Me.order = order
        ObjCompare = New CaseInsensitiveComparer()
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim iRtn As Integer
        Dim iMarker As Integer = 10
        iRtn = -1
        iMarker = 20
        Try

            iMarker = 30
            ' If the DATE or NUMBER branch throws, for example on a cell that DateTime.Parse
            ' cannot read, the Catch below redoes the comparison as text, so a mixed column still
            ' sorts.
            Select Case DataType
                Case "DATE"
                    iMarker = 40
                    'Help Fix Date Format Issues
                    'https://www.experts-exchange.com/questions/23074472/Changing-homebrewed-column-data-to-DATE-and-SORTING-problem.html
                    Dim Date1 As DateTime = DateTime.Parse(CType(x, ListViewItem).SubItems(Col).Text)
                    iMarker = 50
                    Dim Date2 As DateTime = DateTime.Parse(CType(y, ListViewItem).SubItems(Col).Text)
                    iMarker = 60
                    iRtn = Date.Compare(Date1, Date2)
                    iMarker = 70
                Case "NUMBER"
                    iMarker = 80
                    ' Val reads only the leading numeric part of the text, so "12 days" gives 12
                    ' and text with no leading number gives 0, and the two Doubles are then
                    ' compared.
                    iRtn = Val(CType(x, ListViewItem).SubItems(Col).Text).CompareTo(Val(CType(y, ListViewItem).SubItems(Col).Text))
                    iMarker = 90
                Case "TEXT", ""
                    iMarker = 100
                    iRtn = ObjCompare.Compare(CType(x, ListViewItem).SubItems(Col).Text, CType(y, ListViewItem).SubItems(Col).Text)
                    iMarker = 110
            End Select
            iMarker = 120

        Catch ex As Exception
            iMarker = 130
            iRtn = ObjCompare.Compare(CType(x, ListViewItem).SubItems(Col).Text, CType(y, ListViewItem).SubItems(Col).Text)
            iMarker = 140
        End Try


        ' Return the results of the comparison.
        iMarker = 150
        ' Negating reverses the order, so an ascending result of -1 becomes 1; any order other
        ' than Descending, None included, keeps the ascending result.
        If order = SortOrder.Descending Then
            iMarker = 160
            iRtn = iRtn * -1
            iMarker = 170
        End If
        iMarker = 180
        Return iRtn
    End Function


    Public Property SortColumn() As Integer
        Set(ByVal value As Integer)
            Col = value
        End Set
        Get
            Return Col
        End Get
    End Property

    Public Property SortOrder() As System.Windows.Forms.SortOrder
        Get
            Return order
        End Get
        Set(ByVal value As System.Windows.Forms.SortOrder)
            order = value
        End Set
    End Property

    Public Property SortDataType() As String
        Get
            Return DataType
        End Get
        Set(ByVal value As String)
            ' Uppercasing makes the check case-insensitive, so "date" is stored as "DATE".
            If UCase(value) = "DATE" Or UCase(value) = "NUMBER" Or UCase(value) = "TEXT" Then
                DataType = UCase(value)
            Else
                DataType = "" 'Default for Unkown Setting
            End If

        End Set
    End Property

End Class
