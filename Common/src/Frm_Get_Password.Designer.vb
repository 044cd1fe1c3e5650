<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Get_Password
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Get_Password))
        Me.T_Pass = New System.Windows.Forms.TextBox()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.l_Msg = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel14 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.c_exit = New GALVANIX.RALDATEC_ButtonKrypton()
        Me.c_run = New GALVANIX.RALDATEC_ButtonKrypton()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'T_Pass
        '
        Me.T_Pass.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.T_Pass.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.T_Pass.Location = New System.Drawing.Point(133, 73)
        Me.T_Pass.MaxLength = 20
        Me.T_Pass.Name = "T_Pass"
        Me.T_Pass.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.T_Pass.Size = New System.Drawing.Size(135, 23)
        Me.T_Pass.TabIndex = 0
        Me.T_Pass.UseSystemPasswordChar = True
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.l_Msg)
        Me.KryptonPanel1.Controls.Add(Me.KryptonLabel14)
        Me.KryptonPanel1.Controls.Add(Me.c_exit)
        Me.KryptonPanel1.Controls.Add(Me.c_run)
        Me.KryptonPanel1.Controls.Add(Me.T_Pass)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.Size = New System.Drawing.Size(393, 181)
        Me.KryptonPanel1.TabIndex = 3
        '
        'l_Msg
        '
        Me.l_Msg.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.l_Msg.AutoSize = False
        Me.l_Msg.Location = New System.Drawing.Point(3, 5)
        Me.l_Msg.Name = "l_Msg"
        Me.l_Msg.Size = New System.Drawing.Size(387, 62)
        Me.l_Msg.StateCommon.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.l_Msg.StateCommon.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Center
        Me.l_Msg.StateCommon.ShortText.TextV = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Center
        Me.l_Msg.TabIndex = 6
        Me.l_Msg.Values.Text = "(کلمه عبور مربوطه را وارد نماييد)"
        '
        'KryptonLabel14
        '
        Me.KryptonLabel14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonLabel14.Location = New System.Drawing.Point(106, 107)
        Me.KryptonLabel14.Name = "KryptonLabel14"
        Me.KryptonLabel14.Size = New System.Drawing.Size(191, 20)
        Me.KryptonLabel14.StateCommon.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.KryptonLabel14.TabIndex = 5
        Me.KryptonLabel14.Values.Text = "(کلمه عبور مربوطه را وارد نماييد)"
        '
        'c_exit
        '
        Me.c_exit.BackgroundImage = CType(resources.GetObject("c_exit.BackgroundImage"), System.Drawing.Image)
        Me.c_exit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.c_exit.Location = New System.Drawing.Point(94, 133)
        Me.c_exit.Name = "c_exit"
        Me.c_exit.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.c_exit.Size = New System.Drawing.Size(93, 33)
        Me.c_exit.StateCommon.Content.Image.ImageH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.c_exit.StateCommon.Content.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.c_exit.StateCommon.Content.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.c_exit.TabIndex = 4
        Me.c_exit.U_Icon_24_24 = GALVANIX.Noe_Icon_24.na
        Me.c_exit.U_Icon_32_32 = GALVANIX.Noe_Icon_32.na
        Me.c_exit.U_Password = "SHB123456SHB"
        Me.c_exit.Values.Image = CType(resources.GetObject("c_exit.Values.Image"), System.Drawing.Image)
        Me.c_exit.Values.Text = "خروج"
        '
        'c_run
        '
        Me.c_run.BackgroundImage = CType(resources.GetObject("c_run.BackgroundImage"), System.Drawing.Image)
        Me.c_run.Location = New System.Drawing.Point(204, 133)
        Me.c_run.Name = "c_run"
        Me.c_run.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.c_run.Size = New System.Drawing.Size(93, 33)
        Me.c_run.StateCommon.Content.Image.ImageH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.c_run.StateCommon.Content.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.c_run.StateCommon.Content.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.c_run.TabIndex = 3
        Me.c_run.U_Icon_24_24 = GALVANIX.Noe_Icon_24.Icon_24
        Me.c_run.U_Icon_32_32 = GALVANIX.Noe_Icon_32.na
        Me.c_run.U_Password = "SHB123456SHB"
        Me.c_run.Values.Image = CType(resources.GetObject("c_run.Values.Image"), System.Drawing.Image)
        Me.c_run.Values.Text = "تاييد"
        '
        'Frm_Get_Password
        '
        Me.AcceptButton = Me.c_run
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.c_exit
        Me.ClientSize = New System.Drawing.Size(393, 181)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_Get_Password"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents T_Pass As System.Windows.Forms.TextBox
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents c_run As GALVANIX.RALDATEC_ButtonKrypton
    Friend WithEvents c_exit As GALVANIX.RALDATEC_ButtonKrypton
    Friend WithEvents l_Msg As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel14 As ComponentFactory.Krypton.Toolkit.KryptonLabel
End Class
