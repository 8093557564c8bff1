' Keeps the add-in's per-user settings in HKEY_CURRENT_USER under a current key, which holds an
' Options subkey of single values and a Profiles subkey with one subkey per profile.
' CheckForPastProfs is the first-run entry point: when the current key is absent it creates it
' with Options, Profiles and an empty Default Profile. It then calls CopyPastProfiles for the
' newest older install it finds. SaveRegSetting, GetRegSetting and DeleteRegProfile read and write
' under the same current key, taking a subkey path relative to it.
Imports Microsoft.Win32

Module RegistryManip
    ''' <summary>
    ''' Names of profile values that are converted from "0"/"1" to "False"/"True" when copied. Each
    ''' name is wrapped in pipes so the InStr lookup matches whole names only, and "|optMD|" cannot
    ''' match inside a longer name.
    ''' </summary>
    Private Const IntToBoolSettings As String = "|ckPercCompText||optMD||optMEFName||optPD||optTaskMS|"

    ''' <summary>
    ''' Copies every profile subkey and every Options value from the older key chosen by sVersion
    ''' into the current key. CheckForPastProfs must create the current Options and Profiles keys
    ''' first, because both are opened here rather than created.
    ''' </summary>
    Private Sub CopyPastProfiles(sVersion As String)
        'this subroutine assumes the codebase folder exists.
        Dim sPath As String = ""
        Dim sx64Temp1 As String
        Dim sx86Temp1 As String
        Dim appKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\OBTEREL\NetworkTrace2020\Profiles", True)
        Dim profKey As RegistryKey
        Dim destKey As RegistryKey
        Select Case sVersion
            Case "2016"
                sPath = "Software\OBTEREL\NetworkTrace\"
            Case "2013"
                sPath = "Software\OBTEREL\NetworkTrace2013\"
            Case "2011"
                sPath = "Software\OBTEREL\NetworkTrace2011\"
            Case Else
                'nowt
        End Select
        Dim profKey2 As RegistryKey = Registry.CurrentUser.OpenSubKey(sPath & "Profiles")
        For Each ProfileName As String In profKey2.GetSubKeyNames
            profKey = profKey2.OpenSubKey(ProfileName)
            ' CreateSubKey makes the destination profile if it is missing, and the key is then
            ' reopened writable so values can be set on it.
            appKey.CreateSubKey(ProfileName).Close()
            destKey = appKey.OpenSubKey(ProfileName, True)
            'copy one value at a time
            For Each s As String In profKey.GetValueNames
                Select Case s
                    Case "fldTemplateLocation" 'template folder
                        sx64Temp1 = System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\OBTEREL Tools\Network Trace " & sVersion & "\Templates"
                        sx86Temp1 = System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86) & "\OBTEREL Tools\Network Trace " & sVersion & "\Templates"
                        ' A template folder equal to the older install's default Templates path,
                        ' under either Program Files folder, is skipped so the current profile
                        ' keeps its own default; any other path is copied as it is.
                        If profKey.GetValue(s) <> sx64Temp1 And profKey.GetValue(s) <> sx86Temp1 Then
                            destKey.SetValue(s, profKey.GetValue(s))
                        Else
                            'if we have an existing template folder installed with the new program's default format, don't overwrite it.
                        End If

                    Case Else
                        If InStr(IntToBoolSettings, "|" & s & "|") > 0 Then
                            Dim sSetting As String
                            ' Only "0" and "1" map to a boolean string, and any other stored value
                            ' is written as an empty string.
                            If profKey.GetValue(s) = "0" Then
                                sSetting = "False"
                            ElseIf profKey.GetValue(s) = "1" Then
                                sSetting = "True"
                            Else
                                'error or undefined setting, set to default
                                'Settings default to true, if new default setting is false then you MUST
                                'change these settings to empty ""
                                sSetting = ""
                            End If
                            destKey.SetValue(s, sSetting)
                        Else
                            destKey.SetValue(s, profKey.GetValue(s))
                        End If
                End Select
            Next
            profKey.Close()
            destKey.Close()
        Next
        'copy over settings
        appKey.Close()
        profKey2.Close()
        appKey = Registry.CurrentUser.OpenSubKey("Software\OBTEREL\NetworkTrace2020\Options", True)
        profKey2 = Registry.CurrentUser.OpenSubKey(sPath & "Options")
        For Each s As String In profKey2.GetValueNames
            appKey.SetValue(s, profKey2.GetValue(s))
        Next
        appKey.Close()
        profKey2.Close()

        profKey = Nothing
        destKey = Nothing
        appKey = Nothing
        profKey2 = Nothing
    End Sub
#Region "Manage Masters"


    Public Sub SaveRegSetting(ByVal sSubFolder As String, ByVal sSettingName As String, ByVal Value As Object)
        Dim key As RegistryKey
        ' sSubFolder must name an existing subkey of the current key, because it is opened
        ' writable here rather than created.
        key = Registry.CurrentUser.OpenSubKey("Software\OBTEREL\NetworkTrace2020\" & sSubFolder, True)
        key.SetValue(sSettingName, Value)
        key.Close()
    End Sub
    Public Function GetRegSetting(sSubFolder As String,
                                  sSettingName As String,
                                  Optional sNotFound As String = "") As String
        Dim appKey As RegistryKey
        appKey = Registry.CurrentUser.OpenSubKey("Software\OBTEREL\NetworkTrace2020\" & sSubFolder)
        If appKey IsNot Nothing Then
            GetRegSetting = appKey.GetValue(sSettingName)
            appKey.Close()
            ' A missing value comes back as Nothing, which VB treats as equal to "", so a missing
            ' and an empty value both give sNotFound. For example, GetRegSetting("Options", "x",
            ' "1") returns "1" when x is absent.
            If GetRegSetting = "" Then
                GetRegSetting = sNotFound
            End If
        Else
            GetRegSetting = sNotFound
        End If

    End Function
    Public Sub DeleteRegProfile(ByVal sProfileName As String)
        Dim key As RegistryKey
        key = Registry.CurrentUser.OpenSubKey("Software\OBTEREL\NetworkTrace2020\Profiles", True)
        If key IsNot Nothing Then
            ' Passing False makes a profile name that does not exist a no-op instead of an error.
            key.DeleteSubKey(sProfileName, False)
            key.Close()
        End If
    End Sub
#End Region
    Public Sub CheckForPastProfs()
        'This checks HKCU for NetworkTrace2020 and if not found then it copies over the settings from the past version.
        Dim HKCU As RegistryKey = Registry.CurrentUser
        Dim sSearch As String = "Software\OBTEREL\NetworkTrace"
        ' Only the presence of the current key is checked, so the copy runs once per user; after
        ' the first run the key exists and this whole block is skipped.
        If HKCU.OpenSubKey(sSearch & "2020") Is Nothing Then
            'If Not NT2020 at this location (checking preregistered versions first, if found search thru and copy over settings)


            HKCU = HKCU.OpenSubKey("Software\OBTEREL", True)
            If HKCU Is Nothing Then
                HKCU = Registry.CurrentUser.CreateSubKey("Software\OBTEREL")
            End If
            HKCU = HKCU.CreateSubKey("NetworkTrace2020")
            HKCU.CreateSubKey("Options")
            HKCU = HKCU.CreateSubKey("Profiles")
            HKCU.CreateSubKey("Default Profile")
            HKCU = Nothing
            HKCU = Registry.CurrentUser
            ' The unsuffixed key is checked first and maps to "2016", then 2013, then 2011, so
            ' only the newest older install found is copied.
            If HKCU.OpenSubKey(sSearch) IsNot Nothing Then
                CopyPastProfiles("2016")
            ElseIf HKCU.OpenSubKey(sSearch & "2013") IsNot Nothing Then
                CopyPastProfiles("2013")
            ElseIf HKCU.OpenSubKey(sSearch & "2011") IsNot Nothing Then
                CopyPastProfiles("2011")
            End If
        End If
    End Sub
End Module
