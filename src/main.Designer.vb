<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class main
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(main))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.browseBtn = New System.Windows.Forms.Button()
        Me.pathPreview = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.backupOption = New System.Windows.Forms.CheckBox()
        Me.migrateButton = New System.Windows.Forms.Button()
        Me.DWApath = New System.Windows.Forms.FolderBrowserDialog()
        Me.verDisp = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(458, 39)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "To get started, simply click the 'Browse' button to locate the folder in which Di" &
    "scord Webhook Announcer is installed and then click 'Migrate'."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.browseBtn)
        Me.GroupBox1.Controls.Add(Me.pathPreview)
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(12, 64)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(452, 62)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Discord Webhook Announcer path"
        '
        'browseBtn
        '
        Me.browseBtn.BackColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.browseBtn.FlatAppearance.BorderSize = 0
        Me.browseBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.browseBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.browseBtn.ForeColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.browseBtn.Location = New System.Drawing.Point(369, 16)
        Me.browseBtn.Name = "browseBtn"
        Me.browseBtn.Size = New System.Drawing.Size(77, 34)
        Me.browseBtn.TabIndex = 1
        Me.browseBtn.Text = "Browse"
        Me.browseBtn.UseVisualStyleBackColor = False
        '
        'pathPreview
        '
        Me.pathPreview.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.pathPreview.Location = New System.Drawing.Point(6, 25)
        Me.pathPreview.Name = "pathPreview"
        Me.pathPreview.Size = New System.Drawing.Size(357, 23)
        Me.pathPreview.TabIndex = 0
        Me.pathPreview.Text = "Click 'Browse' and locate the installation folder."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.backupOption)
        Me.GroupBox2.ForeColor = System.Drawing.Color.White
        Me.GroupBox2.Location = New System.Drawing.Point(12, 132)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(200, 49)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Options"
        '
        'backupOption
        '
        Me.backupOption.AutoSize = True
        Me.backupOption.Checked = True
        Me.backupOption.CheckState = System.Windows.Forms.CheckState.Checked
        Me.backupOption.Location = New System.Drawing.Point(9, 19)
        Me.backupOption.Name = "backupOption"
        Me.backupOption.Size = New System.Drawing.Size(115, 17)
        Me.backupOption.TabIndex = 2
        Me.backupOption.Text = "Backup webhooks"
        Me.backupOption.UseVisualStyleBackColor = True
        '
        'migrateButton
        '
        Me.migrateButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.migrateButton.Enabled = False
        Me.migrateButton.FlatAppearance.BorderSize = 0
        Me.migrateButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.migrateButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.migrateButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.migrateButton.Location = New System.Drawing.Point(352, 132)
        Me.migrateButton.Name = "migrateButton"
        Me.migrateButton.Size = New System.Drawing.Size(112, 49)
        Me.migrateButton.TabIndex = 3
        Me.migrateButton.Text = "Migrate"
        Me.migrateButton.UseVisualStyleBackColor = False
        '
        'verDisp
        '
        Me.verDisp.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.verDisp.ForeColor = System.Drawing.Color.White
        Me.verDisp.Location = New System.Drawing.Point(233, 132)
        Me.verDisp.Name = "verDisp"
        Me.verDisp.Size = New System.Drawing.Size(100, 49)
        Me.verDisp.TabIndex = 0
        Me.verDisp.Text = "Version:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "N/A"
        Me.verDisp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(476, 195)
        Me.Controls.Add(Me.verDisp)
        Me.Controls.Add(Me.migrateButton)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "main"
        Me.Text = "DWH Migration Utility"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents browseBtn As Button
    Friend WithEvents pathPreview As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents backupOption As CheckBox
    Friend WithEvents migrateButton As Button
    Friend WithEvents DWApath As FolderBrowserDialog
    Friend WithEvents verDisp As Label
End Class
