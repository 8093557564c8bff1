' Forms the add-in's main window and reacts to the Retrieve button. The button handler first
' requires a shared ending-field name to be set, then requires a Gantt view. It then converts that
' name to a Project field constant and passes both to GetFieldValues. Each step exits with a
' message when its check fails, so later steps never run on bad state.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent runs first so that every control exists before anything else in the form
    ''' touches it; the column sorter is created afterwards and held for the form's lifetime.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        'Adds the column sort feature to the ListView
        lvwColSorter = New ListViewColumnSorter
    End Sub

    ''' <summary>
    ''' Each guard runs before the field lookup, so FieldNameToFieldConstant is only reached with a
    ''' non-empty name while a Gantt view is active.
    ''' </summary>
    Private Sub btnRetrieve_Click(sender As Object, e As EventArgs) Handles btnRetrieve.Click
        ' In Visual Basic a string that is Nothing also compares equal to "", so an unset field
        ' name stops here too.
        If Common.sEndingField = "" Then
            Common.ShowMessage("Please enter the trace field and the ending point field.")
            Exit Sub
        End If

        'check to see if in Gantt view
        If InGanttMode() = False Then
            Common.ShowMessage("This function can only be used while in a Gantt view")
            Exit Sub
        End If

        'Get the field constant of the end field
        Dim lngEndField As Long
        ' The second argument 0 asks for the task field type, so the name is resolved as a task
        ' field.
        lngEndField = Common.objProject.FieldNameToFieldConstant(Common.sEndingField, 0)

        'Call approriate function to get field values
        GetFieldValues(Common.sEndingField, lngEndField)
    End Sub

End Class
