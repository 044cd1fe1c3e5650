<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Restore_Database
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Restore_Database))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.T_Path = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.CD = New System.Windows.Forms.OpenFileDialog()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.ShB_Panel1 = New GALVANIX.RALDATEC_Panel(Me.components)
        Me.KryptonLabel14 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.c_brows = New GALVANIX.RALDATEC_ButtonKrypton()
        Me.c_cancel = New GALVANIX.RALDATEC_ButtonKrypton()
        Me.c_ok = New GALVANIX.RALDATEC_ButtonKrypton()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.ShB_Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(146, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(393, 80)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'T_Path
        '
        Me.T_Path.BackColor = System.Drawing.Color.White
        Me.T_Path.Location = New System.Drawing.Point(105, 148)
        Me.T_Path.Name = "T_Path"
        Me.T_Path.ReadOnly = True
        Me.T_Path.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.T_Path.Size = New System.Drawing.Size(446, 23)
        Me.T_Path.TabIndex = 1
        Me.T_Path.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(571, 47)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(71, 62)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'CD
        '
        Me.CD.FileName = "OpenFileDialog1"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.ShB_Panel1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Inherit
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelCustom1
        Me.KryptonPanel1.Size = New System.Drawing.Size(714, 271)
        Me.KryptonPanel1.TabIndex = 3
        '
        'ShB_Panel1
        '
        Me.ShB_Panel1.BackColor = System.Drawing.Color.Transparent
        Me.ShB_Panel1.BackgroundImage = CType(resources.GetObject("ShB_Panel1.BackgroundImage"), System.Drawing.Image)
        Me.ShB_Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ShB_Panel1.Controls.Add(Me.KryptonLabel14)
        Me.ShB_Panel1.Controls.Add(Me.c_brows)
        Me.ShB_Panel1.Controls.Add(Me.c_cancel)
        Me.ShB_Panel1.Controls.Add(Me.c_ok)
        Me.ShB_Panel1.Controls.Add(Me.Label1)
        Me.ShB_Panel1.Controls.Add(Me.T_Path)
        Me.ShB_Panel1.Controls.Add(Me.PictureBox1)
        Me.ShB_Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShB_Panel1.Location = New System.Drawing.Point(0, 0)
        Me.ShB_Panel1.Name = "ShB_Panel1"
        Me.ShB_Panel1.Size = New System.Drawing.Size(714, 271)
        Me.ShB_Panel1.TabIndex = 3
        '
        'KryptonLabel14
        '
        Me.KryptonLabel14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonLabel14.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalControl
        Me.KryptonLabel14.Location = New System.Drawing.Point(393, 122)
        Me.KryptonLabel14.Name = "KryptonLabel14"
        Me.KryptonLabel14.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Inherit
        Me.KryptonLabel14.Size = New System.Drawing.Size(214, 20)
        Me.KryptonLabel14.StateCommon.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.KryptonLabel14.TabIndex = 23
        Me.KryptonLabel14.Text = "فایل پشتیبان مربوطه را انتخاب نمائید"
        Me.KryptonLabel14.Values.ExtraText = ""
        Me.KryptonLabel14.Values.Image = Nothing
        Me.KryptonLabel14.Values.Text = "فایل پشتیبان مربوطه را انتخاب نمائید"
        '
        'c_brows
        '
        Me.c_brows.BackgroundImage = CType(resources.GetObject("c_brows.BackgroundImage"), System.Drawing.Image)
        Me.c_brows.ButtonStyle = ComponentFactory.Krypton.Toolkit.ButtonStyle.Standalone
        Me.c_brows.Location = New System.Drawing.Point(557, 147)
        Me.c_brows.Name = "c_brows"
        Me.c_brows.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Inherit
        Me.c_brows.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.c_brows.Size = New System.Drawing.Size(35, 24)
        Me.c_brows.StateCommon.Content.Image.ImageH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.c_brows.StateCommon.Content.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.c_brows.StateCommon.Content.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.c_brows.TabIndex = 22
        Me.c_brows.Text = "..."
        Me.c_brows.U_Icon_24_24 = GALVANIX.Noe_Icon_24.dartmouth_university_003_Logo_24_24
        Me.c_brows.U_Icon_32_32 = GALVANIX.Noe_Icon_32.dartmouth_university_003_Logo_32_32
        Me.c_brows.U_Password = "SHB123456SHB"
        Me.c_brows.Values.ExtraText = ""
        Me.c_brows.Values.Image = Nothing
        Me.c_brows.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.c_brows.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.c_brows.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.c_brows.Values.Text = "..."
        '
        'c_cancel
        '
        Me.c_cancel.BackgroundImage = CType(resources.GetObject("c_cancel.BackgroundImage"), System.Drawing.Image)
        Me.c_cancel.ButtonStyle = ComponentFactory.Krypton.Toolkit.ButtonStyle.Standalone
        Me.c_cancel.Location = New System.Drawing.Point(25, 199)
        Me.c_cancel.Name = "c_cancel"
        Me.c_cancel.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Inherit
        Me.c_cancel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.c_cancel.Size = New System.Drawing.Size(93, 33)
        Me.c_cancel.StateCommon.Content.Image.ImageH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.c_cancel.StateCommon.Content.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.c_cancel.StateCommon.Content.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.c_cancel.TabIndex = 21
        Me.c_cancel.Text = "خروج"
        Me.c_cancel.U_Icon_24_24 = GALVANIX.Noe_Icon_24.Misc_01__Logo_24_24
        Me.c_cancel.U_Icon_32_32 = GALVANIX.Noe_Icon_32.dartmouth_university_003_Logo_32_32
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
        Me.c_ok.Location = New System.Drawing.Point(130, 199)
        Me.c_ok.Name = "c_ok"
        Me.c_ok.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Inherit
        Me.c_ok.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.c_ok.Size = New System.Drawing.Size(93, 33)
        Me.c_ok.StateCommon.Content.Image.ImageH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.c_ok.StateCommon.Content.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.c_ok.StateCommon.Content.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.c_ok.TabIndex = 20
        Me.c_ok.Text = "تاييد"
        Me.c_ok.U_Icon_24_24 = GALVANIX.Noe_Icon_24.Sign_Ok_24_24
        Me.c_ok.U_Icon_32_32 = GALVANIX.Noe_Icon_32.dartmouth_university_003_Logo_32_32
        Me.c_ok.U_Password = "SHB123456SHB"
        Me.c_ok.Values.ExtraText = ""
        Me.c_ok.Values.Image = CType(resources.GetObject("c_ok.Values.Image"), System.Drawing.Image)
        Me.c_ok.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.c_ok.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.c_ok.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.c_ok.Values.Text = "تاييد"
        '
        'Frm_Restore_Database
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(714, 271)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_Restore_Database"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "بازیابی نسخه پشتیبان"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.ShB_Panel1.ResumeLayout(False)
        Me.ShB_Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents T_Path As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents ShB_Panel1 As GALVANIX.RALDATEC_Panel
    Friend WithEvents c_cancel As GALVANIX.RALDATEC_ButtonKrypton
    Friend WithEvents c_ok As GALVANIX.RALDATEC_ButtonKrypton
    Friend WithEvents c_brows As GALVANIX.RALDATEC_ButtonKrypton
    Friend WithEvents KryptonLabel14 As ComponentFactory.Krypton.Toolkit.KryptonLabel
End Class
