<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Replace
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Replace))
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.btnReplaceAll = New GALVANIX.RALDATEC_ButtonKrypton
        Me.btnReplace = New GALVANIX.RALDATEC_ButtonKrypton
        Me.txtReplacementText = New GALVANIX.RALDATEC_TextBox
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.chkMatchCase = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.btnFindNext = New GALVANIX.RALDATEC_ButtonKrypton
        Me.btnFind = New GALVANIX.RALDATEC_ButtonKrypton
        Me.txtSearchTerm = New GALVANIX.RALDATEC_TextBox
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.btnReplaceAll)
        Me.KryptonPanel.Controls.Add(Me.btnReplace)
        Me.KryptonPanel.Controls.Add(Me.txtReplacementText)
        Me.KryptonPanel.Controls.Add(Me.KryptonLabel2)
        Me.KryptonPanel.Controls.Add(Me.chkMatchCase)
        Me.KryptonPanel.Controls.Add(Me.btnFindNext)
        Me.KryptonPanel.Controls.Add(Me.btnFind)
        Me.KryptonPanel.Controls.Add(Me.txtSearchTerm)
        Me.KryptonPanel.Controls.Add(Me.KryptonLabel1)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.KryptonPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.KryptonPanel.Size = New System.Drawing.Size(395, 165)
        Me.KryptonPanel.TabIndex = 0
        '
        'btnReplaceAll
        '
        Me.btnReplaceAll.BackgroundImage = CType(resources.GetObject("btnReplaceAll.BackgroundImage"), System.Drawing.Image)
        Me.btnReplaceAll.ButtonStyle = ComponentFactory.Krypton.Toolkit.ButtonStyle.Standalone
        Me.btnReplaceAll.Location = New System.Drawing.Point(299, 111)
        Me.btnReplaceAll.Name = "btnReplaceAll"
        Me.btnReplaceAll.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.btnReplaceAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnReplaceAll.Size = New System.Drawing.Size(84, 24)
        Me.btnReplaceAll.StateCommon.Content.Image.ImageH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.btnReplaceAll.StateCommon.Content.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnReplaceAll.StateCommon.Content.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Center
        Me.btnReplaceAll.TabIndex = 145
        Me.btnReplaceAll.Text = "Replace &All"
        Me.btnReplaceAll.U_Icon_24_24 = GALVANIX.Noe_Icon_24.None
        Me.btnReplaceAll.U_Icon_32_32 = GALVANIX.Noe_Icon_32.None
        Me.btnReplaceAll.U_Password = "RALDATEC123456RALDATEC"
        Me.btnReplaceAll.Values.ExtraText = ""
        Me.btnReplaceAll.Values.Image = Nothing
        Me.btnReplaceAll.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnReplaceAll.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnReplaceAll.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnReplaceAll.Values.Text = "Replace &All"
        '
        'btnReplace
        '
        Me.btnReplace.BackgroundImage = CType(resources.GetObject("btnReplace.BackgroundImage"), System.Drawing.Image)
        Me.btnReplace.ButtonStyle = ComponentFactory.Krypton.Toolkit.ButtonStyle.Standalone
        Me.btnReplace.Location = New System.Drawing.Point(299, 81)
        Me.btnReplace.Name = "btnReplace"
        Me.btnReplace.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.btnReplace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnReplace.Size = New System.Drawing.Size(84, 24)
        Me.btnReplace.StateCommon.Content.Image.ImageH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.btnReplace.StateCommon.Content.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnReplace.StateCommon.Content.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Center
        Me.btnReplace.TabIndex = 144
        Me.btnReplace.Text = "&Replace"
        Me.btnReplace.U_Icon_24_24 = GALVANIX.Noe_Icon_24.None
        Me.btnReplace.U_Icon_32_32 = GALVANIX.Noe_Icon_32.None
        Me.btnReplace.U_Password = "RALDATEC123456RALDATEC"
        Me.btnReplace.Values.ExtraText = ""
        Me.btnReplace.Values.Image = Nothing
        Me.btnReplace.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnReplace.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnReplace.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnReplace.Values.Text = "&Replace"
        '
        'txtReplacementText
        '
        Me.txtReplacementText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReplacementText.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txtReplacementText.Location = New System.Drawing.Point(12, 95)
        Me.txtReplacementText.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtReplacementText.Name = "txtReplacementText"
        Me.txtReplacementText.Size = New System.Drawing.Size(272, 23)
        Me.txtReplacementText.TabIndex = 143
        Me.txtReplacementText.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.txtReplacementText.U_Focus_Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtReplacementText.U_Insert_Default = False
        Me.txtReplacementText.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.txtReplacementText.U_Leave_With_Arrow = True
        Me.txtReplacementText.U_Leave_With_Enter = True
        Me.txtReplacementText.U_OldValue = Nothing
        Me.txtReplacementText.U_Password = "RALDATEC123456RALDATEC"
        Me.txtReplacementText.U_Supress_Enter = True
        Me.txtReplacementText.U_Text = ""
        Me.txtReplacementText.U_Tol_Adad = 1000
        Me.txtReplacementText.U_Tol_Ashar = 3
        Me.txtReplacementText.U_Type_Text = GALVANIX.Get_Noe._None
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalPanel
        Me.KryptonLabel2.Location = New System.Drawing.Point(12, 68)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.KryptonLabel2.Size = New System.Drawing.Size(97, 20)
        Me.KryptonLabel2.StateCommon.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.KryptonLabel2.TabIndex = 142
        Me.KryptonLabel2.Text = "Replace With :"
        Me.KryptonLabel2.Values.ExtraText = ""
        Me.KryptonLabel2.Values.Image = Nothing
        Me.KryptonLabel2.Values.Text = "Replace With :"
        '
        'chkMatchCase
        '
        Me.chkMatchCase.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalPanel
        Me.chkMatchCase.Location = New System.Drawing.Point(14, 125)
        Me.chkMatchCase.Name = "chkMatchCase"
        Me.chkMatchCase.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.chkMatchCase.Size = New System.Drawing.Size(81, 19)
        Me.chkMatchCase.TabIndex = 141
        Me.chkMatchCase.Text = "Match Case"
        Me.chkMatchCase.Values.ExtraText = ""
        Me.chkMatchCase.Values.Image = Nothing
        Me.chkMatchCase.Values.Text = "Match Case"
        '
        'btnFindNext
        '
        Me.btnFindNext.BackgroundImage = CType(resources.GetObject("btnFindNext.BackgroundImage"), System.Drawing.Image)
        Me.btnFindNext.ButtonStyle = ComponentFactory.Krypton.Toolkit.ButtonStyle.Standalone
        Me.btnFindNext.Location = New System.Drawing.Point(299, 51)
        Me.btnFindNext.Name = "btnFindNext"
        Me.btnFindNext.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.btnFindNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnFindNext.Size = New System.Drawing.Size(84, 24)
        Me.btnFindNext.StateCommon.Content.Image.ImageH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.btnFindNext.StateCommon.Content.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnFindNext.StateCommon.Content.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Center
        Me.btnFindNext.TabIndex = 140
        Me.btnFindNext.Text = "Find &Next"
        Me.btnFindNext.U_Icon_24_24 = GALVANIX.Noe_Icon_24.None
        Me.btnFindNext.U_Icon_32_32 = GALVANIX.Noe_Icon_32.None
        Me.btnFindNext.U_Password = "RALDATEC123456RALDATEC"
        Me.btnFindNext.Values.ExtraText = ""
        Me.btnFindNext.Values.Image = Nothing
        Me.btnFindNext.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnFindNext.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnFindNext.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnFindNext.Values.Text = "Find &Next"
        '
        'btnFind
        '
        Me.btnFind.BackgroundImage = CType(resources.GetObject("btnFind.BackgroundImage"), System.Drawing.Image)
        Me.btnFind.ButtonStyle = ComponentFactory.Krypton.Toolkit.ButtonStyle.Standalone
        Me.btnFind.Location = New System.Drawing.Point(299, 21)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.btnFind.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnFind.Size = New System.Drawing.Size(84, 24)
        Me.btnFind.StateCommon.Content.Image.ImageH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.btnFind.StateCommon.Content.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnFind.StateCommon.Content.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Center
        Me.btnFind.TabIndex = 139
        Me.btnFind.Text = "&Find"
        Me.btnFind.U_Icon_24_24 = GALVANIX.Noe_Icon_24.None
        Me.btnFind.U_Icon_32_32 = GALVANIX.Noe_Icon_32.None
        Me.btnFind.U_Password = "RALDATEC123456RALDATEC"
        Me.btnFind.Values.ExtraText = ""
        Me.btnFind.Values.Image = Nothing
        Me.btnFind.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.btnFind.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.btnFind.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.btnFind.Values.Text = "&Find"
        '
        'txtSearchTerm
        '
        Me.txtSearchTerm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearchTerm.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txtSearchTerm.Location = New System.Drawing.Point(12, 39)
        Me.txtSearchTerm.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSearchTerm.Name = "txtSearchTerm"
        Me.txtSearchTerm.Size = New System.Drawing.Size(272, 23)
        Me.txtSearchTerm.TabIndex = 138
        Me.txtSearchTerm.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.txtSearchTerm.U_Focus_Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtSearchTerm.U_Insert_Default = False
        Me.txtSearchTerm.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.txtSearchTerm.U_Leave_With_Arrow = True
        Me.txtSearchTerm.U_Leave_With_Enter = True
        Me.txtSearchTerm.U_OldValue = Nothing
        Me.txtSearchTerm.U_Password = "RALDATEC123456RALDATEC"
        Me.txtSearchTerm.U_Supress_Enter = True
        Me.txtSearchTerm.U_Text = ""
        Me.txtSearchTerm.U_Tol_Adad = 1000
        Me.txtSearchTerm.U_Tol_Ashar = 3
        Me.txtSearchTerm.U_Type_Text = GALVANIX.Get_Noe._None
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalPanel
        Me.KryptonLabel1.Location = New System.Drawing.Point(12, 12)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.KryptonLabel1.Size = New System.Drawing.Size(83, 20)
        Me.KryptonLabel1.StateCommon.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.KryptonLabel1.TabIndex = 137
        Me.KryptonLabel1.Text = "Search For :"
        Me.KryptonLabel1.Values.ExtraText = ""
        Me.KryptonLabel1.Values.Image = Nothing
        Me.KryptonLabel1.Values.Text = "Search For :"
        '
        'Frm_Replace
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(395, 165)
        Me.Controls.Add(Me.KryptonPanel)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.Name = "Frm_Replace"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Find Text"
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.KryptonPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents KryptonLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents btnFindNext As GALVANIX.RALDATEC_ButtonKrypton
    Friend WithEvents btnFind As GALVANIX.RALDATEC_ButtonKrypton
    Friend WithEvents txtSearchTerm As GALVANIX.RALDATEC_TextBox
    Friend WithEvents chkMatchCase As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents btnReplaceAll As GALVANIX.RALDATEC_ButtonKrypton
    Friend WithEvents btnReplace As GALVANIX.RALDATEC_ButtonKrypton
    Friend WithEvents txtReplacementText As GALVANIX.RALDATEC_TextBox
    Friend WithEvents KryptonLabel2 As ComponentFactory.Krypton.Toolkit.KryptonLabel

End Class
