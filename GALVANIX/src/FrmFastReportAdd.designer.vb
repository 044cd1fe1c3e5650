<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFastReportAdd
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
        Me.txtvcCode = New GALVANIX.RALDATEC_TextBox
        Me.txtvcName = New GALVANIX.RALDATEC_TextBox
        Me.txtvcDesc = New GALVANIX.RALDATEC_TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmd_Close = New System.Windows.Forms.Button
        Me.Cmd_Save = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtvcCode
        '
        Me.txtvcCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtvcCode.Location = New System.Drawing.Point(278, 14)
        Me.txtvcCode.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.txtvcCode.Name = "txtvcCode"
        Me.txtvcCode.Size = New System.Drawing.Size(82, 23)
        Me.txtvcCode.TabIndex = 0
        Me.txtvcCode.U_Ejbari = False
        Me.txtvcCode.U_Enter_Langueg = GALVANIX.Get_Langueg.Farsi
        Me.txtvcCode.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.txtvcCode.U_Insert_Default = False
        Me.txtvcCode.U_Leave_Langueg = GALVANIX.Get_Langueg.Farsi
        Me.txtvcCode.U_Leave_With_Arrow = True
        Me.txtvcCode.U_Leave_With_Enter = True
        Me.txtvcCode.U_OldValue = Nothing
        Me.txtvcCode.U_Password = Nothing
        Me.txtvcCode.U_Supress_Enter = True
        Me.txtvcCode.U_Text = Nothing
        Me.txtvcCode.U_Tol_Adad = 10
        Me.txtvcCode.U_Tol_Ashar = 3
        Me.txtvcCode.U_Type_Text = GALVANIX.Get_Noe._None
        '
        'txtvcName
        '
        Me.txtvcName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtvcName.Location = New System.Drawing.Point(13, 48)
        Me.txtvcName.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.txtvcName.Name = "txtvcName"
        Me.txtvcName.Size = New System.Drawing.Size(347, 23)
        Me.txtvcName.TabIndex = 1
        Me.txtvcName.U_Ejbari = False
        Me.txtvcName.U_Enter_Langueg = GALVANIX.Get_Langueg.Farsi
        Me.txtvcName.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.txtvcName.U_Insert_Default = False
        Me.txtvcName.U_Leave_Langueg = GALVANIX.Get_Langueg.Farsi
        Me.txtvcName.U_Leave_With_Arrow = True
        Me.txtvcName.U_Leave_With_Enter = True
        Me.txtvcName.U_OldValue = Nothing
        Me.txtvcName.U_Password = Nothing
        Me.txtvcName.U_Supress_Enter = True
        Me.txtvcName.U_Text = Nothing
        Me.txtvcName.U_Tol_Adad = 100
        Me.txtvcName.U_Tol_Ashar = 3
        Me.txtvcName.U_Type_Text = GALVANIX.Get_Noe._String
        '
        'txtvcDesc
        '
        Me.txtvcDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtvcDesc.Location = New System.Drawing.Point(13, 82)
        Me.txtvcDesc.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.txtvcDesc.Name = "txtvcDesc"
        Me.txtvcDesc.Size = New System.Drawing.Size(347, 23)
        Me.txtvcDesc.TabIndex = 2
        Me.txtvcDesc.U_Ejbari = False
        Me.txtvcDesc.U_Enter_Langueg = GALVANIX.Get_Langueg.Farsi
        Me.txtvcDesc.U_Focus_Color = System.Drawing.Color.LightSkyBlue
        Me.txtvcDesc.U_Insert_Default = False
        Me.txtvcDesc.U_Leave_Langueg = GALVANIX.Get_Langueg.Farsi
        Me.txtvcDesc.U_Leave_With_Arrow = True
        Me.txtvcDesc.U_Leave_With_Enter = True
        Me.txtvcDesc.U_OldValue = Nothing
        Me.txtvcDesc.U_Password = Nothing
        Me.txtvcDesc.U_Supress_Enter = True
        Me.txtvcDesc.U_Text = Nothing
        Me.txtvcDesc.U_Tol_Adad = 100
        Me.txtvcDesc.U_Tol_Ashar = 3
        Me.txtvcDesc.U_Type_Text = GALVANIX.Get_Noe._String
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(390, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(21, 16)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "کد"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(381, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 16)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "عنوان"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(366, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 16)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "توضیحات"
        '
        'cmd_Close
        '
        Me.cmd_Close.Location = New System.Drawing.Point(227, 140)
        Me.cmd_Close.Name = "cmd_Close"
        Me.cmd_Close.Size = New System.Drawing.Size(91, 27)
        Me.cmd_Close.TabIndex = 12
        Me.cmd_Close.Text = "خروج"
        Me.cmd_Close.UseCompatibleTextRendering = True
        Me.cmd_Close.UseVisualStyleBackColor = True
        '
        'Cmd_Save
        '
        Me.Cmd_Save.Location = New System.Drawing.Point(324, 140)
        Me.Cmd_Save.Name = "Cmd_Save"
        Me.Cmd_Save.Size = New System.Drawing.Size(91, 27)
        Me.Cmd_Save.TabIndex = 11
        Me.Cmd_Save.Text = "ذخیره"
        Me.Cmd_Save.UseCompatibleTextRendering = True
        Me.Cmd_Save.UseVisualStyleBackColor = True
        '
        'FrmFastReportAdd
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(427, 179)
        Me.Controls.Add(Me.cmd_Close)
        Me.Controls.Add(Me.Cmd_Save)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtvcDesc)
        Me.Controls.Add(Me.txtvcName)
        Me.Controls.Add(Me.txtvcCode)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FrmFastReportAdd"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtvcCode As GALVANIX.RALDATEC_TextBox
    Friend WithEvents txtvcName As GALVANIX.RALDATEC_TextBox
    Friend WithEvents txtvcDesc As GALVANIX.RALDATEC_TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmd_Close As System.Windows.Forms.Button
    Friend WithEvents Cmd_Save As System.Windows.Forms.Button
End Class
