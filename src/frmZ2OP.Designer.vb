<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmZ2OP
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmZ2OP))
        Me.Label1 = New System.Windows.Forms.Label
        Me.T_SYS = New System.Windows.Forms.Button
        Me.T_PLUS = New System.Windows.Forms.Button
        Me.T_SET = New System.Windows.Forms.Button
        Me.T_HAND = New System.Windows.Forms.Button
        Me.T_Q = New System.Windows.Forms.Button
        Me.T_MINUS = New System.Windows.Forms.Button
        Me.T_HELP = New System.Windows.Forms.Button
        Me.T_TARE = New System.Windows.Forms.Button
        Me.T_7 = New System.Windows.Forms.Button
        Me.T_8 = New System.Windows.Forms.Button
        Me.T_9 = New System.Windows.Forms.Button
        Me.T_4 = New System.Windows.Forms.Button
        Me.T_5 = New System.Windows.Forms.Button
        Me.T_6 = New System.Windows.Forms.Button
        Me.T_1 = New System.Windows.Forms.Button
        Me.T_2 = New System.Windows.Forms.Button
        Me.T_3 = New System.Windows.Forms.Button
        Me.T_CE = New System.Windows.Forms.Button
        Me.T_0 = New System.Windows.Forms.Button
        Me.T_ENT = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label2 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Green
        Me.Label1.Font = New System.Drawing.Font("Courier New", 24.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(144, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(338, 42)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = " "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'T_SYS
        '
        Me.T_SYS.BackgroundImage = Global.ScaleAdmin.Net.My.Resources.Resources.Z2_T_SYS
        Me.T_SYS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.T_SYS.FlatAppearance.BorderSize = 0
        Me.T_SYS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.T_SYS.Location = New System.Drawing.Point(110, 172)
        Me.T_SYS.Name = "T_SYS"
        Me.T_SYS.Size = New System.Drawing.Size(44, 44)
        Me.T_SYS.TabIndex = 1
        Me.T_SYS.UseVisualStyleBackColor = True
        '
        'T_PLUS
        '
        Me.T_PLUS.BackgroundImage = Global.ScaleAdmin.Net.My.Resources.Resources.Z2_T_PLUS
        Me.T_PLUS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.T_PLUS.FlatAppearance.BorderSize = 0
        Me.T_PLUS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.T_PLUS.Location = New System.Drawing.Point(164, 172)
        Me.T_PLUS.Name = "T_PLUS"
        Me.T_PLUS.Size = New System.Drawing.Size(44, 44)
        Me.T_PLUS.TabIndex = 2
        Me.T_PLUS.UseVisualStyleBackColor = True
        '
        'T_SET
        '
        Me.T_SET.BackgroundImage = Global.ScaleAdmin.Net.My.Resources.Resources.Z1_T_B
        Me.T_SET.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.T_SET.FlatAppearance.BorderSize = 0
        Me.T_SET.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.T_SET.Location = New System.Drawing.Point(220, 172)
        Me.T_SET.Name = "T_SET"
        Me.T_SET.Size = New System.Drawing.Size(44, 44)
        Me.T_SET.TabIndex = 3
        Me.T_SET.UseVisualStyleBackColor = True
        '
        'T_HAND
        '
        Me.T_HAND.BackgroundImage = Global.ScaleAdmin.Net.My.Resources.Resources.Z2_T_HAND
        Me.T_HAND.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.T_HAND.FlatAppearance.BorderSize = 0
        Me.T_HAND.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.T_HAND.Location = New System.Drawing.Point(273, 172)
        Me.T_HAND.Name = "T_HAND"
        Me.T_HAND.Size = New System.Drawing.Size(44, 44)
        Me.T_HAND.TabIndex = 4
        Me.T_HAND.UseVisualStyleBackColor = True
        '
        'T_Q
        '
        Me.T_Q.BackgroundImage = Global.ScaleAdmin.Net.My.Resources.Resources.Z2_T_Q
        Me.T_Q.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.T_Q.FlatAppearance.BorderSize = 0
        Me.T_Q.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.T_Q.Location = New System.Drawing.Point(110, 224)
        Me.T_Q.Name = "T_Q"
        Me.T_Q.Size = New System.Drawing.Size(44, 44)
        Me.T_Q.TabIndex = 5
        Me.T_Q.UseVisualStyleBackColor = True
        '
        'T_MINUS
        '
        Me.T_MINUS.BackgroundImage = Global.ScaleAdmin.Net.My.Resources.Resources.Z2_T_MINUS
        Me.T_MINUS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.T_MINUS.FlatAppearance.BorderSize = 0
        Me.T_MINUS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.T_MINUS.Location = New System.Drawing.Point(164, 223)
        Me.T_MINUS.Name = "T_MINUS"
        Me.T_MINUS.Size = New System.Drawing.Size(44, 44)
        Me.T_MINUS.TabIndex = 6
        Me.T_MINUS.UseVisualStyleBackColor = True
        '
        'T_HELP
        '
        Me.T_HELP.BackgroundImage = Global.ScaleAdmin.Net.My.Resources.Resources.Z2_T_HELP
        Me.T_HELP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.T_HELP.FlatAppearance.BorderSize = 0
        Me.T_HELP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.T_HELP.Location = New System.Drawing.Point(220, 224)
        Me.T_HELP.Name = "T_HELP"
        Me.T_HELP.Size = New System.Drawing.Size(44, 44)
        Me.T_HELP.TabIndex = 7
        Me.T_HELP.UseVisualStyleBackColor = True
        '
        'T_TARE
        '
        Me.T_TARE.BackgroundImage = Global.ScaleAdmin.Net.My.Resources.Resources.Z2_T_TARE
        Me.T_TARE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.T_TARE.FlatAppearance.BorderSize = 0
        Me.T_TARE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.T_TARE.Location = New System.Drawing.Point(273, 224)
        Me.T_TARE.Name = "T_TARE"
        Me.T_TARE.Size = New System.Drawing.Size(44, 44)
        Me.T_TARE.TabIndex = 8
        Me.T_TARE.UseVisualStyleBackColor = True
        '
        'T_7
        '
        Me.T_7.BackgroundImage = Global.ScaleAdmin.Net.My.Resources.Resources.Z2_T_7
        Me.T_7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.T_7.FlatAppearance.BorderSize = 0
        Me.T_7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.T_7.Location = New System.Drawing.Point(361, 173)
        Me.T_7.Name = "T_7"
        Me.T_7.Size = New System.Drawing.Size(44, 44)
        Me.T_7.TabIndex = 9
        Me.T_7.UseVisualStyleBackColor = True
        '
        'T_8
        '
        Me.T_8.BackgroundImage = Global.ScaleAdmin.Net.My.Resources.Resources.Z2_T_8
        Me.T_8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.T_8.FlatAppearance.BorderSize = 0
        Me.T_8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.T_8.Location = New System.Drawing.Point(416, 173)
        Me.T_8.Name = "T_8"
        Me.T_8.Size = New System.Drawing.Size(44, 44)
        Me.T_8.TabIndex = 10
        Me.T_8.UseVisualStyleBackColor = True
        '
        'T_9
        '
        Me.T_9.BackgroundImage = Global.ScaleAdmin.Net.My.Resources.Resources.Z2_T_9
        Me.T_9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.T_9.FlatAppearance.BorderSize = 0
        Me.T_9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.T_9.Location = New System.Drawing.Point(471, 173)
        Me.T_9.Name = "T_9"
        Me.T_9.Size = New System.Drawing.Size(44, 44)
        Me.T_9.TabIndex = 11
        Me.T_9.UseVisualStyleBackColor = True
        '
        'T_4
        '
        Me.T_4.BackgroundImage = Global.ScaleAdmin.Net.My.Resources.Resources.Z2_T_4
        Me.T_4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.T_4.FlatAppearance.BorderSize = 0
        Me.T_4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.T_4.Location = New System.Drawing.Point(361, 224)
        Me.T_4.Name = "T_4"
        Me.T_4.Size = New System.Drawing.Size(44, 44)
        Me.T_4.TabIndex = 12
        Me.T_4.UseVisualStyleBackColor = True
        '
        'T_5
        '
        Me.T_5.BackgroundImage = Global.ScaleAdmin.Net.My.Resources.Resources.Z2_T_5
        Me.T_5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.T_5.FlatAppearance.BorderSize = 0
        Me.T_5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.T_5.Location = New System.Drawing.Point(416, 224)
        Me.T_5.Name = "T_5"
        Me.T_5.Size = New System.Drawing.Size(44, 44)
        Me.T_5.TabIndex = 13
        Me.T_5.UseVisualStyleBackColor = True
        '
        'T_6
        '
        Me.T_6.BackgroundImage = Global.ScaleAdmin.Net.My.Resources.Resources.Z2_T_6
        Me.T_6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.T_6.FlatAppearance.BorderSize = 0
        Me.T_6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.T_6.Location = New System.Drawing.Point(471, 224)
        Me.T_6.Name = "T_6"
        Me.T_6.Size = New System.Drawing.Size(44, 44)
        Me.T_6.TabIndex = 14
        Me.T_6.UseVisualStyleBackColor = True
        '
        'T_1
        '
        Me.T_1.BackgroundImage = Global.ScaleAdmin.Net.My.Resources.Resources.Z2_T_1
        Me.T_1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.T_1.FlatAppearance.BorderSize = 0
        Me.T_1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.T_1.Location = New System.Drawing.Point(361, 278)
        Me.T_1.Name = "T_1"
        Me.T_1.Size = New System.Drawing.Size(44, 44)
        Me.T_1.TabIndex = 15
        Me.T_1.UseVisualStyleBackColor = True
        '
        'T_2
        '
        Me.T_2.BackgroundImage = Global.ScaleAdmin.Net.My.Resources.Resources.Z2_T_2
        Me.T_2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.T_2.FlatAppearance.BorderSize = 0
        Me.T_2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.T_2.Location = New System.Drawing.Point(416, 278)
        Me.T_2.Name = "T_2"
        Me.T_2.Size = New System.Drawing.Size(44, 44)
        Me.T_2.TabIndex = 16
        Me.T_2.UseVisualStyleBackColor = True
        '
        'T_3
        '
        Me.T_3.BackgroundImage = Global.ScaleAdmin.Net.My.Resources.Resources.Z2_T_3
        Me.T_3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.T_3.FlatAppearance.BorderSize = 0
        Me.T_3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.T_3.Location = New System.Drawing.Point(471, 278)
        Me.T_3.Name = "T_3"
        Me.T_3.Size = New System.Drawing.Size(44, 44)
        Me.T_3.TabIndex = 17
        Me.T_3.UseVisualStyleBackColor = True
        '
        'T_CE
        '
        Me.T_CE.BackgroundImage = Global.ScaleAdmin.Net.My.Resources.Resources.Z2_T_CE
        Me.T_CE.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.T_CE.FlatAppearance.BorderSize = 0
        Me.T_CE.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.T_CE.Location = New System.Drawing.Point(361, 330)
        Me.T_CE.Name = "T_CE"
        Me.T_CE.Size = New System.Drawing.Size(44, 44)
        Me.T_CE.TabIndex = 18
        Me.T_CE.UseVisualStyleBackColor = True
        '
        'T_0
        '
        Me.T_0.BackgroundImage = Global.ScaleAdmin.Net.My.Resources.Resources.Z2_T_0
        Me.T_0.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.T_0.FlatAppearance.BorderSize = 0
        Me.T_0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.T_0.Location = New System.Drawing.Point(416, 330)
        Me.T_0.Name = "T_0"
        Me.T_0.Size = New System.Drawing.Size(44, 44)
        Me.T_0.TabIndex = 19
        Me.T_0.UseVisualStyleBackColor = True
        '
        'T_ENT
        '
        Me.T_ENT.BackgroundImage = Global.ScaleAdmin.Net.My.Resources.Resources.Z2_T_ENT
        Me.T_ENT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.T_ENT.FlatAppearance.BorderSize = 0
        Me.T_ENT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.T_ENT.Location = New System.Drawing.Point(471, 330)
        Me.T_ENT.Name = "T_ENT"
        Me.T_ENT.Size = New System.Drawing.Size(44, 44)
        Me.T_ENT.TabIndex = 20
        Me.T_ENT.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Green
        Me.Label2.Font = New System.Drawing.Font("Courier New", 24.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(144, 114)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(338, 42)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = " "
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Green
        Me.PictureBox1.Location = New System.Drawing.Point(136, 72)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(352, 84)
        Me.PictureBox1.TabIndex = 22
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImage = Global.ScaleAdmin.Net.My.Resources.Resources.Z2_MWS
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox2.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(621, 421)
        Me.PictureBox2.TabIndex = 23
        Me.PictureBox2.TabStop = False
        '
        'frmZ2OP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(621, 421)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.T_ENT)
        Me.Controls.Add(Me.T_0)
        Me.Controls.Add(Me.T_CE)
        Me.Controls.Add(Me.T_3)
        Me.Controls.Add(Me.T_2)
        Me.Controls.Add(Me.T_1)
        Me.Controls.Add(Me.T_6)
        Me.Controls.Add(Me.T_5)
        Me.Controls.Add(Me.T_4)
        Me.Controls.Add(Me.T_9)
        Me.Controls.Add(Me.T_8)
        Me.Controls.Add(Me.T_7)
        Me.Controls.Add(Me.T_TARE)
        Me.Controls.Add(Me.T_HELP)
        Me.Controls.Add(Me.T_MINUS)
        Me.Controls.Add(Me.T_Q)
        Me.Controls.Add(Me.T_HAND)
        Me.Controls.Add(Me.T_SET)
        Me.Controls.Add(Me.T_PLUS)
        Me.Controls.Add(Me.T_SYS)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmZ2OP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "BWS OP"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents T_SYS As System.Windows.Forms.Button
    Friend WithEvents T_PLUS As System.Windows.Forms.Button
    Friend WithEvents T_SET As System.Windows.Forms.Button
    Friend WithEvents T_HAND As System.Windows.Forms.Button
    Friend WithEvents T_Q As System.Windows.Forms.Button
    Friend WithEvents T_MINUS As System.Windows.Forms.Button
    Friend WithEvents T_HELP As System.Windows.Forms.Button
    Friend WithEvents T_TARE As System.Windows.Forms.Button
    Friend WithEvents T_7 As System.Windows.Forms.Button
    Friend WithEvents T_8 As System.Windows.Forms.Button
    Friend WithEvents T_9 As System.Windows.Forms.Button
    Friend WithEvents T_4 As System.Windows.Forms.Button
    Friend WithEvents T_5 As System.Windows.Forms.Button
    Friend WithEvents T_6 As System.Windows.Forms.Button
    Friend WithEvents T_1 As System.Windows.Forms.Button
    Friend WithEvents T_2 As System.Windows.Forms.Button
    Friend WithEvents T_3 As System.Windows.Forms.Button
    Friend WithEvents T_CE As System.Windows.Forms.Button
    Friend WithEvents T_0 As System.Windows.Forms.Button
    Friend WithEvents T_ENT As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
End Class
