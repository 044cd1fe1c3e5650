<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class aa
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(aa))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.RaldaTec_TextBox1 = New GALVANIX.RALDATEC_TextBox()
        Me.RaldaTec_TextBoxExc1 = New GALVANIX.RALDATEC_TextBoxExc()
        Me.t_name2 = New GALVANIX.RALDATEC_TextBox()
        Me.t_code2 = New GALVANIX.RALDATEC_TextBoxExc()
        Me.RaldaTec_TextBox2 = New GALVANIX.RALDATEC_TextBox()
        Me.t_name = New GALVANIX.RALDATEC_TextBox()
        Me.t_code = New GALVANIX.RALDATEC_TextBoxExc()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(138, 42)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Connect"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(138, 71)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "Clear"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'RaldaTec_TextBox1
        '
        Me.RaldaTec_TextBox1.Enabled = False
        Me.RaldaTec_TextBox1.Location = New System.Drawing.Point(219, 100)
        Me.RaldaTec_TextBox1.Name = "RaldaTec_TextBox1"
        Me.RaldaTec_TextBox1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RaldaTec_TextBox1.Size = New System.Drawing.Size(190, 23)
        Me.RaldaTec_TextBox1.TabIndex = 8
        Me.RaldaTec_TextBox1.U_Ejbari = False
        Me.RaldaTec_TextBox1.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.RaldaTec_TextBox1.U_Focus_Color = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RaldaTec_TextBox1.U_Insert_Default = False
        Me.RaldaTec_TextBox1.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.RaldaTec_TextBox1.U_Leave_With_Arrow = True
        Me.RaldaTec_TextBox1.U_Leave_With_Enter = True
        Me.RaldaTec_TextBox1.U_OldValue = Nothing
        Me.RaldaTec_TextBox1.U_Password = "RALDATEC123456RALDATEC"
        Me.RaldaTec_TextBox1.U_Supress_Enter = True
        Me.RaldaTec_TextBox1.U_Text = Nothing
        Me.RaldaTec_TextBox1.U_Tol_Adad = 10
        Me.RaldaTec_TextBox1.U_Tol_Ashar = 3
        Me.RaldaTec_TextBox1.U_Type_Text = GALVANIX.Get_Noe._None
        '
        'RaldaTec_TextBoxExc1
        '
        Me.RaldaTec_TextBoxExc1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.RaldaTec_TextBoxExc1.Location = New System.Drawing.Point(415, 100)
        Me.RaldaTec_TextBoxExc1.Name = "RaldaTec_TextBoxExc1"
        Me.RaldaTec_TextBoxExc1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RaldaTec_TextBoxExc1.Size = New System.Drawing.Size(100, 23)
        Me.RaldaTec_TextBoxExc1.TabIndex = 7
        Me.RaldaTec_TextBoxExc1.U_Ejbari = False
        Me.RaldaTec_TextBoxExc1.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.RaldaTec_TextBoxExc1.U_Focus_Color = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RaldaTec_TextBoxExc1.U_FocusIfNotFound = False
        Me.RaldaTec_TextBoxExc1.U_GetItemCanNull = False
        Me.RaldaTec_TextBoxExc1.U_HaveTik = False
        Me.RaldaTec_TextBoxExc1.U_Insert_Default = False
        Me.RaldaTec_TextBoxExc1.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.RaldaTec_TextBoxExc1.U_Leave_With_Arrow = False
        Me.RaldaTec_TextBoxExc1.U_Leave_With_Enter = True
        Me.RaldaTec_TextBoxExc1.U_NameControl4Fill = Me.RaldaTec_TextBox1
        Me.RaldaTec_TextBoxExc1.U_NameFields4Fill = "aname,anoe"
        Me.RaldaTec_TextBoxExc1.U_OldValue = Nothing
        Me.RaldaTec_TextBoxExc1.U_Password = "RALDATEC123456RALDATEC"
        Me.RaldaTec_TextBoxExc1.U_SaveField = Nothing
        Me.RaldaTec_TextBoxExc1.U_Seperator = "//"
        Me.RaldaTec_TextBoxExc1.U_ShowGridInFirst = True
        Me.RaldaTec_TextBoxExc1.U_Supress_Enter = True
        Me.RaldaTec_TextBoxExc1.U_Text = Nothing
        Me.RaldaTec_TextBoxExc1.U_Tol_Adad = 10
        Me.RaldaTec_TextBoxExc1.U_Tol_Ashar = 3
        Me.RaldaTec_TextBoxExc1.U_Type_Text = GALVANIX.Get_Noe._None
        '
        't_name2
        '
        Me.t_name2.Enabled = False
        Me.t_name2.Location = New System.Drawing.Point(219, 71)
        Me.t_name2.Name = "t_name2"
        Me.t_name2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.t_name2.Size = New System.Drawing.Size(190, 23)
        Me.t_name2.TabIndex = 3
        Me.t_name2.U_Ejbari = False
        Me.t_name2.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.t_name2.U_Focus_Color = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.t_name2.U_Insert_Default = False
        Me.t_name2.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.t_name2.U_Leave_With_Arrow = True
        Me.t_name2.U_Leave_With_Enter = True
        Me.t_name2.U_OldValue = Nothing
        Me.t_name2.U_Password = "RALDATEC123456RALDATEC"
        Me.t_name2.U_Supress_Enter = True
        Me.t_name2.U_Text = Nothing
        Me.t_name2.U_Tol_Adad = 10
        Me.t_name2.U_Tol_Ashar = 3
        Me.t_name2.U_Type_Text = GALVANIX.Get_Noe._None
        '
        't_code2
        '
        Me.t_code2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.t_code2.Location = New System.Drawing.Point(415, 71)
        Me.t_code2.Name = "t_code2"
        Me.t_code2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.t_code2.Size = New System.Drawing.Size(100, 23)
        Me.t_code2.TabIndex = 1
        Me.t_code2.U_Ejbari = False
        Me.t_code2.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.t_code2.U_Focus_Color = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.t_code2.U_FocusIfNotFound = False
        Me.t_code2.U_GetItemCanNull = False
        Me.t_code2.U_HaveTik = False
        Me.t_code2.U_Insert_Default = False
        Me.t_code2.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.t_code2.U_Leave_With_Arrow = False
        Me.t_code2.U_Leave_With_Enter = True
        Me.t_code2.U_NameControl4Fill = Me.t_name2
        Me.t_code2.U_NameFields4Fill = "aname,anoe"
        Me.t_code2.U_OldValue = Nothing
        Me.t_code2.U_Password = "RALDATEC123456RALDATEC"
        Me.t_code2.U_SaveField = Nothing
        Me.t_code2.U_Seperator = "//"
        Me.t_code2.U_ShowGridInFirst = True
        Me.t_code2.U_Supress_Enter = True
        Me.t_code2.U_Text = Nothing
        Me.t_code2.U_Tol_Adad = 10
        Me.t_code2.U_Tol_Ashar = 3
        Me.t_code2.U_Type_Text = GALVANIX.Get_Noe._None
        '
        'RaldaTec_TextBox2
        '
        Me.RaldaTec_TextBox2.Location = New System.Drawing.Point(415, 13)
        Me.RaldaTec_TextBox2.Name = "RaldaTec_TextBox2"
        Me.RaldaTec_TextBox2.Size = New System.Drawing.Size(100, 23)
        Me.RaldaTec_TextBox2.TabIndex = 5
        Me.RaldaTec_TextBox2.U_Ejbari = False
        Me.RaldaTec_TextBox2.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.RaldaTec_TextBox2.U_Focus_Color = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RaldaTec_TextBox2.U_Insert_Default = False
        Me.RaldaTec_TextBox2.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.RaldaTec_TextBox2.U_Leave_With_Arrow = True
        Me.RaldaTec_TextBox2.U_Leave_With_Enter = True
        Me.RaldaTec_TextBox2.U_OldValue = Nothing
        Me.RaldaTec_TextBox2.U_Password = "RALDATEC123456RALDATEC"
        Me.RaldaTec_TextBox2.U_Supress_Enter = True
        Me.RaldaTec_TextBox2.U_Text = Nothing
        Me.RaldaTec_TextBox2.U_Tol_Adad = 10
        Me.RaldaTec_TextBox2.U_Tol_Ashar = 3
        Me.RaldaTec_TextBox2.U_Type_Text = GALVANIX.Get_Noe._None
        '
        't_name
        '
        Me.t_name.Enabled = False
        Me.t_name.Location = New System.Drawing.Point(219, 42)
        Me.t_name.Name = "t_name"
        Me.t_name.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.t_name.Size = New System.Drawing.Size(190, 23)
        Me.t_name.TabIndex = 2
        Me.t_name.U_Ejbari = False
        Me.t_name.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.t_name.U_Focus_Color = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.t_name.U_Insert_Default = False
        Me.t_name.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.t_name.U_Leave_With_Arrow = True
        Me.t_name.U_Leave_With_Enter = True
        Me.t_name.U_OldValue = Nothing
        Me.t_name.U_Password = "RALDATEC123456RALDATEC"
        Me.t_name.U_Supress_Enter = True
        Me.t_name.U_Text = Nothing
        Me.t_name.U_Tol_Adad = 10
        Me.t_name.U_Tol_Ashar = 3
        Me.t_name.U_Type_Text = GALVANIX.Get_Noe._None
        '
        't_code
        '
        Me.t_code.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.t_code.Location = New System.Drawing.Point(415, 42)
        Me.t_code.Name = "t_code"
        Me.t_code.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.t_code.Size = New System.Drawing.Size(100, 23)
        Me.t_code.TabIndex = 0
        Me.t_code.U_Ejbari = False
        Me.t_code.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.t_code.U_Focus_Color = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.t_code.U_FocusIfNotFound = False
        Me.t_code.U_GetItemCanNull = False
        Me.t_code.U_HaveTik = False
        Me.t_code.U_Insert_Default = False
        Me.t_code.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.t_code.U_Leave_With_Arrow = False
        Me.t_code.U_Leave_With_Enter = True
        Me.t_code.U_NameControl4Fill = Me.t_name
        Me.t_code.U_NameFields4Fill = "aname,anoe"
        Me.t_code.U_OldValue = Nothing
        Me.t_code.U_Password = "RALDATEC123456RALDATEC"
        Me.t_code.U_SaveField = Nothing
        Me.t_code.U_Seperator = "//"
        Me.t_code.U_ShowGridInFirst = True
        Me.t_code.U_Supress_Enter = True
        Me.t_code.U_Text = Nothing
        Me.t_code.U_Tol_Adad = 10
        Me.t_code.U_Tol_Ashar = 3
        Me.t_code.U_Type_Text = GALVANIX.Get_Noe._None
        '
        'aa
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Controls.Add(Me.RaldaTec_TextBox1)
        Me.Controls.Add(Me.RaldaTec_TextBoxExc1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.t_name2)
        Me.Controls.Add(Me.t_code2)
        Me.Controls.Add(Me.RaldaTec_TextBox2)
        Me.Controls.Add(Me.t_name)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.t_code)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Name = "aa"
        Me.Size = New System.Drawing.Size(583, 245)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents t_code As GALVANIX.RALDATEC_TextBoxExc
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents t_name As GALVANIX.RALDATEC_TextBox
    Friend WithEvents RaldaTec_TextBox2 As GALVANIX.RALDATEC_TextBox
    Friend WithEvents t_name2 As GALVANIX.RALDATEC_TextBox
    Friend WithEvents t_code2 As GALVANIX.RALDATEC_TextBoxExc
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents RaldaTec_TextBox1 As GALVANIX.RALDATEC_TextBox
    Friend WithEvents RaldaTec_TextBoxExc1 As GALVANIX.RALDATEC_TextBoxExc

End Class
