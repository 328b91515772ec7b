<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFTP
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
        Me.lblUser = New System.Windows.Forms.Label
        Me.lblPassword = New System.Windows.Forms.Label
        Me.lblRemote = New System.Windows.Forms.Label
        Me.lblLocal = New System.Windows.Forms.Label
        Me.lblFile = New System.Windows.Forms.Label
        Me.txtUser = New System.Windows.Forms.TextBox
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.txtRemote = New System.Windows.Forms.TextBox
        Me.txtLocal = New System.Windows.Forms.TextBox
        Me.txtFile = New System.Windows.Forms.TextBox
        Me.btnDownloadProgram = New System.Windows.Forms.Button
        Me.btnDownloadAll = New System.Windows.Forms.Button
        Me.btnUploadAll = New System.Windows.Forms.Button
        Me.btnUploadSingle = New System.Windows.Forms.Button
        Me.btnDownloadSingle = New System.Windows.Forms.Button
        Me.lblStatus = New System.Windows.Forms.Label
        Me.pbFile = New System.Windows.Forms.ProgressBar
        Me.pbOverall = New System.Windows.Forms.ProgressBar
        Me.SuspendLayout()
        '
        'lblUser
        '
        Me.lblUser.Location = New System.Drawing.Point(12, 15)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(110, 16)
        Me.lblUser.TabIndex = 0
        Me.lblUser.Text = "User"
        '
        'txtUser
        '
        Me.txtUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUser.Location = New System.Drawing.Point(128, 12)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(444, 20)
        Me.txtUser.TabIndex = 1
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(12, 41)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(110, 16)
        Me.lblPassword.TabIndex = 2
        Me.lblPassword.Text = "Password"
        '
        'txtPassword
        '
        Me.txtPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword.Location = New System.Drawing.Point(128, 38)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(444, 20)
        Me.txtPassword.TabIndex = 3
        '
        'lblRemote
        '
        Me.lblRemote.Location = New System.Drawing.Point(12, 67)
        Me.lblRemote.Name = "lblRemote"
        Me.lblRemote.Size = New System.Drawing.Size(110, 16)
        Me.lblRemote.TabIndex = 4
        Me.lblRemote.Text = "Scale folder"
        '
        'txtRemote
        '
        Me.txtRemote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRemote.Location = New System.Drawing.Point(128, 64)
        Me.txtRemote.Name = "txtRemote"
        Me.txtRemote.Size = New System.Drawing.Size(444, 20)
        Me.txtRemote.TabIndex = 5
        '
        'lblLocal
        '
        Me.lblLocal.Location = New System.Drawing.Point(12, 93)
        Me.lblLocal.Name = "lblLocal"
        Me.lblLocal.Size = New System.Drawing.Size(110, 16)
        Me.lblLocal.TabIndex = 6
        Me.lblLocal.Text = "Local folder"
        '
        'txtLocal
        '
        Me.txtLocal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLocal.Location = New System.Drawing.Point(128, 90)
        Me.txtLocal.Name = "txtLocal"
        Me.txtLocal.Size = New System.Drawing.Size(444, 20)
        Me.txtLocal.TabIndex = 7
        '
        'lblFile
        '
        Me.lblFile.Location = New System.Drawing.Point(12, 119)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(110, 16)
        Me.lblFile.TabIndex = 8
        Me.lblFile.Text = "File"
        '
        'txtFile
        '
        Me.txtFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFile.Location = New System.Drawing.Point(128, 116)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.Size = New System.Drawing.Size(444, 20)
        Me.txtFile.TabIndex = 9
        '
        'btnDownloadProgram
        '
        Me.btnDownloadProgram.Location = New System.Drawing.Point(12, 148)
        Me.btnDownloadProgram.Name = "btnDownloadProgram"
        Me.btnDownloadProgram.Size = New System.Drawing.Size(107, 24)
        Me.btnDownloadProgram.TabIndex = 10
        Me.btnDownloadProgram.Text = "Download program"
        Me.btnDownloadProgram.UseVisualStyleBackColor = True
        '
        'btnDownloadAll
        '
        Me.btnDownloadAll.Location = New System.Drawing.Point(125, 148)
        Me.btnDownloadAll.Name = "btnDownloadAll"
        Me.btnDownloadAll.Size = New System.Drawing.Size(107, 24)
        Me.btnDownloadAll.TabIndex = 11
        Me.btnDownloadAll.Text = "Download all"
        Me.btnDownloadAll.UseVisualStyleBackColor = True
        '
        'btnUploadAll
        '
        Me.btnUploadAll.Location = New System.Drawing.Point(238, 148)
        Me.btnUploadAll.Name = "btnUploadAll"
        Me.btnUploadAll.Size = New System.Drawing.Size(107, 24)
        Me.btnUploadAll.TabIndex = 12
        Me.btnUploadAll.Text = "Upload all"
        Me.btnUploadAll.UseVisualStyleBackColor = True
        '
        'btnUploadSingle
        '
        Me.btnUploadSingle.Location = New System.Drawing.Point(351, 148)
        Me.btnUploadSingle.Name = "btnUploadSingle"
        Me.btnUploadSingle.Size = New System.Drawing.Size(107, 24)
        Me.btnUploadSingle.TabIndex = 13
        Me.btnUploadSingle.Text = "Upload file"
        Me.btnUploadSingle.UseVisualStyleBackColor = True
        '
        'btnDownloadSingle
        '
        Me.btnDownloadSingle.Location = New System.Drawing.Point(464, 148)
        Me.btnDownloadSingle.Name = "btnDownloadSingle"
        Me.btnDownloadSingle.Size = New System.Drawing.Size(107, 24)
        Me.btnDownloadSingle.TabIndex = 14
        Me.btnDownloadSingle.Text = "Download file"
        Me.btnDownloadSingle.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.Location = New System.Drawing.Point(12, 184)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(560, 16)
        Me.lblStatus.TabIndex = 15
        '
        'pbFile
        '
        Me.pbFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbFile.Location = New System.Drawing.Point(12, 206)
        Me.pbFile.Name = "pbFile"
        Me.pbFile.Size = New System.Drawing.Size(560, 20)
        Me.pbFile.TabIndex = 16
        '
        'pbOverall
        '
        Me.pbOverall.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbOverall.Location = New System.Drawing.Point(12, 232)
        Me.pbOverall.Name = "pbOverall"
        Me.pbOverall.Size = New System.Drawing.Size(560, 20)
        Me.pbOverall.TabIndex = 17
        '
        'frmFTP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 264)
        Me.Controls.Add(Me.lblUser)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.lblRemote)
        Me.Controls.Add(Me.lblLocal)
        Me.Controls.Add(Me.lblFile)
        Me.Controls.Add(Me.txtUser)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtRemote)
        Me.Controls.Add(Me.txtLocal)
        Me.Controls.Add(Me.txtFile)
        Me.Controls.Add(Me.btnDownloadProgram)
        Me.Controls.Add(Me.btnDownloadAll)
        Me.Controls.Add(Me.btnUploadAll)
        Me.Controls.Add(Me.btnUploadSingle)
        Me.Controls.Add(Me.btnDownloadSingle)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.pbFile)
        Me.Controls.Add(Me.pbOverall)
        Me.Name = "frmFTP"
        Me.Text = "FTP"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblRemote As System.Windows.Forms.Label
    Friend WithEvents lblLocal As System.Windows.Forms.Label
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtRemote As System.Windows.Forms.TextBox
    Friend WithEvents txtLocal As System.Windows.Forms.TextBox
    Friend WithEvents txtFile As System.Windows.Forms.TextBox
    Friend WithEvents btnDownloadProgram As System.Windows.Forms.Button
    Friend WithEvents btnDownloadAll As System.Windows.Forms.Button
    Friend WithEvents btnUploadAll As System.Windows.Forms.Button
    Friend WithEvents btnUploadSingle As System.Windows.Forms.Button
    Friend WithEvents btnDownloadSingle As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents pbFile As System.Windows.Forms.ProgressBar
    Friend WithEvents pbOverall As System.Windows.Forms.ProgressBar
End Class
