Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.Label = New System.Windows.Forms.Label()
        Me.mnuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedundantLinksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LimitedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FullToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveLinksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DocumentationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DownloadUpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.tsslStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBox1 = New BorderedGroupBox()
        Me.btnTraceBetween = New System.Windows.Forms.Button()
        Me.txtEndID = New System.Windows.Forms.TextBox()
        Me.txtStartID = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox = New BorderedGroupBox()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.lblDirection = New System.Windows.Forms.Label()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnTraceOneWay = New System.Windows.Forms.Button()
        Me.lstView = New System.Windows.Forms.ListView()
        Me.colID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colMajorEvent = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.txtMilestone = New System.Windows.Forms.TextBox()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnRetrieve = New System.Windows.Forms.Button()
        Me.lblPointsIdentifier = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkTotalSlackTrace = New System.Windows.Forms.CheckBox()
        Me.chkAppend = New System.Windows.Forms.CheckBox()
        Me.rbtnTraceForward = New System.Windows.Forms.RadioButton()
        Me.rbtnTraceBackward = New System.Windows.Forms.RadioButton()
        Me.cbProfile = New BorderedComboBox()
        Me.mnuStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label
        '
        Me.Label.AutoSize = True
        Me.Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label.Location = New System.Drawing.Point(16, 36)
        Me.Label.Name = "Label"
        Me.Label.Size = New System.Drawing.Size(117, 16)
        Me.Label.TabIndex = 1
        Me.Label.Text = "Settings Profile:"
        '
        'mnuStrip
        '
        Me.mnuStrip.BackColor = System.Drawing.SystemColors.ControlLight
        Me.mnuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ReportsToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.mnuStrip.Location = New System.Drawing.Point(0, 0)
        Me.mnuStrip.Name = "mnuStrip"
        Me.mnuStrip.Size = New System.Drawing.Size(453, 24)
        Me.mnuStrip.TabIndex = 2
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Image = CType(resources.GetObject("ExitToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(93, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'ReportsToolStripMenuItem
        '
        Me.ReportsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RedundantLinksToolStripMenuItem})
        Me.ReportsToolStripMenuItem.Name = "ReportsToolStripMenuItem"
        Me.ReportsToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.ReportsToolStripMenuItem.Text = "Reports"
        '
        'RedundantLinksToolStripMenuItem
        '
        Me.RedundantLinksToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LimitedToolStripMenuItem, Me.FullToolStripMenuItem, Me.RemoveLinksToolStripMenuItem})
        Me.RedundantLinksToolStripMenuItem.Image = CType(resources.GetObject("RedundantLinksToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RedundantLinksToolStripMenuItem.Name = "RedundantLinksToolStripMenuItem"
        Me.RedundantLinksToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.RedundantLinksToolStripMenuItem.Text = "Redundant Links"
        '
        'LimitedToolStripMenuItem
        '
        Me.LimitedToolStripMenuItem.Image = CType(resources.GetObject("LimitedToolStripMenuItem.Image"), System.Drawing.Image)
        Me.LimitedToolStripMenuItem.Name = "LimitedToolStripMenuItem"
        Me.LimitedToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.LimitedToolStripMenuItem.Text = "Limited"
        '
        'FullToolStripMenuItem
        '
        Me.FullToolStripMenuItem.Image = CType(resources.GetObject("FullToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FullToolStripMenuItem.Name = "FullToolStripMenuItem"
        Me.FullToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.FullToolStripMenuItem.Text = "Full"
        '
        'RemoveLinksToolStripMenuItem
        '
        Me.RemoveLinksToolStripMenuItem.Checked = True
        Me.RemoveLinksToolStripMenuItem.CheckOnClick = True
        Me.RemoveLinksToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.RemoveLinksToolStripMenuItem.Name = "RemoveLinksToolStripMenuItem"
        Me.RemoveLinksToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.RemoveLinksToolStripMenuItem.Text = "Remove Links"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SettingsToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.ToolsToolStripMenuItem.Text = "Tools"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.Image = CType(resources.GetObject("SettingsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.SettingsToolStripMenuItem.Text = "Settings"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DocumentationToolStripMenuItem, Me.DownloadUpdateToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'DocumentationToolStripMenuItem
        '
        Me.DocumentationToolStripMenuItem.Image = CType(resources.GetObject("DocumentationToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DocumentationToolStripMenuItem.Name = "DocumentationToolStripMenuItem"
        Me.DocumentationToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.DocumentationToolStripMenuItem.Text = "Documentation"
        '
        'DownloadUpdateToolStripMenuItem
        '
        Me.DownloadUpdateToolStripMenuItem.Image = CType(resources.GetObject("DownloadUpdateToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DownloadUpdateToolStripMenuItem.Name = "DownloadUpdateToolStripMenuItem"
        Me.DownloadUpdateToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.DownloadUpdateToolStripMenuItem.Text = "Download Update"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Image = CType(resources.GetObject("AboutToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslStatus})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 567)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(453, 22)
        Me.StatusStrip.TabIndex = 5
        Me.StatusStrip.Text = " "
        '
        'tsslStatus
        '
        Me.tsslStatus.Name = "tsslStatus"
        Me.tsslStatus.Size = New System.Drawing.Size(10, 17)
        Me.tsslStatus.Text = " "
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnTraceBetween)
        Me.GroupBox1.Controls.Add(Me.txtEndID)
        Me.GroupBox1.Controls.Add(Me.txtStartID)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(13, 491)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(428, 56)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Trace Between"
        '
        'btnTraceBetween
        '
        Me.btnTraceBetween.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTraceBetween.Location = New System.Drawing.Point(325, 21)
        Me.btnTraceBetween.Name = "btnTraceBetween"
        Me.btnTraceBetween.Size = New System.Drawing.Size(94, 23)
        Me.btnTraceBetween.TabIndex = 15
        Me.btnTraceBetween.Text = "Trace Between"
        Me.btnTraceBetween.UseVisualStyleBackColor = True
        '
        'txtEndID
        '
        Me.txtEndID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEndID.Location = New System.Drawing.Point(229, 23)
        Me.txtEndID.Name = "txtEndID"
        Me.txtEndID.Size = New System.Drawing.Size(70, 20)
        Me.txtEndID.TabIndex = 16
        '
        'txtStartID
        '
        Me.txtStartID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStartID.Location = New System.Drawing.Point(76, 23)
        Me.txtStartID.Name = "txtStartID"
        Me.txtStartID.Size = New System.Drawing.Size(70, 20)
        Me.txtStartID.TabIndex = 15
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(169, 26)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Ending ID"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(13, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Starting ID"
        '
        'GroupBox
        '
        Me.GroupBox.Controls.Add(Me.lblCount)
        Me.GroupBox.Controls.Add(Me.lblDirection)
        Me.GroupBox.Controls.Add(Me.btnDelete)
        Me.GroupBox.Controls.Add(Me.btnTraceOneWay)
        Me.GroupBox.Controls.Add(Me.lstView)
        Me.GroupBox.Controls.Add(Me.txtMilestone)
        Me.GroupBox.Controls.Add(Me.txtID)
        Me.GroupBox.Controls.Add(Me.Label3)
        Me.GroupBox.Controls.Add(Me.Label2)
        Me.GroupBox.Controls.Add(Me.btnAdd)
        Me.GroupBox.Controls.Add(Me.btnRetrieve)
        Me.GroupBox.Controls.Add(Me.lblPointsIdentifier)
        Me.GroupBox.Controls.Add(Me.Label1)
        Me.GroupBox.Controls.Add(Me.chkTotalSlackTrace)
        Me.GroupBox.Controls.Add(Me.chkAppend)
        Me.GroupBox.Controls.Add(Me.rbtnTraceForward)
        Me.GroupBox.Controls.Add(Me.rbtnTraceBackward)
        Me.GroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox.Location = New System.Drawing.Point(13, 65)
        Me.GroupBox.Name = "GroupBox"
        Me.GroupBox.Size = New System.Drawing.Size(428, 419)
        Me.GroupBox.TabIndex = 3
        Me.GroupBox.TabStop = False
        Me.GroupBox.Text = "Trace Forward / Back"
        '
        'lblCount
        '
        Me.lblCount.AutoSize = True
        Me.lblCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCount.Location = New System.Drawing.Point(286, 52)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(0, 13)
        Me.lblCount.TabIndex = 16
        Me.lblCount.Visible = False
        '
        'lblDirection
        '
        Me.lblDirection.AutoSize = True
        Me.lblDirection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDirection.Location = New System.Drawing.Point(WIDTH_MajorEvent, 20)
        Me.lblDirection.Name = "lblDirection"
        Me.lblDirection.Size = New System.Drawing.Size(0, 13)
        Me.lblDirection.TabIndex = 15
        Me.lblDirection.Visible = False
        '
        'btnDelete
        '
        Me.btnDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.Location = New System.Drawing.Point(325, 390)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(95, 23)
        Me.btnDelete.TabIndex = 14
        Me.btnDelete.Text = "Delete Selected"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnTraceOneWay
        '
        Me.btnTraceOneWay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTraceOneWay.Location = New System.Drawing.Point(6, 387)
        Me.btnTraceOneWay.Name = "btnTraceOneWay"
        Me.btnTraceOneWay.Size = New System.Drawing.Size(94, 23)
        Me.btnTraceOneWay.TabIndex = 13
        Me.btnTraceOneWay.Text = "Trace Back"
        Me.btnTraceOneWay.UseVisualStyleBackColor = True
        '
        'lstView
        '
        Me.lstView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colID, Me.colMajorEvent, Me.colDate})
        Me.lstView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstView.FullRowSelect = True
        Me.lstView.Location = New System.Drawing.Point(7, 163)
        Me.lstView.Name = "lstView"
        Me.lstView.OwnerDraw = True
        Me.lstView.Size = New System.Drawing.Size(413, 218)
        Me.lstView.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lstView.TabIndex = 12
        Me.lstView.UseCompatibleStateImageBehavior = False
        Me.lstView.View = System.Windows.Forms.View.Details
        '
        'colID
        '
        Me.colID.Tag = "NUMBER"
        Me.colID.Text = "ID"
        Me.colID.Width = WIDTH_ID
        '
        'colMajorEvent
        '
        Me.colMajorEvent.Tag = "TEXT"
        Me.colMajorEvent.Text = "Event"
        Me.colMajorEvent.Width = WIDTH_MajorEvent
        '
        'colDate
        '
        Me.colDate.Tag = "DATE"
        Me.colDate.Text = "Finish Date"
        Me.colDate.Width = WIDTH_Date
        '
        'txtMilestone
        '
        Me.txtMilestone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMilestone.Location = New System.Drawing.Point(172, 128)
        Me.txtMilestone.Name = "txtMilestone"
        Me.txtMilestone.Size = New System.Drawing.Size(136, 20)
        Me.txtMilestone.TabIndex = 11
        '
        'txtID
        '
        Me.txtID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtID.Location = New System.Drawing.Point(33, 128)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(60, 20)
        Me.txtID.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(103, 131)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Trace Code"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 131)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(18, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "ID"
        '
        'btnAdd
        '
        Me.btnAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd.Location = New System.Drawing.Point(325, 126)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(95, 23)
        Me.btnAdd.TabIndex = 7
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnRetrieve
        '
        Me.btnRetrieve.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRetrieve.Location = New System.Drawing.Point(325, 97)
        Me.btnRetrieve.Name = "btnRetrieve"
        Me.btnRetrieve.Size = New System.Drawing.Size(95, 23)
        Me.btnRetrieve.TabIndex = 6
        Me.btnRetrieve.Text = "Retrieve"
        Me.btnRetrieve.UseVisualStyleBackColor = True
        '
        'lblPointsIdentifier
        '
        Me.lblPointsIdentifier.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPointsIdentifier.Location = New System.Drawing.Point(100, 102)
        Me.lblPointsIdentifier.Name = "lblPointsIdentifier"
        Me.lblPointsIdentifier.Size = New System.Drawing.Size(205, 18)
        Me.lblPointsIdentifier.TabIndex = 5
        Me.lblPointsIdentifier.Text = "None Selected"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 102)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Trace Code Field"
        '
        'chkTotalSlackTrace
        '
        Me.chkTotalSlackTrace.AutoSize = True
        Me.chkTotalSlackTrace.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTotalSlackTrace.Location = New System.Drawing.Point(94, 65)
        Me.chkTotalSlackTrace.Name = "chkTotalSlackTrace"
        Me.chkTotalSlackTrace.Size = New System.Drawing.Size(111, 17)
        Me.chkTotalSlackTrace.TabIndex = 3
        Me.chkTotalSlackTrace.Text = "Total Slack Trace"
        Me.chkTotalSlackTrace.UseVisualStyleBackColor = True
        '
        'chkAppend
        '
        Me.chkAppend.AutoSize = True
        Me.chkAppend.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAppend.Location = New System.Drawing.Point(7, 65)
        Me.chkAppend.Name = "chkAppend"
        Me.chkAppend.Size = New System.Drawing.Size(63, 17)
        Me.chkAppend.TabIndex = 2
        Me.chkAppend.Text = "Append"
        Me.chkAppend.UseVisualStyleBackColor = True
        '
        'rbtnTraceForward
        '
        Me.rbtnTraceForward.AutoSize = True
        Me.rbtnTraceForward.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtnTraceForward.Location = New System.Drawing.Point(94, 32)
        Me.rbtnTraceForward.Name = "rbtnTraceForward"
        Me.rbtnTraceForward.Size = New System.Drawing.Size(94, 17)
        Me.rbtnTraceForward.TabIndex = 1
        Me.rbtnTraceForward.TabStop = True
        Me.rbtnTraceForward.Text = "Trace Forward"
        Me.rbtnTraceForward.UseVisualStyleBackColor = True
        '
        'rbtnTraceBackward
        '
        Me.rbtnTraceBackward.AutoSize = True
        Me.rbtnTraceBackward.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtnTraceBackward.Location = New System.Drawing.Point(7, 32)
        Me.rbtnTraceBackward.Name = "rbtnTraceBackward"
        Me.rbtnTraceBackward.Size = New System.Drawing.Size(81, 17)
        Me.rbtnTraceBackward.TabIndex = 0
        Me.rbtnTraceBackward.TabStop = True
        Me.rbtnTraceBackward.Text = "Trace Back"
        Me.rbtnTraceBackward.UseVisualStyleBackColor = True
        '
        'cbProfile
        '
        Me.cbProfile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbProfile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbProfile.FormattingEnabled = True
        Me.cbProfile.Location = New System.Drawing.Point(139, 33)
        Me.cbProfile.Name = "cbProfile"
        Me.cbProfile.Size = New System.Drawing.Size(294, 21)
        Me.cbProfile.TabIndex = 0
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(453, 589)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox)
        Me.Controls.Add(Me.Label)
        Me.Controls.Add(Me.cbProfile)
        Me.Controls.Add(Me.mnuStrip)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuStrip
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "OBTEREL Network Trace 2020"
        Me.mnuStrip.ResumeLayout(False)
        Me.mnuStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox.ResumeLayout(False)
        Me.GroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label As System.Windows.Forms.Label
    Friend WithEvents mnuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedundantLinksToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LimitedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FullToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
