' One test a job (shared/GAPS.md), each through the add-in's own code as the program joins it.
Imports System.IO
Imports MSProject = Microsoft.Office.Interop.MSProject

<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class JobTests

    <TearDown>
    Public Sub CloseMain()
        If oMainForm IsNot Nothing AndAlso Not oMainForm.IsDisposed Then oMainForm.Close()
        oMainForm = Nothing
        OnDialog = Nothing
    End Sub

    <Test>
    Public Sub Start_StopsWithoutProjectAndBehindTheRefusedLicence()
        Shown.Clear()
        Dim oModule As New AddinModule With {.HostApplication = New MSProject.Application}
        oModule.NetworkTraceButton_Click(Nothing, EventArgs.Empty)
        Assert.That(Shown, [Is].EqualTo({"No Microsoft Project File Loaded. Closing Application"}))

        Shown.Clear()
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
        Assert.That(f.lblCount.Text, [Is].EqualTo("0 items to Trace Backward"))
        f.rbtnTraceForward.PerformClick()
        Assert.That({f.btnTraceOneWay.Text, f.lblCount.Text, f.chkTotalSlackTrace.Enabled.ToString()}, [Is].EqualTo({"Trace Forward", "0 items to Trace Forward", "False"}))
        f.rbtnTraceBackward.PerformClick()
        Assert.That({f.btnTraceOneWay.Text, f.lblCount.Text, f.chkTotalSlackTrace.Enabled.ToString()}, [Is].EqualTo({"Trace Back", "0 items to Trace Backward", "True"}))
    End Sub
End Class
