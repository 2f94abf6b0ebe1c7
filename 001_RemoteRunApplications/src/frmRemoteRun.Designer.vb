<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRemoteRun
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRemoteRun))
        Me.lblDeviceInfo = New System.Windows.Forms.Label()
        Me.tmrUpdateStatus = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnRunProcess = New System.Windows.Forms.Button()
        Me.txtRemoteArgs = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtRemoteFileToRun = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtLocalFile = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkOverwrite = New System.Windows.Forms.CheckBox()
        Me.chkSubDirectoriesCopy = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtRemoteDirectory = New System.Windows.Forms.TextBox()
        Me.txtLocalDirectory = New System.Windows.Forms.TextBox()
        Me.btnSelectDirectory = New System.Windows.Forms.Button()
        Me.btnSelectFile = New System.Windows.Forms.Button()
        Me.btnCopyFiles = New System.Windows.Forms.Button()
        Me.lblInstallStatus = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDeviceInfo
        '
        Me.lblDeviceInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblDeviceInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDeviceInfo.Location = New System.Drawing.Point(13, 332)
        Me.lblDeviceInfo.Name = "lblDeviceInfo"
        Me.lblDeviceInfo.Size = New System.Drawing.Size(456, 86)
        Me.lblDeviceInfo.TabIndex = 9
        Me.lblDeviceInfo.Text = "Device Information:"
        '
        'tmrUpdateStatus
        '
        Me.tmrUpdateStatus.Interval = 500
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnRunProcess)
        Me.GroupBox1.Controls.Add(Me.txtRemoteArgs)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtRemoteFileToRun)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 191)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(456, 82)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Remote Run"
        '
        'btnRunProcess
        '
        Me.btnRunProcess.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRunProcess.Location = New System.Drawing.Point(363, 19)
        Me.btnRunProcess.Name = "btnRunProcess"
        Me.btnRunProcess.Size = New System.Drawing.Size(87, 39)
        Me.btnRunProcess.TabIndex = 0
        Me.btnRunProcess.Text = "Run"
        Me.btnRunProcess.UseVisualStyleBackColor = True
        '
        'txtRemoteArgs
        '
        Me.txtRemoteArgs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRemoteArgs.Location = New System.Drawing.Point(90, 45)
        Me.txtRemoteArgs.Name = "txtRemoteArgs"
        Me.txtRemoteArgs.Size = New System.Drawing.Size(260, 20)
        Me.txtRemoteArgs.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Remote Args"
        '
        'txtRemoteFileToRun
        '
        Me.txtRemoteFileToRun.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRemoteFileToRun.Location = New System.Drawing.Point(90, 19)
        Me.txtRemoteFileToRun.Name = "txtRemoteFileToRun"
        Me.txtRemoteFileToRun.Size = New System.Drawing.Size(260, 20)
        Me.txtRemoteFileToRun.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Remote File"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.txtLocalFile)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.chkOverwrite)
        Me.GroupBox2.Controls.Add(Me.chkSubDirectoriesCopy)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtRemoteDirectory)
        Me.GroupBox2.Controls.Add(Me.txtLocalDirectory)
        Me.GroupBox2.Controls.Add(Me.btnSelectDirectory)
        Me.GroupBox2.Controls.Add(Me.btnSelectFile)
        Me.GroupBox2.Controls.Add(Me.btnCopyFiles)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(456, 173)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Copy files to Remote Device"
        '
        'txtLocalFile
        '
        Me.txtLocalFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLocalFile.Location = New System.Drawing.Point(90, 19)
        Me.txtLocalFile.Name = "txtLocalFile"
        Me.txtLocalFile.Size = New System.Drawing.Size(260, 20)
        Me.txtLocalFile.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Local File"
        '
        'chkOverwrite
        '
        Me.chkOverwrite.AutoSize = True
        Me.chkOverwrite.Checked = True
        Me.chkOverwrite.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOverwrite.Location = New System.Drawing.Point(192, 71)
        Me.chkOverwrite.Name = "chkOverwrite"
        Me.chkOverwrite.Size = New System.Drawing.Size(71, 17)
        Me.chkOverwrite.TabIndex = 3
        Me.chkOverwrite.Text = "Overwrite"
        Me.chkOverwrite.UseVisualStyleBackColor = True
        '
        'chkSubDirectoriesCopy
        '
        Me.chkSubDirectoriesCopy.AutoSize = True
        Me.chkSubDirectoriesCopy.Location = New System.Drawing.Point(93, 71)
        Me.chkSubDirectoriesCopy.Name = "chkSubDirectoriesCopy"
        Me.chkSubDirectoriesCopy.Size = New System.Drawing.Size(93, 17)
        Me.chkSubDirectoriesCopy.TabIndex = 3
        Me.chkSubDirectoriesCopy.Text = "Subdirectories"
        Me.chkSubDirectoriesCopy.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 117)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Remote Directory"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Local Directory"
        '
        'txtRemoteDirectory
        '
        Me.txtRemoteDirectory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRemoteDirectory.Location = New System.Drawing.Point(101, 114)
        Me.txtRemoteDirectory.Name = "txtRemoteDirectory"
        Me.txtRemoteDirectory.Size = New System.Drawing.Size(249, 20)
        Me.txtRemoteDirectory.TabIndex = 1
        '
        'txtLocalDirectory
        '
        Me.txtLocalDirectory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLocalDirectory.Location = New System.Drawing.Point(90, 45)
        Me.txtLocalDirectory.Name = "txtLocalDirectory"
        Me.txtLocalDirectory.Size = New System.Drawing.Size(260, 20)
        Me.txtLocalDirectory.TabIndex = 1
        '
        'btnSelectDirectory
        '
        Me.btnSelectDirectory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectDirectory.Location = New System.Drawing.Point(363, 45)
        Me.btnSelectDirectory.Name = "btnSelectDirectory"
        Me.btnSelectDirectory.Size = New System.Drawing.Size(87, 20)
        Me.btnSelectDirectory.TabIndex = 0
        Me.btnSelectDirectory.Text = "..."
        Me.btnSelectDirectory.UseVisualStyleBackColor = True
        '
        'btnSelectFile
        '
        Me.btnSelectFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectFile.Location = New System.Drawing.Point(363, 19)
        Me.btnSelectFile.Name = "btnSelectFile"
        Me.btnSelectFile.Size = New System.Drawing.Size(87, 20)
        Me.btnSelectFile.TabIndex = 0
        Me.btnSelectFile.Text = "..."
        Me.btnSelectFile.UseVisualStyleBackColor = True
        '
        'btnCopyFiles
        '
        Me.btnCopyFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCopyFiles.Location = New System.Drawing.Point(363, 114)
        Me.btnCopyFiles.Name = "btnCopyFiles"
        Me.btnCopyFiles.Size = New System.Drawing.Size(87, 39)
        Me.btnCopyFiles.TabIndex = 0
        Me.btnCopyFiles.Text = "Copy Files"
        Me.btnCopyFiles.UseVisualStyleBackColor = True
        '
        'lblInstallStatus
        '
        Me.lblInstallStatus.AutoSize = True
        Me.lblInstallStatus.Location = New System.Drawing.Point(19, 276)
        Me.lblInstallStatus.Name = "lblInstallStatus"
        Me.lblInstallStatus.Size = New System.Drawing.Size(40, 13)
        Me.lblInstallStatus.TabIndex = 11
        Me.lblInstallStatus.Text = "Status:"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 421)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(457, 23)
        Me.ProgressBar1.TabIndex = 12
        '
        'frmRemoteRun
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(481, 453)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lblInstallStatus)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblDeviceInfo)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRemoteRun"
        Me.Text = "Remote Device Simple File Copy and Run"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDeviceInfo As System.Windows.Forms.Label
    Friend WithEvents tmrUpdateStatus As System.Windows.Forms.Timer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCopyFiles As System.Windows.Forms.Button
    Friend WithEvents btnRunProcess As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtRemoteFileToRun As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtLocalDirectory As System.Windows.Forms.TextBox
    Friend WithEvents chkSubDirectoriesCopy As System.Windows.Forms.CheckBox
    Friend WithEvents chkOverwrite As System.Windows.Forms.CheckBox
    Friend WithEvents txtLocalFile As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtRemoteDirectory As System.Windows.Forms.TextBox
    Friend WithEvents txtRemoteArgs As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblInstallStatus As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents btnSelectFile As System.Windows.Forms.Button
    Friend WithEvents btnSelectDirectory As System.Windows.Forms.Button

End Class
