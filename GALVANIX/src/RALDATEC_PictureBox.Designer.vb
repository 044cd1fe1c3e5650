<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RALDATEC_PictureBox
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RALDATEC_PictureBox))
        Me.Menu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.m_Normal = New System.Windows.Forms.ToolStripMenuItem
        Me.m_StretchImage = New System.Windows.Forms.ToolStripMenuItem
        Me.m_AutoSize = New System.Windows.Forms.ToolStripMenuItem
        Me.m_Center = New System.Windows.Forms.ToolStripMenuItem
        Me.m_Zoom = New System.Windows.Forms.ToolStripMenuItem
        Me.CD = New System.Windows.Forms.OpenFileDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.U_Picture = New System.Windows.Forms.PictureBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.c_select_pic = New System.Windows.Forms.ToolStripButton
        Me.c_delete_pic = New System.Windows.Forms.ToolStripButton
        Me.cmd_save = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton
        Me.NormalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StretchImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AutoSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CenterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ZoomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.FitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ZoomOutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ZoomInToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripDropDownButton2 = New System.Windows.Forms.ToolStripDropDownButton
        Me.چرخشدرجهاییToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.چرخشبهچپToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.چرخشبهراستToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripDropDownButton3 = New System.Windows.Forms.ToolStripDropDownButton
        Me.InversToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BrightnessToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GrayscaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AdjustGammaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AdjustColorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContrastToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.cmd_help = New System.Windows.Forms.ToolStripButton
        Me.sdg = New System.Windows.Forms.SaveFileDialog
        Me.cmd_point = New System.Windows.Forms.ToolStripButton
        Me.Menu.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.U_Picture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Menu
        '
        Me.Menu.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EeToolStripMenuItem, Me.ToolStripMenuItem2, Me.ToolStripSeparator1, Me.m_Normal, Me.m_StretchImage, Me.m_AutoSize, Me.m_Center, Me.m_Zoom})
        Me.Menu.Name = "Menu"
        Me.Menu.Size = New System.Drawing.Size(161, 164)
        '
        'EeToolStripMenuItem
        '
        Me.EeToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.EeToolStripMenuItem.Name = "EeToolStripMenuItem"
        Me.EeToolStripMenuItem.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.EeToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.EeToolStripMenuItem.Text = "انتخاب تصویر ..."
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(160, 22)
        Me.ToolStripMenuItem2.Text = "حذف تصویر"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(157, 6)
        '
        'm_Normal
        '
        Me.m_Normal.CheckOnClick = True
        Me.m_Normal.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.m_Normal.Name = "m_Normal"
        Me.m_Normal.Size = New System.Drawing.Size(160, 22)
        Me.m_Normal.Text = "Normal"
        '
        'm_StretchImage
        '
        Me.m_StretchImage.Checked = True
        Me.m_StretchImage.CheckOnClick = True
        Me.m_StretchImage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.m_StretchImage.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.m_StretchImage.Name = "m_StretchImage"
        Me.m_StretchImage.Size = New System.Drawing.Size(160, 22)
        Me.m_StretchImage.Text = "StretchImage"
        '
        'm_AutoSize
        '
        Me.m_AutoSize.CheckOnClick = True
        Me.m_AutoSize.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.m_AutoSize.Name = "m_AutoSize"
        Me.m_AutoSize.Size = New System.Drawing.Size(160, 22)
        Me.m_AutoSize.Text = "AutoSize"
        '
        'm_Center
        '
        Me.m_Center.CheckOnClick = True
        Me.m_Center.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.m_Center.Name = "m_Center"
        Me.m_Center.Size = New System.Drawing.Size(160, 22)
        Me.m_Center.Text = "Center"
        '
        'm_Zoom
        '
        Me.m_Zoom.CheckOnClick = True
        Me.m_Zoom.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.m_Zoom.Name = "m_Zoom"
        Me.m_Zoom.Size = New System.Drawing.Size(160, 22)
        Me.m_Zoom.Text = "Zoom"
        '
        'CD
        '
        Me.CD.Filter = "All Picture Files|*.bmp;*.jpg;*.gif;*.tif|Jpg Files|*.Jpg|Bmp Files|*.Bmp|All Fil" & _
            "es|*.*"
        Me.CD.Title = "تصویر مربوطه را انتخاب نمائید"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 100
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ShowAlways = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.U_Picture)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(353, 231)
        Me.Panel1.TabIndex = 7
        '
        'U_Picture
        '
        Me.U_Picture.BackColor = System.Drawing.Color.Transparent
        Me.U_Picture.ContextMenuStrip = Me.Menu
        Me.U_Picture.Dock = System.Windows.Forms.DockStyle.Fill
        Me.U_Picture.Location = New System.Drawing.Point(0, 0)
        Me.U_Picture.Name = "U_Picture"
        Me.U_Picture.Size = New System.Drawing.Size(353, 231)
        Me.U_Picture.TabIndex = 1
        Me.U_Picture.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.c_select_pic, Me.c_delete_pic, Me.cmd_save, Me.ToolStripSeparator2, Me.ToolStripDropDownButton1, Me.ToolStripDropDownButton2, Me.ToolStripDropDownButton3, Me.ToolStripSeparator5, Me.cmd_help, Me.cmd_point})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 231)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ToolStrip1.Size = New System.Drawing.Size(353, 25)
        Me.ToolStrip1.TabIndex = 8
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'c_select_pic
        '
        Me.c_select_pic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_select_pic.Image = CType(resources.GetObject("c_select_pic.Image"), System.Drawing.Image)
        Me.c_select_pic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_select_pic.Name = "c_select_pic"
        Me.c_select_pic.Size = New System.Drawing.Size(23, 22)
        Me.c_select_pic.Tag = "new"
        Me.c_select_pic.Text = "جدید"
        Me.c_select_pic.ToolTipText = "انتخاب تصویر"
        '
        'c_delete_pic
        '
        Me.c_delete_pic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.c_delete_pic.Image = CType(resources.GetObject("c_delete_pic.Image"), System.Drawing.Image)
        Me.c_delete_pic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.c_delete_pic.Name = "c_delete_pic"
        Me.c_delete_pic.Size = New System.Drawing.Size(23, 22)
        Me.c_delete_pic.Tag = "edit"
        Me.c_delete_pic.Text = "ویرایش"
        Me.c_delete_pic.ToolTipText = "حذف تصویر"
        '
        'cmd_save
        '
        Me.cmd_save.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmd_save.Image = CType(resources.GetObject("cmd_save.Image"), System.Drawing.Image)
        Me.cmd_save.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmd_save.Name = "cmd_save"
        Me.cmd_save.Size = New System.Drawing.Size(23, 22)
        Me.cmd_save.Tag = "save"
        Me.cmd_save.Text = "ذخیره"
        Me.cmd_save.ToolTipText = "ذخیره تصویر در مسیر ..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NormalToolStripMenuItem, Me.StretchImageToolStripMenuItem, Me.AutoSizeToolStripMenuItem, Me.CenterToolStripMenuItem, Me.ZoomToolStripMenuItem, Me.ToolStripMenuItem1, Me.FitToolStripMenuItem, Me.ZoomOutToolStripMenuItem, Me.ZoomInToolStripMenuItem})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(29, 22)
        Me.ToolStripDropDownButton1.ToolTipText = "حالت تصویر"
        '
        'NormalToolStripMenuItem
        '
        Me.NormalToolStripMenuItem.Name = "NormalToolStripMenuItem"
        Me.NormalToolStripMenuItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NormalToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.NormalToolStripMenuItem.Text = "Normal"
        '
        'StretchImageToolStripMenuItem
        '
        Me.StretchImageToolStripMenuItem.Checked = True
        Me.StretchImageToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StretchImageToolStripMenuItem.Name = "StretchImageToolStripMenuItem"
        Me.StretchImageToolStripMenuItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StretchImageToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.StretchImageToolStripMenuItem.Text = "StretchImage"
        '
        'AutoSizeToolStripMenuItem
        '
        Me.AutoSizeToolStripMenuItem.Name = "AutoSizeToolStripMenuItem"
        Me.AutoSizeToolStripMenuItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AutoSizeToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.AutoSizeToolStripMenuItem.Text = "AutoSize"
        '
        'CenterToolStripMenuItem
        '
        Me.CenterToolStripMenuItem.Name = "CenterToolStripMenuItem"
        Me.CenterToolStripMenuItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CenterToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.CenterToolStripMenuItem.Text = "Center"
        '
        'ZoomToolStripMenuItem
        '
        Me.ZoomToolStripMenuItem.Name = "ZoomToolStripMenuItem"
        Me.ZoomToolStripMenuItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ZoomToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.ZoomToolStripMenuItem.Text = "Zoom"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(141, 6)
        '
        'FitToolStripMenuItem
        '
        Me.FitToolStripMenuItem.Name = "FitToolStripMenuItem"
        Me.FitToolStripMenuItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FitToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.FitToolStripMenuItem.Text = "Fit"
        '
        'ZoomOutToolStripMenuItem
        '
        Me.ZoomOutToolStripMenuItem.Name = "ZoomOutToolStripMenuItem"
        Me.ZoomOutToolStripMenuItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ZoomOutToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.ZoomOutToolStripMenuItem.Text = "Zoom Out"
        '
        'ZoomInToolStripMenuItem
        '
        Me.ZoomInToolStripMenuItem.Name = "ZoomInToolStripMenuItem"
        Me.ZoomInToolStripMenuItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ZoomInToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.ZoomInToolStripMenuItem.Text = "Zoom In"
        '
        'ToolStripDropDownButton2
        '
        Me.ToolStripDropDownButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.چرخشدرجهاییToolStripMenuItem, Me.چرخشبهچپToolStripMenuItem, Me.چرخشبهراستToolStripMenuItem})
        Me.ToolStripDropDownButton2.Image = CType(resources.GetObject("ToolStripDropDownButton2.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton2.Name = "ToolStripDropDownButton2"
        Me.ToolStripDropDownButton2.Size = New System.Drawing.Size(29, 22)
        Me.ToolStripDropDownButton2.ToolTipText = "چرخش تصویر"
        '
        'چرخشدرجهاییToolStripMenuItem
        '
        Me.چرخشدرجهاییToolStripMenuItem.Name = "چرخشدرجهاییToolStripMenuItem"
        Me.چرخشدرجهاییToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.چرخشدرجهاییToolStripMenuItem.Text = "چرخش درجه ایی"
        Me.چرخشدرجهاییToolStripMenuItem.Visible = False
        '
        'چرخشبهچپToolStripMenuItem
        '
        Me.چرخشبهچپToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.چرخشبهچپToolStripMenuItem.Name = "چرخشبهچپToolStripMenuItem"
        Me.چرخشبهچپToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.چرخشبهچپToolStripMenuItem.Text = "چرخش به چپ"
        '
        'چرخشبهراستToolStripMenuItem
        '
        Me.چرخشبهراستToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.چرخشبهراستToolStripMenuItem.Name = "چرخشبهراستToolStripMenuItem"
        Me.چرخشبهراستToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.چرخشبهراستToolStripMenuItem.Text = "چرخش به راست"
        '
        'ToolStripDropDownButton3
        '
        Me.ToolStripDropDownButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InversToolStripMenuItem, Me.BrightnessToolStripMenuItem, Me.GrayscaleToolStripMenuItem, Me.AdjustGammaToolStripMenuItem, Me.AdjustColorsToolStripMenuItem, Me.ContrastToolStripMenuItem})
        Me.ToolStripDropDownButton3.Image = CType(resources.GetObject("ToolStripDropDownButton3.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton3.Name = "ToolStripDropDownButton3"
        Me.ToolStripDropDownButton3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ToolStripDropDownButton3.Size = New System.Drawing.Size(29, 22)
        Me.ToolStripDropDownButton3.Text = "ToolStripDropDownButton3"
        '
        'InversToolStripMenuItem
        '
        Me.InversToolStripMenuItem.Name = "InversToolStripMenuItem"
        Me.InversToolStripMenuItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InversToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.InversToolStripMenuItem.Text = "Invers"
        '
        'BrightnessToolStripMenuItem
        '
        Me.BrightnessToolStripMenuItem.Name = "BrightnessToolStripMenuItem"
        Me.BrightnessToolStripMenuItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BrightnessToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.BrightnessToolStripMenuItem.Text = "Brightness"
        '
        'GrayscaleToolStripMenuItem
        '
        Me.GrayscaleToolStripMenuItem.Name = "GrayscaleToolStripMenuItem"
        Me.GrayscaleToolStripMenuItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GrayscaleToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.GrayscaleToolStripMenuItem.Text = "Grayscale"
        '
        'AdjustGammaToolStripMenuItem
        '
        Me.AdjustGammaToolStripMenuItem.Name = "AdjustGammaToolStripMenuItem"
        Me.AdjustGammaToolStripMenuItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AdjustGammaToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.AdjustGammaToolStripMenuItem.Text = "Adjust Gamma..."
        '
        'AdjustColorsToolStripMenuItem
        '
        Me.AdjustColorsToolStripMenuItem.Name = "AdjustColorsToolStripMenuItem"
        Me.AdjustColorsToolStripMenuItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AdjustColorsToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.AdjustColorsToolStripMenuItem.Text = "Adjust colors..."
        '
        'ContrastToolStripMenuItem
        '
        Me.ContrastToolStripMenuItem.Name = "ContrastToolStripMenuItem"
        Me.ContrastToolStripMenuItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ContrastToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.ContrastToolStripMenuItem.Text = "Contrast"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'cmd_help
        '
        Me.cmd_help.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmd_help.Image = CType(resources.GetObject("cmd_help.Image"), System.Drawing.Image)
        Me.cmd_help.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmd_help.Name = "cmd_help"
        Me.cmd_help.Size = New System.Drawing.Size(23, 22)
        Me.cmd_help.Tag = "help"
        Me.cmd_help.Text = "راهنما"
        '
        'sdg
        '
        Me.sdg.Filter = "All Picture Files|*.bmp;*.jpg;*.gif;*.tif|Jpg Files|*.Jpg|Bmp Files|*.Bmp|All Fil" & _
            "es|*.*"
        '
        'cmd_point
        '
        Me.cmd_point.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmd_point.Image = My.Resources.Resources.clean1
        Me.cmd_point.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmd_point.Name = "cmd_point"
        Me.cmd_point.Size = New System.Drawing.Size(23, 22)
        Me.cmd_point.Text = "انتخاب یک نقطه"
        '
        'RALDATEC_PictureBox
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "RALDATEC_PictureBox"
        Me.Size = New System.Drawing.Size(353, 256)
        Me.ToolTip1.SetToolTip(Me, "برای انتخاب تصویر کلیک راست نمایید")
        Me.Menu.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.U_Picture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Menu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents m_Normal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_StretchImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_AutoSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_Center As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m_Zoom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents c_select_pic As System.Windows.Forms.ToolStripButton
    Friend WithEvents c_delete_pic As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmd_save As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmd_help As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents NormalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CenterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StretchImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sdg As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolStripDropDownButton2 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents چرخشبهچپToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents چرخشبهراستToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents چرخشدرجهاییToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomOutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomInToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButton3 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents InversToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents U_Picture As System.Windows.Forms.PictureBox
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GrayscaleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BrightnessToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContrastToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdjustColorsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdjustGammaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmd_point As System.Windows.Forms.ToolStripButton
End Class
