Partial Class MyDataGrid
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Panel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Public WithEvents cmb_Search As System.Windows.Forms.ComboBox
    Friend WithEvents l_search As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Public WithEvents Dgv As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Public WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Public WithEvents p1 As System.Windows.Forms.ToolStripProgressBar
    Public WithEvents Tool_Label2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents Tool_Row As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Menu2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents m2_copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2_cut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2_paste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2_format_cells As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InsertToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m2_find As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2_replace As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2_sort As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2_goto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2_insert_row As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2_insert_col As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2_delete_row As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2_delete_col As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SetDefaultCellToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents dgv_sum As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Public WithEvents a As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents MenuCalc As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents نوعمحاسبهراانتخابنماییدToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
