' Tools > Settings: chooses a profile (a typed new name makes a new one on Save), the five fields a
' trace uses, shown as "Text1 - custom name", and the two redundant-link thresholds. Save stores
' them in the working profile, Delete removes the chosen profile; frmMain's Activated handler
' picks the working profile up when this form closes.
Public Class frmSettings

    ''' <summary>
    ''' The five combos are filled before LoadProfiles and ShowValues run, because SelectField can
    ''' only pick an entry that is already listed; the ending field lists Text1-30 and then
    ''' Number1-20 under one blank entry.
    ''' </summary>
    Private Sub frmSettings_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
10:     On Error GoTo L0
20:     FillFields(cbEndingField, "Text", 30) : FillFields(cbEndingField, "Number", 20)
30:     FillFields(cbTraceField, "Text", 30)
40:     FillFields(cbDurationField, "Duration", 10)
50:     FillFields(cbTargetDate, "Date", 10)
60:     FillFields(cbSecondaryField, "Text", 30)
70:     LoadProfiles(Me)
80:     ShowValues()
90:     Exit Sub
L0:
100:    ShowError(Erl, Err.Number & "-" & Err.Description, "frmSettings_Load", "frmSettings")
    End Sub

    ''' <summary>
    ''' Entry 0 is a blank that stands for no field; it is added only to an empty combo, so a second
    ''' call on the same combo, as for the ending field, just appends.
    ''' </summary>
    Private Sub FillFields(ByVal cbField As ComboBox, ByVal sKind As String, ByVal iCount As Integer)
        If cbField.Items.Count = 0 Then cbField.Items.Add("")
        For i As Integer = 1 To iCount
            cbField.Items.Add(GetCustomName(sKind & i))
        Next
    End Sub

    Private Sub SelectField(ByVal cbField As ComboBox, ByVal sField As String)
        ' Stays on the blank entry when no listed field matches the stored name; otherwise the
        ' last entry whose parsed field name matches is the one chosen.
        cbField.SelectedIndex = 0
        For i As Integer = 0 To cbField.Items.Count - 1
            If parseFieldName(cbField.Items(i)) = sField Then cbField.SelectedIndex = i
        Next
    End Sub

    Private Sub ShowValues()
        SelectField(cbEndingField, WorkingProfile.cbEndingField)
        SelectField(cbTraceField, WorkingProfile.cbTraceField)
        SelectField(cbDurationField, WorkingProfile.cbDurationField)
        SelectField(cbTargetDate, WorkingProfile.cbTargetDate)
        SelectField(cbSecondaryField, WorkingProfile.cbSecondaryField)
        ' NumericUpDown raises if a stored threshold lies outside the control's Minimum to Maximum
        ' range.
        nudPredThresh.Value = WorkingProfile.iRLRPredThresh
        nudCountThresh.Value = WorkingProfile.iRLRCountThresh
    End Sub

    Private Sub cbProfile_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbProfile.SelectedIndexChanged
        ' While bSettingProfile is set, a change of selection loads nothing; otherwise the chosen
        ' profile loads into WorkingProfile and the form is redrawn, dropping any edits not yet
        ' saved.
        If bSettingProfile = False Then
            sCurrentProfile = cbProfile.Text
            WorkingProfile.ProfileName = sCurrentProfile
            ShowValues()
        End If
    End Sub

    ''' <summary>
    ''' Only Save at the end writes to the registry; LoadProfiles then relists the profiles, so a
    ''' newly typed name appears in the combo.
    ''' </summary>
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
10:     On Error GoTo L0
20:     If Trim(cbProfile.Text) = "" Then
30:         ShowMessage("Please enter a profile name.")
40:         Exit Sub
        End If
        ' Naming another profile loads its stored values, which the choices on the form then replace.
50:     If WorkingProfile.ProfileName <> cbProfile.Text Then WorkingProfile.ProfileName = cbProfile.Text
60:     sCurrentProfile = WorkingProfile.ProfileName
70:     WorkingProfile.cbEndingField = parseFieldName(cbEndingField.Text)
80:     WorkingProfile.cbTraceField = parseFieldName(cbTraceField.Text)
90:     WorkingProfile.cbDurationField = parseFieldName(cbDurationField.Text)
100:    WorkingProfile.cbTargetDate = parseFieldName(cbTargetDate.Text)
110:    WorkingProfile.cbSecondaryField = parseFieldName(cbSecondaryField.Text)
120:    WorkingProfile.iRLRPredThresh = nudPredThresh.Value
130:    WorkingProfile.iRLRCountThresh = nudCountThresh.Value
140:    WorkingProfile.Save()
150:    LoadProfiles(Me)
160:    Exit Sub
L0:
170:    ShowError(Erl, Err.Number & "-" & Err.Description, "btnSave_Click", "frmSettings")
    End Sub

    ''' <summary>
    ''' If the deleted profile is the working one, compared without regard to case, the working
    ''' profile switches to Default Profile and the form shows that profile's values.
    ''' </summary>
    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
10:     On Error GoTo L0
20:     DeleteRegProfile(cbProfile.Text)
30:     If StrComp(cbProfile.Text, WorkingProfile.ProfileName, CompareMethod.Text) = 0 Then WorkingProfile.ProfileName = "Default Profile"
40:     LoadProfiles(Me)
50:     ShowValues()
60:     Exit Sub
L0:
70:     ShowError(Erl, Err.Number & "-" & Err.Description, "btnDelete_Click", "frmSettings")
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
