<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFastReportList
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
        Me.dgrMaster = New GALVANIX.MyDataGrid()
        Me.Cmd_New = New System.Windows.Forms.Button()
        Me.cmd_Edit = New System.Windows.Forms.Button()
        Me.cmd_Delete = New System.Windows.Forms.Button()
        Me.cmd_Design = New System.Windows.Forms.Button()
        Me.cmd_Preview = New System.Windows.Forms.Button()
        Me.cmd_Close = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'dgrMaster
        '
        Me.dgrMaster.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgrMaster.Dock = System.Windows.Forms.DockStyle.Top
        Me.dgrMaster.dtFilters = Nothing
        Me.dgrMaster.dtMain = Nothing
        Me.dgrMaster.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.dgrMaster.Location = New System.Drawing.Point(0, 0)
        Me.dgrMaster.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dgrMaster.Name = "dgrMaster"
        Me.dgrMaster.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.dgrMaster.Size = New System.Drawing.Size(660, 302)
        Me.dgrMaster.TabIndex = 7
        Me.dgrMaster.U_ColumnForGroupingIndex = Nothing
        Me.dgrMaster.U_ColumnForGroupingNoRepeat = False
        Me.dgrMaster.U_DrawRowNumber = True
        Me.dgrMaster.U_EnableAdding = False
        Me.dgrMaster.U_Show_Calc = False
        Me.dgrMaster.U_Show_Right_Menu = False
        Me.dgrMaster.U_Show_Right_Menu_Format = False
        Me.dgrMaster.U_Show_Search = True
        Me.dgrMaster.U_ShowStatusBar = True
        Me.dgrMaster.U_SimulateSheetExcel = False
        Me.dgrMaster.U_TedColumns = Nothing
        Me.dgrMaster.U_UniqeColor = False
        Me.dgrMaster.U_UniqeColorRow = System.Drawing.Color.Empty
        '
        'Cmd_New
        '
        Me.Cmd_New.Location = New System.Drawing.Point(557, 309)
        Me.Cmd_New.Name = "Cmd_New"
        Me.Cmd_New.Size = New System.Drawing.Size(91, 27)
        Me.Cmd_New.TabIndex = 8
        Me.Cmd_New.Text = "جدید"
        Me.Cmd_New.UseCompatibleTextRendering = True
        Me.Cmd_New.UseVisualStyleBackColor = True
        '
        'cmd_Edit
        '
        Me.cmd_Edit.Location = New System.Drawing.Point(460, 309)
        Me.cmd_Edit.Name = "cmd_Edit"
        Me.cmd_Edit.Size = New System.Drawing.Size(91, 27)
        Me.cmd_Edit.TabIndex = 9
        Me.cmd_Edit.Text = "اصلاح"
        Me.cmd_Edit.UseCompatibleTextRendering = True
        Me.cmd_Edit.UseVisualStyleBackColor = True
        '
        'cmd_Delete
        '
        Me.cmd_Delete.Location = New System.Drawing.Point(363, 309)
        Me.cmd_Delete.Name = "cmd_Delete"
        Me.cmd_Delete.Size = New System.Drawing.Size(91, 27)
        Me.cmd_Delete.TabIndex = 10
        Me.cmd_Delete.Text = "حذف"
        Me.cmd_Delete.UseCompatibleTextRendering = True
        Me.cmd_Delete.UseVisualStyleBackColor = True
        '
        'cmd_Design
        '
        Me.cmd_Design.Location = New System.Drawing.Point(266, 309)
        Me.cmd_Design.Name = "cmd_Design"
        Me.cmd_Design.Size = New System.Drawing.Size(91, 27)
        Me.cmd_Design.TabIndex = 11
        Me.cmd_Design.Text = "طراحی"
        Me.cmd_Design.UseCompatibleTextRendering = True
        Me.cmd_Design.UseVisualStyleBackColor = True
        '
        'cmd_Preview
        '
        Me.cmd_Preview.Location = New System.Drawing.Point(169, 309)
        Me.cmd_Preview.Name = "cmd_Preview"
        Me.cmd_Preview.Size = New System.Drawing.Size(91, 27)
        Me.cmd_Preview.TabIndex = 12
        Me.cmd_Preview.Text = "گزارش"
        Me.cmd_Preview.UseCompatibleTextRendering = True
        Me.cmd_Preview.UseVisualStyleBackColor = True
        '
        'cmd_Close
        '
        Me.cmd_Close.Location = New System.Drawing.Point(72, 309)
        Me.cmd_Close.Name = "cmd_Close"
        Me.cmd_Close.Size = New System.Drawing.Size(91, 27)
        Me.cmd_Close.TabIndex = 13
        Me.cmd_Close.Text = "خروج"
        Me.cmd_Close.UseCompatibleTextRendering = True
        Me.cmd_Close.UseVisualStyleBackColor = True
        '
        'FrmFastReportList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(660, 344)
        Me.Controls.Add(Me.cmd_Close)
        Me.Controls.Add(Me.cmd_Preview)
        Me.Controls.Add(Me.cmd_Design)
        Me.Controls.Add(Me.cmd_Delete)
        Me.Controls.Add(Me.cmd_Edit)
        Me.Controls.Add(Me.Cmd_New)
        Me.Controls.Add(Me.dgrMaster)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "FrmFastReportList"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgrMaster As GALVANIX.MyDataGrid
    Friend WithEvents Cmd_New As System.Windows.Forms.Button
    Friend WithEvents cmd_Edit As System.Windows.Forms.Button
    Friend WithEvents cmd_Delete As System.Windows.Forms.Button
    Friend WithEvents cmd_Design As System.Windows.Forms.Button
    Friend WithEvents cmd_Preview As System.Windows.Forms.Button
    Friend WithEvents cmd_Close As System.Windows.Forms.Button
End Class
