' Declares the designer-managed half of a user control built around a grid: a Krypton split
' container, status-strip labels, drop-down menu items, private option fields, public events a
' host can subscribe to, and working state such as lists and counters named after sums, averages,
' minimums and maximums. Only Dispose has code here; it releases the designer's component
' container and then runs the base cleanup.
Imports ComponentFactory.Krypton.Toolkit
Imports System.ComponentModel
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class MyDataGrid
    Inherits UserControl

    ''' <summary>
    ''' Holds non-visual components created by the designer; it stays Nothing unless the designer
    ''' code assigns it, which is why Dispose checks it first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents fields let Handles clauses attach to these controls; assigning a new object to
    ''' one moves those handlers from the old object to the new one.
    ''' </summary>
    Friend WithEvents a2 As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tool_time As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents cmd_font1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Zoom2001 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Zoom1501 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Zoom1001 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmb_zoomout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmd_zoomin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents Cmd_Print As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Cmd_Export As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmd_amar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlSearchTexts As System.Windows.Forms.Panel
    Friend WithEvents cmd_filter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmd_remove_filter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmd_setcolumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmd_gozaresh_saz As System.Windows.Forms.ToolStripMenuItem
    Private _dtFilter As System.Data.DataTable
    ''' <summary>
    ''' Declared with a named delegate type, so the signature lives in that delegate; RaiseEvent
    ''' with no subscribers does nothing.
    ''' </summary>
    Public Event __Excute_Sql As __Excute_SqlEventHandler
    Private _Show_Right_Menu As Boolean
    Private _Show_Right_Menu2 As Boolean
    Private _Show_Search As Boolean
    Private _Show_Calc As Boolean
    Private _AutoColSum As Boolean
    Private _UniqeColor As Boolean
    Private _UniqeColor2 As System.Drawing.Color
    Private _DrawRowNumber As Boolean
    Private _EnableAdding As Boolean
    Private _SimulateSheetExcel As Boolean
    Private _Height As Integer
    Private _TedColumns As String
    Private _UniqeName As String
    Private _ShowStatusBar As Boolean
    Private _MoveLeftWithEnter As Boolean
    ''' <summary>
    ''' Grid-related events exposed to the host; a host attaches with AddHandler or a WithEvents
    ''' field on this control.
    ''' </summary>
    Public Event _CellEndEdit As _CellEndEditEventHandler
    Public Event _CellBeginEdit As _CellBeginEditEventHandler
    Public Event _CellDoubleClick As _CellDoubleClickEventHandler
    Public Event _CellClick As _CellClickEventHandler
    Public Event _CellEnter As _CellEnterEventHandler
    Public Event _RowPostPaint As _RowPostPaintEventHandler
    Public Event _UserAddedRow As _UserAddedRowEventHandler
    Public Event _RowEnter As _RowEnterEventHandler
    Public Event _UserDeletedRow As _UserDeletedRowEventHandler
    Public Event _ColumnHeaderMouseClick As _ColumnHeaderMouseClickEventHandler
    Private CRow As Integer
    Private Mheader As Boolean
    Private MCalcSumIn As Boolean
    ''' <summary>
    ''' These lists are created with the instance and start empty, unlike COLS_SUM and COLS_TYPE
    ''' below, which stay Nothing until something assigns them.
    ''' </summary>
    Private Ar_Sum As New System.Collections.ArrayList
    Private Ar_SumIn As New System.Collections.ArrayList
    Private Ar_Avg As New System.Collections.ArrayList
    Private Ar_Min As New System.Collections.ArrayList
    Private Ar_Max As New System.Collections.ArrayList
    Private Ar_MaxIn As New System.Collections.ArrayList
    Private Ar_MinIn As New System.Collections.ArrayList
    Private Ar_AvgIn As New System.Collections.ArrayList
    ''' <summary>
    ''' Comma-separated default; with this value, splitting on commas gives two entries, "Sum" and
    ''' "Avg".
    ''' </summary>
    Private MStrRowPostPaint As String = "Sum,Avg"
    Private LastRowCalc As Noe_Calc
    Private _DoCalc As Boolean
    Private Row_Sum As Integer
    ''' <summary>
    ''' Starts at 1, while the other Row_ counters start at the Integer default of 0.
    ''' </summary>
    Private Row_SumIn As Integer = 1
    Private Row_Avg As Integer
    Private Row_Max As Integer
    Private Row_Min As Integer
    Private COLS_SUM As System.Collections.ArrayList
    Private COLS_TYPE As System.Collections.ArrayList
    Private _FILTER_MAIN As String
    Private t As Integer
    Public Event _DoubleClick As _DoubleClickEventHandler
    ''' <summary>
    ''' Editing-control references start as Nothing; WithEvents lets their events be handled once an
    ''' editing control is stored here.
    ''' </summary>
    Friend WithEvents Dgv_Text As System.Windows.Forms.DataGridViewTextBoxEditingControl
    Friend WithEvents Dgv_TextMSK As ComponentFactory.Krypton.Toolkit.KryptonDataGridViewMaskedTextBoxEditingControl
    ''' <summary>
    ''' Array of cells, Nothing until assigned.
    ''' </summary>
    Private MCopy As System.Windows.Forms.DataGridViewCell()
    Private LastOpr As Integer
    Private sum As Double
    Public Event _U_GetItem As _U_GetItemEventHandler
    Public Event __U_GetItem As __U_GetItemEventHandler
    Private _dtMain As System.Data.DataTable
    Private sw As Boolean
    ''' <summary>
    ''' Public fields, so any code holding this control can read or overwrite them.
    ''' </summary>
    Public _t1 As Object
    Public _t2 As Integer
    Private m_ColumnForGroupingIndex As String
    Private m_ColumnForGroupingNorepeat As Boolean
    Private _bFiltering As Boolean

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method when Just My Code is enabled.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call, not during
        ' finalization; AndAlso skips the call when the container was never created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in both cases so the base control always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
