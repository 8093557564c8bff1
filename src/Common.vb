' Shared state and helpers for the add-in: public fields hold trace field names and IDs, the
' working profile, the main form and flags that other code reads and sets. checkActivation drives
' a late-bound activation object and records whether it reached the network, and ShowError later
' reads that flag to enable its send button. GetCustomName builds "field - custom name" labels
' from objProject, and parseFieldName strips them back. LoadProfiles fills a profile combo box
' from registry subkeys, and StatBar writes to oMainForm's status strip, so oMainForm must be
' assigned first.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports MSPROJ = Microsoft.Office.Interop.MSProject
Imports Microsoft.Office.Interop

Module Common
    ''' <summary>
    ''' Calls on it are late-bound, and GetCustomName needs it to hold the Project application
    ''' before it runs.
    ''' </summary>
    Public objProject As Object

    Public Const sAppTitle = "OBTEREL Network Trace 2020"
    Public Const sApp = "Network Trace 2020"
    Public Const REGISTRY_NT_BASEPATH = "Software\OBTEREL\NetworkTrace2020\"
    Public Const REGISTRY_NT_PROFPATH = REGISTRY_NT_BASEPATH & "Profiles"
    Public Const REGISTRY_NT_OPTPATH = REGISTRY_NT_BASEPATH & "Options"
    Public MSPTop As Long
    Public MSPleft As Long
    Public Const URL = "http://www.vendor.example"
    Public Const email = "support@vendor.example"
    Public Const sEmail = "support@vendor.example"
    Public Const sPhone = "1-555-010-0199"
    ''' <summary>
    ''' LoadProfiles names it "Default Profile" if it has no name yet, and saves it when no stored
    ''' profiles are found.
    ''' </summary>
    Public WorkingProfile As New clsProfileData
    Public sEndingField As String
    Public lEndingFieldID As Long
    Public sTraceField As String
    Public lTraceFieldID As Long
    Public sDurationField As String
    Public lDurationFieldID As Long
    Public sTargetDate As String
    Public lTargetDateID As Long
    Public sSecondaryField As String
    Public lSecondaryFieldID As Long
    Public bStopTrace As Boolean
    Public Declare Function ShellExecute Lib "shell32.dll" _
       Alias "ShellExecuteA" _
      (ByVal hwnd As Long, _
       ByVal lpOperation As String, _
       ByVal lpFile As String, _
       ByVal lpParameters As String, _
       ByVal lpDirectory As String, _
       ByVal nShowCmd As Long) As Long

    Public Const SW_SHOWNORMAL = 1  '  nShowCmd

    Public sAppEXEName As String
    Public sUpdatePage As String
    ''' <summary>
    ''' Stays False until checkActivation runs, so error dialogs shown before that have their send
    ''' button disabled.
    ''' </summary>
    Public bConnectedToInternet As Boolean

    Public sCurrentProfile As String
    Public bSettingProfile As Boolean

    Public bProductUpdate As Boolean
    Public bHitError As Boolean
    ''' <summary>
    ''' StatBar dereferences this without a check.
    ''' </summary>
    Public oMainForm As frmMain = Nothing

    Public Function ShowAndPositionForm(ByVal oForm As Form)
        oForm.ShowDialog()
    End Function

    ''' <summary>
    ''' Returns IsActivated, or False if any step fails. The activation form is placed at the host
    ''' window's centre scaled by 20: Top 100 and Height 600 give 100*20 + 600*10 = 8000, which is
    ''' (100 + 300) * 20. A reply of "Not Connected" clears sUpdatePage and marks the add-in
    ''' offline, and any other reply is kept as the update page.
    ''' </summary>
    Public Function checkActivation() As Boolean

10:
20:
30:     On Error GoTo ErrHand

40:     Dim bRet As Boolean = False
        Dim obj As Object
50:     obj = New OBTERELActCom64.ActivationObject
60:     obj.ApplicationName = "NetworkTrace2020"
70:     obj.FormTopPosition = (AddinModule.CurrentInstance.HostApplication.Top * 20) + (AddinModule.CurrentInstance.HostApplication.Height * 10)
80:     obj.FormLeftPosition = (AddinModule.CurrentInstance.HostApplication.Left * 20) + (AddinModule.CurrentInstance.HostApplication.Width * 10)
90:     obj.MaxUsesNumber = 30
100:    obj.SupportEmailAddress = "support@vendor.example"
110:    obj.SupportPhoneNumber = sPhone
120:    obj.VersionNumberMajor = My.Application.Info.Version.Major.ToString
130:    obj.VersionNumberMinor = My.Application.Info.Version.Minor.ToString
140:    obj.VersionNumberRev = My.Application.Info.Version.Revision.ToString
150:    obj.DisplayName = sAppTitle

160:    sUpdatePage = obj.UpdateAvailable
170:    If sUpdatePage = "Not Connected" Then
180:        bConnectedToInternet = False
190:        sUpdatePage = ""
200:    Else
210:        bConnectedToInternet = True
220:    End If
230:    bRet = obj.IsActivated
240:    obj = Nothing
250:    checkActivation = bRet
260:    On Error GoTo 0
270:    Exit Function

' Erl gives the last numeric label passed, which is why the statements carry labels; the result
' stays at its default of False.
ErrHand:
280:    ShowError(Erl, Err.Number & "-" & Err.Description, "checkActivation", "Common")

    End Function

    Public Function ShowMessage(ByVal sText As String)
        Dim oForm As New frmMessage
        With oForm
            .lblInfo.Text = sText
            .Text = sAppTitle
        End With

        oForm.ShowDialog()
    End Function

    ''' <summary>
    ''' A failure while submitting only releases the object, so a failed report never opens another
    ''' error dialog.
    ''' </summary>
    Public Sub SendError(sErrorText)

10:
20:     On Error GoTo ErrHand

        Dim obj
30:     obj = New OBTERELActCom64.ActivationObject
40:     obj.ApplicationName = My.Application.Info.AssemblyName
50:     obj.VersionNumberMajor = CStr(My.Application.Info.Version.Major)
60:     obj.VersionNumberMinor = CStr(My.Application.Info.Version.Minor)
70:     obj.VersionNumberRev = CStr(My.Application.Info.Version.Revision)
80:     obj.DisplayName = sAppTitle
90:     obj.SubmitError(sErrorText)
100:    obj = Nothing
110:    On Error GoTo 0
120:    Exit Sub
ErrHand:
130:    obj = Nothing

    End Sub


    ''' <summary>
    ''' Callers pass Erl as sLine, converted to text.
    ''' </summary>
    Public Function ShowError(sLine As String, sText As String, sProc As String, sMod As String, Optional sStatus As String = "")
10:     On Error GoTo ErrHand
20:
30:     Dim oForm As New frmError
40:     oForm.lblLineNumber.Text = sLine
50:     oForm.lblDescription.Text = sText
60:     oForm.lblProcedure.Text = sProc
70:     oForm.lblModule.Text = sMod
        oForm.lblStatus.Text = sStatus
80:     If bConnectedToInternet = False Then
90:         oForm.btnSend.Enabled = False
100:    Else
110:        oForm.btnSend.Enabled = True
120:    End If
130:    oForm.ShowDialog()
140:    On Error GoTo 0
150:
' Normal flow also falls through here after the dialog closes; a failure while building or showing
' the dialog ends silently.
ErrHand:
    End Function

    ''' <summary>
    ''' Inverse of GetCustomName: "Text1 - Owner" gives "Text1", a name without the separator is
    ''' returned unchanged, and an empty name gives an empty string.
    ''' </summary>
    Public Function parseFieldName(ByVal fieldName As String) As String
        Dim str() As String
        str = Split(fieldName, " - ")
        If fieldName = "" Then
            parseFieldName = ""
        ElseIf InStr(fieldName, " - ") Then
            parseFieldName = str(0)
        Else
            parseFieldName = fieldName
        End If

    End Function

    ''' <summary>
    ''' If "Text1" has the custom name "Owner", this returns "Text1 - Owner"; with no custom name it
    ''' returns "Text1".
    ''' </summary>
    Public Function GetCustomName(ByVal sField As String) As String
        GetCustomName = objProject.CustomFieldGetName(objProject.FieldNameToFieldConstant(sField))
        If GetCustomName = "" Then
            GetCustomName = sField
        Else
            GetCustomName = sField & " - " & GetCustomName
        End If
    End Function

    ''' <summary>
    ''' Searches only the form's top-level controls for "cbProfile". It lists each subkey under the
    ''' profiles path and selects the one matching the current profile, leaving no selection if none
    ''' match. When the key is missing or holds no subkeys, only the current profile is listed and
    ''' the working profile is saved.
    ''' </summary>
    Public Sub LoadProfiles(ByRef winForm As Form)

10:     Dim cbProfiles As ComboBox
20:     Dim sSubKeys() As String
30:     Dim i As Long
40:     Dim oRegKey As RegistryKey

50:     On Error GoTo ErrHand

60:     If WorkingProfile.ProfileName Is Nothing Then
70:         WorkingProfile.ProfileName = "Default Profile"
80:         sCurrentProfile = "Default Profile"
90:     Else
100:        sCurrentProfile = WorkingProfile.ProfileName
110:    End If

120:    cbProfiles = winForm.Controls.Item("cbProfile")
130:    With cbProfiles
140:        .Items.Clear()

            'Add a default profile, the first time added will be the current profile
150:        oRegKey = Registry.CurrentUser.OpenSubKey(REGISTRY_NT_PROFPATH)

160:        If Not oRegKey Is Nothing Then
170:            sSubKeys = oRegKey.GetSubKeyNames
175:            oRegKey.Close()
180:            If Not sSubKeys Is Nothing AndAlso sSubKeys.Length > 0 Then
190:                For i = 0 To UBound(sSubKeys)
200:                    .Items.Add(sSubKeys(i))
210:                    If StrComp(sSubKeys(i), sCurrentProfile, CompareMethod.Text) = 0 Then
220:                        bSettingProfile = True
230:                        .SelectedIndex = .Items.Count - 1
240:                        bSettingProfile = False
250:                    End If
260:                Next
270:            Else
                    'Default profile
280:                bSettingProfile = True
290:                .Items.Add(sCurrentProfile)
300:                .SelectedIndex = .Items.Count - 1
310:                bSettingProfile = False
320:                WorkingProfile.Save()
330:            End If
340:        Else
                'Default profile
350:            bSettingProfile = True
360:            .Items.Add(sCurrentProfile)
370:            .SelectedIndex = .Items.Count - 1
380:            bSettingProfile = False
390:            WorkingProfile.Save()
400:        End If

410:    End With

420:    Exit Sub
' The combo box keeps any items that were added before the failure.
ErrHand:
430:    ShowError(Erl, Err.Number & "-" & Err.Description, "LoadProfiles", "Common")

    End Sub

    ''' <summary>
    ''' Refresh repaints the strip at once, so the text appears even before the UI thread returns to
    ''' its message loop.
    ''' </summary>
    Public Sub StatBar(ByVal sStatus As String)
        oMainForm.tsslStatus.Text = sStatus
        oMainForm.StatusStrip.Refresh()
    End Sub

End Module
