Partial Class MyDataGrid
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MyDataGrid))
        Me.cmb_Search = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.p1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.Tool_Label1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Tool_Label2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Tool_Row = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.Cmd_Export = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Cmd_Print = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmd_amar = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmd_setcolumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmd_filter = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmd_remove_filter = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmd_gozaresh_saz = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.cmd_font1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Zoom2001 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Zoom1501 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Zoom1001 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmb_zoomout = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmd_zoomin = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tool_time = New System.Windows.Forms.ToolStripStatusLabel()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.a = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.a2 = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.pnlSearchTexts_Base = New System.Windows.Forms.Panel()
        Me.pnlSearchTexts = New System.Windows.Forms.Panel()
        Me.Panel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.t_search = New System.Windows.Forms.TextBox()
        Me.l_search = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Dgv = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.dgv_sum = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.Menu2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.m2_copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2_cut = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2_paste = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2_format_cells = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.InsertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2_insert_row = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2_insert_col = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2_delete_row = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2_delete_col = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.m2_find = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2_replace = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2_sort = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2_goto = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.SetDefaultCellToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuCalc = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.نوعمحاسبهراانتخابنماییدToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.a, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.a.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.a.Panel1.SuspendLayout()
        CType(Me.a.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.a.Panel2.SuspendLayout()
        Me.a.SuspendLayout()
        CType(Me.a2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.a2.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.a2.Panel1.SuspendLayout()
        CType(Me.a2.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.a2.Panel2.SuspendLayout()
        Me.a2.SuspendLayout()
        Me.pnlSearchTexts_Base.SuspendLayout()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_sum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Menu2.SuspendLayout()
        Me.MenuCalc.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmb_Search
        '
        Me.cmb_Search.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmb_Search.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Search.FormattingEnabled = True
        Me.cmb_Search.Location = New System.Drawing.Point(240, 3)
        Me.cmb_Search.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmb_Search.Name = "cmb_Search"
        Me.cmb_Search.Size = New System.Drawing.Size(138, 24)
        Me.cmb_Search.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(29, 85)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 28)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Init"
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button1.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(29, 56)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 9
        Me.Button2.Text = "Fill Grid"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.p1, Me.Tool_Label1, Me.Tool_Label2, Me.Tool_Row, Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel5, Me.tool_time})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 301)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusStrip1.Size = New System.Drawing.Size(434, 22)
        Me.StatusStrip1.TabIndex = 9
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'p1
        '
        Me.p1.Name = "p1"
        Me.p1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.p1.Size = New System.Drawing.Size(100, 16)
        '
        'Tool_Label1
        '
        Me.Tool_Label1.BackColor = System.Drawing.Color.Transparent
        Me.Tool_Label1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Tool_Label1.Name = "Tool_Label1"
        Me.Tool_Label1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Tool_Label1.RightToLeftAutoMirrorImage = True
        Me.Tool_Label1.Size = New System.Drawing.Size(11, 17)
        Me.Tool_Label1.Text = "-"
        '
        'Tool_Label2
        '
        Me.Tool_Label2.BackColor = System.Drawing.Color.Transparent
        Me.Tool_Label2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Tool_Label2.Name = "Tool_Label2"
        Me.Tool_Label2.Size = New System.Drawing.Size(57, 17)
        Me.Tool_Label2.Text = "رکورد جاری"
        '
        'Tool_Row
        '
        Me.Tool_Row.BackColor = System.Drawing.Color.Transparent
        Me.Tool_Row.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Tool_Row.Name = "Tool_Row"
        Me.Tool_Row.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Tool_Row.Size = New System.Drawing.Size(13, 17)
        Me.Tool_Row.Text = "0"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel1.Text = "|"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Cmd_Export, Me.ToolStripSeparator2, Me.Cmd_Print, Me.ToolStripMenuItem4, Me.cmd_amar, Me.ToolStripSeparator3, Me.cmd_setcolumns, Me.cmd_filter, Me.cmd_remove_filter, Me.cmd_gozaresh_saz})
        Me.ToolStripStatusLabel3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(55, 20)
        Me.ToolStripStatusLabel3.Text = "خروجی"
        '
        'Cmd_Export
        '
        Me.Cmd_Export.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Cmd_Export.Name = "Cmd_Export"
        Me.Cmd_Export.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Cmd_Export.Size = New System.Drawing.Size(185, 22)
        Me.Cmd_Export.Text = "خروجی فایل"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(182, 6)
        '
        'Cmd_Print
        '
        Me.Cmd_Print.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Cmd_Print.Name = "Cmd_Print"
        Me.Cmd_Print.Size = New System.Drawing.Size(185, 22)
        Me.Cmd_Print.Text = "چاپ لیست جاری"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(182, 6)
        '
        'cmd_amar
        '
        Me.cmd_amar.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmd_amar.Name = "cmd_amar"
        Me.cmd_amar.Size = New System.Drawing.Size(185, 22)
        Me.cmd_amar.Text = "آمار نامه"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(182, 6)
        '
        'cmd_setcolumns
        '
        Me.cmd_setcolumns.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmd_setcolumns.Name = "cmd_setcolumns"
        Me.cmd_setcolumns.Size = New System.Drawing.Size(185, 22)
        Me.cmd_setcolumns.Text = "تنظیم اندازه ستون جاری"
        '
        'cmd_filter
        '
        Me.cmd_filter.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmd_filter.Name = "cmd_filter"
        Me.cmd_filter.Size = New System.Drawing.Size(185, 22)
        Me.cmd_filter.Text = "فیلتر"
        '
        'cmd_remove_filter
        '
        Me.cmd_remove_filter.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmd_remove_filter.Name = "cmd_remove_filter"
        Me.cmd_remove_filter.Size = New System.Drawing.Size(185, 22)
        Me.cmd_remove_filter.Text = "حذف فیلتر"
        '
        'cmd_gozaresh_saz
        '
        Me.cmd_gozaresh_saz.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmd_gozaresh_saz.Name = "cmd_gozaresh_saz"
        Me.cmd_gozaresh_saz.Size = New System.Drawing.Size(185, 22)
        Me.cmd_gozaresh_saz.Text = "گزارش ساز"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmd_font1, Me.ToolStripSeparator1, Me.Zoom2001, Me.Zoom1501, Me.Zoom1001, Me.cmb_zoomout, Me.cmd_zoomin})
        Me.ToolStripStatusLabel2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(58, 20)
        Me.ToolStripStatusLabel2.Text = "تنظیمات"
        '
        'cmd_font1
        '
        Me.cmd_font1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmd_font1.Name = "cmd_font1"
        Me.cmd_font1.Size = New System.Drawing.Size(222, 22)
        Me.cmd_font1.Text = "تعیین فونت"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(219, 6)
        '
        'Zoom2001
        '
        Me.Zoom2001.Name = "Zoom2001"
        Me.Zoom2001.Size = New System.Drawing.Size(222, 22)
        Me.Zoom2001.Text = "Zoom 200%"
        '
        'Zoom1501
        '
        Me.Zoom1501.Name = "Zoom1501"
        Me.Zoom1501.Size = New System.Drawing.Size(222, 22)
        Me.Zoom1501.Text = "Zoom 150%"
        '
        'Zoom1001
        '
        Me.Zoom1001.Name = "Zoom1001"
        Me.Zoom1001.Size = New System.Drawing.Size(222, 22)
        Me.Zoom1001.Text = "Zoom 100%"
        '
        'cmb_zoomout
        '
        Me.cmb_zoomout.Name = "cmb_zoomout"
        Me.cmb_zoomout.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.OemMinus), System.Windows.Forms.Keys)
        Me.cmb_zoomout.Size = New System.Drawing.Size(222, 22)
        Me.cmb_zoomout.Text = "Zoom Out"
        '
        'cmd_zoomin
        '
        Me.cmd_zoomin.Name = "cmd_zoomin"
        Me.cmd_zoomin.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Oemplus), System.Windows.Forms.Keys)
        Me.cmd_zoomin.Size = New System.Drawing.Size(222, 22)
        Me.cmd_zoomin.Text = "Zoom in"
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel4.Text = "|"
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(60, 17)
        Me.ToolStripStatusLabel5.Text = "زمان دریافت"
        '
        'tool_time
        '
        Me.tool_time.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.tool_time.Name = "tool_time"
        Me.tool_time.Size = New System.Drawing.Size(13, 17)
        Me.tool_time.Text = "0"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.a)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.KryptonPanel1.Size = New System.Drawing.Size(434, 301)
        Me.KryptonPanel1.StateCommon.Color1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.KryptonPanel1.TabIndex = 10
        '
        'a
        '
        Me.a.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.a.Cursor = System.Windows.Forms.Cursors.Default
        Me.a.Location = New System.Drawing.Point(0, 0)
        Me.a.Name = "a"
        Me.a.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'a.Panel1
        '
        Me.a.Panel1.Controls.Add(Me.a2)
        Me.a.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        CType(Me.a.Panel1, ComponentFactory.Krypton.Toolkit.KryptonPanel).StateCommon.Color1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.a.Panel1MinSize = 23
        '
        'a.Panel2
        '
        CType(Me.a.Panel2, ComponentFactory.Krypton.Toolkit.VisualPanel).BackColor = System.Drawing.Color.Gray
        Me.a.Panel2.Controls.Add(Me.dgv_sum)
        Me.a.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        CType(Me.a.Panel2, ComponentFactory.Krypton.Toolkit.KryptonPanel).StateCommon.Color1 = System.Drawing.Color.Gray
        Me.a.SeparatorStyle = ComponentFactory.Krypton.Toolkit.SeparatorStyle.HighProfile
        Me.a.Size = New System.Drawing.Size(434, 301)
        Me.a.SplitterDistance = 271
        Me.a.TabIndex = 12
        '
        'a2
        '
        Me.a2.Cursor = System.Windows.Forms.Cursors.Default
        Me.a2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.a2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.a2.IsSplitterFixed = True
        Me.a2.Location = New System.Drawing.Point(0, 0)
        Me.a2.Name = "a2"
        Me.a2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'a2.Panel1
        '
        Me.a2.Panel1.Controls.Add(Me.pnlSearchTexts_Base)
        Me.a2.Panel1.Controls.Add(Me.Panel1)
        '
        'a2.Panel2
        '
        Me.a2.Panel2.Controls.Add(Me.Button1)
        Me.a2.Panel2.Controls.Add(Me.Button3)
        Me.a2.Panel2.Controls.Add(Me.Button2)
        Me.a2.Panel2.Controls.Add(Me.Dgv)
        Me.a2.SeparatorStyle = ComponentFactory.Krypton.Toolkit.SeparatorStyle.HighProfile
        Me.a2.Size = New System.Drawing.Size(434, 271)
        Me.a2.SplitterDistance = 25
        Me.a2.TabIndex = 12
        '
        'pnlSearchTexts_Base
        '
        Me.pnlSearchTexts_Base.BackColor = System.Drawing.Color.Transparent
        Me.pnlSearchTexts_Base.Controls.Add(Me.pnlSearchTexts)
        Me.pnlSearchTexts_Base.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSearchTexts_Base.Location = New System.Drawing.Point(0, 0)
        Me.pnlSearchTexts_Base.Name = "pnlSearchTexts_Base"
        Me.pnlSearchTexts_Base.Size = New System.Drawing.Size(434, 25)
        Me.pnlSearchTexts_Base.TabIndex = 4
        '
        'pnlSearchTexts
        '
        Me.pnlSearchTexts.Location = New System.Drawing.Point(404, 0)
        Me.pnlSearchTexts.Name = "pnlSearchTexts"
        Me.pnlSearchTexts.Size = New System.Drawing.Size(21, 25)
        Me.pnlSearchTexts.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.t_search)
        Me.Panel1.Controls.Add(Me.l_search)
        Me.Panel1.Controls.Add(Me.cmb_Search)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(434, 22)
        Me.Panel1.TabIndex = 1
        '
        't_search
        '
        Me.t_search.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.t_search.Location = New System.Drawing.Point(19, 3)
        Me.t_search.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.t_search.Name = "t_search"
        Me.t_search.Size = New System.Drawing.Size(210, 23)
        Me.t_search.TabIndex = 1
        '
        'l_search
        '
        Me.l_search.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.l_search.Location = New System.Drawing.Point(390, 7)
        Me.l_search.Name = "l_search"
        Me.l_search.Size = New System.Drawing.Size(40, 20)
        Me.l_search.TabIndex = 3
        Me.l_search.Values.Text = "جستجو"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(29, 27)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 11
        Me.Button3.Text = "Add Cols"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'Dgv
        '
        Me.Dgv.AllowUserToAddRows = False
        Me.Dgv.AllowUserToOrderColumns = True
        Me.Dgv.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.Dgv.ColumnHeadersHeight = 25
        Me.Dgv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dgv.Location = New System.Drawing.Point(0, 0)
        Me.Dgv.Name = "Dgv"
        Me.Dgv.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Dgv.Size = New System.Drawing.Size(434, 241)
        Me.Dgv.StateCommon.BackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.Dgv.StateCommon.HeaderColumn.Content.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Dgv.TabIndex = 10
        '
        'dgv_sum
        '
        Me.dgv_sum.AllowUserToAddRows = False
        Me.dgv_sum.AllowUserToDeleteRows = False
        Me.dgv_sum.AllowUserToResizeColumns = False
        Me.dgv_sum.AllowUserToResizeRows = False
        Me.dgv_sum.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.dgv_sum.ColumnHeadersHeight = 25
        Me.dgv_sum.ColumnHeadersVisible = False
        Me.dgv_sum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_sum.Location = New System.Drawing.Point(0, 0)
        Me.dgv_sum.MultiSelect = False
        Me.dgv_sum.Name = "dgv_sum"
        Me.dgv_sum.ReadOnly = True
        Me.dgv_sum.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgv_sum.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.dgv_sum.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgv_sum.Size = New System.Drawing.Size(434, 25)
        Me.dgv_sum.StateCommon.BackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.dgv_sum.StateCommon.HeaderColumn.Content.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.dgv_sum.TabIndex = 12
        '
        'Menu2
        '
        Me.Menu2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m2_copy, Me.m2_cut, Me.m2_paste, Me.m2_format_cells, Me.ToolStripMenuItem1, Me.InsertToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.ToolStripMenuItem2, Me.m2_find, Me.m2_replace, Me.m2_sort, Me.m2_goto, Me.ToolStripMenuItem3, Me.SetDefaultCellToolStripMenuItem})
        Me.Menu2.Name = "Menu2"
        Me.Menu2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Menu2.Size = New System.Drawing.Size(172, 264)
        '
        'm2_copy
        '
        Me.m2_copy.Name = "m2_copy"
        Me.m2_copy.Size = New System.Drawing.Size(171, 22)
        Me.m2_copy.Text = "Copy"
        '
        'm2_cut
        '
        Me.m2_cut.Name = "m2_cut"
        Me.m2_cut.Size = New System.Drawing.Size(171, 22)
        Me.m2_cut.Text = "Cut"
        '
        'm2_paste
        '
        Me.m2_paste.Name = "m2_paste"
        Me.m2_paste.Size = New System.Drawing.Size(171, 22)
        Me.m2_paste.Text = "Paste"
        '
        'm2_format_cells
        '
        Me.m2_format_cells.Name = "m2_format_cells"
        Me.m2_format_cells.Size = New System.Drawing.Size(171, 22)
        Me.m2_format_cells.Text = "Format Cells"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(168, 6)
        '
        'InsertToolStripMenuItem
        '
        Me.InsertToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m2_insert_row, Me.m2_insert_col})
        Me.InsertToolStripMenuItem.Name = "InsertToolStripMenuItem"
        Me.InsertToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.InsertToolStripMenuItem.Text = "Insert"
        '
        'm2_insert_row
        '
        Me.m2_insert_row.Name = "m2_insert_row"
        Me.m2_insert_row.Size = New System.Drawing.Size(122, 22)
        Me.m2_insert_row.Text = "Row"
        '
        'm2_insert_col
        '
        Me.m2_insert_col.Name = "m2_insert_col"
        Me.m2_insert_col.Size = New System.Drawing.Size(122, 22)
        Me.m2_insert_col.Text = "Columns"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m2_delete_row, Me.m2_delete_col})
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'm2_delete_row
        '
        Me.m2_delete_row.Name = "m2_delete_row"
        Me.m2_delete_row.Size = New System.Drawing.Size(122, 22)
        Me.m2_delete_row.Text = "Row"
        '
        'm2_delete_col
        '
        Me.m2_delete_col.Name = "m2_delete_col"
        Me.m2_delete_col.Size = New System.Drawing.Size(122, 22)
        Me.m2_delete_col.Text = "Columns"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(168, 6)
        '
        'm2_find
        '
        Me.m2_find.Name = "m2_find"
        Me.m2_find.Size = New System.Drawing.Size(171, 22)
        Me.m2_find.Text = "Find"
        '
        'm2_replace
        '
        Me.m2_replace.Name = "m2_replace"
        Me.m2_replace.Size = New System.Drawing.Size(171, 22)
        Me.m2_replace.Text = "Replace"
        '
        'm2_sort
        '
        Me.m2_sort.Name = "m2_sort"
        Me.m2_sort.Size = New System.Drawing.Size(171, 22)
        Me.m2_sort.Text = "Sort"
        '
        'm2_goto
        '
        Me.m2_goto.Name = "m2_goto"
        Me.m2_goto.Size = New System.Drawing.Size(171, 22)
        Me.m2_goto.Text = "Goto"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(168, 6)
        '
        'SetDefaultCellToolStripMenuItem
        '
        Me.SetDefaultCellToolStripMenuItem.Name = "SetDefaultCellToolStripMenuItem"
        Me.SetDefaultCellToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.SetDefaultCellToolStripMenuItem.Text = "Set To Default Cell"
        '
        'MenuCalc
        '
        Me.MenuCalc.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.نوعمحاسبهراانتخابنماییدToolStripMenuItem, Me.ToolStripComboBox1})
        Me.MenuCalc.Name = "Menu"
        Me.MenuCalc.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.MenuCalc.Size = New System.Drawing.Size(231, 53)
        '
        'نوعمحاسبهراانتخابنماییدToolStripMenuItem
        '
        Me.نوعمحاسبهراانتخابنماییدToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.نوعمحاسبهراانتخابنماییدToolStripMenuItem.Name = "نوعمحاسبهراانتخابنماییدToolStripMenuItem"
        Me.نوعمحاسبهراانتخابنماییدToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.نوعمحاسبهراانتخابنماییدToolStripMenuItem.Text = "نوع محاسبه را انتخاب نمایید"
        '
        'ToolStripComboBox1
        '
        Me.ToolStripComboBox1.AutoSize = False
        Me.ToolStripComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox1.DropDownWidth = 121
        Me.ToolStripComboBox1.Items.AddRange(New Object() {"Avg", "Min", "Max", "Avg In Row", "Min In Row", "Max In Row", "Sum In"})
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        Me.ToolStripComboBox1.Size = New System.Drawing.Size(160, 23)
        '
        'MyDataGrid
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "MyDataGrid"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Size = New System.Drawing.Size(434, 323)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.a.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.a.Panel1.ResumeLayout(False)
        CType(Me.a.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.a.Panel2.ResumeLayout(False)
        CType(Me.a, System.ComponentModel.ISupportInitialize).EndInit()
        Me.a.ResumeLayout(False)
        CType(Me.a2.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.a2.Panel1.ResumeLayout(False)
        CType(Me.a2.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.a2.Panel2.ResumeLayout(False)
        CType(Me.a2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.a2.ResumeLayout(False)
        Me.pnlSearchTexts_Base.ResumeLayout(False)
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.Dgv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_sum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Menu2.ResumeLayout(False)
        Me.MenuCalc.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
