<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Lock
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Lock))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.L_Name_Program = New System.Windows.Forms.Label()
        Me.T_Pass = New System.Windows.Forms.TextBox()
        Me.Pnl = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.L_UName = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.c_ok = New System.Windows.Forms.Button()
        Me.Pnl.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 10
        '
        'L_Name_Program
        '
        Me.L_Name_Program.AutoSize = True
        Me.L_Name_Program.BackColor = System.Drawing.Color.Transparent
        Me.L_Name_Program.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.L_Name_Program.Font = New System.Drawing.Font("B Titr", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.L_Name_Program.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.L_Name_Program.Location = New System.Drawing.Point(17, 127)
        Me.L_Name_Program.Name = "L_Name_Program"
        Me.L_Name_Program.Size = New System.Drawing.Size(260, 58)
        Me.L_Name_Program.TabIndex = 2
        Me.L_Name_Program.Text = "کلمه عبور را وارد نمائید"
        Me.L_Name_Program.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.L_Name_Program.UseCompatibleTextRendering = True
        '
        'T_Pass
        '
        Me.T_Pass.Location = New System.Drawing.Point(17, 188)
        Me.T_Pass.Name = "T_Pass"
        Me.T_Pass.Size = New System.Drawing.Size(247, 20)
        Me.T_Pass.TabIndex = 0
        Me.T_Pass.UseSystemPasswordChar = True
        '
        'Pnl
        '
        Me.Pnl.Controls.Add(Me.c_ok)
        Me.Pnl.Controls.Add(Me.PictureBox1)
        Me.Pnl.Controls.Add(Me.L_UName)
        Me.Pnl.Controls.Add(Me.Label1)
        Me.Pnl.Controls.Add(Me.L_Name_Program)
        Me.Pnl.Controls.Add(Me.T_Pass)
        Me.Pnl.Controls.Add(Me.Label2)
        Me.Pnl.Location = New System.Drawing.Point(72, 31)
        Me.Pnl.Name = "Pnl"
        Me.Pnl.Size = New System.Drawing.Size(295, 278)
        Me.Pnl.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Location = New System.Drawing.Point(1, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(66, 63)
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        '
        'L_UName
        '
        Me.L_UName.BackColor = System.Drawing.Color.Transparent
        Me.L_UName.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.L_UName.Font = New System.Drawing.Font("B Titr", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.L_UName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.L_UName.Location = New System.Drawing.Point(12, 69)
        Me.L_UName.Name = "L_UName"
        Me.L_UName.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.L_UName.Size = New System.Drawing.Size(196, 49)
        Me.L_UName.TabIndex = 3
        Me.L_UName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.L_UName.UseCompatibleTextRendering = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.Label1.Font = New System.Drawing.Font("B Titr", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(214, 69)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label1.Size = New System.Drawing.Size(63, 49)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "کاربر:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label1.UseCompatibleTextRendering = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.Label2.Font = New System.Drawing.Font("B Titr", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(3, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(289, 58)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "قفل سیستم"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label2.UseCompatibleTextRendering = True
        '
        'c_ok
        '
        Me.c_ok.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.c_ok.Cursor = System.Windows.Forms.Cursors.Hand
        Me.c_ok.FlatAppearance.BorderSize = 0
        Me.c_ok.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.c_ok.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.c_ok.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.c_ok.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.c_ok.Image = CType(resources.GetObject("c_ok.Image"), System.Drawing.Image)
        Me.c_ok.Location = New System.Drawing.Point(91, 214)
        Me.c_ok.Name = "c_ok"
        Me.c_ok.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.c_ok.Size = New System.Drawing.Size(105, 30)
        Me.c_ok.TabIndex = 6
        Me.c_ok.UseVisualStyleBackColor = True
        '
        'Frm_Lock
        '
        Me.AcceptButton = Me.c_ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Navy
        Me.ClientSize = New System.Drawing.Size(426, 354)
        Me.Controls.Add(Me.Pnl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm_Lock"
        Me.Opacity = 0.02R
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Pnl.ResumeLayout(False)
        Me.Pnl.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents L_Name_Program As System.Windows.Forms.Label
    Friend WithEvents T_Pass As System.Windows.Forms.TextBox
    Friend WithEvents Pnl As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents L_UName As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents c_ok As System.Windows.Forms.Button

End Class
