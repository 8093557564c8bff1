' Test helpers: a project file made for each test, the main form created behind the licence check
' as the splash creates it, and a timer that reads and closes the modal dialogs the add-in shows.
Imports System.IO
Imports MSProject = Microsoft.Office.Interop.MSProject

Friend Module Helpers
    ''' <summary>What the dialogs showed: a message's text, or "Error: procedure: description".</summary>
    Friend ReadOnly Shown As New List(Of String)
    ''' <summary>Runs on a settings or about dialog before it is closed.</summary>
    Friend OnDialog As Action(Of Form)
    Private WithEvents DialogTimer As New Timer With {.Interval = 30, .Enabled = True}
    Friend ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "nt2020-tests")

    Private ReadOnly Handling As New HashSet(Of Form)

    Private Sub DialogTimer_Tick(sender As Object, e As EventArgs) Handles DialogTimer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible OrElse Handling.Contains(f) Then Continue For
            If TypeOf f Is frmMessage Then
                Shown.Add(CType(f, frmMessage).lblInfo.Text) : f.Close()
            ElseIf TypeOf f Is frmError Then
                Dim fe = CType(f, frmError)
                Shown.Add("Error: " & fe.lblProcedure.Text & ": " & fe.lblDescription.Text)
                If OnDialog IsNot Nothing Then OnDialog(f)
                f.Close()
            ElseIf TypeOf f Is frmSettings OrElse TypeOf f Is frmAbout Then
                Handling.Add(f)
                If OnDialog IsNot Nothing Then OnDialog(f)
                Handling.Remove(f)
                f.Close()
            End If
        Next
    End Sub

    ''' <summary>Writes a project file (rows after the header, tab-separated) and opens it in a new host.</summary>
    Friend Function OpenProject(ParamArray rows As String()) As MSProject.Application
        Directory.CreateDirectory(Folder)
        Dim sFile = Path.Combine(Folder, "Plan.mpp")
        File.WriteAllLines(sFile, {"Project Start" & vbTab & "2027-01-04",
            "ID,Name,Duration,Predecessors,Outline,Actual Start,Actual Finish,Deadline,Text1=Trace Code,Text2=Event,Date1=Target,Duration1,Text3,Number1".Replace(","c, vbTab)}.
            Concat(rows.Select(Function(r) r.Replace("|"c, vbTab))))
        Dim app As New MSProject.Application
        app.FileOpen(sFile)
        Return app
    End Function

    ''' <summary>A chain 1 -> 2 -> 3 -> 4 with a redundant 1 -> 4, and 5 -> 4 beside it.</summary>
    Friend Function ChainProject() As MSProject.Application
        Return OpenProject("1|A|2", "2|B|3|1", "3|C|1|2", "4|D|2|3,1,5||||||M4", "5|E|1")
    End Function

    ''' <summary>Sets the working profile's fields, then opens the main form as frmSplash does after activation.</summary>
    Friend Function OpenMain(app As MSProject.Application, Optional sEnding As String = "Text2", Optional sTrace As String = "Text1") As frmMain
        Shown.Clear()
        Common.objProject = app
        Dim oModule As New AddinModule With {.HostApplication = app}
        CheckForPastProfs()
        WorkingProfile.ProfileName = "Default Profile"
        WorkingProfile.cbEndingField = sEnding
        WorkingProfile.cbTraceField = sTrace
        WorkingProfile.cbDurationField = "Duration1"
        WorkingProfile.cbTargetDate = "Date1"
        WorkingProfile.cbSecondaryField = "Text3"
        WorkingProfile.RemoveLinks = True
        WorkingProfile.Save()
        oMainForm = New frmMain
        oMainForm.Show()
        Activate(oMainForm)
        Return oMainForm
    End Function

    Friend Sub Activate(f As Form)
        ' Without a window manager under Xvfb the form gets no activation message: raise it as one would.
        GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    Friend Sub AddRow(f As frmMain, id As String, code As String)
        f.txtID.Text = id
        f.txtMilestone.Text = code
        f.btnAdd.PerformClick()
    End Sub

    Friend Sub ClickColumn(f As frmMain, col As Integer)
        f.lstView.GetType().GetMethod("OnColumnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.lstView, {New ColumnClickEventArgs(col)})
    End Sub

    Friend Function Field(app As MSProject.Application, id As Integer, sField As String) As String
        Return app.ActiveProject.Tasks(id).GetField(app.FieldNameToFieldConstant(sField))
    End Function

    Friend Function Rows(f As frmMain) As String()
        Return f.lstView.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & ":" & i.SubItems(1).Text).ToArray()
    End Function
End Module

''' <summary>Closes the main form a test opened and forgets its dialog action.</summary>
<Apartment(Threading.ApartmentState.STA)>
Public MustInherit Class MainFormFixture
    <TearDown>
    Public Sub CloseMain()
        If oMainForm IsNot Nothing AndAlso Not oMainForm.IsDisposed Then oMainForm.Close()
        oMainForm = Nothing
        OnDialog = Nothing
    End Sub
End Class
