<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Change_Password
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Change_Password))
        Me.t_ramz_jadid = New System.Windows.Forms.TextBox
        Me.t_ramz_ghadim = New System.Windows.Forms.TextBox
        Me.t_tekrar_ramz = New System.Windows.Forms.TextBox
        Me.t_name_user = New System.Windows.Forms.TextBox
        Me.KryptonLabel14 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonLabel3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.ShB_Panel2 = New GALVANIX.RALDATEC_Panel(Me.components)
        Me.SpecialLine1 = New GALVANIX.Tashrifat.SpecialLine
        Me.c_cancel = New GALVANIX.RALDATEC_ButtonKrypton
        Me.c_ok = New GALVANIX.RALDATEC_ButtonKrypton
        Me.ShB_Panel1 = New GALVANIX.RALDATEC_Panel(Me.components)
        Me.SpecialLine2 = New GALVANIX.Tashrifat.SpecialLine
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.ShB_Panel2.SuspendLayout()
        Me.ShB_Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        't_ramz_jadid
        '
        Me.t_ramz_jadid.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.t_ramz_jadid.Location = New System.Drawing.Point(151, 75)
        Me.t_ramz_jadid.MaxLength = 30
        Me.t_ramz_jadid.Name = "t_ramz_jadid"
        Me.t_ramz_jadid.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.t_ramz_jadid.Size = New System.Drawing.Size(217, 23)
        Me.t_ramz_jadid.TabIndex = 4
        Me.t_ramz_jadid.UseSystemPasswordChar = True
        '
        't_ramz_ghadim
        '
        Me.t_ramz_ghadim.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.t_ramz_ghadim.Location = New System.Drawing.Point(151, 30)
        Me.t_ramz_ghadim.MaxLength = 30
        Me.t_ramz_ghadim.Name = "t_ramz_ghadim"
        Me.t_ramz_ghadim.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.t_ramz_ghadim.Size = New System.Drawing.Size(217, 23)
        Me.t_ramz_ghadim.TabIndex = 3
        Me.t_ramz_ghadim.UseSystemPasswordChar = True
        '
        't_tekrar_ramz
        '
        Me.t_tekrar_ramz.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.t_tekrar_ramz.Location = New System.Drawing.Point(151, 104)
        Me.t_tekrar_ramz.MaxLength = 30
        Me.t_tekrar_ramz.Name = "t_tekrar_ramz"
        Me.t_tekrar_ramz.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.t_tekrar_ramz.Size = New System.Drawing.Size(217, 23)
        Me.t_tekrar_ramz.TabIndex = 5
        Me.t_tekrar_ramz.UseSystemPasswordChar = True
        '
        't_name_user
        '
        Me.t_name_user.Enabled = False
        Me.t_name_user.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.t_name_user.Location = New System.Drawing.Point(151, 20)
        Me.t_name_user.MaxLength = 30
        Me.t_name_user.Name = "t_name_user"
        Me.t_name_user.ReadOnly = True
        Me.t_name_user.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.t_name_user.Size = New System.Drawing.Size(217, 23)
        Me.t_name_user.TabIndex = 10
        '
        'KryptonLabel14
        '
        Me.KryptonLabel14.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalControl
        Me.KryptonLabel14.Location = New System.Drawing.Point(391, 21)
        Me.KryptonLabel14.Name = "KryptonLabel14"
        Me.KryptonLabel14.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.KryptonLabel14.Size = New System.Drawing.Size(82, 20)
        Me.KryptonLabel14.StateCommon.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.KryptonLabel14.TabIndex = 24
        Me.KryptonLabel14.Text = "شناسه كاربر"
        Me.KryptonLabel14.Values.ExtraText = ""
        Me.KryptonLabel14.Values.Image = Nothing
        Me.KryptonLabel14.Values.Text = "شناسه كاربر"
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalControl
        Me.KryptonLabel1.Location = New System.Drawing.Point(383, 33)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.KryptonLabel1.Size = New System.Drawing.Size(90, 20)
        Me.KryptonLabel1.StateCommon.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.KryptonLabel1.TabIndex = 25
        Me.KryptonLabel1.Text = "رمز عبور فعلي"
        Me.KryptonLabel1.Values.ExtraText = ""
        Me.KryptonLabel1.Values.Image = Nothing
        Me.KryptonLabel1.Values.Text = "رمز عبور فعلي"
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalControl
        Me.KryptonLabel2.Location = New System.Drawing.Point(386, 78)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.KryptonLabel2.Size = New System.Drawing.Size(87, 20)
        Me.KryptonLabel2.StateCommon.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.KryptonLabel2.TabIndex = 26
        Me.KryptonLabel2.Text = "رمز عبور جديد"
        Me.KryptonLabel2.Values.ExtraText = ""
        Me.KryptonLabel2.Values.Image = Nothing
        Me.KryptonLabel2.Values.Text = "رمز عبور جديد"
        '
        'KryptonLabel3
        '
        Me.KryptonLabel3.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalControl
        Me.KryptonLabel3.Location = New System.Drawing.Point(389, 103)
        Me.KryptonLabel3.Name = "KryptonLabel3"
        Me.KryptonLabel3.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.KryptonLabel3.Size = New System.Drawing.Size(84, 20)
        Me.KryptonLabel3.StateCommon.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.KryptonLabel3.TabIndex = 27
        Me.KryptonLabel3.Text = "تكرار رمز عبور"
        Me.KryptonLabel3.Values.ExtraText = ""
        Me.KryptonLabel3.Values.Image = Nothing
        Me.KryptonLabel3.Values.Text = "تكرار رمز عبور"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.ShB_Panel2)
        Me.KryptonPanel1.Controls.Add(Me.ShB_Panel1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.KryptonPanel1.Size = New System.Drawing.Size(534, 286)
        Me.KryptonPanel1.TabIndex = 11
        '
        'ShB_Panel2
        '
        Me.ShB_Panel2.BackColor = System.Drawing.Color.Transparent
        Me.ShB_Panel2.BackgroundImage = CType(resources.GetObject("ShB_Panel2.BackgroundImage"), System.Drawing.Image)
        Me.ShB_Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ShB_Panel2.Controls.Add(Me.SpecialLine2)
        Me.ShB_Panel2.Controls.Add(Me.SpecialLine1)
        Me.ShB_Panel2.Controls.Add(Me.t_ramz_ghadim)
        Me.ShB_Panel2.Controls.Add(Me.c_cancel)
        Me.ShB_Panel2.Controls.Add(Me.c_ok)
        Me.ShB_Panel2.Controls.Add(Me.t_ramz_jadid)
        Me.ShB_Panel2.Controls.Add(Me.t_tekrar_ramz)
        Me.ShB_Panel2.Controls.Add(Me.KryptonLabel1)
        Me.ShB_Panel2.Controls.Add(Me.KryptonLabel3)
        Me.ShB_Panel2.Controls.Add(Me.KryptonLabel2)
        Me.ShB_Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShB_Panel2.Location = New System.Drawing.Point(0, 64)
        Me.ShB_Panel2.Name = "ShB_Panel2"
        Me.ShB_Panel2.Size = New System.Drawing.Size(534, 222)
        Me.ShB_Panel2.TabIndex = 31
        '
        'SpecialLine1
        '
        Me.SpecialLine1.BackColor = System.Drawing.Color.Transparent
        Me.SpecialLine1.Location = New System.Drawing.Point(52, 62)
        Me.SpecialLine1.Name = "SpecialLine1"
        Me.SpecialLine1.Size = New System.Drawing.Size(421, 2)
        Me.SpecialLine1.TabIndex = 28
        Me.SpecialLine1.TabStop = False
        Me.SpecialLine1.U_Color = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.SpecialLine1.U_Direction = GALVANIX.Tashrifat.SpecialLine.Direction.X
        Me.SpecialLine1.U_Style = GALVANIX.Tashrifat.SpecialLine.Styles.øÓÊÑ_Èå_ÑäÌ
        '
        'c_cancel
        '
        Me.c_cancel.BackgroundImage = CType(resources.GetObject("c_cancel.BackgroundImage"), System.Drawing.Image)
        Me.c_cancel.ButtonStyle = ComponentFactory.Krypton.Toolkit.ButtonStyle.Standalone
        Me.c_cancel.Location = New System.Drawing.Point(32, 157)
        Me.c_cancel.Name = "c_cancel"
        Me.c_cancel.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.c_cancel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.c_cancel.Size = New System.Drawing.Size(93, 33)
        Me.c_cancel.StateCommon.Content.Image.ImageH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.c_cancel.StateCommon.Content.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.c_cancel.StateCommon.Content.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.c_cancel.TabIndex = 29
        Me.c_cancel.Text = "خروج"
        Me.c_cancel.U_Icon_24_24 = GALVANIX.Noe_Icon_24.Exit_24
        Me.c_cancel.U_Icon_32_32 = GALVANIX.Noe_Icon_32.Gif
        Me.c_cancel.U_Password = "SHB123456SHB"
        Me.c_cancel.Values.ExtraText = ""
        Me.c_cancel.Values.Image = CType(resources.GetObject("c_cancel.Values.Image"), System.Drawing.Image)
        Me.c_cancel.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.c_cancel.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.c_cancel.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.c_cancel.Values.Text = "خروج"
        '
        'c_ok
        '
        Me.c_ok.BackgroundImage = CType(resources.GetObject("c_ok.BackgroundImage"), System.Drawing.Image)
        Me.c_ok.ButtonStyle = ComponentFactory.Krypton.Toolkit.ButtonStyle.Standalone
        Me.c_ok.Location = New System.Drawing.Point(137, 157)
        Me.c_ok.Name = "c_ok"
        Me.c_ok.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.c_ok.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.c_ok.Size = New System.Drawing.Size(93, 33)
        Me.c_ok.StateCommon.Content.Image.ImageH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.c_ok.StateCommon.Content.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.c_ok.StateCommon.Content.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.c_ok.TabIndex = 28
        Me.c_ok.Text = "تاييد"
        Me.c_ok.U_Icon_24_24 = GALVANIX.Noe_Icon_24.Ok_24
        Me.c_ok.U_Icon_32_32 = GALVANIX.Noe_Icon_32.Gif
        Me.c_ok.U_Password = "SHB123456SHB"
        Me.c_ok.Values.ExtraText = ""
        Me.c_ok.Values.Image = CType(resources.GetObject("c_ok.Values.Image"), System.Drawing.Image)
        Me.c_ok.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.c_ok.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.c_ok.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.c_ok.Values.Text = "تاييد"
        '
        'ShB_Panel1
        '
        Me.ShB_Panel1.BackColor = System.Drawing.Color.Transparent
        Me.ShB_Panel1.BackgroundImage = CType(resources.GetObject("ShB_Panel1.BackgroundImage"), System.Drawing.Image)
        Me.ShB_Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ShB_Panel1.Controls.Add(Me.t_name_user)
        Me.ShB_Panel1.Controls.Add(Me.KryptonLabel14)
        Me.ShB_Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ShB_Panel1.Location = New System.Drawing.Point(0, 0)
        Me.ShB_Panel1.Name = "ShB_Panel1"
        Me.ShB_Panel1.Size = New System.Drawing.Size(534, 64)
        Me.ShB_Panel1.TabIndex = 30
        '
        'SpecialLine2
        '
        Me.SpecialLine2.BackColor = System.Drawing.Color.Transparent
        Me.SpecialLine2.Location = New System.Drawing.Point(57, 139)
        Me.SpecialLine2.Name = "SpecialLine2"
        Me.SpecialLine2.Size = New System.Drawing.Size(421, 2)
        Me.SpecialLine2.TabIndex = 30
        Me.SpecialLine2.TabStop = False
        Me.SpecialLine2.U_Color = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.SpecialLine2.U_Direction = GALVANIX.Tashrifat.SpecialLine.Direction.X
        Me.SpecialLine2.U_Style = GALVANIX.Tashrifat.SpecialLine.Styles.øÓÊÑ_Èå_ÑäÌ
        '
        'Frm_Change_Password
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(534, 286)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_Change_Password"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "تغيير رمز عبور"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.ShB_Panel2.ResumeLayout(False)
        Me.ShB_Panel2.PerformLayout()
        Me.ShB_Panel1.ResumeLayout(False)
        Me.ShB_Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents t_ramz_jadid As System.Windows.Forms.TextBox
    Friend WithEvents t_ramz_ghadim As System.Windows.Forms.TextBox
    Friend WithEvents t_tekrar_ramz As System.Windows.Forms.TextBox
    Friend WithEvents t_name_user As System.Windows.Forms.TextBox
    Friend WithEvents KryptonLabel14 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents c_cancel As GALVANIX.RALDATEC_ButtonKrypton
    Friend WithEvents c_ok As GALVANIX.RALDATEC_ButtonKrypton
    Friend WithEvents ShB_Panel1 As GALVANIX.RALDATEC_Panel
    Friend WithEvents ShB_Panel2 As GALVANIX.RALDATEC_Panel
    Friend WithEvents SpecialLine1 As GALVANIX.Tashrifat.SpecialLine
    Friend WithEvents SpecialLine2 As GALVANIX.Tashrifat.SpecialLine
End Class
