' One test a job (shared/GAPS.md), each through the add-in's own code as the program joins it.
Imports System.IO
Imports MSProject = Microsoft.Office.Interop.MSProject

''' <summary>
''' Each test drives the add-in's own forms and buttons on an STA thread, and the inherited teardown
''' closes any main form the test opened.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class JobTests
    Inherits MainFormFixture


    <Test>
    Public Sub Start_StopsWithoutProjectAndBehindTheRefusedLicence()
        Shown.Clear()
        ' With no file open in the host, the ribbon button's handler reports that no project is
        ' loaded.
        Dim oModule As New AddinModule With {.HostApplication = New MSProject.Application}
        oModule.NetworkTraceButton_Click(Nothing, EventArgs.Empty)
        Assert.That(Shown, [Is].EqualTo({"No Microsoft Project File Loaded. Closing Application"}))

        Shown.Clear()
        ' Once a project is loaded the handler passes that check, yet it shows no dialog and
        ' leaves oMainForm Nothing.
        oModule.HostApplication = ChainProject()
        oModule.NetworkTraceButton_Click(Nothing, EventArgs.Empty)
        Assert.That(Shown, [Is].Empty)
        Assert.That(oMainForm, [Is].Null)
    End Sub

    <Test>
    Public Sub Direction_SwitchUpdatesButtonLabelCountAndSlackBox()
        Dim f = OpenMain(ChainProject())
        Assert.That(Shown, [Is].Empty)
        Assert.That(f.cbProfile.Text, [Is].EqualTo("Default Profile").IgnoreCase)
        ' Trace back is the starting direction, and the count reads 0 because nothing has been
        ' added yet.
        Assert.That(f.lblCount.Text, [Is].EqualTo("0 items to Trace Backward"))
        f.rbtnTraceForward.PerformClick()
        ' Only the backward direction leaves the total slack box enabled, and the button label and
        ' count wording switch with the direction.
        Assert.That({f.btnTraceOneWay.Text, f.lblCount.Text, f.chkTotalSlackTrace.Enabled.ToString()}, [Is].EqualTo({"Trace Forward", "0 items to Trace Forward", "False"}))
        f.rbtnTraceBackward.PerformClick()
        Assert.That({f.btnTraceOneWay.Text, f.lblCount.Text, f.chkTotalSlackTrace.Enabled.ToString()}, [Is].EqualTo({"Trace Back", "0 items to Trace Backward", "True"}))
    End Sub
End Class

<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class TraceJobTests
    Inherits MainFormFixture


    <Test>
    Public Sub Retrieve_ListsTasksWithEndingFieldByDateWithoutDuplicates()
        ' Text2, the ending field, is the tenth column, so tasks 1 and 2 carry E1 and E2 while
        ' tasks 3 and 4 have no ending value.
        Dim f = OpenMain(OpenProject("1|A|2|||||||E1", "2|B|3|1||||||E2", "3|C|1", "4|D|2|2,3"))
        f.btnRetrieve.PerformClick()
        ' A second retrieve must not duplicate rows already in the list.
        f.btnRetrieve.PerformClick()
        Assert.That(Rows(f), [Is].EqualTo({"1:E1", "2:E2"}))
        Assert.That(f.lstView.Items(1).SubItems(2).Text, [Is].EqualTo(Format(#1/9/2027#, "Short Date")))
        Assert.That(f.lblCount.Text, [Is].EqualTo("2 items to Trace Backward"))

        ' ChainProject has nothing in Text3, so retrieving on that field finds no values.
        Dim g = OpenMain(ChainProject(), sEnding:="Text3")
        g.btnRetrieve.PerformClick()
        Assert.That(Shown, [Is].EqualTo({"No values found"}))
        Shown.Clear()
        WorkingProfile.cbEndingField = ""
        ' Activating again makes the form read the now empty ending field before the retrieve.
        Activate(g)
        g.btnRetrieve.PerformClick()
        Assert.That(Shown, [Is].EqualTo({"Please enter the trace field and the ending point field."}))
    End Sub

    <Test>
    Public Sub AddAndDelete_ListRowsFollowTheCount()
        Dim f = OpenMain(ChainProject())
        AddRow(f, "4", "D4")
        AddRow(f, "2", "B2")
        ' An empty ID is refused and ID 99 is not among the five tasks, so neither adds a row.
        AddRow(f, "", "X")
        AddRow(f, "99", "X")
        Assert.That(Shown, [Is].EqualTo({"Please enter a value for ID and Milestone.", "ID not found"}))
        Assert.That(Rows(f), [Is].EqualTo({"2:B2", "4:D4"}))
        Assert.That(f.lstView.Items(1).SubItems(2).Text, [Is].EqualTo(Format(#1/12/2027#, "Short Date")))

        f.lstView.Items(0).Selected = True
        f.btnDelete.PerformClick()
        Assert.That(Rows(f), [Is].EqualTo({"4:D4"}))
        Assert.That(f.lblCount.Text, [Is].EqualTo("1 items to Trace Backward"))
        ' Delete stays disabled until the list is clicked again, and OnClick is raised through
        ' reflection because a ListView has no PerformClick.
        Assert.That(f.btnDelete.Enabled, [Is].False)
        f.lstView.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.lstView, {EventArgs.Empty})
        Assert.That(f.btnDelete.Enabled, [Is].True)
    End Sub

    <Test>
    Public Sub TraceBack_OverwriteMarksEveryPredecessorChain()
        Dim app = ChainProject()
        Dim f = OpenMain(app)
        ' Tracing back from task 3 reaches tasks 2 and 1, while task 4 only follows it and task 5
        ' only feeds task 4.
        AddRow(f, "3", "T")
        f.btnTraceOneWay.PerformClick()
        Assert.That(Shown, [Is].EqualTo({"Process Complete"}))
        Assert.That({1, 2, 3, 4, 5}.Select(Function(i) Field(app, i, "Text1")), [Is].EqualTo({"T", "T", "T", "", ""}))
    End Sub

    <Test>
    Public Sub TraceBack_AppendAddsEachCodeOnce()
        Dim app = ChainProject()
        Dim f = OpenMain(app)
        f.chkAppend.Checked = True
        AddRow(f, "4", "A")
        AddRow(f, "2", "B")
        f.btnTraceOneWay.PerformClick()
        ' Task 4 reaches every task, and task 2 reaches only itself and task 1; task 2's row runs
        ' first, so task 1 reads ",B,A," with a single A although it is reached both directly and
        ' through 3 and 2.
        Assert.That({1, 2, 3, 4, 5}.Select(Function(i) Field(app, i, "Text1")), [Is].EqualTo({",B,A,", ",B,A,", ",A,", ",A,", ",A,"}))

        ' Sorted by code, task 3 is traced first and reaches task 2, which keeps that code when traced itself.
        Dim app2 = ChainProject()
        Dim g = OpenMain(app2)
        g.chkAppend.Checked = True
        AddRow(g, "2", "Z")
        AddRow(g, "3", "A")
        ClickColumn(g, 1)
        g.btnTraceOneWay.PerformClick()
        ' Tracing task 3 gives tasks 1 to 3 ",A,", then tracing task 2 appends Z to tasks 1 and 2
        ' only.
        Assert.That({1, 2, 3}.Select(Function(i) Field(app2, i, "Text1")), [Is].EqualTo({",A,Z,", ",A,Z,", ",A,"}))
    End Sub

    <Test>
    Public Sub TraceBack_TotalSlackReleasesAndRestoresDeadlines()
        ' Column eight is the Deadline, set on task 5, and column eleven is the Date1 target, set
        ' on task 4.
        Dim app = OpenProject("1|A|2", "2|B|3|1", "3|C|1|2", "4|D|2|3,1,5||||||M4|2027-01-11", "5|E|1|||||2027-01-06")
        Dim f = OpenMain(app)
        f.chkTotalSlackTrace.Checked = True
        AddRow(f, "4", "S")
        f.btnTraceOneWay.PerformClick()
        ' The profile's duration field Duration1 and secondary field Text3 are written on all five
        ' tasks, since task 4 reaches every one.
        Assert.That({1, 2, 3, 4, 5}.Select(Function(i) Field(app, i, "Duration1")), [Is].EqualTo({"-1", "-1", "-1", "-1", "4"}))
        Assert.That({1, 2, 3, 4, 5}.Select(Function(i) Field(app, i, "Text3")), [Is].EqualTo({"S", "S", "S", "S", "S"}))
        ' After the trace task 5 holds its input deadline again, and task 4's constraint type is
        ' 0, As Soon As Possible in Project's enumeration.
        Assert.That(app.ActiveProject.Tasks(5).Deadline, [Is].EqualTo(#1/6/2027#))
        Assert.That(app.ActiveProject.Tasks(4).ConstraintType, [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub TraceForward_MarksEverySuccessorChain()
        Dim app = ChainProject()
        Dim f = OpenMain(app)
        f.rbtnTraceForward.PerformClick()
        AddRow(f, "2", "F")
        f.btnTraceOneWay.PerformClick()
        Assert.That({1, 2, 3, 4, 5}.Select(Function(i) Field(app, i, "Text1")), [Is].EqualTo({"", "F", "F", "F", ""}))
    End Sub

    <Test>
    Public Sub TraceBetween_MarksTheChainAndFiltersTheView()
        Dim app = ChainProject()
        Dim f = OpenMain(app)
        f.txtStartID.Text = "2"
        f.txtEndID.Text = "4"
        f.btnTraceBetween.PerformClick()
        ' A between-trace writes the fixed code Trace, and only on tasks that lie on a path from 2
        ' to 4.
        Assert.That({1, 2, 3, 4, 5}.Select(Function(i) Field(app, i, "Text1")), [Is].EqualTo({"", "Trace", "Trace", "Trace", ""}))
        app.SelectSheet()
        ' SelectSheet selects every visible row, so the IDs show that the view is filtered to the
        ' traced tasks.
        Assert.That(CType(app.ActiveSelection.Tasks, IEnumerable).Cast(Of Object).Select(Function(t) t.ID), [Is].EqualTo({2, 3, 4}))

        Shown.Clear()
        f.txtStartID.Text = "5"
        f.txtEndID.Text = "3"
        f.btnTraceBetween.PerformClick()
        f.txtEndID.Text = "77"
        f.btnTraceBetween.PerformClick()
        ' Task 5 leads only to task 4, so 5 and 3 do not intersect, yet that run still ends with
        ' Process Complete; ending ID 77 gives its own message alone.
        Assert.That(Shown, [Is].EqualTo({"The activities entered do not intersect", "Process Complete", "Ending ID not found"}))
    End Sub
End Class
