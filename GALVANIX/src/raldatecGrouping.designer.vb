<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class raldatecGrouping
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
        Me.cboSavedReports = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnLoadReport = New System.Windows.Forms.Button()
        Me.btnSaveNew = New System.Windows.Forms.Button()
        Me.btnRun = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BtnChart = New System.Windows.Forms.Button()
        Me.grpNemodar = New System.Windows.Forms.GroupBox()
        Me.lstNemodar = New System.Windows.Forms.CheckedListBox()
        Me.cboNemodar = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lstConditions = New GALVANIX.raldatecSelectFields()
        Me.lstGroups = New GALVANIX.raldatecSelectFields()
        Me.lstFields = New GALVANIX.raldatecSelectFields()
        Me.grpNemodar.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboSavedReports
        '
        Me.cboSavedReports.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSavedReports.FormattingEnabled = True
        Me.cboSavedReports.Location = New System.Drawing.Point(604, 152)
        Me.cboSavedReports.Name = "cboSavedReports"
        Me.cboSavedReports.Size = New System.Drawing.Size(215, 22)
        Me.cboSavedReports.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.cboSavedReports, "لیست گزارشات ذخیره شده")
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(825, 152)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 14)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "لیست گزارشات"
        '
        'btnUpdate
        '
        Me.btnUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpdate.BackgroundImage = My.Resources.Resources.DeleteHS
        Me.btnUpdate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUpdate.FlatAppearance.BorderSize = 0
        Me.btnUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnUpdate.Location = New System.Drawing.Point(514, 152)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(24, 22)
        Me.btnUpdate.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.btnUpdate, "برای حذف گزارش انتخابی این دکمه را فشار دهید")
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnLoadReport
        '
        Me.btnLoadReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLoadReport.BackgroundImage = My.Resources.Resources.RepeatHS
        Me.btnLoadReport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnLoadReport.FlatAppearance.BorderSize = 0
        Me.btnLoadReport.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnLoadReport.Location = New System.Drawing.Point(544, 152)
        Me.btnLoadReport.Name = "btnLoadReport"
        Me.btnLoadReport.Size = New System.Drawing.Size(24, 22)
        Me.btnLoadReport.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.btnLoadReport, "برای بازیابی گزارش انتخابی این دکمه را فشار دهید")
        Me.btnLoadReport.UseVisualStyleBackColor = True
        '
        'btnSaveNew
        '
        Me.btnSaveNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveNew.BackgroundImage = My.Resources.Resources.saveHS
        Me.btnSaveNew.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSaveNew.FlatAppearance.BorderSize = 0
        Me.btnSaveNew.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSaveNew.Location = New System.Drawing.Point(574, 152)
        Me.btnSaveNew.Name = "btnSaveNew"
        Me.btnSaveNew.Size = New System.Drawing.Size(24, 22)
        Me.btnSaveNew.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.btnSaveNew, "برای ذخیره گزارش یا تنظیمات انجام شده این دکمه را فشار دهید")
        Me.btnSaveNew.UseVisualStyleBackColor = True
        '
        'btnRun
        '
        Me.btnRun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRun.BackgroundImage = My.Resources.Resources.PrintPreviewHS
        Me.btnRun.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnRun.FlatAppearance.BorderSize = 0
        Me.btnRun.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRun.Location = New System.Drawing.Point(484, 152)
        Me.btnRun.Name = "btnRun"
        Me.btnRun.Size = New System.Drawing.Size(24, 22)
        Me.btnRun.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.btnRun, "برای اجرای گزارش این دکمه را فشار دهید")
        Me.btnRun.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ShowAlways = True
        '
        'BtnChart
        '
        Me.BtnChart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnChart.BackgroundImage = My.Resources.Resources.statics_2
        Me.BtnChart.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BtnChart.FlatAppearance.BorderSize = 0
        Me.BtnChart.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnChart.Location = New System.Drawing.Point(454, 152)
        Me.BtnChart.Name = "BtnChart"
        Me.BtnChart.Size = New System.Drawing.Size(24, 22)
        Me.BtnChart.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.BtnChart, "برای ایجاد نمودار این دکمه را فشار دهید")
        Me.BtnChart.UseVisualStyleBackColor = True
        '
        'grpNemodar
        '
        Me.grpNemodar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpNemodar.Controls.Add(Me.Label2)
        Me.grpNemodar.Controls.Add(Me.cboNemodar)
        Me.grpNemodar.Controls.Add(Me.lstNemodar)
        Me.grpNemodar.Location = New System.Drawing.Point(3, 3)
        Me.grpNemodar.Name = "grpNemodar"
        Me.grpNemodar.Size = New System.Drawing.Size(209, 147)
        Me.grpNemodar.TabIndex = 15
        Me.grpNemodar.TabStop = False
        Me.grpNemodar.Text = "نمودار"
        '
        'lstNemodar
        '
        Me.lstNemodar.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstNemodar.CheckOnClick = True
        Me.lstNemodar.FormattingEnabled = True
        Me.lstNemodar.IntegralHeight = False
        Me.lstNemodar.Location = New System.Drawing.Point(3, 41)
        Me.lstNemodar.Name = "lstNemodar"
        Me.lstNemodar.Size = New System.Drawing.Size(203, 103)
        Me.lstNemodar.TabIndex = 0
        '
        'cboNemodar
        '
        Me.cboNemodar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboNemodar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNemodar.FormattingEnabled = True
        Me.cboNemodar.Location = New System.Drawing.Point(6, 13)
        Me.cboNemodar.Name = "cboNemodar"
        Me.cboNemodar.Size = New System.Drawing.Size(124, 22)
        Me.cboNemodar.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(136, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 14)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "مبنای نمودار"
        '
        'lstConditions
        '
        Me.lstConditions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstConditions.bHaveAction = True
        Me.lstConditions.bHaveCondition = True
        Me.lstConditions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstConditions.DM_Action = "vcFarsiName"
        Me.lstConditions.DM_Fields = "vcFarsiName"
        Me.lstConditions.DM_List = "vcFarsiName"
        Me.lstConditions.dtAction = Nothing
        Me.lstConditions.dtFields = Nothing
        Me.lstConditions.dtlistBox = Nothing
        Me.lstConditions.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lstConditions.Location = New System.Drawing.Point(218, 3)
        Me.lstConditions.Name = "lstConditions"
        Me.lstConditions.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lstConditions.Size = New System.Drawing.Size(226, 147)
        Me.lstConditions.TabIndex = 13
        Me.lstConditions.VM_Action = "vcLatinName"
        Me.lstConditions.VM_Fields = "vcLatinName"
        Me.lstConditions.VM_List = "vcLatinName"
        '
        'lstGroups
        '
        Me.lstGroups.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstGroups.bHaveAction = True
        Me.lstGroups.bHaveCondition = False
        Me.lstGroups.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstGroups.DM_Action = "vcFarsiName"
        Me.lstGroups.DM_Fields = "vcFarsiName"
        Me.lstGroups.DM_List = "vcFarsiName"
        Me.lstGroups.dtAction = Nothing
        Me.lstGroups.dtFields = Nothing
        Me.lstGroups.dtlistBox = Nothing
        Me.lstGroups.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lstGroups.Location = New System.Drawing.Point(450, 3)
        Me.lstGroups.Name = "lstGroups"
        Me.lstGroups.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lstGroups.Size = New System.Drawing.Size(226, 147)
        Me.lstGroups.TabIndex = 3
        Me.lstGroups.VM_Action = "vcLatinName"
        Me.lstGroups.VM_Fields = "vcLatinName"
        Me.lstGroups.VM_List = "vcLatinName"
        '
        'lstFields
        '
        Me.lstFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFields.bHaveAction = False
        Me.lstFields.bHaveCondition = False
        Me.lstFields.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstFields.DM_Action = "vcFarsiName"
        Me.lstFields.DM_Fields = "vcFarsiName"
        Me.lstFields.DM_List = "vcFarsiName"
        Me.lstFields.dtAction = Nothing
        Me.lstFields.dtFields = Nothing
        Me.lstFields.dtlistBox = Nothing
        Me.lstFields.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lstFields.Location = New System.Drawing.Point(682, 3)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lstFields.Size = New System.Drawing.Size(226, 147)
        Me.lstFields.TabIndex = 2
        Me.lstFields.VM_Action = "vcLatinName"
        Me.lstFields.VM_Fields = "vcLatinName"
        Me.lstFields.VM_List = "vcLatinName"
        '
        'raldatecGrouping
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.grpNemodar)
        Me.Controls.Add(Me.BtnChart)
        Me.Controls.Add(Me.lstConditions)
        Me.Controls.Add(Me.btnRun)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.btnLoadReport)
        Me.Controls.Add(Me.btnSaveNew)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboSavedReports)
        Me.Controls.Add(Me.lstGroups)
        Me.Controls.Add(Me.lstFields)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Name = "raldatecGrouping"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Size = New System.Drawing.Size(912, 177)
        Me.grpNemodar.ResumeLayout(False)
        Me.grpNemodar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstGroups As GALVANIX.raldatecSelectFields
    Friend WithEvents lstFields As GALVANIX.raldatecSelectFields
    Friend WithEvents cboSavedReports As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnLoadReport As System.Windows.Forms.Button
    Friend WithEvents btnSaveNew As System.Windows.Forms.Button
    Friend WithEvents btnRun As System.Windows.Forms.Button
    Friend WithEvents lstConditions As GALVANIX.raldatecSelectFields
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents BtnChart As System.Windows.Forms.Button
    Friend WithEvents grpNemodar As System.Windows.Forms.GroupBox
    Friend WithEvents lstNemodar As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboNemodar As System.Windows.Forms.ComboBox

End Class
