<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Backup_DataBase
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Backup_DataBase))
        Me.t1 = New System.Windows.Forms.TextBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.fb = New System.Windows.Forms.FolderBrowserDialog()
        Me.c_run = New GALVANIX.RALDATEC_ButtonKrypton()
        Me.c_exit = New GALVANIX.RALDATEC_ButtonKrypton()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.rdo2 = New System.Windows.Forms.RadioButton()
        Me.rdo1 = New System.Windows.Forms.RadioButton()
        Me.prgPercent = New System.Windows.Forms.ProgressBar()
        Me.c_save = New GALVANIX.RALDATEC_ButtonKrypton()
        Me.KryptonLabel14 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.l_prog = New System.Windows.Forms.Label()
        Me.l_message = New System.Windows.Forms.Label()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        't1
        '
        Me.t1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.t1.Location = New System.Drawing.Point(12, 33)
        Me.t1.Name = "t1"
        Me.t1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t1.Size = New System.Drawing.Size(493, 23)
        Me.t1.TabIndex = 0
        '
        'c_run
        '
        Me.c_run.BackgroundImage = CType(resources.GetObject("c_run.BackgroundImage"), System.Drawing.Image)
        Me.c_run.Location = New System.Drawing.Point(117, 131)
        Me.c_run.Name = "c_run"
        Me.c_run.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.c_run.Size = New System.Drawing.Size(93, 33)
        Me.c_run.StateCommon.Content.Image.ImageH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.c_run.StateCommon.Content.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.c_run.StateCommon.Content.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.c_run.TabIndex = 2
        Me.c_run.U_Icon_24_24 = GALVANIX.Noe_Icon_24.Save
        Me.c_run.U_Icon_32_32 = GALVANIX.Noe_Icon_32.None
        Me.c_run.U_Password = "SHB123456SHB"
        Me.c_run.Values.Image = CType(resources.GetObject("c_run.Values.Image"), System.Drawing.Image)
        Me.c_run.Values.Text = "تاييد"
        '
        'c_exit
        '
        Me.c_exit.BackgroundImage = CType(resources.GetObject("c_exit.BackgroundImage"), System.Drawing.Image)
        Me.c_exit.Location = New System.Drawing.Point(12, 131)
        Me.c_exit.Name = "c_exit"
        Me.c_exit.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.c_exit.Size = New System.Drawing.Size(93, 33)
        Me.c_exit.StateCommon.Content.Image.ImageH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.c_exit.StateCommon.Content.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.c_exit.StateCommon.Content.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.c_exit.TabIndex = 3
        Me.c_exit.U_Icon_24_24 = GALVANIX.Noe_Icon_24.Exit
        Me.c_exit.U_Icon_32_32 = GALVANIX.Noe_Icon_32.None
        Me.c_exit.U_Password = "SHB123456SHB"
        Me.c_exit.Values.Image = CType(resources.GetObject("c_exit.Values.Image"), System.Drawing.Image)
        Me.c_exit.Values.Text = "خروج"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.l_message)
        Me.KryptonPanel1.Controls.Add(Me.l_prog)
        Me.KryptonPanel1.Controls.Add(Me.rdo2)
        Me.KryptonPanel1.Controls.Add(Me.rdo1)
        Me.KryptonPanel1.Controls.Add(Me.prgPercent)
        Me.KryptonPanel1.Controls.Add(Me.c_save)
        Me.KryptonPanel1.Controls.Add(Me.KryptonLabel14)
        Me.KryptonPanel1.Controls.Add(Me.c_exit)
        Me.KryptonPanel1.Controls.Add(Me.c_run)
        Me.KryptonPanel1.Controls.Add(Me.t1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.Size = New System.Drawing.Size(558, 176)
        Me.KryptonPanel1.TabIndex = 0
        '
        'rdo2
        '
        Me.rdo2.AutoSize = True
        Me.rdo2.BackColor = System.Drawing.Color.Transparent
        Me.rdo2.Location = New System.Drawing.Point(385, 144)
        Me.rdo2.Name = "rdo2"
        Me.rdo2.Size = New System.Drawing.Size(67, 20)
        Me.rdo2.TabIndex = 102
        Me.rdo2.Text = "روش دو"
        Me.rdo2.UseVisualStyleBackColor = False
        '
        'rdo1
        '
        Me.rdo1.AutoSize = True
        Me.rdo1.BackColor = System.Drawing.Color.Transparent
        Me.rdo1.Checked = True
        Me.rdo1.Location = New System.Drawing.Point(470, 144)
        Me.rdo1.Name = "rdo1"
        Me.rdo1.Size = New System.Drawing.Size(73, 20)
        Me.rdo1.TabIndex = 101
        Me.rdo1.TabStop = True
        Me.rdo1.Text = "روش یک"
        Me.rdo1.UseVisualStyleBackColor = False
        '
        'prgPercent
        '
        Me.prgPercent.Location = New System.Drawing.Point(11, 61)
        Me.prgPercent.Margin = New System.Windows.Forms.Padding(2)
        Me.prgPercent.Name = "prgPercent"
        Me.prgPercent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.prgPercent.RightToLeftLayout = True
        Me.prgPercent.Size = New System.Drawing.Size(328, 20)
        Me.prgPercent.TabIndex = 100
        Me.prgPercent.Visible = False
        '
        'c_save
        '
        Me.c_save.BackgroundImage = CType(resources.GetObject("c_save.BackgroundImage"), System.Drawing.Image)
        Me.c_save.Location = New System.Drawing.Point(511, 32)
        Me.c_save.Name = "c_save"
        Me.c_save.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.c_save.Size = New System.Drawing.Size(32, 24)
        Me.c_save.StateCommon.Content.Image.ImageH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.c_save.StateCommon.Content.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.c_save.StateCommon.Content.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.c_save.TabIndex = 1
        Me.c_save.U_Icon_24_24 = GALVANIX.Noe_Icon_24.None
        Me.c_save.U_Icon_32_32 = GALVANIX.Noe_Icon_32.None
        Me.c_save.U_Password = "SHB123456SHB"
        Me.c_save.Values.Text = "..."
        '
        'KryptonLabel14
        '
        Me.KryptonLabel14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonLabel14.Location = New System.Drawing.Point(362, 7)
        Me.KryptonLabel14.Name = "KryptonLabel14"
        Me.KryptonLabel14.Size = New System.Drawing.Size(181, 20)
        Me.KryptonLabel14.StateCommon.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.KryptonLabel14.TabIndex = 4
        Me.KryptonLabel14.Values.Text = "مسير مورد نظر را انتخاب نماييد "
        '
        'l_prog
        '
        Me.l_prog.AutoSize = True
        Me.l_prog.BackColor = System.Drawing.Color.Transparent
        Me.l_prog.Location = New System.Drawing.Point(344, 65)
        Me.l_prog.Name = "l_prog"
        Me.l_prog.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_prog.Size = New System.Drawing.Size(31, 16)
        Me.l_prog.TabIndex = 103
        Me.l_prog.Text = "0 %"
        Me.l_prog.Visible = False
        '
        'l_message
        '
        Me.l_message.BackColor = System.Drawing.Color.Transparent
        Me.l_message.Location = New System.Drawing.Point(12, 83)
        Me.l_message.Name = "l_message"
        Me.l_message.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_message.Size = New System.Drawing.Size(534, 45)
        Me.l_message.TabIndex = 104
        Me.l_message.Visible = False
        '
        'Frm_Backup_DataBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(558, 176)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_Backup_DataBase"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "تهيه نسخه پشتيبان"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents t1 As System.Windows.Forms.TextBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents fb As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents c_run As GALVANIX.RALDATEC_ButtonKrypton
    Friend WithEvents c_exit As GALVANIX.RALDATEC_ButtonKrypton
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonLabel14 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents c_save As GALVANIX.RALDATEC_ButtonKrypton
    Friend WithEvents prgPercent As System.Windows.Forms.ProgressBar
    Friend WithEvents rdo2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdo1 As System.Windows.Forms.RadioButton
    Friend WithEvents l_prog As System.Windows.Forms.Label
    Friend WithEvents l_message As System.Windows.Forms.Label
End Class
