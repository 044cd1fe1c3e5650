<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Find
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Find))
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.chk_open = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkMatchCase = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtSearchTerm = New GALVANIX.RALDATEC_TextBox()
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.btnFind = New GALVANIX.RALDATEC_ButtonKrypton()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.chk_open)
        Me.KryptonPanel.Controls.Add(Me.chkMatchCase)
        Me.KryptonPanel.Controls.Add(Me.btnFind)
        Me.KryptonPanel.Controls.Add(Me.txtSearchTerm)
        Me.KryptonPanel.Controls.Add(Me.KryptonLabel1)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.Size = New System.Drawing.Size(359, 122)
        Me.KryptonPanel.TabIndex = 0
        '
        'chk_open
        '
        Me.chk_open.Location = New System.Drawing.Point(188, 94)
        Me.chk_open.Name = "chk_open"
        Me.chk_open.Size = New System.Drawing.Size(155, 20)
        Me.chk_open.StateCommon.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.chk_open.TabIndex = 142
        Me.chk_open.Values.Text = "باز کردن مقدار پیدا شده"
        '
        'chkMatchCase
        '
        Me.chkMatchCase.Location = New System.Drawing.Point(225, 72)
        Me.chkMatchCase.Name = "chkMatchCase"
        Me.chkMatchCase.Size = New System.Drawing.Size(118, 20)
        Me.chkMatchCase.StateCommon.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.chkMatchCase.TabIndex = 141
        Me.chkMatchCase.Values.Text = "دقیقا همان مقدار"
        '
        'txtSearchTerm
        '
        Me.txtSearchTerm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearchTerm.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txtSearchTerm.Location = New System.Drawing.Point(102, 39)
        Me.txtSearchTerm.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSearchTerm.Name = "txtSearchTerm"
        Me.txtSearchTerm.Size = New System.Drawing.Size(241, 23)
        Me.txtSearchTerm.TabIndex = 138
        Me.txtSearchTerm.U_Ejbari = False
        Me.txtSearchTerm.U_Enter_Langueg = GALVANIX.Get_Langueg.Ramz
        Me.txtSearchTerm.U_Focus_Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtSearchTerm.U_Insert_Default = False
        Me.txtSearchTerm.U_Leave_Langueg = GALVANIX.Get_Langueg.English
        Me.txtSearchTerm.U_Leave_With_Arrow = True
        Me.txtSearchTerm.U_Leave_With_Enter = True
        Me.txtSearchTerm.U_OldValue = Nothing
        Me.txtSearchTerm.U_Password = "SHB123456SHB"
        Me.txtSearchTerm.U_Supress_Enter = True
        Me.txtSearchTerm.U_Text = ""
        Me.txtSearchTerm.U_Tol_Adad = 1000
        Me.txtSearchTerm.U_Tol_Ashar = New Decimal(New Integer() {3, 0, 0, 0})
        Me.txtSearchTerm.U_Type_Text = GALVANIX.Get_Noe.Matn
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.Location = New System.Drawing.Point(252, 12)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.KryptonLabel1.Size = New System.Drawing.Size(91, 20)
        Me.KryptonLabel1.StateCommon.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.KryptonLabel1.TabIndex = 137
        Me.KryptonLabel1.Values.Text = "جستجو برای :"
        '
        'btnFind
        '
        Me.btnFind.BackgroundImage = CType(resources.GetObject("btnFind.BackgroundImage"), System.Drawing.Image)
        Me.btnFind.Location = New System.Drawing.Point(12, 38)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnFind.Size = New System.Drawing.Size(84, 24)
        Me.btnFind.StateCommon.Content.Image.ImageH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.btnFind.StateCommon.Content.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnFind.StateCommon.Content.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Center
        Me.btnFind.TabIndex = 139
        Me.btnFind.U_Icon_24_24 = GALVANIX.Noe_Icon_24.None
        Me.btnFind.U_Icon_32_32 = GALVANIX.Noe_Icon_32.None
        Me.btnFind.U_Password = "SHB123456SHB"
        Me.btnFind.Values.Text = "جستجو"
        '
        'Frm_Find
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(359, 122)
        Me.Controls.Add(Me.KryptonPanel)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.Name = "Frm_Find"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "جستجو"
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.KryptonPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents btnFind As GALVANIX.RALDATEC_ButtonKrypton
    Friend WithEvents txtSearchTerm As GALVANIX.RALDATEC_TextBox
    Friend WithEvents chkMatchCase As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chk_open As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
End Class
