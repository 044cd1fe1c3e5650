<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_GetRamz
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_GetRamz))
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.p_chek_sign = New System.Windows.Forms.Panel()
        Me.pg1 = New System.Windows.Forms.ProgressBar()
        Me.lbl_pg = New GALVANIX.RALDATEC_Label(Me.components)
        Me.l_message = New System.Windows.Forms.Label()
        Me.l_ans = New System.Windows.Forms.Label()
        Me.ShB_Label4 = New GALVANIX.RALDATEC_Label(Me.components)
        Me.t_ans = New GALVANIX.RALDATEC_TextBox()
        Me.SpecialLine1 = New GALVANIX.Tashrifat.SpecialLine()
        Me.ShB_Label2 = New GALVANIX.RALDATEC_Label(Me.components)
        Me.t_date = New GALVANIX.RALDATEC_TextBox()
        Me.c_exit = New GALVANIX.RALDATEC_ButtonKrypton()
        Me.c_ok = New GALVANIX.RALDATEC_ButtonKrypton()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.t_ramz = New GALVANIX.RALDATEC_TextBox()
        Me.ShB_Label3 = New GALVANIX.RALDATEC_Label(Me.components)
        Me.t_name = New GALVANIX.RALDATEC_TextBox()
        Me.t_code = New GALVANIX.RALDATEC_TextBox()
        Me.ShB_Label1 = New GALVANIX.RALDATEC_Label(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        Me.p_chek_sign.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.p_chek_sign)
        Me.KryptonPanel.Controls.Add(Me.l_message)
        Me.KryptonPanel.Controls.Add(Me.l_ans)
        Me.KryptonPanel.Controls.Add(Me.ShB_Label4)
        Me.KryptonPanel.Controls.Add(Me.t_ans)
        Me.KryptonPanel.Controls.Add(Me.SpecialLine1)
        Me.KryptonPanel.Controls.Add(Me.ShB_Label2)
        Me.KryptonPanel.Controls.Add(Me.t_date)
        Me.KryptonPanel.Controls.Add(Me.c_exit)
        Me.KryptonPanel.Controls.Add(Me.c_ok)
        Me.KryptonPanel.Controls.Add(Me.PictureBox3)
        Me.KryptonPanel.Controls.Add(Me.t_ramz)
        Me.KryptonPanel.Controls.Add(Me.ShB_Label3)
        Me.KryptonPanel.Controls.Add(Me.t_name)
        Me.KryptonPanel.Controls.Add(Me.t_code)
        Me.KryptonPanel.Controls.Add(Me.ShB_Label1)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.Size = New System.Drawing.Size(556, 231)
        Me.KryptonPanel.TabIndex = 0
        '
        'p_chek_sign
        '
        Me.p_chek_sign.BackColor = System.Drawing.Color.Transparent
        Me.p_chek_sign.Controls.Add(Me.pg1)
        Me.p_chek_sign.Controls.Add(Me.lbl_pg)
        Me.p_chek_sign.Location = New System.Drawing.Point(198, 186)
        Me.p_chek_sign.Name = "p_chek_sign"
        Me.p_chek_sign.Size = New System.Drawing.Size(323, 33)
        Me.p_chek_sign.TabIndex = 105
        Me.p_chek_sign.Visible = False
        '
        'pg1
        '
        Me.pg1.Location = New System.Drawing.Point(3, 8)
        Me.pg1.Name = "pg1"
        Me.pg1.Size = New System.Drawing.Size(215, 17)
        Me.pg1.TabIndex = 107
        '
        'lbl_pg
        '
        Me.lbl_pg.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_pg.Location = New System.Drawing.Point(224, 6)
        Me.lbl_pg.Name = "lbl_pg"
        Me.lbl_pg.Size = New System.Drawing.Size(96, 20)
        Me.lbl_pg.StateCommon.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lbl_pg.TabIndex = 106
        Me.lbl_pg.U_Languege = GALVANIX.RALDATEC_Label._Languege.Farsi
        Me.lbl_pg.U_TextArabi = Nothing
        Me.lbl_pg.U_TextFarsi = Nothing
        Me.lbl_pg.Values.Text = "بررسی فایل ها"
        '
        'l_message
        '
        Me.l_message.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.l_message.BackColor = System.Drawing.Color.Transparent
        Me.l_message.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.l_message.ForeColor = System.Drawing.Color.Red
        Me.l_message.Location = New System.Drawing.Point(219, 190)
        Me.l_message.Name = "l_message"
        Me.l_message.Size = New System.Drawing.Size(305, 20)
        Me.l_message.TabIndex = 104
        Me.l_message.Text = "عبارت امنیتی صحیح نمی باشد"
        Me.l_message.Visible = False
        '
        'l_ans
        '
        Me.l_ans.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.l_ans.BackColor = System.Drawing.Color.Transparent
        Me.l_ans.Location = New System.Drawing.Point(177, 129)
        Me.l_ans.Name = "l_ans"
        Me.l_ans.Size = New System.Drawing.Size(183, 20)
        Me.l_ans.TabIndex = 103
        Me.l_ans.Text = "---"
        '
        'ShB_Label4
        '
        Me.ShB_Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShB_Label4.Location = New System.Drawing.Point(452, 129)
        Me.ShB_Label4.Name = "ShB_Label4"
        Me.ShB_Label4.Size = New System.Drawing.Size(85, 20)
        Me.ShB_Label4.StateCommon.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.ShB_Label4.TabIndex = 102
        Me.ShB_Label4.U_Languege = GALVANIX.RALDATEC_Label._Languege.Farsi
        Me.ShB_Label4.U_TextArabi = Nothing
        Me.ShB_Label4.U_TextFarsi = Nothing
        Me.ShB_Label4.Values.Text = "عبارت امنیتی"
        '
        't_ans
        '
        Me.t_ans.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.t_ans.BackColor = System.Drawing.Color.White
        Me.t_ans.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.t_ans.Location = New System.Drawing.Point(366, 128)
        Me.t_ans.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.t_ans.Name = "t_ans"
        Me.t_ans.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_ans.Size = New System.Drawing.Size(80, 23)
        Me.t_ans.TabIndex = 5
        Me.t_ans.Tag = "code"
        Me.t_ans.U_Ejbari = False
        Me.t_ans.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.t_ans.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.t_ans.U_Insert_Default = False
        Me.t_ans.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.t_ans.U_Leave_With_Arrow = True
        Me.t_ans.U_Leave_With_Enter = True
        Me.t_ans.U_OldValue = Nothing
        Me.t_ans.U_Password = "SHB123456SHB"
        Me.t_ans.U_Supress_Enter = True
        Me.t_ans.U_Text = Nothing
        Me.t_ans.U_Tol_Adad = 5
        Me.t_ans.U_Tol_Ashar = 0
        Me.t_ans.U_Type_Text = GALVANIX.Get_Noe.Only_Adad
        '
        'SpecialLine1
        '
        Me.SpecialLine1.BackColor = System.Drawing.Color.Transparent
        Me.SpecialLine1.Location = New System.Drawing.Point(24, 172)
        Me.SpecialLine1.Name = "SpecialLine1"
        Me.SpecialLine1.Size = New System.Drawing.Size(509, 2)
        Me.SpecialLine1.TabIndex = 101
        Me.SpecialLine1.TabStop = False
        Me.SpecialLine1.U_Color = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.SpecialLine1.U_Direction = GALVANIX.Tashrifat.SpecialLine.Direction.Rast_Chin
        Me.SpecialLine1.U_Style = GALVANIX.Tashrifat.SpecialLine.Styles.Groove
        '
        'ShB_Label2
        '
        Me.ShB_Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShB_Label2.Location = New System.Drawing.Point(470, 99)
        Me.ShB_Label2.Name = "ShB_Label2"
        Me.ShB_Label2.Size = New System.Drawing.Size(67, 20)
        Me.ShB_Label2.StateCommon.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.ShB_Label2.TabIndex = 100
        Me.ShB_Label2.U_Languege = GALVANIX.RALDATEC_Label._Languege.Farsi
        Me.ShB_Label2.U_TextArabi = Nothing
        Me.ShB_Label2.U_TextFarsi = Nothing
        Me.ShB_Label2.Values.Text = "تاریخ امروز"
        '
        't_date
        '
        Me.t_date.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.t_date.BackColor = System.Drawing.Color.White
        Me.t_date.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.t_date.Location = New System.Drawing.Point(366, 97)
        Me.t_date.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.t_date.Mask = "9999/99/99"
        Me.t_date.Name = "t_date"
        Me.t_date.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_date.Size = New System.Drawing.Size(80, 23)
        Me.t_date.TabIndex = 3
        Me.t_date.Tag = "code"
        Me.t_date.Text = "950225"
        Me.t_date.U_Ejbari = False
        Me.t_date.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.t_date.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.t_date.U_Insert_Default = True
        Me.t_date.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.t_date.U_Leave_With_Arrow = True
        Me.t_date.U_Leave_With_Enter = True
        Me.t_date.U_OldValue = Nothing
        Me.t_date.U_Password = "SHB123456SHB"
        Me.t_date.U_Supress_Enter = True
        Me.t_date.U_Text = "13950225"
        Me.t_date.U_Tol_Adad = 10
        Me.t_date.U_Tol_Ashar = 0
        Me.t_date.U_Type_Text = GALVANIX.Get_Noe.Bank_Card
        '
        'c_exit
        '
        Me.c_exit.Location = New System.Drawing.Point(22, 186)
        Me.c_exit.Name = "c_exit"
        Me.c_exit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.c_exit.Size = New System.Drawing.Size(82, 33)
        Me.c_exit.StateCommon.Content.Image.ImageH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.c_exit.StateCommon.Content.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.c_exit.StateCommon.Content.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.c_exit.TabIndex = 7
        Me.c_exit.U_Icon_24_24 = GALVANIX.Noe_Icon_24.Exit_2
        Me.c_exit.U_Icon_32_32 = GALVANIX.Noe_Icon_32.New_32
        Me.c_exit.U_Password = Nothing
        Me.c_exit.Values.Image = CType(resources.GetObject("c_exit.Values.Image"), System.Drawing.Image)
        Me.c_exit.Values.Text = "خروج"
        '
        'c_ok
        '
        Me.c_ok.Location = New System.Drawing.Point(110, 186)
        Me.c_ok.Name = "c_ok"
        Me.c_ok.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.c_ok.Size = New System.Drawing.Size(82, 33)
        Me.c_ok.StateCommon.Content.Image.ImageH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.c_ok.StateCommon.Content.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.c_ok.StateCommon.Content.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.c_ok.TabIndex = 6
        Me.c_ok.U_Icon_24_24 = GALVANIX.Noe_Icon_24.Sign
        Me.c_ok.U_Icon_32_32 = GALVANIX.Noe_Icon_32.New_32
        Me.c_ok.U_Password = Nothing
        Me.c_ok.Values.Image = CType(resources.GetObject("c_ok.Values.Image"), System.Drawing.Image)
        Me.c_ok.Values.Text = "تایید"
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = My.Resources.Resources.password
        Me.PictureBox3.Location = New System.Drawing.Point(22, 27)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(128, 128)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 96
        Me.PictureBox3.TabStop = False
        '
        't_ramz
        '
        Me.t_ramz.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.t_ramz.BackColor = System.Drawing.SystemColors.Window
        Me.t_ramz.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.t_ramz.Location = New System.Drawing.Point(177, 66)
        Me.t_ramz.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.t_ramz.Name = "t_ramz"
        Me.t_ramz.Size = New System.Drawing.Size(269, 23)
        Me.t_ramz.TabIndex = 2
        Me.t_ramz.U_Ejbari = False
        Me.t_ramz.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.t_ramz.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.t_ramz.U_Insert_Default = False
        Me.t_ramz.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.t_ramz.U_Leave_With_Arrow = True
        Me.t_ramz.U_Leave_With_Enter = True
        Me.t_ramz.U_OldValue = Nothing
        Me.t_ramz.U_Password = "SHB123456SHB"
        Me.t_ramz.U_Supress_Enter = True
        Me.t_ramz.U_Text = Nothing
        Me.t_ramz.U_Tol_Adad = 50
        Me.t_ramz.U_Tol_Ashar = 3
        Me.t_ramz.U_Type_Text = GALVANIX.Get_Noe.PassWord
        Me.t_ramz.UseSystemPasswordChar = True
        '
        'ShB_Label3
        '
        Me.ShB_Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShB_Label3.Location = New System.Drawing.Point(471, 68)
        Me.ShB_Label3.Name = "ShB_Label3"
        Me.ShB_Label3.Size = New System.Drawing.Size(66, 20)
        Me.ShB_Label3.StateCommon.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.ShB_Label3.TabIndex = 93
        Me.ShB_Label3.U_Languege = GALVANIX.RALDATEC_Label._Languege.Farsi
        Me.ShB_Label3.U_TextArabi = Nothing
        Me.ShB_Label3.U_TextFarsi = Nothing
        Me.ShB_Label3.Values.Text = "رمز عبـــور"
        '
        't_name
        '
        Me.t_name.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.t_name.BackColor = System.Drawing.SystemColors.Window
        Me.t_name.Enabled = False
        Me.t_name.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.t_name.Location = New System.Drawing.Point(177, 35)
        Me.t_name.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.t_name.Name = "t_name"
        Me.t_name.Size = New System.Drawing.Size(183, 23)
        Me.t_name.TabIndex = 1
        Me.t_name.TabStop = False
        Me.t_name.Tag = "name"
        Me.t_name.U_Ejbari = True
        Me.t_name.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.t_name.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.t_name.U_Insert_Default = False
        Me.t_name.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.t_name.U_Leave_With_Arrow = True
        Me.t_name.U_Leave_With_Enter = True
        Me.t_name.U_OldValue = Nothing
        Me.t_name.U_Password = "SHB123456SHB"
        Me.t_name.U_Supress_Enter = True
        Me.t_name.U_Text = Nothing
        Me.t_name.U_Tol_Adad = 50
        Me.t_name.U_Tol_Ashar = 3
        Me.t_name.U_Type_Text = GALVANIX.Get_Noe.String_ALL
        '
        't_code
        '
        Me.t_code.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.t_code.BackColor = System.Drawing.Color.White
        Me.t_code.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.t_code.Location = New System.Drawing.Point(366, 35)
        Me.t_code.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.t_code.Name = "t_code"
        Me.t_code.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_code.Size = New System.Drawing.Size(80, 23)
        Me.t_code.TabIndex = 0
        Me.t_code.Tag = "code"
        Me.t_code.U_Ejbari = False
        Me.t_code.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.t_code.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.t_code.U_Insert_Default = False
        Me.t_code.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.t_code.U_Leave_With_Arrow = True
        Me.t_code.U_Leave_With_Enter = True
        Me.t_code.U_OldValue = Nothing
        Me.t_code.U_Password = "SHB123456SHB"
        Me.t_code.U_Supress_Enter = True
        Me.t_code.U_Text = Nothing
        Me.t_code.U_Tol_Adad = 10
        Me.t_code.U_Tol_Ashar = 0
        Me.t_code.U_Type_Text = GALVANIX.Get_Noe.Only_Adad
        '
        'ShB_Label1
        '
        Me.ShB_Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShB_Label1.Location = New System.Drawing.Point(470, 37)
        Me.ShB_Label1.Name = "ShB_Label1"
        Me.ShB_Label1.Size = New System.Drawing.Size(67, 20)
        Me.ShB_Label1.StateCommon.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ShB_Label1.TabIndex = 90
        Me.ShB_Label1.U_Languege = GALVANIX.RALDATEC_Label._Languege.Farsi
        Me.ShB_Label1.U_TextArabi = Nothing
        Me.ShB_Label1.U_TextFarsi = Nothing
        Me.ShB_Label1.Values.Text = "کد کاربــــر"
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'Timer3
        '
        Me.Timer3.Interval = 500
        '
        'Frm_GetRamz
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(556, 231)
        Me.Controls.Add(Me.KryptonPanel)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "Frm_GetRamz"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "رمز عبور"
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.KryptonPanel.PerformLayout()
        Me.p_chek_sign.ResumeLayout(False)
        Me.p_chek_sign.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents ShB_Label3 As GALVANIX.RALDATEC_Label
    Friend WithEvents t_name As GALVANIX.RALDATEC_TextBox
    Friend WithEvents ShB_Label1 As GALVANIX.RALDATEC_Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Public WithEvents c_exit As GALVANIX.RALDATEC_ButtonKrypton
    Public WithEvents c_ok As GALVANIX.RALDATEC_ButtonKrypton
    Friend WithEvents ShB_Label2 As GALVANIX.RALDATEC_Label
    Friend WithEvents t_date As GALVANIX.RALDATEC_TextBox
    Friend WithEvents SpecialLine1 As GALVANIX.Tashrifat.SpecialLine
    Friend WithEvents ShB_Label4 As GALVANIX.RALDATEC_Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents l_ans As System.Windows.Forms.Label
    Friend WithEvents l_message As System.Windows.Forms.Label
    Friend WithEvents p_chek_sign As System.Windows.Forms.Panel
    Friend WithEvents pg1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lbl_pg As GALVANIX.RALDATEC_Label
    Public WithEvents t_ramz As GALVANIX.RALDATEC_TextBox
    Public WithEvents t_code As GALVANIX.RALDATEC_TextBox
    Public WithEvents t_ans As GALVANIX.RALDATEC_TextBox
End Class
