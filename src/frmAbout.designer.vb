<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Me.picboxObterelLogo = New System.Windows.Forms.PictureBox()
        Me.lblCpy = New System.Windows.Forms.Label()
        Me.lnklblWeb = New System.Windows.Forms.LinkLabel()
        Me.lnklblEmail = New System.Windows.Forms.LinkLabel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblAboutHeader = New System.Windows.Forms.Label()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        CType(Me.picboxObterelLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picboxObterelLogo
        '
        Me.picboxObterelLogo.Image = My.Resources.Resources.OBTEREL_Logo_2017
        Me.picboxObterelLogo.Location = New System.Drawing.Point(13, 148)
        Me.picboxObterelLogo.Name = "picboxObterelLogo"
        Me.picboxObterelLogo.Size = New System.Drawing.Size(264, 42)
        Me.picboxObterelLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picboxObterelLogo.TabIndex = 0
        Me.picboxObterelLogo.TabStop = False
        '
        'lblCpy
        '
        Me.lblCpy.AutoSize = True
        Me.lblCpy.Location = New System.Drawing.Point(8, 196)
        Me.lblCpy.Name = "lblCpy"
        Me.lblCpy.Size = New System.Drawing.Size(250, 13)
        Me.lblCpy.TabIndex = 18
        Me.lblCpy.Text = "This is a product of OBTEREL, Inc. All rights reserved."
        '
        'lnklblWeb
        '
        Me.lnklblWeb.AutoSize = True
        Me.lnklblWeb.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnklblWeb.Location = New System.Drawing.Point(84, 120)
        Me.lnklblWeb.Name = "lnklblWeb"
        Me.lnklblWeb.Size = New System.Drawing.Size(124, 20)
        Me.lnklblWeb.TabIndex = 33
        Me.lnklblWeb.TabStop = True
        Me.lnklblWeb.Text = "www.vendor.example"
        '
        'lnklblEmail
        '
        Me.lnklblEmail.AutoSize = True
        Me.lnklblEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnklblEmail.Location = New System.Drawing.Point(84, 96)
        Me.lnklblEmail.Name = "lnklblEmail"
        Me.lnklblEmail.Size = New System.Drawing.Size(157, 20)
        Me.lnklblEmail.TabIndex = 32
        Me.lnklblEmail.TabStop = True
        Me.lnklblEmail.Text = "support@vendor.example"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(84, 73)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(136, 23)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "555-010-0100"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 73)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 23)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "Phone:"
        '
        'lblVersion
        '
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(84, 50)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(164, 23)
        Me.lblVersion.TabIndex = 29
        Me.lblVersion.Text = "version"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 120)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 23)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "Web: "
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 97)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 23)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Email: "
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 23)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Version: "
        '
        'lblAboutHeader
        '
        Me.lblAboutHeader.Font = New System.Drawing.Font("Times New Roman", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAboutHeader.Location = New System.Drawing.Point(55, 9)
        Me.lblAboutHeader.Name = "lblAboutHeader"
        Me.lblAboutHeader.Size = New System.Drawing.Size(222, 31)
        Me.lblAboutHeader.TabIndex = 25
        Me.lblAboutHeader.Text = "Network Trace 2020"
        Me.lblAboutHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox
        '
        Me.PictureBox.Image = CType(resources.GetObject("PictureBox.Image"), System.Drawing.Image)
        Me.PictureBox.Location = New System.Drawing.Point(13, 9)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(31, 31)
        Me.PictureBox.TabIndex = 34
        Me.PictureBox.TabStop = False
        '
        'frmAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(281, 215)
        Me.Controls.Add(Me.PictureBox)
        Me.Controls.Add(Me.lnklblWeb)
        Me.Controls.Add(Me.lnklblEmail)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblAboutHeader)
        Me.Controls.Add(Me.lblCpy)
        Me.Controls.Add(Me.picboxObterelLogo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About Network Trace 2020"
        CType(Me.picboxObterelLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picboxObterelLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblCpy As System.Windows.Forms.Label
    Friend WithEvents lnklblWeb As System.Windows.Forms.LinkLabel
    Friend WithEvents lnklblEmail As System.Windows.Forms.LinkLabel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblAboutHeader As System.Windows.Forms.Label
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
End Class
