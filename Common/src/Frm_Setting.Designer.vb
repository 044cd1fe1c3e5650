<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Setting
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Setting))
        Me.ms_1 = New System.Windows.Forms.MaskedTextBox
        Me.cmd_1 = New System.Windows.Forms.Button
        Me.t_1 = New System.Windows.Forms.TextBox
        Me.l_1 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.p_end = New System.Windows.Forms.PictureBox
        Me.p_prev = New System.Windows.Forms.PictureBox
        Me.p_next = New System.Windows.Forms.PictureBox
        Me.p_home = New System.Windows.Forms.PictureBox
        Me.c_exit = New System.Windows.Forms.Button
        Me.c_edit = New System.Windows.Forms.Button
        Me.c_chap = New System.Windows.Forms.Button
        Me.c_new = New System.Windows.Forms.Button
        Me.c_delete = New System.Windows.Forms.Button
        Me.c_save = New System.Windows.Forms.Button
        Me.Cmd_Info = New System.Windows.Forms.Button
        Me.Cmd_add = New System.Windows.Forms.Button
        Me.cmd_last = New System.Windows.Forms.Button
        Me.cmd_next = New System.Windows.Forms.Button
        Me.cmd_previus = New System.Windows.Forms.Button
        Me.cmd_first = New System.Windows.Forms.Button
        CType(Me.p_end, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.p_prev, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.p_next, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.p_home, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ms_1
        '
        Me.ms_1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ms_1.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.ms_1.Location = New System.Drawing.Point(12, 12)
        Me.ms_1.Mask = "99/99/99"
        Me.ms_1.Name = "ms_1"
        Me.ms_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ms_1.Size = New System.Drawing.Size(74, 23)
        Me.ms_1.TabIndex = 3
        Me.ms_1.Text = "000000"
        '
        'cmd_1
        '
        Me.cmd_1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.cmd_1.Image = CType(resources.GetObject("cmd_1.Image"), System.Drawing.Image)
        Me.cmd_1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd_1.Location = New System.Drawing.Point(12, 48)
        Me.cmd_1.Name = "cmd_1"
        Me.cmd_1.Size = New System.Drawing.Size(99, 33)
        Me.cmd_1.TabIndex = 7
        Me.cmd_1.Text = "چاپ"
        Me.cmd_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd_1.UseVisualStyleBackColor = True
        '
        't_1
        '
        Me.t_1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.t_1.Location = New System.Drawing.Point(92, 12)
        Me.t_1.Name = "t_1"
        Me.t_1.Size = New System.Drawing.Size(154, 23)
        Me.t_1.TabIndex = 8
        Me.t_1.Text = "5567"
        '
        'l_1
        '
        Me.l_1.AutoSize = True
        Me.l_1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.l_1.Location = New System.Drawing.Point(252, 15)
        Me.l_1.Name = "l_1"
        Me.l_1.Size = New System.Drawing.Size(46, 16)
        Me.l_1.TabIndex = 10
        Me.l_1.Text = "از تاريخ"
        '
        'Timer1
        '
        Me.Timer1.Interval = 200
        '
        'p_end
        '
        Me.p_end.Image = CType(resources.GetObject("p_end.Image"), System.Drawing.Image)
        Me.p_end.Location = New System.Drawing.Point(325, 76)
        Me.p_end.Name = "p_end"
        Me.p_end.Size = New System.Drawing.Size(32, 32)
        Me.p_end.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.p_end.TabIndex = 11
        Me.p_end.TabStop = False
        '
        'p_prev
        '
        Me.p_prev.Image = CType(resources.GetObject("p_prev.Image"), System.Drawing.Image)
        Me.p_prev.Location = New System.Drawing.Point(227, 76)
        Me.p_prev.Name = "p_prev"
        Me.p_prev.Size = New System.Drawing.Size(32, 32)
        Me.p_prev.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.p_prev.TabIndex = 12
        Me.p_prev.TabStop = False
        '
        'p_next
        '
        Me.p_next.Image = CType(resources.GetObject("p_next.Image"), System.Drawing.Image)
        Me.p_next.Location = New System.Drawing.Point(276, 76)
        Me.p_next.Name = "p_next"
        Me.p_next.Size = New System.Drawing.Size(32, 32)
        Me.p_next.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.p_next.TabIndex = 13
        Me.p_next.TabStop = False
        '
        'p_home
        '
        Me.p_home.Image = CType(resources.GetObject("p_home.Image"), System.Drawing.Image)
        Me.p_home.Location = New System.Drawing.Point(178, 76)
        Me.p_home.Name = "p_home"
        Me.p_home.Size = New System.Drawing.Size(32, 32)
        Me.p_home.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.p_home.TabIndex = 14
        Me.p_home.TabStop = False
        '
        'c_exit
        '
        Me.c_exit.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.c_exit.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.c_exit.Location = New System.Drawing.Point(81, 235)
        Me.c_exit.Name = "c_exit"
        Me.c_exit.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.c_exit.Size = New System.Drawing.Size(86, 32)
        Me.c_exit.TabIndex = 31
        Me.c_exit.Text = "خروج Esc"
        Me.c_exit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_exit.UseCompatibleTextRendering = True
        Me.c_exit.UseVisualStyleBackColor = True
        '
        'c_edit
        '
        Me.c_edit.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.c_edit.Image = My.Resources.Resources.edit
        Me.c_edit.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.c_edit.Location = New System.Drawing.Point(81, 197)
        Me.c_edit.Name = "c_edit"
        Me.c_edit.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.c_edit.Size = New System.Drawing.Size(86, 32)
        Me.c_edit.TabIndex = 28
        Me.c_edit.Text = "ويرايش F9"
        Me.c_edit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_edit.UseCompatibleTextRendering = True
        Me.c_edit.UseVisualStyleBackColor = True
        '
        'c_chap
        '
        Me.c_chap.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.c_chap.Image = My.Resources.Resources.printer
        Me.c_chap.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.c_chap.Location = New System.Drawing.Point(173, 235)
        Me.c_chap.Name = "c_chap"
        Me.c_chap.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.c_chap.Size = New System.Drawing.Size(86, 32)
        Me.c_chap.TabIndex = 30
        Me.c_chap.Text = "چاپ F12"
        Me.c_chap.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_chap.UseCompatibleTextRendering = True
        Me.c_chap.UseVisualStyleBackColor = True
        '
        'c_new
        '
        Me.c_new.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.c_new.Image = My.Resources.Resources.__
        Me.c_new.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.c_new.Location = New System.Drawing.Point(173, 197)
        Me.c_new.Name = "c_new"
        Me.c_new.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.c_new.Size = New System.Drawing.Size(86, 32)
        Me.c_new.TabIndex = 27
        Me.c_new.Text = "جديد F3"
        Me.c_new.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_new.UseCompatibleTextRendering = True
        Me.c_new.UseVisualStyleBackColor = True
        '
        'c_delete
        '
        Me.c_delete.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.c_delete.Image = My.Resources.Resources.delete
        Me.c_delete.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.c_delete.Location = New System.Drawing.Point(265, 235)
        Me.c_delete.Name = "c_delete"
        Me.c_delete.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.c_delete.Size = New System.Drawing.Size(86, 32)
        Me.c_delete.TabIndex = 29
        Me.c_delete.Text = "حذف F8"
        Me.c_delete.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_delete.UseCompatibleTextRendering = True
        Me.c_delete.UseVisualStyleBackColor = True
        '
        'c_save
        '
        Me.c_save.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.c_save.Image = My.Resources.Resources.save1
        Me.c_save.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.c_save.Location = New System.Drawing.Point(265, 197)
        Me.c_save.Name = "c_save"
        Me.c_save.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.c_save.Size = New System.Drawing.Size(86, 32)
        Me.c_save.TabIndex = 26
        Me.c_save.Text = "ذخيره F2"
        Me.c_save.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.c_save.UseCompatibleTextRendering = True
        Me.c_save.UseVisualStyleBackColor = True
        '
        'Cmd_Info
        '
        Me.Cmd_Info.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Cmd_Info.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.Cmd_Info.Location = New System.Drawing.Point(288, 151)
        Me.Cmd_Info.Name = "Cmd_Info"
        Me.Cmd_Info.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_Info.Size = New System.Drawing.Size(40, 40)
        Me.Cmd_Info.TabIndex = 35
        Me.Cmd_Info.UseVisualStyleBackColor = True
        '
        'Cmd_add
        '
        Me.Cmd_add.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Cmd_add.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.Cmd_add.Image = My.Resources.Resources.__
        Me.Cmd_add.Location = New System.Drawing.Point(247, 151)
        Me.Cmd_add.Name = "Cmd_add"
        Me.Cmd_add.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_add.Size = New System.Drawing.Size(40, 40)
        Me.Cmd_add.TabIndex = 36
        Me.Cmd_add.UseVisualStyleBackColor = True
        '
        'cmd_last
        '
        Me.cmd_last.BackColor = System.Drawing.Color.Transparent
        Me.cmd_last.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmd_last.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmd_last.Image = My.Resources.Resources.ff
        Me.cmd_last.Location = New System.Drawing.Point(206, 151)
        Me.cmd_last.Name = "cmd_last"
        Me.cmd_last.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_last.Size = New System.Drawing.Size(40, 40)
        Me.cmd_last.TabIndex = 37
        Me.cmd_last.UseVisualStyleBackColor = False
        '
        'cmd_next
        '
        Me.cmd_next.BackColor = System.Drawing.Color.Transparent
        Me.cmd_next.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmd_next.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmd_next.Image = My.Resources.Resources.forward
        Me.cmd_next.Location = New System.Drawing.Point(166, 151)
        Me.cmd_next.Name = "cmd_next"
        Me.cmd_next.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_next.Size = New System.Drawing.Size(40, 40)
        Me.cmd_next.TabIndex = 38
        Me.cmd_next.UseVisualStyleBackColor = False
        '
        'cmd_previus
        '
        Me.cmd_previus.BackColor = System.Drawing.Color.Transparent
        Me.cmd_previus.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmd_previus.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmd_previus.Image = My.Resources.Resources.backward
        Me.cmd_previus.Location = New System.Drawing.Point(126, 151)
        Me.cmd_previus.Name = "cmd_previus"
        Me.cmd_previus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_previus.Size = New System.Drawing.Size(40, 40)
        Me.cmd_previus.TabIndex = 39
        Me.cmd_previus.UseVisualStyleBackColor = False
        '
        'cmd_first
        '
        Me.cmd_first.BackColor = System.Drawing.Color.Transparent
        Me.cmd_first.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmd_first.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmd_first.Image = My.Resources.Resources.bb
        Me.cmd_first.Location = New System.Drawing.Point(86, 151)
        Me.cmd_first.Name = "cmd_first"
        Me.cmd_first.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_first.Size = New System.Drawing.Size(40, 40)
        Me.cmd_first.TabIndex = 40
        Me.cmd_first.UseVisualStyleBackColor = False
        '
        'Frm_Setting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(435, 288)
        Me.Controls.Add(Me.Cmd_Info)
        Me.Controls.Add(Me.Cmd_add)
        Me.Controls.Add(Me.cmd_last)
        Me.Controls.Add(Me.cmd_next)
        Me.Controls.Add(Me.cmd_previus)
        Me.Controls.Add(Me.cmd_first)
        Me.Controls.Add(Me.c_exit)
        Me.Controls.Add(Me.c_edit)
        Me.Controls.Add(Me.c_chap)
        Me.Controls.Add(Me.c_new)
        Me.Controls.Add(Me.c_delete)
        Me.Controls.Add(Me.c_save)
        Me.Controls.Add(Me.p_home)
        Me.Controls.Add(Me.p_next)
        Me.Controls.Add(Me.p_prev)
        Me.Controls.Add(Me.p_end)
        Me.Controls.Add(Me.l_1)
        Me.Controls.Add(Me.t_1)
        Me.Controls.Add(Me.cmd_1)
        Me.Controls.Add(Me.ms_1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Name = "Frm_Setting"
        Me.Text = "T_Setting"
        CType(Me.p_end, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.p_prev, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.p_next, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.p_home, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ms_1 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents cmd_1 As System.Windows.Forms.Button
    Friend WithEvents t_1 As System.Windows.Forms.TextBox
    Friend WithEvents l_1 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents p_end As System.Windows.Forms.PictureBox
    Friend WithEvents p_prev As System.Windows.Forms.PictureBox
    Friend WithEvents p_next As System.Windows.Forms.PictureBox
    Friend WithEvents p_home As System.Windows.Forms.PictureBox
    Friend WithEvents c_exit As System.Windows.Forms.Button
    Friend WithEvents c_edit As System.Windows.Forms.Button
    Friend WithEvents c_chap As System.Windows.Forms.Button
    Friend WithEvents c_new As System.Windows.Forms.Button
    Friend WithEvents c_delete As System.Windows.Forms.Button
    Friend WithEvents c_save As System.Windows.Forms.Button
    Friend WithEvents Cmd_Info As System.Windows.Forms.Button
    Friend WithEvents Cmd_add As System.Windows.Forms.Button
    Friend WithEvents cmd_last As System.Windows.Forms.Button
    Friend WithEvents cmd_next As System.Windows.Forms.Button
    Friend WithEvents cmd_previus As System.Windows.Forms.Button
    Friend WithEvents cmd_first As System.Windows.Forms.Button
End Class
