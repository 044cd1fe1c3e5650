<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_RSS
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_RSS))
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.SpL_1 = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
        Me.TR1 = New System.Windows.Forms.TreeView
        Me.web = New System.Windows.Forms.WebBrowser
        Me.toolStrip1 = New System.Windows.Forms.ToolStrip
        Me.Tool_Internet = New System.Windows.Forms.ToolStripButton
        Me.tsRssLocation = New System.Windows.Forms.ToolStripTextBox
        Me.tsRssGo = New System.Windows.Forms.ToolStripButton
        Me.tsCboFeeds = New System.Windows.Forms.ToolStripComboBox
        Me.btn_find = New System.Windows.Forms.ToolStripButton
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        CType(Me.SpL_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpL_1.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SpL_1.Panel1.SuspendLayout()
        CType(Me.SpL_1.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SpL_1.Panel2.SuspendLayout()
        Me.SpL_1.SuspendLayout()
        Me.toolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.SpL_1)
        Me.KryptonPanel.Controls.Add(Me.toolStrip1)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.Size = New System.Drawing.Size(807, 421)
        Me.KryptonPanel.TabIndex = 0
        '
        'SpL_1
        '
        Me.SpL_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.SpL_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpL_1.Location = New System.Drawing.Point(0, 25)
        Me.SpL_1.Name = "SpL_1"
        '
        'SpL_1.Panel1
        '
        Me.SpL_1.Panel1.Controls.Add(Me.TR1)
        '
        'SpL_1.Panel2
        '
        Me.SpL_1.Panel2.Controls.Add(Me.web)
        Me.SpL_1.SeparatorStyle = ComponentFactory.Krypton.Toolkit.SeparatorStyle.HighProfile
        Me.SpL_1.Size = New System.Drawing.Size(807, 396)
        Me.SpL_1.SplitterDistance = 264
        Me.SpL_1.TabIndex = 4
        '
        'TR1
        '
        Me.TR1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TR1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.TR1.Location = New System.Drawing.Point(0, 0)
        Me.TR1.Name = "TR1"
        Me.TR1.Size = New System.Drawing.Size(264, 396)
        Me.TR1.TabIndex = 0
        '
        'web
        '
        Me.web.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.web.Location = New System.Drawing.Point(0, 0)
        Me.web.MinimumSize = New System.Drawing.Size(20, 20)
        Me.web.Name = "web"
        Me.web.Size = New System.Drawing.Size(535, 396)
        Me.web.TabIndex = 1
        '
        'toolStrip1
        '
        Me.toolStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.toolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Tool_Internet, Me.tsRssLocation, Me.tsRssGo, Me.tsCboFeeds, Me.btn_find})
        Me.toolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.toolStrip1.Name = "toolStrip1"
        Me.toolStrip1.Size = New System.Drawing.Size(807, 25)
        Me.toolStrip1.TabIndex = 3
        Me.toolStrip1.Text = "toolStrip1"
        '
        'Tool_Internet
        '
        Me.Tool_Internet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Tool_Internet.Image = My.Resources.Resources.delete
        Me.Tool_Internet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tool_Internet.Name = "Tool_Internet"
        Me.Tool_Internet.Size = New System.Drawing.Size(23, 22)
        Me.Tool_Internet.Text = "ToolStripButton1"
        '
        'tsRssLocation
        '
        Me.tsRssLocation.Name = "tsRssLocation"
        Me.tsRssLocation.ReadOnly = True
        Me.tsRssLocation.Size = New System.Drawing.Size(400, 25)
        '
        'tsRssGo
        '
        Me.tsRssGo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsRssGo.Image = CType(resources.GetObject("tsRssGo.Image"), System.Drawing.Image)
        Me.tsRssGo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsRssGo.Name = "tsRssGo"
        Me.tsRssGo.Size = New System.Drawing.Size(23, 22)
        Me.tsRssGo.Text = "rssGo"
        '
        'tsCboFeeds
        '
        Me.tsCboFeeds.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tsCboFeeds.Items.AddRange(New Object() {"http://rss.news.yahoo.com/rss/topstories", "http://rss.news.yahoo.com/rss/world", "http://rss.news.yahoo.com/rss/tech", "http://www.washingtonpost.com/wp-dyn/rss/politics/elections/index.xml", "http://www.washingtonpost.com/wp-dyn/rss/nation/index.xml", "http://feeds.washingtonpost.com/wp-dyn/rss/nation/science/index_xml", "http://www.nytimes.com/services/xml/rss/nyt/JobMarket.xml", "http://www.nytimes.com/services/xml/rss/nyt/Business.xml", "http://feeds.sfgate.com/sfgate/rss/feeds/bayarea", "http://feeds.sfgate.com/sfgate/rss/feeds/business", "http://feeds.sfgate.com/sfgate/rss/feeds/crime", "http://www.microsoft.com/windowsvista/rss.xml", "http://www.microsoft.com/atwork/community/rss.xml", "http://blogs.msdn.com/tiptalk/rss.xml", "http://msdn.microsoft.com/msdnmag/rss/newrss.aspx?issue=tue", "http://msdn.microsoft.com/msdnmag/rss/newrss.aspx"})
        Me.tsCboFeeds.Name = "tsCboFeeds"
        Me.tsCboFeeds.Size = New System.Drawing.Size(300, 25)
        '
        'btn_find
        '
        Me.btn_find.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_find.Image = My.Resources.Resources.FindHS
        Me.btn_find.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_find.Name = "btn_find"
        Me.btn_find.Size = New System.Drawing.Size(23, 22)
        Me.btn_find.Text = "جستجو"
        '
        'Frm_RSS
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(807, 421)
        Me.Controls.Add(Me.KryptonPanel)
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.Name = "Frm_RSS"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StateCommon.Header.Content.ShortText.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Text = "خوراک/RSS"
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.KryptonPanel.PerformLayout()
        CType(Me.SpL_1.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SpL_1.Panel1.ResumeLayout(False)
        CType(Me.SpL_1.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SpL_1.Panel2.ResumeLayout(False)
        CType(Me.SpL_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SpL_1.ResumeLayout(False)
        Me.toolStrip1.ResumeLayout(False)
        Me.toolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    Friend WithEvents web As System.Windows.Forms.WebBrowser
    Friend WithEvents TR1 As System.Windows.Forms.TreeView
    Private WithEvents toolStrip1 As System.Windows.Forms.ToolStrip
    Private WithEvents tsRssLocation As System.Windows.Forms.ToolStripTextBox
    Private WithEvents tsRssGo As System.Windows.Forms.ToolStripButton
    Private WithEvents tsCboFeeds As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents SpL_1 As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents Tool_Internet As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_find As System.Windows.Forms.ToolStripButton
End Class
