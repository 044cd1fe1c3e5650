<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_FormatCell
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_FormatCell))
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonLabel3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.t_decimal = New System.Windows.Forms.NumericUpDown
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonLabel12 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.listType = New ComponentFactory.Krypton.Toolkit.KryptonListBox
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.c_exit = New GALVANIX.RALDATEC_ButtonKrypton
        Me.c_run = New GALVANIX.RALDATEC_ButtonKrypton
        Me.t_sample = New GALVANIX.RALDATEC_TextBox
        Me.t_null_value = New GALVANIX.RALDATEC_TextBox
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        CType(Me.t_decimal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.c_exit)
        Me.KryptonPanel.Controls.Add(Me.c_run)
        Me.KryptonPanel.Controls.Add(Me.t_sample)
        Me.KryptonPanel.Controls.Add(Me.KryptonLabel3)
        Me.KryptonPanel.Controls.Add(Me.KryptonLabel2)
        Me.KryptonPanel.Controls.Add(Me.t_decimal)
        Me.KryptonPanel.Controls.Add(Me.t_null_value)
        Me.KryptonPanel.Controls.Add(Me.KryptonLabel1)
        Me.KryptonPanel.Controls.Add(Me.KryptonLabel12)
        Me.KryptonPanel.Controls.Add(Me.listType)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.KryptonPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.KryptonPanel.Size = New System.Drawing.Size(380, 223)
        Me.KryptonPanel.TabIndex = 0
        '
        'KryptonLabel3
        '
        Me.KryptonLabel3.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalControl
        Me.KryptonLabel3.Location = New System.Drawing.Point(139, 91)
        Me.KryptonLabel3.Name = "KryptonLabel3"
        Me.KryptonLabel3.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.KryptonLabel3.Size = New System.Drawing.Size(98, 20)
        Me.KryptonLabel3.StateCommon.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.KryptonLabel3.TabIndex = 140
        Me.KryptonLabel3.Text = "Decimal Places"
        Me.KryptonLabel3.Values.ExtraText = ""
        Me.KryptonLabel3.Values.Image = Nothing
        Me.KryptonLabel3.Values.Text = "Decimal Places"
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalControl
        Me.KryptonLabel2.Location = New System.Drawing.Point(139, 64)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.KryptonLabel2.Size = New System.Drawing.Size(70, 20)
        Me.KryptonLabel2.StateCommon.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.KryptonLabel2.TabIndex = 139
        Me.KryptonLabel2.Text = "Null Value"
        Me.KryptonLabel2.Values.ExtraText = ""
        Me.KryptonLabel2.Values.Image = Nothing
        Me.KryptonLabel2.Values.Text = "Null Value"
        '
        't_decimal
        '
        Me.t_decimal.Location = New System.Drawing.Point(246, 91)
        Me.t_decimal.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.t_decimal.Name = "t_decimal"
        Me.t_decimal.Size = New System.Drawing.Size(120, 20)
        Me.t_decimal.TabIndex = 3
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalControl
        Me.KryptonLabel1.Location = New System.Drawing.Point(139, 38)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.KryptonLabel1.Size = New System.Drawing.Size(54, 20)
        Me.KryptonLabel1.StateCommon.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.KryptonLabel1.TabIndex = 136
        Me.KryptonLabel1.Text = "Sample"
        Me.KryptonLabel1.Values.ExtraText = ""
        Me.KryptonLabel1.Values.Image = Nothing
        Me.KryptonLabel1.Values.Text = "Sample"
        '
        'KryptonLabel12
        '
        Me.KryptonLabel12.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.NormalControl
        Me.KryptonLabel12.Location = New System.Drawing.Point(13, 12)
        Me.KryptonLabel12.Name = "KryptonLabel12"
        Me.KryptonLabel12.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.KryptonLabel12.Size = New System.Drawing.Size(86, 20)
        Me.KryptonLabel12.StateCommon.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.KryptonLabel12.TabIndex = 135
        Me.KryptonLabel12.Text = "Format Type"
        Me.KryptonLabel12.Values.ExtraText = ""
        Me.KryptonLabel12.Values.Image = Nothing
        Me.KryptonLabel12.Values.Text = "Format Type"
        '
        'listType
        '
        Me.listType.BackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.InputControlStandalone
        Me.listType.BorderStyle = ComponentFactory.Krypton.Toolkit.PaletteBorderStyle.InputControlStandalone
        Me.listType.Items.AddRange(New Object() {"No Formatting", "Numeric"})
        Me.listType.ItemStyle = ComponentFactory.Krypton.Toolkit.ButtonStyle.InputControl
        Me.listType.Location = New System.Drawing.Point(13, 38)
        Me.listType.Name = "listType"
        Me.listType.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.listType.Size = New System.Drawing.Size(120, 166)
        Me.listType.TabIndex = 0
        '
        'c_exit
        '
        Me.c_exit.BackgroundImage = CType(resources.GetObject("c_exit.BackgroundImage"), System.Drawing.Image)
        Me.c_exit.ButtonStyle = ComponentFactory.Krypton.Toolkit.ButtonStyle.Standalone
        Me.c_exit.Location = New System.Drawing.Point(282, 180)
        Me.c_exit.Name = "c_exit"
        Me.c_exit.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.c_exit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.c_exit.Size = New System.Drawing.Size(84, 24)
        Me.c_exit.StateCommon.Content.Image.ImageH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.c_exit.StateCommon.Content.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.c_exit.StateCommon.Content.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Center
        Me.c_exit.TabIndex = 142
        Me.c_exit.Text = "Cancel"
        Me.c_exit.U_Icon_24_24 = GALVANIX.Noe_Icon_24.None
        Me.c_exit.U_Icon_32_32 = GALVANIX.Noe_Icon_32.None
        Me.c_exit.U_Password = "PASSWORD_PLACEHOLDER"
        Me.c_exit.Values.ExtraText = ""
        Me.c_exit.Values.Image = Nothing
        Me.c_exit.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.c_exit.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.c_exit.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.c_exit.Values.Text = "Cancel"
        '
        'c_run
        '
        Me.c_run.BackgroundImage = CType(resources.GetObject("c_run.BackgroundImage"), System.Drawing.Image)
        Me.c_run.ButtonStyle = ComponentFactory.Krypton.Toolkit.ButtonStyle.Standalone
        Me.c_run.Location = New System.Drawing.Point(192, 180)
        Me.c_run.Name = "c_run"
        Me.c_run.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Global
        Me.c_run.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.c_run.Size = New System.Drawing.Size(84, 24)
        Me.c_run.StateCommon.Content.Image.ImageH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.c_run.StateCommon.Content.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.c_run.StateCommon.Content.ShortText.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Center
        Me.c_run.TabIndex = 141
        Me.c_run.Text = "OK"
        Me.c_run.U_Icon_24_24 = GALVANIX.Noe_Icon_24.None
        Me.c_run.U_Icon_32_32 = GALVANIX.Noe_Icon_32.None
        Me.c_run.U_Password = "PASSWORD_PLACEHOLDER"
        Me.c_run.Values.ExtraText = ""
        Me.c_run.Values.Image = Nothing
        Me.c_run.Values.ImageStates.ImageCheckedNormal = Nothing
        Me.c_run.Values.ImageStates.ImageCheckedPressed = Nothing
        Me.c_run.Values.ImageStates.ImageCheckedTracking = Nothing
        Me.c_run.Values.Text = "OK"
        '
        't_sample
        '
        Me.t_sample.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.t_sample.Location = New System.Drawing.Point(246, 36)
        Me.t_sample.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.t_sample.Name = "t_sample"
        Me.t_sample.ReadOnly = True
        Me.t_sample.Size = New System.Drawing.Size(120, 20)
        Me.t_sample.TabIndex = 1
        Me.t_sample.TabStop = False
        Me.t_sample.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.t_sample.U_Focus_Color = System.Drawing.Color.Empty
        Me.t_sample.U_Insert_Default = False
        Me.t_sample.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.t_sample.U_Leave_With_Arrow = False
        Me.t_sample.U_Leave_With_Enter = False
        Me.t_sample.U_OldValue = Nothing
        Me.t_sample.U_Password = Nothing
        Me.t_sample.U_Supress_Enter = False
        Me.t_sample.U_Text = Nothing
        Me.t_sample.U_Tol_Adad = 10
        Me.t_sample.U_Tol_Ashar = 3
        Me.t_sample.U_Type_Text = GALVANIX.Get_Noe._None
        '
        't_null_value
        '
        Me.t_null_value.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.t_null_value.Location = New System.Drawing.Point(246, 64)
        Me.t_null_value.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.t_null_value.Name = "t_null_value"
        Me.t_null_value.Size = New System.Drawing.Size(120, 20)
        Me.t_null_value.TabIndex = 2
        Me.t_null_value.U_Enter_Langueg = GALVANIX.Get_Langueg.None
        Me.t_null_value.U_Focus_Color = System.Drawing.Color.Empty
        Me.t_null_value.U_Insert_Default = False
        Me.t_null_value.U_Leave_Langueg = GALVANIX.Get_Langueg.None
        Me.t_null_value.U_Leave_With_Arrow = False
        Me.t_null_value.U_Leave_With_Enter = False
        Me.t_null_value.U_OldValue = Nothing
        Me.t_null_value.U_Password = Nothing
        Me.t_null_value.U_Supress_Enter = False
        Me.t_null_value.U_Text = Nothing
        Me.t_null_value.U_Tol_Adad = 10
        Me.t_null_value.U_Tol_Ashar = 3
        Me.t_null_value.U_Type_Text = GALVANIX.Get_Noe._None
        '
        'Frm_FormatCell
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(380, 223)
        Me.Controls.Add(Me.KryptonPanel)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_FormatCell"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Format String Dialog"
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.KryptonPanel.PerformLayout()
        CType(Me.t_decimal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents listType As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents KryptonLabel12 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents t_null_value As GALVANIX.RALDATEC_TextBox
    Friend WithEvents KryptonLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents t_decimal As System.Windows.Forms.NumericUpDown
    Friend WithEvents t_sample As GALVANIX.RALDATEC_TextBox
    Friend WithEvents KryptonLabel3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents c_exit As GALVANIX.RALDATEC_ButtonKrypton
    Friend WithEvents c_run As GALVANIX.RALDATEC_ButtonKrypton
End Class
