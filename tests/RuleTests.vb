' Tests of the rules the jobs rest on: loop checks, link removal, the 255-character stop, the
' column sorter, field names and registry defaults.
Imports MSProject = Microsoft.Office.Interop.MSProject

''' <summary>
''' Runs on a single-threaded apartment thread because the tests open the Windows Forms main form,
''' and its controls are clicked and read from the test thread.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class RuleTests
    Inherits MainFormFixture


    <Test>
    Public Sub CheckCR_FindsImpliedLinksOnlyAndLeavesLinksAsTheyWere()
        Dim app = ChainProject()
        Dim f = OpenMain(app)
        Dim t = Function(i As Integer) app.ActiveProject.Tasks(i)
        ' Task 1 reaches task 3 through task 2, so a direct link would be implied. Task 2 has no
        ' path back to task 1, and task 5 has no path to task 3.
        Assert.That(f.CheckCR(t(1), t(3)), [Is].True)
        Assert.That(f.CheckCR(t(2), t(1)), [Is].False)
        Assert.That(f.CheckCR(t(5), t(3)), [Is].False)
        ' The checks only read links, so each predecessor list must be unchanged afterwards.
        Assert.That({1, 2, 3, 4, 5}.Select(Function(i) t(i).Predecessors), [Is].EqualTo({"", "1", "2", "3,1,5", ""}))
        Assert.That(Shown, [Is].Empty)
    End Sub

    <Test>
    Public Sub RemoveLink_KeepsImpliedRemovalAndRestoresADrivingLinkWithItsLag()
        Dim app = OpenProject("1|A|2", "2|B|3|1", "3|C|1|2", "4|D|2|3FS+2d,1,5", "5|E|1")
        Dim f = OpenMain(app)
        Dim t = Function(i As Integer) app.ActiveProject.Tasks(i)
        Assert.That(t(4).Finish, [Is].EqualTo(#1/14/2027#))
        ' Task 3 drives task 4's finish, so removing that link is refused and the link is put back
        ' with its FS+2d lag, now at the end of the list.
        Assert.That(f.RemoveLink(t(3), t(4)), [Is].False)
        Assert.That({t(4).Predecessors, t(4).Finish.ToString("d")}, [Is].EqualTo({"1,5,3FS+2d", #1/14/2027#.ToString("d")}))
        ' Task 1 still reaches task 4 through tasks 2 and 3, so its direct link is redundant and
        ' removal succeeds without moving the finish.
        Assert.That(f.RemoveLink(t(1), t(4)), [Is].True)
        Assert.That({t(4).Predecessors, t(4).Finish.ToString("d")}, [Is].EqualTo({"5,3FS+2d", #1/14/2027#.ToString("d")}))
        Assert.That(Shown, [Is].Empty)
    End Sub

    <Test>
    Public Sub AppendTrace_StopsPast255Characters()
        Dim app = ChainProject()
        Dim f = OpenMain(app)
        f.chkAppend.Checked = True
        For Each r In {"3", "4"}
            AddRow(f, r, New String(CChar(If(r = "3", "A", "B")), 130))
        Next
        f.btnTraceOneWay.PerformClick()
        Assert.That(Shown.First(), [Does].StartWith("Trace field Text1 has exceeded its 255 character limit"))
        ' Two 130-character entries would pass 255 together, so the trace stops with task 2's
        ' field at 132 characters and sets the stop flag.
        Assert.That(Field(app, 2, "Text1").Length, [Is].EqualTo(132))
        Assert.That(bStopTrace, [Is].True)
    End Sub

    <Test>
    Public Sub ColumnSorter_ComparesNumbersTextAndDatesWithTextFallbackAndDescending()
        Dim item = Function(s As String) New ListViewItem({s})
        Dim sorter As New ListViewColumnSorter(0, SortOrder.Ascending)
        sorter.SortDataType = "number"
        ' As numbers 10 sorts after 9, but as text "10" comes first, and text ignores case.
        Assert.That(sorter.Compare(item("10"), item("9")), [Is].GreaterThan(0))
        sorter.SortDataType = "TEXT"
        Assert.That(sorter.Compare(item("10"), item("9")), [Is].LessThan(0))
        Assert.That(sorter.Compare(item("abc"), item("ABC")), [Is].EqualTo(0))
        sorter.SortDataType = "Date"
        ' As dates, 1/2/2027 falls after 12/1/2026. Strings that are not dates fall back to text
        ' order.
        Assert.That(sorter.Compare(item("1/2/2027"), item("12/1/2026")), [Is].GreaterThan(0))
        Assert.That(sorter.Compare(item("b"), item("a")), [Is].GreaterThan(0))
        sorter.SortOrder = SortOrder.Descending
        Assert.That(sorter.Compare(item("1/2/2027"), item("12/1/2026")), [Is].LessThan(0))
    End Sub

    <Test>
    Public Sub FieldNames_CustomNameRoundTripsAndRegistryDefaults()
        ' The custom-name lookups read the project through this shared variable.
        objProject = ChainProject()
        Assert.That({GetCustomName("Text2"), GetCustomName("Text4")}, [Is].EqualTo({"Text2 - Event", "Text4"}))
        Assert.That({parseFieldName("Text2 - Event"), parseFieldName("Text4"), parseFieldName("")}, [Is].EqualTo({"Text2", "Text4", ""}))
        ' Both a missing section and a missing key return the supplied default.
        Assert.That({GetRegSetting("Nowhere", "x", "d"), GetRegSetting("Options", "missing", "1")}, [Is].EqualTo({"d", "1"}))
    End Sub
End Class
