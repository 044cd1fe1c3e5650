<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_AmarNameh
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
        Dim ChartArea4 As Dundas.Charting.WinControl.ChartArea = New Dundas.Charting.WinControl.ChartArea
        Dim Legend4 As Dundas.Charting.WinControl.Legend = New Dundas.Charting.WinControl.Legend
        Dim Series4 As Dundas.Charting.WinControl.Series = New Dundas.Charting.WinControl.Series
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.Tabpages1 = New ComponentFactory.Krypton.Docking.KryptonDockableNavigator
        Me.Tab_Grid = New ComponentFactory.Krypton.Navigator.KryptonPage
        Me.dgv1 = New GALVANIX.MyDataGrid
        Me.RaldatecGrouping1 = New GALVANIX.raldatecGrouping
        Me.Tab_Chart = New ComponentFactory.Krypton.Navigator.KryptonPage
        Me.Chart1 = New Dundas.Charting.WinControl.Chart
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        CType(Me.Tabpages1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tabpages1.SuspendLayout()
        CType(Me.Tab_Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_Grid.SuspendLayout()
        CType(Me.Tab_Chart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab_Chart.SuspendLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.Tabpages1)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.Size = New System.Drawing.Size(961, 554)
        Me.KryptonPanel.TabIndex = 0
        '
        'Tabpages1
        '
        Me.Tabpages1.Button.CloseButtonAction = ComponentFactory.Krypton.Navigator.CloseButtonAction.None
        Me.Tabpages1.Button.CloseButtonDisplay = ComponentFactory.Krypton.Navigator.ButtonDisplay.Hide
        Me.Tabpages1.Button.ContextButtonDisplay = ComponentFactory.Krypton.Navigator.ButtonDisplay.Hide
        Me.Tabpages1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tabpages1.Location = New System.Drawing.Point(0, 0)
        Me.Tabpages1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Tabpages1.Name = "Tabpages1"
        Me.Tabpages1.Pages.AddRange(New ComponentFactory.Krypton.Navigator.KryptonPage() {Me.Tab_Grid, Me.Tab_Chart})
        Me.Tabpages1.SelectedIndex = 0
        Me.Tabpages1.Size = New System.Drawing.Size(961, 554)
        Me.Tabpages1.TabIndex = 6
        Me.Tabpages1.Text = "KryptonDockableNavigator1"
        '
        'Tab_Grid
        '
        Me.Tab_Grid.AutoHiddenSlideSize = New System.Drawing.Size(200, 200)
        Me.Tab_Grid.Controls.Add(Me.dgv1)
        Me.Tab_Grid.Controls.Add(Me.RaldatecGrouping1)
        Me.Tab_Grid.Flags = 65535
        Me.Tab_Grid.LastVisibleSet = True
        Me.Tab_Grid.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Tab_Grid.MinimumSize = New System.Drawing.Size(58, 62)
        Me.Tab_Grid.Name = "Tab_Grid"
        Me.Tab_Grid.Size = New System.Drawing.Size(959, 527)
        Me.Tab_Grid.StateCommon.Tab.Content.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Tab_Grid.Text = "گزارش آماری"
        Me.Tab_Grid.ToolTipTitle = "Page ToolTip"
        Me.Tab_Grid.UniqueName = "8642D9E09FA04E6A8642D9E09FA04E6A"
        '
        'dgv1
        '
        Me.dgv1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgv1.BackColor = System.Drawing.SystemColors.Control
        Me.dgv1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgv1.dtMain = Nothing
        Me.dgv1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.dgv1.Location = New System.Drawing.Point(3, 188)
        Me.dgv1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dgv1.Name = "dgv1"
        Me.dgv1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.dgv1.Size = New System.Drawing.Size(953, 339)
        Me.dgv1.TabIndex = 19
        Me.dgv1.U_ColumnForGroupingIndex = Nothing
        Me.dgv1.U_ColumnForGroupingNoRepeat = False
        Me.dgv1.U_DrawRowNumber = True
        Me.dgv1.U_EnableAdding = False
        Me.dgv1.U_Show_Calc = False
        Me.dgv1.U_Show_Right_Menu = False
        Me.dgv1.U_Show_Right_Menu_Format = False
        Me.dgv1.U_Show_Search = False
        Me.dgv1.U_ShowStatusBar = True
        Me.dgv1.U_SimulateSheetExcel = False
        Me.dgv1.U_TedColumns = "A-Z"
        Me.dgv1.U_UniqeColor = True
        Me.dgv1.U_UniqeColorRow = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'RaldatecGrouping1
        '
        Me.RaldatecGrouping1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RaldatecGrouping1.BackColor = System.Drawing.Color.Transparent
        Me.RaldatecGrouping1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RaldatecGrouping1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.RaldatecGrouping1.Location = New System.Drawing.Point(3, 3)
        Me.RaldatecGrouping1.Name = "RaldatecGrouping1"
        Me.RaldatecGrouping1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RaldatecGrouping1.Size = New System.Drawing.Size(953, 178)
        Me.RaldatecGrouping1.TabIndex = 18
        '
        'Tab_Chart
        '
        Me.Tab_Chart.AutoHiddenSlideSize = New System.Drawing.Size(200, 200)
        Me.Tab_Chart.Controls.Add(Me.Chart1)
        Me.Tab_Chart.Flags = 65534
        Me.Tab_Chart.LastVisibleSet = True
        Me.Tab_Chart.MinimumSize = New System.Drawing.Size(50, 50)
        Me.Tab_Chart.Name = "Tab_Chart"
        Me.Tab_Chart.Size = New System.Drawing.Size(959, 527)
        Me.Tab_Chart.StateCommon.Tab.Content.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Tab_Chart.Text = "نمودار"
        Me.Tab_Chart.ToolTipTitle = "Page ToolTip"
        Me.Tab_Chart.UniqueName = "848BB03C4F0B4FB9678546AAB4FE4E8D"
        '
        'Chart1
        '
        Me.Chart1.AlwaysRecreateHotregions = True
        Me.Chart1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Chart1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.Chart1.BorderLineColor = System.Drawing.Color.FromArgb(CType(CType(181, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.Chart1.BorderLineStyle = Dundas.Charting.WinControl.ChartDashStyle.Solid
        Me.Chart1.BorderLineWidth = 2
        Me.Chart1.BorderSkin.SkinStyle = Dundas.Charting.WinControl.BorderSkinStyle.Emboss
        ChartArea4.Name = "Default"
        Me.Chart1.ChartAreas.Add(ChartArea4)
        Legend4.Name = "Default"
        Me.Chart1.Legends.Add(Legend4)
        Me.Chart1.Location = New System.Drawing.Point(0, 3)
        Me.Chart1.Name = "Chart1"
        Series4.Name = "Default"
        Series4.PaletteCustomColors = New System.Drawing.Color(-1) {}
        Me.Chart1.Series.Add(Series4)
        Me.Chart1.Size = New System.Drawing.Size(959, 524)
        Me.Chart1.TabIndex = 0
        Me.Chart1.Text = "Chart1"
        Me.Chart1.UI.ContextMenu.Enabled = True
        Me.Chart1.UI.Toolbar.Enabled = True
        '
        'Frm_AmarNameh
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(961, 554)
        Me.Controls.Add(Me.KryptonPanel)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.KeyPreview = True
        Me.Name = "Frm_AmarNameh"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "آمار نامه"
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        CType(Me.Tabpages1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tabpages1.ResumeLayout(False)
        CType(Me.Tab_Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_Grid.ResumeLayout(False)
        CType(Me.Tab_Chart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab_Chart.ResumeLayout(False)
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Public Sub New()
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Friend WithEvents Tabpages1 As ComponentFactory.Krypton.Docking.KryptonDockableNavigator
    Friend WithEvents Tab_Grid As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents Tab_Chart As ComponentFactory.Krypton.Navigator.KryptonPage
    Friend WithEvents RaldatecGrouping1 As GALVANIX.raldatecGrouping
    Friend WithEvents dgv1 As GALVANIX.MyDataGrid
    Friend WithEvents Chart1 As Dundas.Charting.WinControl.Chart
End Class
