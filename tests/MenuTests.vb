' Job tests of the menus, profiles, the list's column sort and the error dialog.
Imports System.IO
Imports Microsoft.Win32
Imports NPOI.HSSF.UserModel

''' <summary>
''' Each test opens the main form on a fresh project, drives its menus, list or dialogs, and reads
''' dialog texts from Shown.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class MenuTests
    Inherits MainFormFixture


    ''' <summary>
    ''' Reads the Redundant Links sheet written beside Plan.mpp and joins each row's cell texts with
    ''' commas; data rows carry a single-space cell after From Name that the header row lacks.
    ''' </summary>
    Private Shared Function ReadReport() As String()
        Using s = File.OpenRead(Path.Combine(Folder, "Plan Redundant-links.xls"))
            Dim sheet = New HSSFWorkbook(s).GetSheet("Redundant Links")
            Return Enumerable.Range(0, sheet.LastRowNum + 1).Select(Function(r) String.Join(",", sheet.GetRow(r).Cells.Select(Function(c) c.ToString()))).ToArray()
        End Using
    End Function

    <Test>
    Public Sub RedundantLinks_FullAndLimitedReportAndRemoveImpliedLinks()
        ' Removing the earlier report keeps a stale file from passing the check.
        File.Delete(Path.Combine(Folder, "Plan Redundant-links.xls"))
        ' Link 1 -> 3 is implied by 1 -> 2 -> 3, and 1 -> 4 by the chain through 3, while 3 -> 4
        ' and 5 -> 4 are needed.
        Dim app = OpenProject("1|A|2", "2|B|3|1", "3|C|1|2,1", "4|D|2|3,1,5", "5|E|1")
        Dim f = OpenMain(app)
        f.FullToolStripMenuItem.PerformClick()
        Assert.That(ReadReport(), [Is].EqualTo({"From ID,From UID,From Name,To ID,To UID,To Name,Link Removed",
                                               "1,1,A, ,3,3,C,TRUE", "1,1,A, ,4,4,D,TRUE"}))
        ' RemoveLinks is on from OpenMain, so both implied links are removed and task 4 keeps only
        ' predecessors 3 and 5.
        Assert.That(app.ActiveProject.Tasks(4).Predecessors, [Is].EqualTo("3,5"))
        Assert.That(app.ActiveProject.Tasks(4).Finish, [Is].EqualTo(#1/12/2027#))

        Dim g = OpenMain(OpenProject("1|A|2", "2|B|3|1", "3|C|1|2,1", "4|D|2|3,1,5", "5|E|1"))
        WorkingProfile.iRLRCountThresh = 1
        WorkingProfile.RemoveLinks = False
        ' Activate makes the form take up the changed threshold and removal setting.
        Activate(g)
        g.LimitedToolStripMenuItem.PerformClick()
        ' With the count threshold at 1 only 1 -> 3 is listed, and with removal off the Link
        ' Removed column is gone.
        Assert.That(ReadReport(), [Is].EqualTo({"From ID,From UID,From Name,To ID,To UID,To Name", "1,1,A, ,3,3,C"}))

        Dim h = OpenMain(OpenProject("1|A|2", "2|B|3|1"))
        h.FullToolStripMenuItem.PerformClick()
        ' A two-task chain has no implied link, and the run still ends with Process Complete.
        Assert.That(Shown, [Is].EqualTo({"No redundant links identified", "Process Complete"}))

        ' Task 3's predecessor 12 holds the digit of task 1, which still has to be tested.
        OpenMain(OpenProject({"1|A|1|3", "2|B|1", "3|C|1|12", "4|D|1|1,3"}.Concat(Enumerable.Range(5, 8).Select(Function(i) i & "|T" & i & "|1")).ToArray())).FullToolStripMenuItem.PerformClick()
        ' Only 3 -> 4 is reported, because it is implied by 3 -> 1 -> 4.
        Assert.That(ReadReport(), [Is].EqualTo({"From ID,From UID,From Name,To ID,To UID,To Name,Link Removed", "3,3,C, ,4,4,D,TRUE"}))
    End Sub

    <Test>
    Public Sub Profiles_FirstOpenListsDefaultAndChoosingAnotherLoadsIt()
        Dim other As New clsProfileData With {.ProfileName = "Other"}
        other.cbTraceField = "Text3"
        other.Save()
        Dim f = OpenMain(ChainProject())
        ' The new form needs the project after Close, so the project is carried across in Tag.
        f.Tag = objProject
        f.Close()
        objProject = f.Tag
        ' A blank profile stands for a first open, so the form falls back to Default Profile.
        WorkingProfile = New clsProfileData
        oMainForm = New frmMain
        oMainForm.Show()
        Activate(oMainForm)
        Assert.That(oMainForm.cbProfile.Text, [Is].EqualTo("Default Profile").IgnoreCase)
        ' The label shows the field together with its custom name, which comes from the
        ' Text1=Trace Code header.
        Assert.That(oMainForm.lblPointsIdentifier.Text, [Is].EqualTo("Text1 - Trace Code"))
        oMainForm.cbProfile.SelectedIndex = oMainForm.cbProfile.FindStringExact("Other")
        Activate(oMainForm)
        ' Choosing Other and activating loads its trace field Text3, which has no custom name.
        Assert.That(oMainForm.lblPointsIdentifier.Text, [Is].EqualTo("Text3"))
    End Sub

    <Test>
    Public Sub Profiles_FirstRunCopiesA2013Install()
        ' Without the 2020 tree, CheckForPastProfs finds a 2013 profile named Site and an Options
        ' value to copy.
        Registry.CurrentUser.DeleteSubKeyTree("Software\OBTEREL\NetworkTrace2020", False)
        Dim old = Registry.CurrentUser.CreateSubKey("Software\OBTEREL\NetworkTrace2013\Profiles\Site")
        old.SetValue("optMD", "1") : old.SetValue("ckPercCompText", "0") : old.SetValue("cbTraceField", "Text7")
        old.SetValue("fldTemplateLocation", Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\OBTEREL Tools\Network Trace 2013\Templates")
        Registry.CurrentUser.CreateSubKey("Software\OBTEREL\NetworkTrace2013\Options").SetValue("LastUse", "x")
        CheckForPastProfs()
        ' The old tree is deleted before reading, so the values must have been copied.
        Registry.CurrentUser.DeleteSubKeyTree("Software\OBTEREL\NetworkTrace2013")
        ' The stored 1 and 0 come back as True and False and the trace field is copied as is,
        ' while the template location is not copied and yields the dash default.
        Assert.That({"optMD", "ckPercCompText", "cbTraceField", "fldTemplateLocation"}.Select(Function(n) GetRegSetting("Profiles\Site", n, "-")), [Is].EqualTo({"True", "False", "Text7", "-"}))
        Assert.That(GetRegSetting("Options", "LastUse"), [Is].EqualTo("x"))
    End Sub

    <Test>
    Public Sub Settings_SaveAndDeleteAProfileThatTheMainFormUses()
        Dim f = OpenMain(ChainProject())
        ' The handler names a new profile Site B, picks its fields and a predecessor threshold of
        ' 7, and saves it.
        OnDialog = Sub(d)
                       Dim s = CType(d, frmSettings)
                       s.cbProfile.Text = "Site B"
                       s.cbTraceField.SelectedIndex = s.cbTraceField.FindStringExact("Text1 - Trace Code")
                       s.cbEndingField.SelectedIndex = s.cbEndingField.FindStringExact("Number4")
                       s.nudPredThresh.Value = 7
                       s.btnSave.PerformClick()
                   End Sub
        f.SettingsToolStripMenuItem.PerformClick()
        Activate(f)
        Assert.That(f.cbProfile.Text, [Is].EqualTo("Site B").IgnoreCase)
        ' The trace field is kept as Text1 without its custom name, and the threshold is stored
        ' under iRLRPredThresh.
        Assert.That({sEndingField, sTraceField, GetRegSetting("Profiles\Site B", "iRLRPredThresh")}, [Is].EqualTo({"Number4", "Text1", "7"}))

        ' Deleting the profile in use sends the main form back to Default Profile.
        OnDialog = Sub(d) CType(d, frmSettings).btnDelete.PerformClick()
        f.SettingsToolStripMenuItem.PerformClick()
        Activate(f)
        Assert.That(f.cbProfile.Items.Cast(Of String)().Select(Function(s) s.ToLower()), [Has].No.Member("site b"))
        Assert.That(f.cbProfile.Text, [Is].EqualTo("Default Profile").IgnoreCase)
    End Sub

    <Test>
    Public Sub Help_AboutShowsVersionAndDocumentationReportsMissingFile()
        Dim f = OpenMain(ChainProject())
        Dim sVersion As String = Nothing
        OnDialog = Sub(d) sVersion = CType(d, frmAbout).lblVersion.Text
        f.AboutToolStripMenuItem.PerformClick()
        Assert.That(sVersion, [Does].Match("^\d+\.\d+\.\d+$"))
        f.DocumentationToolStripMenuItem.PerformClick()
        ' Without the help PDF on disk, the menu reports the missing file by name, and the update
        ' item is disabled.
        Assert.That(Shown.Single(), [Does].StartWith("Could not find the offline help documentation").And.EndWith("Network Trace 2020 Help Documentation.pdf"))
        Assert.That(f.DownloadUpdateToolStripMenuItem.Enabled, [Is].False)
    End Sub

    <Test>
    Public Sub List_ColumnClickSortsByTypeAndFlips()
        Dim f = OpenMain(ChainProject())
        For Each r In {"4|b", "2|a", "5|c"}
            AddRow(f, r.Split("|"c)(0), r.Split("|"c)(1))
        Next
        ' Column 1 sorts the codes a, b, c, and a second click on it reverses that order.
        ClickColumn(f, 1)
        Assert.That(Rows(f), [Is].EqualTo({"2:a", "4:b", "5:c"}))
        ClickColumn(f, 1)
        Assert.That(Rows(f), [Is].EqualTo({"5:c", "4:b", "2:a"}))
        ClickColumn(f, 2)
        ' A newly clicked column starts ascending: by date task 5 comes first, then 2, then 4, and
        ' by ID the order is 2, 4, 5.
        Assert.That(Rows(f), [Is].EqualTo({"5:c", "2:a", "4:b"}))
        ClickColumn(f, 0)
        Assert.That(Rows(f), [Is].EqualTo({"2:a", "4:b", "5:c"}))
    End Sub

    <Test>
    Public Sub ErrorDialog_ShowsTheFailureWithSendOffline()
        ' Text99 is not a valid field, so the between-trace fails in Verify_Trace_Field, the error
        ' dialog names the field and its Send button is disabled.
        Dim f = OpenMain(ChainProject(), sTrace:="Text99")
        Dim bSend As Boolean = True
        OnDialog = Sub(d) bSend = CType(d, frmError).btnSend.Enabled
        f.txtStartID.Text = "1" : f.txtEndID.Text = "4"
        f.btnTraceBetween.PerformClick()
        Assert.That(Shown.Last(), [Does].StartWith("Error: Verify_Trace_Field: ").And.Contains("Text99"))
        Assert.That(bSend, [Is].False)
    End Sub

    <Test>
    Public Sub Exit_ClosesTheMainFormAndDropsTheProject()
        Dim f = OpenMain(ChainProject())
        f.ExitToolStripMenuItem.PerformClick()
        ' Exit may either dispose or just hide the form, and it sets objProject to Nothing.
        Assert.That(f.IsDisposed OrElse Not f.Visible, [Is].True)
        Assert.That(objProject, [Is].Null)
    End Sub
End Class
