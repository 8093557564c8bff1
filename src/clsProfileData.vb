' The working profile: the field names a trace reads and writes, the redundant-link thresholds and
' the Remove Links choice. Naming a profile loads its stored values from the registry under
' Profiles\<name>, and Save writes them back there, each under the member's own name.
Imports Microsoft.Win32

Public Class clsProfileData
    Private sProfileName As String
    Public cbEndingField As String = ""
    Public cbTraceField As String = ""
    Public cbDurationField As String = ""
    Public cbTargetDate As String = ""
    Public cbSecondaryField As String = ""
    ''' <summary>
    ''' Positive by default: with 0 the Limited report would pair no predecessors at all.
    ''' </summary>
    Public iRLRPredThresh As Integer = 10
    Public iRLRCountThresh As Integer = 50
    Public RemoveLinks As Boolean = True

    ''' <summary>
    ''' Nothing until LoadProfiles or the profile combo names it; setting it loads that profile.
    ''' </summary>
    Public Property ProfileName As String
        Get
            Return sProfileName
        End Get
        Set(value As String)
            sProfileName = value
            Dim sKey As String = "Profiles\" & value
            cbEndingField = GetRegSetting(sKey, "cbEndingField")
            cbTraceField = GetRegSetting(sKey, "cbTraceField")
            cbDurationField = GetRegSetting(sKey, "cbDurationField")
            cbTargetDate = GetRegSetting(sKey, "cbTargetDate")
            cbSecondaryField = GetRegSetting(sKey, "cbSecondaryField")
            iRLRPredThresh = CInt(GetRegSetting(sKey, "iRLRPredThresh", "10"))
            iRLRCountThresh = CInt(GetRegSetting(sKey, "iRLRCountThresh", "50"))
            RemoveLinks = CBool(GetRegSetting(sKey, "RemoveLinks", "True"))
        End Set
    End Property

    ''' <summary>
    ''' SaveRegSetting opens its subkey without creating it, so the profile's key is made first.
    ''' </summary>
    Public Sub Save()
        Dim sKey As String = "Profiles\" & sProfileName
        Registry.CurrentUser.CreateSubKey(REGISTRY_NT_PROFPATH & "\" & sProfileName).Close()
        SaveRegSetting(sKey, "cbEndingField", cbEndingField)
        SaveRegSetting(sKey, "cbTraceField", cbTraceField)
        SaveRegSetting(sKey, "cbDurationField", cbDurationField)
        SaveRegSetting(sKey, "cbTargetDate", cbTargetDate)
        SaveRegSetting(sKey, "cbSecondaryField", cbSecondaryField)
        SaveRegSetting(sKey, "iRLRPredThresh", CStr(iRLRPredThresh))
        SaveRegSetting(sKey, "iRLRCountThresh", CStr(iRLRCountThresh))
        SaveRegSetting(sKey, "RemoveLinks", CStr(RemoveLinks))
    End Sub
End Class
