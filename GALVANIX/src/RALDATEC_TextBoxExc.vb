Imports Common

''' <summary>
''' Text box with a drop-down grid (Dgv) bound to a BindingSource. Typing either filters the bound
''' rows or re-runs a query. Enter, the arrow keys or a grid click copy the current row's value
''' fields into Text. An optional second control receives other fields of the same row.
''' </summary>
Public Class RALDATEC_TextBoxExc
    ''' <summary>
    ''' Data source of Dgv. It is replaced whenever U_DataTable is assigned, so code must go through
    ''' U_BindingSource rather than keep its own reference.
    ''' </summary>
    Dim MBindingSource As BindingSource = New BindingSource
    Dim MDataTable As DataTable = New DataTable
    Private _GetItemCanNull As Boolean 'جهت خواندن نال'
    Private _ShowGridInFirst As Boolean 'جهت نمايش گريد در ابتدا'
    Private _HaveTik As Boolean
    ''' <summary>
    ''' Column names that SetVisible keeps visible. Every other column of the bound table is hidden.
    ''' </summary>
    Dim MArShowCols As New ArrayList 'ليست ستونهاي که نمايش داده مي شوند'
    ''' <summary>
    ''' GetItem joins these fields of the current row with commas into Text. U_SetItem uses only the
    ''' first entry.
    ''' </summary>
    Dim MArFieldValue As New ArrayList 'ليست ستوني که بايد منتقل شود به ايتم'
    ''' <summary>
    ''' Columns joined into the filter by Search_OLD. When this list is empty, typing neither
    ''' filters nor re-queries.
    ''' </summary>
    Dim MArSearchCols As New ArrayList
    Dim MLastSearch As String
    Private _FieldNames4FillControl As String 'فيلدهاي که بايد مقدار بخورند '
    ''' <summary>
    ''' Set by the SQL overload of U_SetColumns. A non-blank SW_SQLSTRING is what makes typing
    ''' re-run the query, with '#' in it replaced by the typed text.
    ''' </summary>
    Private SW_SQLBIND As Boolean = False
    Private SW_SQLSTRING As String = ""
    Private _FieldSave As String 'فيلد ذخيره سازي

#Region "Create Var"

    Dim _NameControl As System.Windows.Forms.Control
    ''' <summary>
    ''' True after U_GetItem read a field from the current row, false after that read threw. The
    ''' early blank returns of U_GetItem leave it unchanged.
    ''' </summary>
    Dim _FindItem As Boolean 'در صورتي که مقدار يافت شده باشد و يا اصلا خالي بگذارند اين مقدار خالي مي شود و جلوي در شدن متن را مي گيرد

#End Region

    ''' <summary>
    ''' Loads a code table through a query and shows its code and name columns with headers. It
    ''' stops if Define_Memvar_Sql returns False.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Module1.Define_Memvar_Sql("DB_DARMAN_89", My.Computer.Name, "", "", True) = False Then Exit Sub
        Dim SQL As String = "select code ,name ,code_ma , name_ma from T_CODING where code_ma=151 order by cast(code as bigint )"
        U_SetColumns(SQL, "code,name", "كد,نام", "Auto", "code", "name", 180, "")
    End Sub

    ''' <summary>
    ''' Separator placed between fields written to U_NameControl4Fill. When it is Nothing, "/" is
    ''' used.
    ''' </summary>
    Private _Seperator As String 'خاصيت نام جدا كننده'
    Public Property U_Seperator() As String
        Get
            Return _Seperator
        End Get
        Set(ByVal value As String)
            _Seperator = value
        End Set
    End Property

#Region "U_GetItemNameControl"
    ''' <summary>
    ''' Comma-separated field names whose values U_GetItemNameControl writes into
    ''' U_NameControl4Fill.
    ''' </summary>
    Public Property U_NameFields4Fill() As String
        Get
            Return _FieldNames4FillControl
        End Get
        Set(ByVal value As String)
            _FieldNames4FillControl = value
        End Set
    End Property

    Public Property U_NameControl4Fill() As System.Windows.Forms.Control
        Get
            Return _NameControl
        End Get
        Set(ByVal value As System.Windows.Forms.Control)
            _NameControl = value
        End Set
    End Property

#End Region
    ''' <summary>
    ''' When true, GotFocus opens the grid at once instead of waiting for Down or typing.
    ''' </summary>
    Public Property U_ShowGridInFirst() As Boolean
        Get
            Return _ShowGridInFirst
        End Get
        Set(ByVal value As Boolean)
            _ShowGridInFirst = value
        End Set
    End Property
    ''' <summary>
    ''' When true, U_SetColumns adds a "tik" check box column after the data columns.
    ''' </summary>
    Public Property U_HaveTik() As Boolean
        Get
            Return _HaveTik
        End Get
        Set(ByVal value As Boolean)
            _HaveTik = value
        End Set
    End Property
    ''' <summary>
    ''' Assigned from pSaveField on every U_SetColumns call, so it is reset to "" when the argument
    ''' is omitted.
    ''' </summary>
    Public Property U_SaveField() As String 'فيلد ذخيره سازي'
        Get
            Return _FieldSave
        End Get
        Set(ByVal value As String)
            _FieldSave = value
        End Set
    End Property
    ''' <summary>
    ''' Chooses what blank reads return: DBNull.Value when true, "" when false.
    ''' </summary>
    Public Property U_GetItemCanNull() As Boolean
        Get
            Return _GetItemCanNull
        End Get
        Set(ByVal value As Boolean)
            _GetItemCanNull = value
        End Set
    End Property

    ''' <summary>
    ''' The setter wraps the table in a new BindingSource and assigns it through U_BindingSource, so
    ''' the grid rebinds. Assigning Nothing keeps the previous binding source and grid binding.
    ''' </summary>
    Public Property U_DataTable() As DataTable
        Get
            Return MDataTable
        End Get
        Set(ByVal value As DataTable)
            MDataTable = value
            If MDataTable IsNot Nothing Then
                Dim bs2 As New BindingSource
                bs2.DataSource = value
                U_BindingSource = bs2
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter also rebinds Dgv, so grid columns are regenerated from the new source.
    ''' </summary>
    Public Property U_BindingSource() As BindingSource
        Get
            Return MBindingSource
        End Get
        Set(ByVal value As BindingSource)
            MBindingSource = value
            Dgv.DataSource = Me.U_BindingSource
        End Set
    End Property
    Private _LeaveIffound As Boolean
    ''' <summary>
    ''' Read in LostFocus: if Text ends up empty while the grid still has rows, focus is returned to
    ''' this box.
    ''' </summary>
    Public Property U_FocusIfNotFound() As Boolean 'فوکوس به خودش بماند در صورتيکه مقدار نیافت
        Get
            Return _LeaveIffound
        End Get
        Set(ByVal value As Boolean)
            _LeaveIffound = value
        End Set
    End Property


    Public ReadOnly Property U_FindItem() As Boolean
        Get
            Return _FindItem
        End Get
    End Property


    Public Event _U_GetItem(ByVal Field As String)
    ''' <summary>
    ''' Returns Field from the current row. It returns the blank value without touching _FindItem
    ''' when the grid has no rows, when the last key was Escape, or when the grid is hidden and Text
    ''' is blank.
    ''' </summary>
    Public Function U_GetItem(ByVal Field As String) As Object

        Dim Result As Object = New Object()
        If Dgv.Rows.Count = 0 Then
            If Not U_GetItemCanNull Then
                Return ""
            Else
                Return DBNull.Value
            End If
        End If
        If MLastKeyDown = Windows.Forms.Keys.Escape Then
            If Not U_GetItemCanNull Then
                Return ""
            Else
                Return DBNull.Value
            End If
        End If
        If Dgv.Visible = False And Me.Text.Trim = "" Then
            If Not U_GetItemCanNull Then
                Return ""
            Else
                Return DBNull.Value
            End If
        End If
        Try
            ' With no current row the cast gives Nothing and the indexer throws. An unknown field
            ' name also throws. Both land in the Catch and clear _FindItem.
            Dim Row As DataRowView = CType(U_BindingSource.Current, DataRowView)
            Result = (Row(Field))
        Catch ex As Exception
            If Not U_GetItemCanNull Then
                Result = ""
            Else
                Result = DBNull.Value
            End If
            _FindItem = False
            Return Result
        End Try
        _FindItem = True

        Return Result

    End Function

    ''' <summary>
    ''' Same read as U_GetItem, but without the hidden-grid/blank-text check and without updating
    ''' _FindItem. This lets U_SetItem read a row while Text is still empty.
    ''' </summary>
    Public Function U_GetItemMy(ByVal Field As String) As Object
        Dim Result As Object = New Object()
        If Dgv.Rows.Count = 0 Then
            If Not U_GetItemCanNull Then
                Return ""
            Else
                Return DBNull.Value
            End If
        End If
        If MLastKeyDown = Windows.Forms.Keys.Escape Then
            If Not U_GetItemCanNull Then
                Return ""
            Else
                Return DBNull.Value
            End If
        End If
        Try
            Dim Row As DataRowView = CType(U_BindingSource.Current, DataRowView)
            Result = (Row(Field))
        Catch ex As Exception
            If Not U_GetItemCanNull Then
                Result = ""
            Else
                Result = DBNull.Value
            End If
            Return Result
        End Try
        Return Result
    End Function

    Public Event _U_SetColumns(ByVal PSQL As String, ByVal PShowCols As String, ByVal PFarsiCols As String, ByVal PWideCols As String, ByVal PFieldValue As String, ByVal PSearchCols As String, ByVal PHeight As Integer)
    Public Event __U_SetColumns(ByVal PDataTable As DataTable, ByVal PShowCols As String, ByVal PFarsiCols As String, ByVal PWideCols As String, ByVal PFieldValue As String, ByVal PSearchCols As String, ByVal PHeight As Integer)
    Public Event _U_SetItem(ByVal PField As String, ByVal PValue As String)
    ''' <summary>
    ''' Clears the filter so Find searches every row, moves to the first row whose PField equals
    ''' PValue, and shows that row's first value field in Text. When nothing matches, Text is
    ''' cleared.
    ''' </summary>
    Public Sub U_SetItem(ByVal PField As String, ByVal PValue As String)
        U_BindingSource.Filter = ""
        If Dgv.Rows.Count = 0 Then Exit Sub
        If IsDBNull(PValue) Then Exit Sub
        If PValue = "" Then Exit Sub
        Try
            Dim sw As Integer
            sw = U_BindingSource.Find(PField, PValue)
            If sw < 0 Then
                ' SW_CanSearch is dropped around each Text assignment here so t_code_TextChanged
                ' does not filter or re-query on text the code set itself.
                SW_CanSearch = False
                Me.Text = ""
                SW_CanSearch = True
                Exit Sub
            End If
            U_BindingSource.Position = sw
            If MArFieldValue.Count > 0 Then
                Dim NameFieldValue As String = MArFieldValue(0).ToString
                SW_CanSearch = False
                Me.Text = U_GetItemMy(NameFieldValue).ToString
                SW_CanSearch = True
            End If
        Catch ex As Exception
            CLS_Main.ShowError_Handle(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Normalizes '-' and ';' to commas and removes spaces, except in headers and search columns.
    ''' For example, "code-name" and "كد;نام" give columns code and name with those headers. The
    ''' table is bound before SetVisible, headers and widths, because those need the grid's
    ''' generated columns. SetWith and SetLocation run last because they depend on the final widths.
    ''' </summary>
    Public Sub U_SetColumns(ByVal PDataTable As DataTable, ByVal PShowCols As String, ByVal PFarsiCols As String, _
                            Optional ByVal PWideCols As String = "Auto", Optional ByVal PFieldValue As String = Nothing, Optional ByVal PSearchCols As String = Nothing, Optional ByVal PHeight As Integer = 180, Optional ByVal pSaveField As String = "")
        SW_SQLBIND = False

        U_SaveField = pSaveField
        U_DataTable = PDataTable

        Dgv.Height = PHeight

        Me.MArFieldValue = New ArrayList
        Me.MArShowCols = New ArrayList
        Me.MArSearchCols = New ArrayList



        PShowCols = (PShowCols).Replace("-", ",").Replace(";", ",").Replace(" ", "")
        PFarsiCols = (PFarsiCols).Replace("-", ",").Replace(";", ",")
        PWideCols = (PWideCols).Replace("-", ",").Replace(";", ",").Replace(" ", "")
        ' Appending "" turns Nothing into an empty string, so the split yields one empty field
        ' name rather than failing.
        PFieldValue = (PFieldValue & "").Replace("-", ",").Replace(";", ",").Replace(" ", "")


        ' In VB, comparing a string with Nothing treats Nothing as "", so an empty PSearchCols is
        ' skipped here as well.
        If PSearchCols <> Nothing Then
            PSearchCols = (PSearchCols).Replace("-", ",").Replace(";", ",")
            Me.MArSearchCols.AddRange(PSearchCols.Split(","c))
        End If


        Dim OFarsies As New ArrayList
        Dim OShowColsE As New ArrayList
        Dim OWideE As New ArrayList

        OFarsies.AddRange(PFarsiCols.Split(","c))
        OShowColsE.AddRange(PShowCols.Split(","c))
        OWideE.AddRange(PWideCols.Split(","c))
        MArFieldValue.AddRange(PFieldValue.Split(","c))
        MArShowCols = OShowColsE

        Try
            SetVisible()

            ' Headers pair with show columns by index, and extra headers are ignored. A show
            ' column that is not in the grid throws to the outer Catch, which also skips the
            ' width, tick and layout steps.
            For i As Integer = 0 To OFarsies.Count - 1
                If i <= OShowColsE.Count - 1 Then
                    Dgv.Columns.Item(OShowColsE(i)).HeaderText = OFarsies(i).ToString
                End If
            Next

            'تعيين بهنای کليه' ستونها به اندازه پهنای 
            If PWideCols.ToLower = "auto" Then
                Dgv.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                Dgv.Columns(0).Width = Me.Width + 1
            Else
                Dgv.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                If OWideE.Count > 0 Then
                    For i As Integer = 0 To OWideE.Count - 1
                        Try
                            Dgv.Columns(OShowColsE(i).ToString).Width = Val(OWideE(i))
                        Catch ex As Exception
                        End Try
                    Next
                End If
            End If

            ' Added after sizing so SetWith includes its 50-pixel width.
            If U_HaveTik Then
                Try
                    Dgv.Columns.Add(New RALDATECCheckBoxColums("tik", "انتخاب", 0, 50, False, False, DataGridViewTriState.True, Nothing, Nothing, Nothing))
                Catch ex As Exception
                End Try
            End If
            SetWith()
            SetLocation()
        Catch ex As Exception
            CLS_Main.ShowError_Handle(ex, True)
        End Try

    End Sub
    ''' <summary>
    ''' Stores the raw query, with any '#', for later searches, then loads it once with '#' removed.
    ''' For example, "like '%#%'" becomes "like '%%'", which matches all rows. Search later replaces
    ''' '#' with the typed text.
    ''' </summary>
    Public Sub U_SetColumns(ByVal PSQL As String, ByVal PShowCols As String, ByVal PFarsiCols As String, _
              Optional ByVal PWideCols As String = "Auto", Optional ByVal PFieldValue As String = Nothing, Optional ByVal PSearchCols As String = Nothing, Optional ByVal PHeight As Integer = 180, Optional ByVal pSaveField As String = "")
        SW_SQLBIND = True
        SW_SQLSTRING = PSQL
        PSQL = PSQL.Replace("#", "")
        Dim TempDT As DataTable = CLS_Main.Get_DataTable(PSQL, False, Nothing, True)
        U_SetColumns(TempDT, PShowCols, PFarsiCols, PWideCols, PFieldValue, PSearchCols, PHeight, pSaveField)
    End Sub


    ''' <summary>
    ''' Hides each column not listed in MArShowCols. The two branches differ only in the order they
    ''' walk the columns.
    ''' </summary>
    Public Sub SetVisible()
        Dim StrNmae As String = ""

        If Me.RightToLeft = Windows.Forms.RightToLeft.Yes Then
            For i As Integer = Dgv.ColumnCount - 1 To 0 Step -1
                StrNmae = Dgv.Columns(i).Name
                If MArShowCols.Contains(Dgv.Columns(i).Name) = False Then
                    Try
                        Dgv.Columns(StrNmae).Visible = False
                    Catch ex As Exception
                        MsgBox(ex.Message & vbCr & ex.StackTrace)
                    End Try
                End If
            Next
        Else
            For i As Integer = 0 To Dgv.ColumnCount - 1
                StrNmae = Dgv.Columns(i).Name
                If MArShowCols.Contains(Dgv.Columns(i).Name) = False Then
                    Try
                        Dgv.Columns(StrNmae).Visible = False
                    Catch ex As Exception
                        MsgBox(ex.Message & vbCr & ex.StackTrace)
                    End Try
                End If
            Next
        End If
    End Sub 'VisibleColumn
    ''' <summary>
    ''' Places the grid directly under the box in the shared parent's coordinates; GotFocus gives
    ''' the grid the same parent. For right-to-left, the right edges line up: with Left=300,
    ''' Width=100 and a grid width of 250, the grid's Left is 150, so both end at 400.
    ''' </summary>
    Public Sub SetLocation()

        Dgv.RightToLeft = Me.RightToLeft

        If Me.RightToLeft = Windows.Forms.RightToLeft.Yes Then
            Dgv.RightToLeft = Windows.Forms.RightToLeft.Yes
            Dgv.Left = Me.Left - Dgv.Width + Me.Width
        Else
            Dgv.Left = Me.Left
            Dgv.RightToLeft = Windows.Forms.RightToLeft.No
        End If
        Dgv.Top = Me.Top + Me.Height
    End Sub
    ''' <summary>
    ''' Sums the visible column widths plus 1, adding the scrollbar width when not every row is
    ''' displayed. For example, columns of 60 and 120 with a 17-pixel scrollbar give 198. Fill mode
    ''' keeps the current width.
    ''' </summary>
    Public Sub SetWith()
        Dim NewWith As Integer
        NewWith = 0

        If Dgv.RowCount > Dgv.DisplayedRowCount(True) Then
            NewWith = Dgv.Columns.GetColumnsWidth(DataGridViewElementStates.Visible) + SystemInformation.VerticalScrollBarWidth + 1
        Else
            NewWith = Dgv.Columns.GetColumnsWidth(DataGridViewElementStates.Visible) + 1
        End If

        If Dgv.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill Then
            Exit Sub
        End If
        Dgv.Width = NewWith
    End Sub
    Public Sub ShowDgv(ByVal pShow As Boolean)
        Dgv.Visible = pShow
        If pShow Then
            Dgv.BringToFront()
            Dgv.Show()
        End If
    End Sub
    ''' <summary>
    ''' Last comma-joined value that GetItem wrote into Text.
    ''' </summary>
    Dim MLastVlaue As String
    ''' <summary>
    ''' False only while code assigns Text, so TextChanged skips the search.
    ''' </summary>
    Dim SW_CanSearch As Boolean = True
    ''' <summary>
    ''' Reparents the grid to this box's parent so SetLocation's coordinates are valid. It also sets
    ''' MLastKeyDown to a non-Escape key so an earlier Escape stops blanking U_GetItem.
    ''' </summary>
    Private Sub t_code_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        SW_CanSearch = True
        Me.SelectAll()
        SW_CanSearch = True
        Dgv.Parent = Me.Parent
        If U_ShowGridInFirst Then ShowDgv(True)

        SetWith()
        SetLocation()
        MLastKeyDown = Windows.Forms.Keys.A
        U_GetItemNameControl()
    End Sub

    ''' <summary>
    ''' When focus moved into the grid, nothing is committed. Otherwise the current row is written
    ''' to Text, the grid is hidden, and U_FocusIfNotFound may pull focus back when Text is empty.
    ''' </summary>
    Private Sub t_code_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        If Not Dgv.Focused Then
            GetItem()
            If Me.Dgv.RowCount <= 0 Then
                Me.Text = ""
            End If
            ShowDgv(False)
            If U_FocusIfNotFound And Me.Text = "" Then
                If Me.Dgv.RowCount > 0 Then
                    Me.Focus()
                End If
            End If
        End If
        U_GetItemNameControl()
    End Sub

    Private Sub t_code_RightToLeftChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.RightToLeftChanged
        SetLocation()

    End Sub
    ''' <summary>
    ''' Joins the U_NameFields4Fill values of the current row with the separator. For example,
    ''' "code,name" with 12 and Steel gives "12/Steel". The trailing separator is cut by its length,
    ''' so "" as separator removes nothing. The U_GetItem calls also update _FindItem.
    ''' </summary>
    Public Sub U_GetItemNameControl()
        '************************
        '********GET NAME CONTROL********
        '*************************    
        Dim prfields() As String
        Dim FStrNameControl, tdel As String
        Dim LBV, UBV, Cnt As Integer

        If U_NameControl4Fill Is Nothing Then Exit Sub
        If U_NameFields4Fill Is Nothing Then Exit Sub
        If U_NameFields4Fill = "" Then Exit Sub
        prfields = U_NameFields4Fill.Split(","c)
        FStrNameControl = ""
        tdel = "/"
        If U_Seperator Is Nothing Then
            tdel = "/"
        Else
            tdel = U_Seperator
        End If

        LBV = LBound(prfields)
        UBV = UBound(prfields)
        For Cnt = LBV To UBV
            FStrNameControl = FStrNameControl & (Me.U_GetItem(prfields(Cnt)) & tdel)
        Next
        If Len(FStrNameControl) > 0 Then FStrNameControl = Strings.Left(FStrNameControl, Len(FStrNameControl) - Len(tdel))


        U_NameControl4Fill.Text = FStrNameControl
        '********END NAME CONTROL********

    End Sub
    ''' <summary>
    ''' Position -1 leaves no current row, so later U_GetItem reads fall into the Catch and return
    ''' the blank value.
    ''' </summary>
    Public Sub U_SetIndex2Zero()
        Me.Text = ""
        Dgv.Visible = False
        U_BindingSource.Position = -1
        MLastKeyDown = Windows.Forms.Keys.A
    End Sub

    ''' <summary>
    ''' Last key pressed. The box's KeyDown keeps Escape sticky until GotFocus, U_SetIndex2Zero or a
    ''' grid key overwrites it. While it is Escape, U_GetItem returns blank.
    ''' </summary>
    Private MLastKeyDown As Windows.Forms.Keys
    ''' <summary>
    ''' Grid visibility when the last key arrived. GetItem clears Text only when the last key was
    ''' Escape and this is false.
    ''' </summary>
    Private MLastVisible As Boolean
    Private MLastTed As Integer
    ''' <summary>
    ''' Escape or Delete clears Text and hides the grid. Down opens the grid or moves to the next
    ''' row. Up moves back, or on the first row sends Shift+Tab when U_Leave_With_Arrow is set. Page
    ''' keys move by the number of fully displayed rows, Ctrl+Home and Ctrl+End jump to the ends,
    ''' and each move copies the new row through CellClick.
    ''' </summary>
    Private Sub ASHB_TextBoxExc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If MLastKeyDown <> Windows.Forms.Keys.Escape Then MLastKeyDown = e.KeyCode
        MLastVisible = Dgv.Visible
        If e.KeyCode = Windows.Forms.Keys.Escape Or e.KeyCode = Keys.Delete Then
            ' Clearing Text raises TextChanged with an empty value, which removes the filter or
            ' reloads the full query.
            Me.Text = ""
            Dgv.Visible = False
        End If

        If e.KeyCode = Windows.Forms.Keys.Escape Then
            e.SuppressKeyPress = True
        End If
        If e.KeyCode = Windows.Forms.Keys.Down Then
            ' Single-line If: a visible grid moves to the next row and the key is suppressed; a
            ' hidden grid is only shown.
            If Dgv.Visible Then U_BindingSource.MoveNext() : e.SuppressKeyPress = True Else ShowDgv(True)
            CellClick()
        End If
        If e.KeyCode = Windows.Forms.Keys.Up Then
            If U_BindingSource.Position = 0 And Me.U_Leave_With_Arrow Then
                SendKeys.Send("+{TAB}")
            Else
                U_BindingSource.MovePrevious()
            End If
            CellClick()
            e.SuppressKeyPress = True
        End If
        If e.Control And e.KeyCode = Windows.Forms.Keys.End Then
            U_BindingSource.MoveLast() : CellClick()
        End If
        If e.Control And e.KeyCode = Windows.Forms.Keys.Home Then
            U_BindingSource.MoveFirst() : CellClick()
        End If


        If e.KeyCode = Windows.Forms.Keys.Next Then
            Dim SC As Integer = Dgv.DisplayedRowCount(False)
            For I As Integer = 1 To SC
                U_BindingSource.MoveNext()
            Next
            CellClick()
        End If
        If e.KeyCode = Windows.Forms.Keys.Prior Then
            Dim SC As Integer = Dgv.DisplayedRowCount(False)
            For I As Integer = 1 To SC
                U_BindingSource.MovePrevious()
            Next
            CellClick()
        End If
        ' Enter commits only while the grid is shown. Setting MLastVisible keeps a sticky Escape
        ' from blanking the commit.
        If e.KeyCode = Windows.Forms.Keys.Enter And Dgv.Visible Then
            MLastVisible = True
            GetItem()
        Else
            MLastVisible = False
        End If
        U_GetItemNameControl()
    End Sub
    ''' <summary>
    ''' Writes the value fields of the current row into Text. ["code"] gives "12" and
    ''' ["code","name"] gives "12,Steel". A hidden grid with blank text is treated as Escape and
    ''' clears everything.
    ''' </summary>
    Public Sub GetItem()
        Try
            If Dgv.Rows.Count = 0 Then Exit Sub
            If MArFieldValue.Count = 0 Then Exit Sub
            If Dgv.Visible = False And Me.Text.Trim = "" Then
                MLastKeyDown = Windows.Forms.Keys.Escape
            End If
            If MLastKeyDown = Windows.Forms.Keys.Escape And MLastVisible = False Then
                SetNothing()
                Exit Sub
            End If
            Dim val As String = ""
            For i As Integer = 0 To MArFieldValue.Count - 1
                val = val & U_GetItem(CStr(MArFieldValue(i))) & ","
            Next

            ' Drops the trailing comma. With all fields blank, val is "," and becomes "", because
            ' the trimmed "," is not blank.
            If val.Trim <> "" Then val = Strings.Left(val, Len(val) - 1)
            ' Keeps the typed search text before it is replaced by the chosen value.
            MLastSearch = Me.Text
            MLastVlaue = val
            SW_CanSearch = False
            Me.Text = val
            SW_CanSearch = True

        Catch ex As Exception
            CLS_Main.ShowError_Handle(ex, True)
        End Try
    End Sub
    Public Sub SetNothing()
        MLastSearch = ""
        MLastVlaue = ""
        Me.Text = ""
    End Sub
    ''' <summary>
    ''' Removes '[', apostrophe and '.' from the typed text, because an apostrophe would close the
    ''' quoted literal in Search_OLD's filter. It passes the result through CLS_Main.OKSTR and
    ''' restores the caret. It then re-queries in SQL mode or filters otherwise.
    ''' </summary>
    Private Sub t_code_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.TextChanged
        If SW_CanSearch = False Then Exit Sub
        Try
            Dim Val As String = Me.Text.Replace("[", "").Replace("'", "").Replace(".", "")
            Dim Sel_Start As Integer
            Sel_Start = Me.SelectionStart
            Val = CLS_Main.OKSTR(Val)
            Me.SelectionStart = Sel_Start
            If SW_SQLSTRING.Trim <> "" Then
                Me.Search(Val)
            Else
                Me.Search_OLD(Val)
            End If

        Catch ex As Exception
            CLS_Main.ShowError_Handle(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' A blank value reloads the whole query. Otherwise '#' is replaced by the value, so "like
    ''' N'%#%'" with "ab" becomes "like N'%ab%'". Clear followed by Merge keeps the same DataTable,
    ''' so the binding and grid stay attached. No search columns means no reload.
    ''' </summary>
    Public Sub Search(Optional ByVal PValue As String = "")
        Try

            If PValue.Trim = "" Then
                U_BindingSource.Filter = ""
                U_DataTable.Clear()
                U_DataTable.Merge(CLS_Main.Get_DataTable(SW_SQLSTRING.Replace("#", ""), False, Nothing, True))
                Exit Sub
            End If
            Dim SORE As String = ""
            If MArFieldValue.Count = 0 Then MArFieldValue.Add("")
            U_BindingSource.Filter = ""
            If MArSearchCols.Count = 0 Then Exit Sub

            For i As Integer = 0 To MArSearchCols.Count - 1

                Dim Tpe As Type = U_DataTable.Columns.Item(MArSearchCols(i)).DataType
                Select Case Tpe.ToString.ToLower
                    Case "system.double", "system.integer", "system.int64", "system.int32", "system.int16"
                        SORE = SORE & "str(" & MArSearchCols(i) & ")+"
                    Case "system.string"
                        SORE = SORE & MArSearchCols(i) & "+"
                End Select
            Next

            If SW_SQLSTRING.Trim <> "" Then
                U_DataTable.Clear()
                U_DataTable.Merge(CLS_Main.Get_DataTable(SW_SQLSTRING.Replace("#", PValue), False, Nothing, True))
                Exit Sub
            End If


        Catch ex As Exception
            CLS_Main.ShowError_Handle(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a filter over the concatenated search columns. ["code","name"] with "ab" gives
    ''' "code+name+'' like '%ab%'". '*' and '%' are bracketed so they match literally. MoveFirst
    ''' runs before and after filtering so the first match becomes current.
    ''' </summary>
    Public Sub Search_OLD(Optional ByVal PValue As String = "")
        Try
            If PValue.Trim = "" Then
                U_BindingSource.Filter = ""
                Exit Sub
            End If
            Dim SORE As String = "", filter As String = ""
            Dim CC As Integer = 0
            If MArFieldValue.Count = 0 Then MArFieldValue.Add("")
            U_BindingSource.Filter = ""
            If MArSearchCols.Count = 0 Then Exit Sub
            For i As Integer = 0 To MArSearchCols.Count - 1
                SORE = SORE + (MArSearchCols(i) + "+")
            Next
            If SORE.Length > 0 Then SORE = Mid(SORE, 1, Len(SORE) - 1)
            filter = SORE + "+'' like '%" & PValue.Replace("*", "[*]").Replace("%", "[%]") & "%'"
            U_BindingSource.MoveFirst()
            U_BindingSource.Filter = filter
            U_BindingSource.MoveFirst()
        Catch ex As Exception
            CLS_Main.ShowError_Handle(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Hides the grid only when focus went somewhere other than this box.
    ''' </summary>
    Private Sub Dgv_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dgv.LostFocus
        If Not Me.Focused Then
            Dgv.Visible = False
            MLastVisible = Dgv.Visible
        End If
    End Sub
    ''' <summary>
    ''' Returns focus to the box and sends a synthetic Enter to the grid handler. That records Enter
    ''' as the last key, clearing a sticky Escape, and copies the current row into Text.
    ''' </summary>
    Public Sub CellClick()
        Me.Focus()
        Dgv_KeyDown(New System.Object(), New KeyEventArgs(Windows.Forms.Keys.Enter))

    End Sub
    ''' <summary>
    ''' A mouse click picks the clicked row (the click makes it current) and then closes the grid.
    ''' </summary>
    Private Sub Dgv_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles Dgv.CellMouseClick
        CellClick()
        ShowDgv(False)

    End Sub

    Private Sub Dgv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dgv.Click

    End Sub
    ''' <summary>
    ''' Unlike the box's KeyDown, this records every key, so Enter here replaces a previous Escape
    ''' before GetItem runs.
    ''' </summary>
    Private Sub Dgv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dgv.KeyDown
        MLastKeyDown = e.KeyCode
        If e.KeyCode = Keys.Escape Then e.SuppressKeyPress = True

        If e.KeyCode = Windows.Forms.Keys.Enter Then
            GetItem()
        End If
    End Sub

    Private Sub Bs_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bs.PositionChanged

    End Sub

    ''' <summary>
    ''' Keeps the name control in step whenever the grid opens or closes.
    ''' </summary>
    Private Sub Dgv_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dgv.VisibleChanged
        U_GetItemNameControl()
    End Sub

    ''' <summary>
    ''' Refreshes the name control once more as focus leaves the box.
    ''' </summary>
    Private Sub RALDATEC_TextBoxExc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        U_GetItemNameControl()
    End Sub

End Class
