<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Print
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Print))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txt_chap = New GALVANIX.RALDATEC_TextBox
        Me.btn_default = New System.Windows.Forms.Button
        Me.txt_paeen = New GALVANIX.RALDATEC_TextBox
        Me.txt_rast = New GALVANIX.RALDATEC_TextBox
        Me.txt_bala = New GALVANIX.RALDATEC_TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txt_ta = New GALVANIX.RALDATEC_TextBox
        Me.txt_az = New GALVANIX.RALDATEC_TextBox
        Me.txt_tedad_print = New GALVANIX.RALDATEC_TextBox
        Me.cmb_paper = New GALVANIX.RALDATEC_ComboBox
        Me.cmb_printer = New GALVANIX.RALDATEC_ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.rdo_ofoghi = New System.Windows.Forms.RadioButton
        Me.rdo_amoodi = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.pic_1 = New GALVANIX.RALDATEC_PictureBox
        Me.txt_footer_3 = New GALVANIX.RALDATEC_TextBox
        Me.txt_footer_2 = New GALVANIX.RALDATEC_TextBox
        Me.txt_footer_1 = New GALVANIX.RALDATEC_TextBox
        Me.txt_header_3 = New GALVANIX.RALDATEC_TextBox
        Me.txt_header_2 = New GALVANIX.RALDATEC_TextBox
        Me.txt_header_1 = New GALVANIX.RALDATEC_TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.c_exit = New System.Windows.Forms.Button
        Me.c_ok = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.chl_last_row = New System.Windows.Forms.CheckedListBox
        Me.ch_radif = New System.Windows.Forms.CheckBox
        Me.ch_reset_sum_in_new_page = New System.Windows.Forms.CheckBox
        Me.ch_reset_number_in_new_page = New System.Windows.Forms.CheckBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.chl_delete = New System.Windows.Forms.CheckedListBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.chl_sum = New System.Windows.Forms.CheckedListBox
        Me.txt_reset_page = New GALVANIX.RALDATEC_TextBox
        Me.txt_size_font = New GALVANIX.RALDATEC_TextBox
        Me.c_save = New System.Windows.Forms.Button
        Me.Label20 = New System.Windows.Forms.Label
        Me.cmb_tanzimat = New GALVANIX.RALDATEC_ComboBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label22 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.t_pishfarz = New GALVANIX.RALDATEC_TextBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(656, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "عنوان گزارش"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(656, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "سربرگ گزارش"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(656, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "سربرگ صفحه"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txt_chap)
        Me.GroupBox1.Controls.Add(Me.btn_default)
        Me.GroupBox1.Controls.Add(Me.txt_paeen)
        Me.GroupBox1.Controls.Add(Me.txt_rast)
        Me.GroupBox1.Controls.Add(Me.txt_bala)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 225)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(294, 84)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "حاشیه چاپ "
        '
        'txt_chap
        '
        Me.txt_chap.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_chap.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txt_chap.Location = New System.Drawing.Point(49, 51)
        Me.txt_chap.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_chap.Name = "txt_chap"
        Me.txt_chap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt_chap.Size = New System.Drawing.Size(50, 23)
        Me.txt_chap.TabIndex = 3
        Me.txt_chap.Tag = "l"
        Me.txt_chap.Text = "5"
        Me.txt_chap.U_Ejbari = False
        Me.txt_chap.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.txt_chap.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.txt_chap.U_Insert_Default = False
        Me.txt_chap.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.txt_chap.U_Leave_With_Arrow = True
        Me.txt_chap.U_Leave_With_Enter = True
        Me.txt_chap.U_OldValue = Nothing
        Me.txt_chap.U_Password = "RALDATEC123456RALDATEC"
        Me.txt_chap.U_Supress_Enter = True
        Me.txt_chap.U_Text = "5"
        Me.txt_chap.U_Tol_Adad = 5
        Me.txt_chap.U_Tol_Ashar = 0
        Me.txt_chap.U_Type_Text = GALVANIX.Get_Noe._Number
        '
        'btn_default
        '
        Me.btn_default.FlatAppearance.BorderSize = 0
        Me.btn_default.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_default.Image = My.Resources.Resources.info
        Me.btn_default.Location = New System.Drawing.Point(6, 46)
        Me.btn_default.Name = "btn_default"
        Me.btn_default.Size = New System.Drawing.Size(29, 27)
        Me.btn_default.TabIndex = 4
        Me.btn_default.UseCompatibleTextRendering = True
        Me.btn_default.UseVisualStyleBackColor = True
        '
        'txt_paeen
        '
        Me.txt_paeen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_paeen.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txt_paeen.Location = New System.Drawing.Point(49, 20)
        Me.txt_paeen.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_paeen.Name = "txt_paeen"
        Me.txt_paeen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt_paeen.Size = New System.Drawing.Size(50, 23)
        Me.txt_paeen.TabIndex = 1
        Me.txt_paeen.Tag = "b"
        Me.txt_paeen.Text = "7"
        Me.txt_paeen.U_Ejbari = False
        Me.txt_paeen.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.txt_paeen.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.txt_paeen.U_Insert_Default = False
        Me.txt_paeen.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.txt_paeen.U_Leave_With_Arrow = True
        Me.txt_paeen.U_Leave_With_Enter = True
        Me.txt_paeen.U_OldValue = Nothing
        Me.txt_paeen.U_Password = "RALDATEC123456RALDATEC"
        Me.txt_paeen.U_Supress_Enter = True
        Me.txt_paeen.U_Text = "7"
        Me.txt_paeen.U_Tol_Adad = 5
        Me.txt_paeen.U_Tol_Ashar = 0
        Me.txt_paeen.U_Type_Text = GALVANIX.Get_Noe._Number
        '
        'txt_rast
        '
        Me.txt_rast.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_rast.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txt_rast.Location = New System.Drawing.Point(172, 51)
        Me.txt_rast.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_rast.Name = "txt_rast"
        Me.txt_rast.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt_rast.Size = New System.Drawing.Size(50, 23)
        Me.txt_rast.TabIndex = 2
        Me.txt_rast.Tag = "r"
        Me.txt_rast.Text = "5"
        Me.txt_rast.U_Ejbari = False
        Me.txt_rast.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.txt_rast.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.txt_rast.U_Insert_Default = False
        Me.txt_rast.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.txt_rast.U_Leave_With_Arrow = True
        Me.txt_rast.U_Leave_With_Enter = True
        Me.txt_rast.U_OldValue = Nothing
        Me.txt_rast.U_Password = "RALDATEC123456RALDATEC"
        Me.txt_rast.U_Supress_Enter = True
        Me.txt_rast.U_Text = "5"
        Me.txt_rast.U_Tol_Adad = 5
        Me.txt_rast.U_Tol_Ashar = 0
        Me.txt_rast.U_Type_Text = GALVANIX.Get_Noe._Number
        '
        'txt_bala
        '
        Me.txt_bala.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_bala.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txt_bala.Location = New System.Drawing.Point(172, 20)
        Me.txt_bala.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_bala.Name = "txt_bala"
        Me.txt_bala.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt_bala.Size = New System.Drawing.Size(50, 23)
        Me.txt_bala.TabIndex = 0
        Me.txt_bala.Tag = "t"
        Me.txt_bala.Text = "7"
        Me.txt_bala.U_Ejbari = False
        Me.txt_bala.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.txt_bala.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.txt_bala.U_Insert_Default = False
        Me.txt_bala.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.txt_bala.U_Leave_With_Arrow = True
        Me.txt_bala.U_Leave_With_Enter = True
        Me.txt_bala.U_OldValue = Nothing
        Me.txt_bala.U_Password = "RALDATEC123456RALDATEC"
        Me.txt_bala.U_Supress_Enter = True
        Me.txt_bala.U_Text = "7"
        Me.txt_bala.U_Tol_Adad = 5
        Me.txt_bala.U_Tol_Ashar = 0
        Me.txt_bala.U_Type_Text = GALVANIX.Get_Noe._Number
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(228, 54)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(41, 16)
        Me.Label16.TabIndex = 5
        Me.Label16.Text = "راست"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(105, 54)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(29, 16)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "چپ"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(105, 23)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(35, 16)
        Me.Label14.TabIndex = 3
        Me.Label14.Text = "پایین"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(228, 23)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(24, 16)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "بالا"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txt_ta)
        Me.GroupBox2.Controls.Add(Me.txt_az)
        Me.GroupBox2.Controls.Add(Me.txt_tedad_print)
        Me.GroupBox2.Controls.Add(Me.cmb_paper)
        Me.GroupBox2.Controls.Add(Me.cmb_printer)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Location = New System.Drawing.Point(312, 223)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(466, 151)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "تنظیمات چاپگر "
        '
        'txt_ta
        '
        Me.txt_ta.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_ta.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txt_ta.Location = New System.Drawing.Point(210, 111)
        Me.txt_ta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_ta.Name = "txt_ta"
        Me.txt_ta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt_ta.Size = New System.Drawing.Size(50, 23)
        Me.txt_ta.TabIndex = 4
        Me.txt_ta.Tag = "ta"
        Me.txt_ta.Text = "999"
        Me.txt_ta.U_Ejbari = False
        Me.txt_ta.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.txt_ta.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.txt_ta.U_Insert_Default = False
        Me.txt_ta.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.txt_ta.U_Leave_With_Arrow = True
        Me.txt_ta.U_Leave_With_Enter = True
        Me.txt_ta.U_OldValue = Nothing
        Me.txt_ta.U_Password = "RALDATEC123456RALDATEC"
        Me.txt_ta.U_Supress_Enter = True
        Me.txt_ta.U_Text = "999"
        Me.txt_ta.U_Tol_Adad = 5
        Me.txt_ta.U_Tol_Ashar = 0
        Me.txt_ta.U_Type_Text = GALVANIX.Get_Noe._Number
        '
        'txt_az
        '
        Me.txt_az.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_az.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txt_az.Location = New System.Drawing.Point(300, 111)
        Me.txt_az.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_az.Name = "txt_az"
        Me.txt_az.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt_az.Size = New System.Drawing.Size(50, 23)
        Me.txt_az.TabIndex = 3
        Me.txt_az.Tag = "az"
        Me.txt_az.Text = "1"
        Me.txt_az.U_Ejbari = False
        Me.txt_az.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.txt_az.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.txt_az.U_Insert_Default = False
        Me.txt_az.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.txt_az.U_Leave_With_Arrow = True
        Me.txt_az.U_Leave_With_Enter = True
        Me.txt_az.U_OldValue = Nothing
        Me.txt_az.U_Password = "RALDATEC123456RALDATEC"
        Me.txt_az.U_Supress_Enter = True
        Me.txt_az.U_Text = "1"
        Me.txt_az.U_Tol_Adad = 5
        Me.txt_az.U_Tol_Ashar = 0
        Me.txt_az.U_Type_Text = GALVANIX.Get_Noe._Number
        '
        'txt_tedad_print
        '
        Me.txt_tedad_print.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_tedad_print.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txt_tedad_print.Location = New System.Drawing.Point(300, 82)
        Me.txt_tedad_print.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_tedad_print.Name = "txt_tedad_print"
        Me.txt_tedad_print.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt_tedad_print.Size = New System.Drawing.Size(50, 23)
        Me.txt_tedad_print.TabIndex = 2
        Me.txt_tedad_print.Tag = "ted_chap"
        Me.txt_tedad_print.Text = "1"
        Me.txt_tedad_print.U_Ejbari = False
        Me.txt_tedad_print.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.txt_tedad_print.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.txt_tedad_print.U_Insert_Default = False
        Me.txt_tedad_print.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.txt_tedad_print.U_Leave_With_Arrow = True
        Me.txt_tedad_print.U_Leave_With_Enter = True
        Me.txt_tedad_print.U_OldValue = Nothing
        Me.txt_tedad_print.U_Password = "RALDATEC123456RALDATEC"
        Me.txt_tedad_print.U_Supress_Enter = True
        Me.txt_tedad_print.U_Text = "1"
        Me.txt_tedad_print.U_Tol_Adad = 5
        Me.txt_tedad_print.U_Tol_Ashar = 0
        Me.txt_tedad_print.U_Type_Text = GALVANIX.Get_Noe._Number
        '
        'cmb_paper
        '
        Me.cmb_paper.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmb_paper.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_paper.FormattingEnabled = True
        Me.cmb_paper.Items.AddRange(New Object() {"A4", "A5"})
        Me.cmb_paper.Location = New System.Drawing.Point(17, 51)
        Me.cmb_paper.Name = "cmb_paper"
        Me.cmb_paper.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmb_paper.Size = New System.Drawing.Size(334, 24)
        Me.cmb_paper.TabIndex = 1
        Me.cmb_paper.Tag = "noe_paper"
        Me.cmb_paper.U___Error = False
        Me.cmb_paper.U___Error_Text = ""
        Me.cmb_paper.U___Show_Msg_Error = False
        Me.cmb_paper.U_Cols_Array = Nothing
        Me.cmb_paper.U_Cols_Seperator = " "
        Me.cmb_paper.U_Cols_Show = Nothing
        Me.cmb_paper.U_Connection_SQL = Nothing
        Me.cmb_paper.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.cmb_paper.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.cmb_paper.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.cmb_paper.U_Leave_With_Enter = True
        Me.cmb_paper.U_Password = "RALDATEC123456RALDATEC"
        Me.cmb_paper.U_SaveField = Nothing
        Me.cmb_paper.U_Sql_String = ""
        Me.cmb_paper.U_Supress_Enter = True
        Me.cmb_paper.U_Text1 = Nothing
        Me.cmb_paper.U_Text2 = Nothing
        Me.cmb_paper.U_Text3 = Nothing
        Me.cmb_paper.U_Text4 = Nothing
        Me.cmb_paper.U_Text5 = Nothing
        '
        'cmb_printer
        '
        Me.cmb_printer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmb_printer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_printer.FormattingEnabled = True
        Me.cmb_printer.Location = New System.Drawing.Point(17, 21)
        Me.cmb_printer.Name = "cmb_printer"
        Me.cmb_printer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmb_printer.Size = New System.Drawing.Size(334, 24)
        Me.cmb_printer.TabIndex = 0
        Me.cmb_printer.Tag = "noe_printer"
        Me.cmb_printer.U___Error = False
        Me.cmb_printer.U___Error_Text = ""
        Me.cmb_printer.U___Show_Msg_Error = False
        Me.cmb_printer.U_Cols_Array = Nothing
        Me.cmb_printer.U_Cols_Seperator = " "
        Me.cmb_printer.U_Cols_Show = Nothing
        Me.cmb_printer.U_Connection_SQL = Nothing
        Me.cmb_printer.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.cmb_printer.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.cmb_printer.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.cmb_printer.U_Leave_With_Enter = True
        Me.cmb_printer.U_Password = "RALDATEC123456RALDATEC"
        Me.cmb_printer.U_SaveField = Nothing
        Me.cmb_printer.U_Sql_String = ""
        Me.cmb_printer.U_Supress_Enter = True
        Me.cmb_printer.U_Text1 = Nothing
        Me.cmb_printer.U_Text2 = Nothing
        Me.cmb_printer.U_Text3 = Nothing
        Me.cmb_printer.U_Text4 = Nothing
        Me.cmb_printer.U_Text5 = Nothing
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(266, 114)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(28, 16)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "الی"
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(361, 116)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(93, 16)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "محدوده صفحات"
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(360, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 16)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "نوع چاپگر"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(361, 54)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 16)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "نوع کاغذ"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(360, 86)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 16)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "تعداد چاپ"
        '
        'rdo_ofoghi
        '
        Me.rdo_ofoghi.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdo_ofoghi.AutoSize = True
        Me.rdo_ofoghi.Checked = True
        Me.rdo_ofoghi.Location = New System.Drawing.Point(22, 28)
        Me.rdo_ofoghi.Name = "rdo_ofoghi"
        Me.rdo_ofoghi.Size = New System.Drawing.Size(65, 20)
        Me.rdo_ofoghi.TabIndex = 6
        Me.rdo_ofoghi.TabStop = True
        Me.rdo_ofoghi.Text = "عمودی"
        Me.rdo_ofoghi.UseVisualStyleBackColor = True
        '
        'rdo_amoodi
        '
        Me.rdo_amoodi.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdo_amoodi.AutoSize = True
        Me.rdo_amoodi.Location = New System.Drawing.Point(214, 29)
        Me.rdo_amoodi.Name = "rdo_amoodi"
        Me.rdo_amoodi.Size = New System.Drawing.Size(54, 20)
        Me.rdo_amoodi.TabIndex = 5
        Me.rdo_amoodi.Text = "افقی"
        Me.rdo_amoodi.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.pic_1)
        Me.GroupBox3.Controls.Add(Me.txt_footer_3)
        Me.GroupBox3.Controls.Add(Me.txt_footer_2)
        Me.GroupBox3.Controls.Add(Me.txt_footer_1)
        Me.GroupBox3.Controls.Add(Me.txt_header_3)
        Me.GroupBox3.Controls.Add(Me.txt_header_2)
        Me.GroupBox3.Controls.Add(Me.txt_header_1)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(766, 213)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "عناوین و آرم "
        '
        'pic_1
        '
        Me.pic_1.AutoScroll = True
        Me.pic_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pic_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pic_1.Location = New System.Drawing.Point(6, 20)
        Me.pic_1.Name = "pic_1"
        Me.pic_1.Size = New System.Drawing.Size(131, 178)
        Me.pic_1.TabIndex = 6
        Me.pic_1.Tag = ""
        Me.pic_1.U_NoeSave = Common.Noe_SavePicture.Savepicture_String
        Me.pic_1.U_PathPicture = ""
        Me.pic_1.U_SavePath = True
        '
        'txt_footer_3
        '
        Me.txt_footer_3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_footer_3.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txt_footer_3.Location = New System.Drawing.Point(143, 175)
        Me.txt_footer_3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_footer_3.Name = "txt_footer_3"
        Me.txt_footer_3.Size = New System.Drawing.Size(507, 23)
        Me.txt_footer_3.TabIndex = 5
        Me.txt_footer_3.Tag = "footer3"
        Me.txt_footer_3.U_Ejbari = False
        Me.txt_footer_3.U_Enter_Langueg = GALVANIX.Get_Langueg.Farsi
        Me.txt_footer_3.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.txt_footer_3.U_Insert_Default = False
        Me.txt_footer_3.U_Leave_Langueg = GALVANIX.Get_Langueg.Default
        Me.txt_footer_3.U_Leave_With_Arrow = True
        Me.txt_footer_3.U_Leave_With_Enter = True
        Me.txt_footer_3.U_OldValue = Nothing
        Me.txt_footer_3.U_Password = "RALDATEC123456RALDATEC"
        Me.txt_footer_3.U_Supress_Enter = True
        Me.txt_footer_3.U_Text = Nothing
        Me.txt_footer_3.U_Tol_Adad = 10
        Me.txt_footer_3.U_Tol_Ashar = 0
        Me.txt_footer_3.U_Type_Text = GALVANIX.Get_Noe._None
        '
        'txt_footer_2
        '
        Me.txt_footer_2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_footer_2.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txt_footer_2.Location = New System.Drawing.Point(143, 144)
        Me.txt_footer_2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_footer_2.Name = "txt_footer_2"
        Me.txt_footer_2.Size = New System.Drawing.Size(507, 23)
        Me.txt_footer_2.TabIndex = 4
        Me.txt_footer_2.Tag = "footer2"
        Me.txt_footer_2.U_Ejbari = False
        Me.txt_footer_2.U_Enter_Langueg = GALVANIX.Get_Langueg.Farsi
        Me.txt_footer_2.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.txt_footer_2.U_Insert_Default = False
        Me.txt_footer_2.U_Leave_Langueg = GALVANIX.Get_Langueg.Default
        Me.txt_footer_2.U_Leave_With_Arrow = True
        Me.txt_footer_2.U_Leave_With_Enter = True
        Me.txt_footer_2.U_OldValue = Nothing
        Me.txt_footer_2.U_Password = "RALDATEC123456RALDATEC"
        Me.txt_footer_2.U_Supress_Enter = True
        Me.txt_footer_2.U_Text = Nothing
        Me.txt_footer_2.U_Tol_Adad = 10
        Me.txt_footer_2.U_Tol_Ashar = 0
        Me.txt_footer_2.U_Type_Text = GALVANIX.Get_Noe._None
        '
        'txt_footer_1
        '
        Me.txt_footer_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_footer_1.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txt_footer_1.Location = New System.Drawing.Point(143, 113)
        Me.txt_footer_1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_footer_1.Name = "txt_footer_1"
        Me.txt_footer_1.Size = New System.Drawing.Size(507, 23)
        Me.txt_footer_1.TabIndex = 3
        Me.txt_footer_1.Tag = "footer1"
        Me.txt_footer_1.U_Ejbari = False
        Me.txt_footer_1.U_Enter_Langueg = GALVANIX.Get_Langueg.Farsi
        Me.txt_footer_1.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.txt_footer_1.U_Insert_Default = False
        Me.txt_footer_1.U_Leave_Langueg = GALVANIX.Get_Langueg.Default
        Me.txt_footer_1.U_Leave_With_Arrow = True
        Me.txt_footer_1.U_Leave_With_Enter = True
        Me.txt_footer_1.U_OldValue = Nothing
        Me.txt_footer_1.U_Password = "RALDATEC123456RALDATEC"
        Me.txt_footer_1.U_Supress_Enter = True
        Me.txt_footer_1.U_Text = Nothing
        Me.txt_footer_1.U_Tol_Adad = 10
        Me.txt_footer_1.U_Tol_Ashar = 0
        Me.txt_footer_1.U_Type_Text = GALVANIX.Get_Noe._None
        '
        'txt_header_3
        '
        Me.txt_header_3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_header_3.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txt_header_3.Location = New System.Drawing.Point(143, 82)
        Me.txt_header_3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_header_3.Name = "txt_header_3"
        Me.txt_header_3.Size = New System.Drawing.Size(507, 23)
        Me.txt_header_3.TabIndex = 2
        Me.txt_header_3.Tag = "header3"
        Me.txt_header_3.U_Ejbari = False
        Me.txt_header_3.U_Enter_Langueg = GALVANIX.Get_Langueg.Farsi
        Me.txt_header_3.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.txt_header_3.U_Insert_Default = False
        Me.txt_header_3.U_Leave_Langueg = GALVANIX.Get_Langueg.Default
        Me.txt_header_3.U_Leave_With_Arrow = True
        Me.txt_header_3.U_Leave_With_Enter = True
        Me.txt_header_3.U_OldValue = Nothing
        Me.txt_header_3.U_Password = "RALDATEC123456RALDATEC"
        Me.txt_header_3.U_Supress_Enter = True
        Me.txt_header_3.U_Text = Nothing
        Me.txt_header_3.U_Tol_Adad = 10
        Me.txt_header_3.U_Tol_Ashar = 0
        Me.txt_header_3.U_Type_Text = GALVANIX.Get_Noe._None
        '
        'txt_header_2
        '
        Me.txt_header_2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_header_2.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txt_header_2.Location = New System.Drawing.Point(143, 51)
        Me.txt_header_2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_header_2.Name = "txt_header_2"
        Me.txt_header_2.Size = New System.Drawing.Size(507, 23)
        Me.txt_header_2.TabIndex = 1
        Me.txt_header_2.Tag = "header2"
        Me.txt_header_2.U_Ejbari = False
        Me.txt_header_2.U_Enter_Langueg = GALVANIX.Get_Langueg.Farsi
        Me.txt_header_2.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.txt_header_2.U_Insert_Default = False
        Me.txt_header_2.U_Leave_Langueg = GALVANIX.Get_Langueg.Default
        Me.txt_header_2.U_Leave_With_Arrow = True
        Me.txt_header_2.U_Leave_With_Enter = True
        Me.txt_header_2.U_OldValue = Nothing
        Me.txt_header_2.U_Password = "RALDATEC123456RALDATEC"
        Me.txt_header_2.U_Supress_Enter = True
        Me.txt_header_2.U_Text = Nothing
        Me.txt_header_2.U_Tol_Adad = 10
        Me.txt_header_2.U_Tol_Ashar = 0
        Me.txt_header_2.U_Type_Text = GALVANIX.Get_Noe._None
        '
        'txt_header_1
        '
        Me.txt_header_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_header_1.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txt_header_1.Location = New System.Drawing.Point(143, 20)
        Me.txt_header_1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_header_1.Name = "txt_header_1"
        Me.txt_header_1.Size = New System.Drawing.Size(507, 23)
        Me.txt_header_1.TabIndex = 0
        Me.txt_header_1.Tag = "header1"
        Me.txt_header_1.U_Ejbari = False
        Me.txt_header_1.U_Enter_Langueg = GALVANIX.Get_Langueg.Farsi
        Me.txt_header_1.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.txt_header_1.U_Insert_Default = False
        Me.txt_header_1.U_Leave_Langueg = GALVANIX.Get_Langueg.Default
        Me.txt_header_1.U_Leave_With_Arrow = True
        Me.txt_header_1.U_Leave_With_Enter = True
        Me.txt_header_1.U_OldValue = Nothing
        Me.txt_header_1.U_Password = "RALDATEC123456RALDATEC"
        Me.txt_header_1.U_Supress_Enter = True
        Me.txt_header_1.U_Text = Nothing
        Me.txt_header_1.U_Tol_Adad = 10
        Me.txt_header_1.U_Tol_Ashar = 0
        Me.txt_header_1.U_Type_Text = GALVANIX.Get_Noe._None
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(656, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 16)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "زیرنویس صفحه"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(656, 146)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(92, 16)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "زیرنویس گزارش"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(656, 176)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(103, 16)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "زیرنویس گزارش 2"
        '
        'c_exit
        '
        Me.c_exit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.c_exit.Location = New System.Drawing.Point(4, 453)
        Me.c_exit.Name = "c_exit"
        Me.c_exit.Size = New System.Drawing.Size(75, 23)
        Me.c_exit.TabIndex = 8
        Me.c_exit.Text = "خروج"
        Me.c_exit.UseCompatibleTextRendering = True
        Me.c_exit.UseVisualStyleBackColor = True
        '
        'c_ok
        '
        Me.c_ok.Location = New System.Drawing.Point(85, 453)
        Me.c_ok.Name = "c_ok"
        Me.c_ok.Size = New System.Drawing.Size(75, 23)
        Me.c_ok.TabIndex = 7
        Me.c_ok.Text = "تایید"
        Me.ToolTip1.SetToolTip(Me.c_ok, "Ctrl+P تایید و  چاپ")
        Me.c_ok.UseCompatibleTextRendering = True
        Me.c_ok.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.rdo_ofoghi)
        Me.GroupBox4.Controls.Add(Me.rdo_amoodi)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 309)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(294, 65)
        Me.GroupBox4.TabIndex = 9
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "وضعیت چاپ "
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.RightToLeftLayout = True
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(790, 410)
        Me.TabControl1.TabIndex = 10
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(782, 381)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "تنظیمات"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.CheckBox2)
        Me.TabPage2.Controls.Add(Me.CheckBox1)
        Me.TabPage2.Controls.Add(Me.Label21)
        Me.TabPage2.Controls.Add(Me.chl_last_row)
        Me.TabPage2.Controls.Add(Me.ch_radif)
        Me.TabPage2.Controls.Add(Me.ch_reset_sum_in_new_page)
        Me.TabPage2.Controls.Add(Me.ch_reset_number_in_new_page)
        Me.TabPage2.Controls.Add(Me.Label18)
        Me.TabPage2.Controls.Add(Me.Label19)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.chl_delete)
        Me.TabPage2.Controls.Add(Me.Label17)
        Me.TabPage2.Controls.Add(Me.chl_sum)
        Me.TabPage2.Controls.Add(Me.txt_reset_page)
        Me.TabPage2.Controls.Add(Me.txt_size_font)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(782, 381)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "تنظیمات پیشرفته"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Checked = True
        Me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox2.Location = New System.Drawing.Point(251, 344)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(110, 20)
        Me.CheckBox2.TabIndex = 32
        Me.CheckBox2.Tag = ""
        Me.CheckBox2.Text = "چاپ تاریخ امروز"
        Me.CheckBox2.UseVisualStyleBackColor = True
        Me.CheckBox2.Visible = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(130, 344)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(112, 20)
        Me.CheckBox1.TabIndex = 31
        Me.CheckBox1.Tag = ""
        Me.CheckBox1.Text = "چاپ کاربر جاری"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Visible = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Label21.Location = New System.Drawing.Point(102, 19)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(277, 16)
        Me.Label21.TabIndex = 30
        Me.Label21.Text = "ستون هایی که مقدار سطر آخر نمایش داده شوند"
        '
        'chl_last_row
        '
        Me.chl_last_row.CheckOnClick = True
        Me.chl_last_row.FormattingEnabled = True
        Me.chl_last_row.Location = New System.Drawing.Point(201, 48)
        Me.chl_last_row.Name = "chl_last_row"
        Me.chl_last_row.Size = New System.Drawing.Size(175, 202)
        Me.chl_last_row.TabIndex = 29
        '
        'ch_radif
        '
        Me.ch_radif.AutoSize = True
        Me.ch_radif.Checked = True
        Me.ch_radif.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch_radif.Location = New System.Drawing.Point(239, 266)
        Me.ch_radif.Name = "ch_radif"
        Me.ch_radif.Size = New System.Drawing.Size(122, 20)
        Me.ch_radif.TabIndex = 27
        Me.ch_radif.Tag = "show_radif"
        Me.ch_radif.Text = "چاپ شماره ردیف"
        Me.ch_radif.UseVisualStyleBackColor = True
        '
        'ch_reset_sum_in_new_page
        '
        Me.ch_reset_sum_in_new_page.AutoSize = True
        Me.ch_reset_sum_in_new_page.Location = New System.Drawing.Point(130, 318)
        Me.ch_reset_sum_in_new_page.Name = "ch_reset_sum_in_new_page"
        Me.ch_reset_sum_in_new_page.Size = New System.Drawing.Size(231, 20)
        Me.ch_reset_sum_in_new_page.TabIndex = 26
        Me.ch_reset_sum_in_new_page.Tag = "reset_sum"
        Me.ch_reset_sum_in_new_page.Text = "در هر صفحه جمع ستون ها صفر شود"
        Me.ch_reset_sum_in_new_page.UseVisualStyleBackColor = True
        '
        'ch_reset_number_in_new_page
        '
        Me.ch_reset_number_in_new_page.AutoSize = True
        Me.ch_reset_number_in_new_page.Location = New System.Drawing.Point(140, 292)
        Me.ch_reset_number_in_new_page.Name = "ch_reset_number_in_new_page"
        Me.ch_reset_number_in_new_page.Size = New System.Drawing.Size(221, 20)
        Me.ch_reset_number_in_new_page.TabIndex = 25
        Me.ch_reset_number_in_new_page.Tag = "reset_radif"
        Me.ch_reset_number_in_new_page.Text = "در هر صفحه ردیف از یک شروع شود"
        Me.ch_reset_number_in_new_page.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(455, 300)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(93, 16)
        Me.Label18.TabIndex = 23
        Me.Label18.Text = "سایز فونت چاپ"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(455, 269)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(321, 33)
        Me.Label19.TabIndex = 22
        Me.Label19.Text = "شماره ستونی که بعد تغییر آن صفحه جدید گذاشته شود"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Label12.Location = New System.Drawing.Point(390, 19)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(180, 16)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "ستون هایی که باید حذف شوند"
        '
        'chl_delete
        '
        Me.chl_delete.CheckOnClick = True
        Me.chl_delete.FormattingEnabled = True
        Me.chl_delete.Location = New System.Drawing.Point(394, 48)
        Me.chl_delete.Name = "chl_delete"
        Me.chl_delete.Size = New System.Drawing.Size(175, 202)
        Me.chl_delete.TabIndex = 17
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Label17.Location = New System.Drawing.Point(587, 19)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(178, 16)
        Me.Label17.TabIndex = 16
        Me.Label17.Text = "ستون هایی که باید جمع شوند"
        '
        'chl_sum
        '
        Me.chl_sum.CheckOnClick = True
        Me.chl_sum.FormattingEnabled = True
        Me.chl_sum.Location = New System.Drawing.Point(587, 48)
        Me.chl_sum.Name = "chl_sum"
        Me.chl_sum.Size = New System.Drawing.Size(175, 202)
        Me.chl_sum.TabIndex = 15
        '
        'txt_reset_page
        '
        Me.txt_reset_page.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txt_reset_page.Location = New System.Drawing.Point(399, 266)
        Me.txt_reset_page.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_reset_page.Name = "txt_reset_page"
        Me.txt_reset_page.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt_reset_page.Size = New System.Drawing.Size(50, 23)
        Me.txt_reset_page.TabIndex = 28
        Me.txt_reset_page.Tag = "group_number"
        Me.txt_reset_page.Text = "-1"
        Me.txt_reset_page.U_Ejbari = False
        Me.txt_reset_page.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.txt_reset_page.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.txt_reset_page.U_Insert_Default = False
        Me.txt_reset_page.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.txt_reset_page.U_Leave_With_Arrow = True
        Me.txt_reset_page.U_Leave_With_Enter = True
        Me.txt_reset_page.U_OldValue = Nothing
        Me.txt_reset_page.U_Password = "RALDATEC123456RALDATEC"
        Me.txt_reset_page.U_Supress_Enter = True
        Me.txt_reset_page.U_Text = "-1"
        Me.txt_reset_page.U_Tol_Adad = 5
        Me.txt_reset_page.U_Tol_Ashar = 0
        Me.txt_reset_page.U_Type_Text = GALVANIX.Get_Noe._Number
        '
        'txt_size_font
        '
        Me.txt_size_font.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txt_size_font.Location = New System.Drawing.Point(399, 297)
        Me.txt_size_font.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txt_size_font.Name = "txt_size_font"
        Me.txt_size_font.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt_size_font.Size = New System.Drawing.Size(50, 23)
        Me.txt_size_font.TabIndex = 24
        Me.txt_size_font.Tag = "font_size"
        Me.txt_size_font.Text = "9"
        Me.txt_size_font.U_Ejbari = False
        Me.txt_size_font.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.txt_size_font.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.txt_size_font.U_Insert_Default = False
        Me.txt_size_font.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.txt_size_font.U_Leave_With_Arrow = True
        Me.txt_size_font.U_Leave_With_Enter = True
        Me.txt_size_font.U_OldValue = Nothing
        Me.txt_size_font.U_Password = "RALDATEC123456RALDATEC"
        Me.txt_size_font.U_Supress_Enter = True
        Me.txt_size_font.U_Text = "9"
        Me.txt_size_font.U_Tol_Adad = 5
        Me.txt_size_font.U_Tol_Ashar = 0
        Me.txt_size_font.U_Type_Text = GALVANIX.Get_Noe._Number
        '
        'c_save
        '
        Me.c_save.Location = New System.Drawing.Point(166, 453)
        Me.c_save.Name = "c_save"
        Me.c_save.Size = New System.Drawing.Size(127, 23)
        Me.c_save.TabIndex = 11
        Me.c_save.Text = "ذخیره تنظیمات چاپ"
        Me.c_save.UseCompatibleTextRendering = True
        Me.c_save.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(311, 48)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(161, 16)
        Me.Label20.TabIndex = 6
        Me.Label20.Text = "بازیابی تنظیمات ذخیره شده"
        '
        'cmb_tanzimat
        '
        Me.cmb_tanzimat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmb_tanzimat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_tanzimat.FormattingEnabled = True
        Me.cmb_tanzimat.Location = New System.Drawing.Point(12, 45)
        Me.cmb_tanzimat.Name = "cmb_tanzimat"
        Me.cmb_tanzimat.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.cmb_tanzimat.Size = New System.Drawing.Size(260, 24)
        Me.cmb_tanzimat.TabIndex = 18
        Me.cmb_tanzimat.Tag = ""
        Me.cmb_tanzimat.U___Error = True
        Me.cmb_tanzimat.U___Error_Text = ""
        Me.cmb_tanzimat.U___Show_Msg_Error = True
        Me.cmb_tanzimat.U_Cols_Array = Nothing
        Me.cmb_tanzimat.U_Cols_Seperator = " "
        Me.cmb_tanzimat.U_Cols_Show = Nothing
        Me.cmb_tanzimat.U_Connection_SQL = Nothing
        Me.cmb_tanzimat.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.cmb_tanzimat.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.cmb_tanzimat.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.cmb_tanzimat.U_Leave_With_Enter = True
        Me.cmb_tanzimat.U_Password = "RALDATEC123456RALDATEC"
        Me.cmb_tanzimat.U_SaveField = Nothing
        Me.cmb_tanzimat.U_Sql_String = ""
        Me.cmb_tanzimat.U_Supress_Enter = True
        Me.cmb_tanzimat.U_Text1 = Nothing
        Me.cmb_tanzimat.U_Text2 = Nothing
        Me.cmb_tanzimat.U_Text3 = Nothing
        Me.cmb_tanzimat.U_Text4 = Nothing
        Me.cmb_tanzimat.U_Text5 = Nothing
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'Label22
        '
        Me.Label22.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(277, 18)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(195, 16)
        Me.Label22.TabIndex = 19
        Me.Label22.Text = "شماره بازیابی تنظیمات پیش فرض"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.t_pishfarz)
        Me.GroupBox5.Controls.Add(Me.cmb_tanzimat)
        Me.GroupBox5.Controls.Add(Me.Label22)
        Me.GroupBox5.Controls.Add(Me.Label20)
        Me.GroupBox5.Location = New System.Drawing.Point(304, 409)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(478, 75)
        Me.GroupBox5.TabIndex = 20
        Me.GroupBox5.TabStop = False
        '
        't_pishfarz
        '
        Me.t_pishfarz.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.t_pishfarz.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.t_pishfarz.Location = New System.Drawing.Point(221, 15)
        Me.t_pishfarz.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.t_pishfarz.Name = "t_pishfarz"
        Me.t_pishfarz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_pishfarz.Size = New System.Drawing.Size(50, 23)
        Me.t_pishfarz.TabIndex = 18
        Me.t_pishfarz.Tag = ""
        Me.t_pishfarz.Text = "1"
        Me.t_pishfarz.U_Ejbari = False
        Me.t_pishfarz.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.t_pishfarz.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.t_pishfarz.U_Insert_Default = False
        Me.t_pishfarz.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.t_pishfarz.U_Leave_With_Arrow = True
        Me.t_pishfarz.U_Leave_With_Enter = True
        Me.t_pishfarz.U_OldValue = Nothing
        Me.t_pishfarz.U_Password = "RALDATEC123456RALDATEC"
        Me.t_pishfarz.U_Supress_Enter = True
        Me.t_pishfarz.U_Text = "1"
        Me.t_pishfarz.U_Tol_Adad = 5
        Me.t_pishfarz.U_Tol_Ashar = 0
        Me.t_pishfarz.U_Type_Text = GALVANIX.Get_Noe._Number
        '
        'Frm_Print
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(790, 491)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.c_save)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.c_exit)
        Me.Controls.Add(Me.c_ok)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "Frm_Print"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "چاپ لیست جاری"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents rdo_ofoghi As System.Windows.Forms.RadioButton
    Friend WithEvents rdo_amoodi As System.Windows.Forms.RadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmb_paper As GALVANIX.RALDATEC_ComboBox
    Friend WithEvents cmb_printer As GALVANIX.RALDATEC_ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btn_default As System.Windows.Forms.Button
    Friend WithEvents txt_tedad_print As GALVANIX.RALDATEC_TextBox
    Friend WithEvents txt_footer_3 As GALVANIX.RALDATEC_TextBox
    Friend WithEvents txt_footer_2 As GALVANIX.RALDATEC_TextBox
    Friend WithEvents txt_footer_1 As GALVANIX.RALDATEC_TextBox
    Friend WithEvents txt_header_3 As GALVANIX.RALDATEC_TextBox
    Friend WithEvents txt_header_2 As GALVANIX.RALDATEC_TextBox
    Friend WithEvents txt_header_1 As GALVANIX.RALDATEC_TextBox
    Friend WithEvents txt_ta As GALVANIX.RALDATEC_TextBox
    Friend WithEvents txt_az As GALVANIX.RALDATEC_TextBox
    Friend WithEvents txt_chap As GALVANIX.RALDATEC_TextBox
    Friend WithEvents txt_paeen As GALVANIX.RALDATEC_TextBox
    Friend WithEvents txt_rast As GALVANIX.RALDATEC_TextBox
    Friend WithEvents txt_bala As GALVANIX.RALDATEC_TextBox
    Friend WithEvents pic_1 As GALVANIX.RALDATEC_PictureBox
    Friend WithEvents c_exit As System.Windows.Forms.Button
    Friend WithEvents c_ok As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents chl_delete As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents chl_sum As System.Windows.Forms.CheckedListBox
    Friend WithEvents txt_reset_page As GALVANIX.RALDATEC_TextBox
    Friend WithEvents ch_radif As System.Windows.Forms.CheckBox
    Friend WithEvents ch_reset_sum_in_new_page As System.Windows.Forms.CheckBox
    Friend WithEvents ch_reset_number_in_new_page As System.Windows.Forms.CheckBox
    Friend WithEvents txt_size_font As GALVANIX.RALDATEC_TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents c_save As System.Windows.Forms.Button
    Friend WithEvents cmb_tanzimat As GALVANIX.RALDATEC_ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents chl_last_row As System.Windows.Forms.CheckedListBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents t_pishfarz As GALVANIX.RALDATEC_TextBox
End Class
