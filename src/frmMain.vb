' Declares the controls, constants and fields of the main trace window, plus its Dispose override.
' The controls cover the menu, the milestone list view, the ID and name boxes, direction and
' option checkboxes, and the trace buttons. The fields hold state that the form's event handlers
' share, such as the current filter, sort and calculation values and the link-reduction
' thresholds. The ixl constants fix the slot layout of xlArray. The Excel-named constants supply
' border and line values for worksheet formatting.
Imports Microsoft.Office.Interop
Imports MSP = Microsoft.Office.Interop.MSProject
Imports VB = Microsoft.VisualBasic
Imports AxADODB

Imports System
Imports System.Windows.Forms
Imports System.Diagnostics
Imports System.ComponentModel
Imports AddinExpress.MSO
Imports AddinExpress.Anchoring
Imports System.Web

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents RemoveLinksToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DocumentationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadUpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lstView As System.Windows.Forms.ListView
    Friend WithEvents txtMilestone As System.Windows.Forms.TextBox
    Friend WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRetrieve As System.Windows.Forms.Button
    Friend WithEvents lblPointsIdentifier As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkTotalSlackTrace As System.Windows.Forms.CheckBox
    Friend WithEvents chkAppend As System.Windows.Forms.CheckBox
    Friend WithEvents rbtnTraceForward As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnTraceBackward As System.Windows.Forms.RadioButton
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnTraceOneWay As System.Windows.Forms.Button
    Friend WithEvents txtEndID As System.Windows.Forms.TextBox
    Friend WithEvents txtStartID As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnTraceBetween As System.Windows.Forms.Button
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents lblDirection As System.Windows.Forms.Label
    Friend WithEvents colID As System.Windows.Forms.ColumnHeader
    Friend WithEvents colMajorEvent As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents cbProfile As BorderedComboBox
    Friend WithEvents GroupBox As BorderedGroupBox
    Friend WithEvents GroupBox1 As BorderedGroupBox

    Private Const sMYfilter As String = "Filter_Network_Trace"
    Private Const USERGUIDEFILENAME As String = "Network Trace 2020 Help Documentation.pdf"

    Public actFlag As Boolean
    ''' <summary>
    ''' Declared as Object, so these late-bound fields can hold any value or array until they are
    ''' assigned, and they are Nothing before that.
    ''' </summary>
    Dim vMilestones, vDeadlines As Object
    Dim bFromLoad As Boolean
    Dim lCurrCalc As Integer
    Dim sCurrFilter As String
    Dim sCurrSort As String

    Dim sArray() As Object            'space for trace outputs for sorting before inserting
    Dim xlArray As Object        'To store data to add to external Microsoft Excel Worksheet
    Private Const ixlCols As Integer = 6            'number of rows of output data in xlArray
    ''' <summary>
    ''' xlArray slots 0 to 5 hold the From and To task as ID, unique ID and name, and slot 6 is for
    ''' a deleted link. Indexing through these names rather than literal numbers keeps every reader
    ''' and writer of xlArray on the same slot order.
    ''' </summary>
    Private Const ixlFromID As Integer = 0          'Array row for From ID , this will be ID number
    Private Const ixlFromUID As Integer = 1         'Array row for From UID, this will be unique ID or UID
    Private Const ixlFromName As Integer = 2        'Array row for From Task Name,
    Private Const ixlToID As Integer = 3            'Array row for To ID , this will be ID number
    Private Const ixlToUID As Integer = 4           'Array row for To UID, this will be unique ID or UID
    Private Const ixlToName As Integer = 5          'Array row for To Task Name,
    Private Const ixlDeleted As Integer = 6 'Array row for deleted link to display
    ''' <summary>
    ''' Declared Long, so a count past Integer's 2,147,483,647 limit still fits.
    ''' </summary>
    Private ixlCount As Long                        'Count of links traced or retrieved
#Disable Warning IDE1006 ' Naming Styles
    Dim iRLRPredThresh As Integer           'Stores Total Predecessor Threshold for Redundant Link Reduction
    Dim iRLRCountThresh As Integer          'Stores Number of Redundant links to the same successor
#Enable Warning IDE1006 ' Naming Styles
                                            'We will just use leftmost, rightmost, top and bottom and a center for last column.
    Private Const xlEdgeLeft As Integer = 7
    ''' <summary>
    ''' These values match Excel's own constants (xlThin 2, xlContinuous 1, xlAutomatic -4105), so
    ''' they can be passed to a range's border properties as they are.
    ''' </summary>
    Private Const xlThin As Integer = 2
    Private Const xlContinuous As Integer = 1
    Private Const xlAutomatic As Integer = -4105

    ''' <summary>
    ''' Excel numbers its border sides from 7 to 12: left, top, bottom, right, inside vertical and
    ''' inside horizontal. A loop from xlEdgeLeft to xlInsideHorizontal therefore visits all six
    ''' sides of a range.
    ''' </summary>
    Private Const xlEdgeTop As Integer = 8
    Private Const xlEdgeBottom As Integer = 9
    Private Const xlEdgeRight As Integer = 10
    Private Const xlInsideVertical As Integer = 11
    Private Const xlInsideHorizontal As Integer = 12
    Private Const xlSolid As Integer = 1

    ''' <summary>
    ''' These hold one width for each of the three list view column headers colID, colMajorEvent and
    ''' colDate, in the same order.
    ''' </summary>
    Private Const WIDTH_ID As Integer = 79
    Private Const WIDTH_MajorEvent As Integer = 224
    Private Const WIDTH_Date As Integer = 105

    ''' <summary>
    ''' Together these hold the list view's current sort direction, the sort column index and the
    ''' comparer object.
    ''' </summary>
    Dim mySortOrder As SortOrder
    Private iSortCol As Integer
    Private lvwColSorter As ListViewColumnSorter

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is still disposed even if disposing the
        ' component container throws.
        Try
            ' disposing is False when the call comes from the finalizer. In that case managed
            ' components are left alone, because they may already have been finalized.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
