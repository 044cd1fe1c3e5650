<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Export
    Inherits System.Windows.Forms.Form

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
        Me.cmb_noe = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.c_ok = New System.Windows.Forms.Button()
        Me.c_exit = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.p1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.tool_lbl = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ch_open = New System.Windows.Forms.CheckBox()
        Me.cmb_noe_dele = New System.Windows.Forms.ComboBox()
        Me.cmb_noe_file = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmb_noe
        '
        Me.cmb_noe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_noe.FormattingEnabled = True
        Me.cmb_noe.Items.AddRange(New Object() {"خروجی اکسل Excel", "خروجی XML", "خروجی فایل متنی ویندوز", "خروجی فایل متنی داس"})
        Me.cmb_noe.Location = New System.Drawing.Point(12, 9)
        Me.cmb_noe.Name = "cmb_noe"
        Me.cmb_noe.Size = New System.Drawing.Size(310, 24)
        Me.cmb_noe.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(328, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(159, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "نوع خروجی را انتخاب نمایید"
        '
        'c_ok
        '
        Me.c_ok.Location = New System.Drawing.Point(93, 163)
        Me.c_ok.Name = "c_ok"
        Me.c_ok.Size = New System.Drawing.Size(75, 23)
        Me.c_ok.TabIndex = 5
        Me.c_ok.Text = "تایید"
        Me.c_ok.UseCompatibleTextRendering = True
        Me.c_ok.UseVisualStyleBackColor = True
        '
        'c_exit
        '
        Me.c_exit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.c_exit.Location = New System.Drawing.Point(12, 163)
        Me.c_exit.Name = "c_exit"
        Me.c_exit.Size = New System.Drawing.Size(75, 23)
        Me.c_exit.TabIndex = 6
        Me.c_exit.Text = "خروج"
        Me.c_exit.UseCompatibleTextRendering = True
        Me.c_exit.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.p1, Me.tool_lbl})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 195)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusStrip1.Size = New System.Drawing.Size(499, 22)
        Me.StatusStrip1.TabIndex = 7
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'p1
        '
        Me.p1.Name = "p1"
        Me.p1.Size = New System.Drawing.Size(100, 16)
        '
        'tool_lbl
        '
        Me.tool_lbl.Name = "tool_lbl"
        Me.tool_lbl.Size = New System.Drawing.Size(10, 17)
        Me.tool_lbl.Text = "."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ch_open)
        Me.GroupBox1.Controls.Add(Me.cmb_noe_dele)
        Me.GroupBox1.Controls.Add(Me.cmb_noe_file)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 39)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(472, 118)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "تنظیمات"
        '
        'ch_open
        '
        Me.ch_open.AutoSize = True
        Me.ch_open.Checked = True
        Me.ch_open.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch_open.Location = New System.Drawing.Point(69, 31)
        Me.ch_open.Name = "ch_open"
        Me.ch_open.Size = New System.Drawing.Size(174, 20)
        Me.ch_open.TabIndex = 28
        Me.ch_open.Text = "باز کردن فایل بعد از خروجی"
        Me.ch_open.UseVisualStyleBackColor = True
        '
        'cmb_noe_dele
        '
        Me.cmb_noe_dele.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_noe_dele.FormattingEnabled = True
        Me.cmb_noe_dele.Items.AddRange(New Object() {"Comma", "Tab"})
        Me.cmb_noe_dele.Location = New System.Drawing.Point(249, 59)
        Me.cmb_noe_dele.Name = "cmb_noe_dele"
        Me.cmb_noe_dele.Size = New System.Drawing.Size(142, 24)
        Me.cmb_noe_dele.TabIndex = 10
        '
        'cmb_noe_file
        '
        Me.cmb_noe_file.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_noe_file.FormattingEnabled = True
        Me.cmb_noe_file.Items.AddRange(New Object() {"Unicode", "UTF8", "ANSI"})
        Me.cmb_noe_file.Location = New System.Drawing.Point(249, 29)
        Me.cmb_noe_file.Name = "cmb_noe_file"
        Me.cmb_noe_file.Size = New System.Drawing.Size(142, 24)
        Me.cmb_noe_file.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(401, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "جداکننده"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(401, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "نوع فایل"
        '
        'Frm_Export
        '
        Me.AcceptButton = Me.c_ok
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.c_exit
        Me.ClientSize = New System.Drawing.Size(499, 217)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.c_exit)
        Me.Controls.Add(Me.c_ok)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmb_noe)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_Export"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "خروجی فایل"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmb_noe As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents c_ok As System.Windows.Forms.Button
    Friend WithEvents c_exit As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents p1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents tool_lbl As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_noe_dele As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_noe_file As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ch_open As System.Windows.Forms.CheckBox
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
End Class
