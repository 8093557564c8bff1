<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbProfile = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbEndingField = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbTraceField = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbDurationField = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbTargetDate = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbSecondaryField = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.nudPredThresh = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.nudCountThresh = New System.Windows.Forms.NumericUpDown()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(130, 20)
        Me.Label1.Text = "Profile"
        '
        'cbProfile
        '
        Me.cbProfile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cbProfile.Location = New System.Drawing.Point(148, 12)
        Me.cbProfile.Name = "cbProfile"
        Me.cbProfile.Size = New System.Drawing.Size(230, 21)
        Me.cbProfile.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(130, 20)
        Me.Label2.Text = "Ending Field"
        '
        'cbEndingField
        '
        Me.cbEndingField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbEndingField.Location = New System.Drawing.Point(148, 40)
        Me.cbEndingField.Name = "cbEndingField"
        Me.cbEndingField.Size = New System.Drawing.Size(230, 21)
        Me.cbEndingField.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(130, 20)
        Me.Label3.Text = "Trace Field"
        '
        'cbTraceField
        '
        Me.cbTraceField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTraceField.Location = New System.Drawing.Point(148, 68)
        Me.cbTraceField.Name = "cbTraceField"
        Me.cbTraceField.Size = New System.Drawing.Size(230, 21)
        Me.cbTraceField.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 99)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(130, 20)
        Me.Label4.Text = "Duration Field"
        '
        'cbDurationField
        '
        Me.cbDurationField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDurationField.Location = New System.Drawing.Point(148, 96)
        Me.cbDurationField.Name = "cbDurationField"
        Me.cbDurationField.Size = New System.Drawing.Size(230, 21)
        Me.cbDurationField.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 127)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(130, 20)
        Me.Label5.Text = "Target Date"
        '
        'cbTargetDate
        '
        Me.cbTargetDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTargetDate.Location = New System.Drawing.Point(148, 124)
        Me.cbTargetDate.Name = "cbTargetDate"
        Me.cbTargetDate.Size = New System.Drawing.Size(230, 21)
        Me.cbTargetDate.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 155)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(130, 20)
        Me.Label6.Text = "Secondary Field"
        '
        'cbSecondaryField
        '
        Me.cbSecondaryField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSecondaryField.Location = New System.Drawing.Point(148, 152)
        Me.cbSecondaryField.Name = "cbSecondaryField"
        Me.cbSecondaryField.Size = New System.Drawing.Size(230, 21)
        Me.cbSecondaryField.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(12, 183)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(130, 20)
        Me.Label7.Text = "Predecessor Threshold"
        '
        'nudPredThresh
        '
        Me.nudPredThresh.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudPredThresh.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudPredThresh.Location = New System.Drawing.Point(148, 180)
        Me.nudPredThresh.Name = "nudPredThresh"
        Me.nudPredThresh.Size = New System.Drawing.Size(80, 21)
        Me.nudPredThresh.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(12, 211)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(130, 20)
        Me.Label8.Text = "Link Count Threshold"
        '
        'nudCountThresh
        '
        Me.nudCountThresh.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudCountThresh.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudCountThresh.Location = New System.Drawing.Point(148, 208)
        Me.nudCountThresh.Name = "nudCountThresh"
        Me.nudCountThresh.Size = New System.Drawing.Size(80, 21)
        Me.nudCountThresh.TabIndex = 7
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(141, 244)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.Text = "Save"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(222, 244)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete.Text = "Delete"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(303, 244)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.Text = "Close"
        '
        'frmSettings
        '
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(390, 279)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbProfile)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbEndingField)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cbTraceField)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cbDurationField)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cbTargetDate)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cbSecondaryField)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.nudPredThresh)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.nudCountThresh)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Settings"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbProfile As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbEndingField As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbTraceField As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbDurationField As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbTargetDate As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbSecondaryField As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents nudPredThresh As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents nudCountThresh As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
