' Holds the option properties of a grid user control, each backed by a field, where some setters
' also change the grid, status strip or split panels at once. The constructor gives each instance
' a generated name, and assigning dtFilters also rebuilds the filter condition string, so
' vcFilterString always matches the last table assigned. CreateColumns reads _SimulateSheetExcel
' and _TedColumns, so both must be set before it runs. In sheet mode it switches several other
' options and then rebuilds the grid as letter-named columns.
Imports System.IO.IsolatedStorage
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports Common

Partial Public Class MyDataGrid
    Inherits System.Windows.Forms.UserControl

    Public WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Public WithEvents t_search As System.Windows.Forms.TextBox
    Public WithEvents Tool_Label1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents pnlSearchTexts_Base As System.Windows.Forms.Panel

    Public Sub New()
        InitializeComponent()
     
        ' The millisecond timestamp is joined with a new GUID, so two controls created in the same
        ' millisecond still get different names.
        _UniqeName = "Grid_" & Date.Now.ToString("yyyyMMddHHmmssfff") & "_" & Guid.NewGuid.ToString()
    End Sub

    Dim _vcFilterString As String = ""
    Public Property dtFilters() As DataTable
        Get
            Return _dtFilter
        End Get
        Set(ByVal value As DataTable)
            ' The condition string is built before the table is stored, so if
            ' ClsFilter.CreateConditionString throws, neither field changes.
            _vcFilterString = ClsFilter.CreateConditionString(value)
            _dtFilter = value
        End Set
    End Property

    Public ReadOnly Property vcFilterString() As String
        Get
            Return _vcFilterString
        End Get
    End Property

#Region "هدر"

#End Region

#Region "کنترل کننده های جستجو و جایگزینی داده های گرید در  بانک اطلاعاتی و ورودی کاربر"
    Public bs As New BindingSource
    Dim ds As New DataSet
    Dim dt_main As New DataTable

#End Region

#Region "پیدا کردن و جایگزینی داده ها"
    Dim Ar_Find As New ArrayList
  
#End Region

#Region "دکمه های بالای منو"

#End Region

    Public Property U_MoveLeftWithEnter() As Boolean
        Get
            Return _MoveLeftWithEnter
        End Get
        Set(ByVal value As Boolean)
            _MoveLeftWithEnter = value
        End Set
    End Property

    Public Property U_ShowStatusBar() As Boolean
        Get
            Return _ShowStatusBar
        End Get
        Set(ByVal value As Boolean)
            _ShowStatusBar = value
            ' Shows or hides the status strip as soon as the value is set, not only on the next
            ' layout.
            StatusStrip1.Visible = _ShowStatusBar
        End Set
    End Property

    Public ReadOnly Property U_UniqeName() As String
        Get
            Return _UniqeName
        End Get
    End Property

    Public Property U_UniqeColorRow() As Color
        Get
            Return _UniqeColor2
        End Get
        Set(ByVal value As Color)
            _UniqeColor2 = value
        End Set
    End Property

    Public Property U_Show_Calc() As Boolean
        Get
            Return _Show_Calc
        End Get
        Set(ByVal value As Boolean)
            _Show_Calc = value
            ' When the calculation panel is hidden, Panel2 collapses. In both cases the splitter
            ' is put at the control height minus the status strip height, for example 300 - 22 =
            ' 278.
            a.Panel2Collapsed = Not (value)
            Dim Distance As Integer = 0
            Distance = Me.Height - StatusStrip1.Height
            a.SplitterDistance = Distance
        End Set
    End Property

    Public Property U_TedColumns() As String
        Get
            Return _TedColumns
        End Get
        Set(ByVal value As String)
            _TedColumns = value
        End Set
    End Property

    Public Property U_EnableAdding() As Boolean
        Get
            Return _EnableAdding
        End Get
        Set(ByVal value As Boolean)
            _EnableAdding = value
            ' Keeps the grid's new-row line in step with the flag.
            If _EnableAdding Then
                Dgv.AllowUserToAddRows = True
            Else
                Dgv.AllowUserToAddRows = False
            End If
        End Set
    End Property

    Public Property U_SimulateSheetExcel() As Boolean
        Get
            Return _SimulateSheetExcel
        End Get
        Set(ByVal value As Boolean)
            _SimulateSheetExcel = value
        End Set
    End Property

    Public Property U_SetAutoColSum() As Boolean
        Get
            Return _AutoColSum
        End Get
        Set(ByVal value As Boolean)
            _AutoColSum = value
        End Set
    End Property

    Private Sub CreateColumns()
        Try
            ' Nothing happens outside sheet mode, and any error in the whole routine is swallowed,
            ' leaving the grid as far as it got.
            If _SimulateSheetExcel = True Then
                ' Sheet mode forces the format menu, hides the search panel through U_Show_Search,
                ' turns on row numbers and sets left-to-right layout before the column spec is
                ' checked.
                U_Show_Right_Menu_Format = True
                U_Show_Search = False
                U_DrawRowNumber = True
                Dgv.RightToLeft = Windows.Forms.RightToLeft.No
                Dgv.StateCommon.HeaderColumn.Content.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Center
                Dim Start_Columns As String = "A"
                Dim End_Columns As String = "Z"
                ' An empty spec exits after these switches, so the existing columns stay.
                If _TedColumns = "" Then Exit Sub
                ' The separators ';', ',' and '|' become '-' and the result is written back, for
                ' example "C;F" becomes "C-F".
                Dim Columns As String = U_TedColumns.Replace(";", "-").Replace(",", "-").Replace("|", "-")
                U_TedColumns = Columns

                Dim T_ComaColumns As Integer = CLS_Main.Fun_Get_Tedad_Level2(Columns, "-", True)

                ' The value CLS_Main.Fun_Get_Tedad_Level2 returns for the '-' separator picks the
                ' bounds. Case 1 keeps the end at Z, case 0 keeps A to Z, and case 2 takes both
                ' letters from Fun_Get_Key. Any other value exits before the columns are cleared.
                Select Case T_ComaColumns
                    Case 1
                        ' The given letter is the start bound, and columns are built from it
                        ' through Z.
                        U_TedColumns = Columns.Replace("-", "")
                        Start_Columns = U_TedColumns
                        U_TedColumns = U_TedColumns & "-Z"
                    Case 0
                        U_TedColumns = "A-Z"
                    Case 2
                        Start_Columns = Fun_Get_Key(0, Columns, "-")
                        End_Columns = Fun_Get_Key(1, Columns, "-")
                    Case Else
                        Exit Sub

                End Select
                Dgv.Columns.Clear()
                ' Asc uses only the first character of each bound. For "C-F" this loops over 67 to
                ' 70 and adds columns C, D, E and F, each named and titled by its letter. If the
                ' start letter comes after the end letter, the loop does not run and the grid is
                ' left with no columns.
                For i As Integer = Asc(Start_Columns) To Asc(End_Columns)
                    Try
                        Dgv.Columns.Add(Chr(i), Chr(i))
                        ' Because the columns were just cleared, i - Asc(Start_Columns) is the
                        ' position of the column added on the line above. A failing Add is
                        ' swallowed so that the remaining letters are still added.
                        Dgv.Columns(i - Asc(Start_Columns)).SortMode = DataGridViewColumnSortMode.NotSortable
                    Catch ex As Exception

                    End Try


                Next
                ' Sets NotSortable again on every column, covering any column the indexed line
                ' above missed.
                For i As Integer = 0 To Dgv.Columns.Count - 1
                    Dgv.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                Next

            End If
        Catch ex As Exception

        End Try


    End Sub

 
#Region "..رسم شماره سطر در سربرگ .."

    ''' <summary>
    ''' Stores the flag only, and this setter does nothing else with it.
    ''' </summary>
    Public Property U_DrawRowNumber() As Boolean
        Get
            Return _DrawRowNumber
        End Get
        Set(ByVal value As Boolean)
            _DrawRowNumber = value


        End Set
    End Property

#End Region

#Region "..مخالف بودن رنگ سطرها نسبت به یکدیگر .."

    Public Property U_UniqeColor() As Boolean
        Get
            Return _UniqeColor
        End Get
        Set(ByVal value As Boolean)
            _UniqeColor = value

        End Set
    End Property

#End Region

#Region "..قابلیت نمایش جستجو .."
    Public Property U_Show_Search() As Boolean
        Get
            Return _Show_Search
        End Get
        Set(ByVal value As Boolean)
            _Show_Search = value
            ' Hiding the search collapses Panel1 of a2.
            a2.Panel1Collapsed = Not (value)

        End Set
    End Property
    ''' <summary>
    ''' When shown, Panel1 is 31 pixels tall and the grid starts just below it. When hidden, the
    ''' panel shrinks to 1 pixel and the grid moves to top 1. The grid and control then take the
    ''' height saved in _Height on entry.
    ''' </summary>
    Private Sub Set_Search(ByVal Show As Boolean)
        _Height = Me.Height
        If Show = True Then
            _Height = Me.Height
            Panel1.Height = 31
            Panel1.Visible = True

            Dgv.Top = Panel1.Top + Panel1.Height
        Else
            Panel1.Visible = False
            Panel1.Height = 1
            Dgv.Height = _Height
            Dgv.Top = 1
            Me.Height = _Height
        End If
    End Sub
#End Region

#Region "..قابلیت نمایش راست کلیک سفارشی.."
    Public Property U_Show_Right_Menu_Format() As Boolean
        Get
            Return _Show_Right_Menu2

        End Get
        Set(ByVal value As Boolean)
            _Show_Right_Menu2 = value


        End Set
    End Property
#End Region

#Region "..قابلیت نمایش راست کلیک.."
    Public Property U_Show_Right_Menu() As Boolean
        Get
            Return _Show_Right_Menu

        End Get
        Set(ByVal value As Boolean)
            _Show_Right_Menu = value


        End Set
    End Property

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The button rebuilds the grid through Init_Dgv.
        Init_Dgv()
    End Sub

#End Region

#Region "روتین ها و فانکشن های مربوط به گرید اکسل و توابع.."

#End Region


#Region "  ارث بری رویداد های دیتا گریده..."
    'Declare Your Own Events Handlers
    'Note That Every Event Args Here Can Take 2 Prop 1-Row 2-Col 
    'Note That Every Event Args Here Can Take 2 Prop 1-Row 2-Col 
#End Region


End Class
