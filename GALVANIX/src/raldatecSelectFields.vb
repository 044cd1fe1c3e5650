''' <summary>
''' Lets a user build a list of expression entries from an optional action, a required field and an
''' optional comparison condition. Each entry is stored as a row of a DataTable the caller supplies
''' and is shown in a list box. A caller sets the display and value column names, then calls Init
''' with the action, field and list tables; Init binds the three combos and the list and fills the
''' fixed condition combo. The add handler checks the selections against which panels are visible,
''' then appends a row holding a query-style value and a readable label. The remove handler deletes
''' the row at the list box's selected position, and panel visibility alone decides whether actions
''' and conditions are used.
''' </summary>
Public Class raldatecSelectFields
    Private _dtAction As DataTable
    Private _dtFields As DataTable
    Private _dtListBox As DataTable
    ''' <summary>
    ''' Default display and value column names. Each pair must exist in its matching table and must
    ''' be set before Init, which reads them once when binding.
    ''' </summary>
    Private _DM_Action As String = "vcFarsiName"
    Private _VM_Action As String = "vcLatinName"
    Private _DM_Fields As String = "vcFarsiName"
    Private _VM_Fields As String = "vcLatinName"
    Private _DM_List As String = "vcFarsiName"
    Private _VM_List As String = "vcLatinName"

    Public Property dtAction() As DataTable
        Get
            Return _dtAction
        End Get
        Set(ByVal value As DataTable)
            _dtAction = value
        End Set
    End Property
    Public Property dtFields() As DataTable
        Get
            Return _dtFields
        End Get
        Set(ByVal value As DataTable)
            _dtFields = value
        End Set
    End Property
    Public Property dtlistBox() As DataTable
        Get
            Return _dtListBox
        End Get
        Set(ByVal value As DataTable)
            _dtListBox = value
            ' Binds at once, so the list box uses whatever DisplayMember it already has until Init
            ' sets the members and rebinds.
            _Listbox.DataSource = _dtListBox

        End Set
    End Property
    Public Property DM_Action() As String
        Get
            Return _DM_Action
        End Get
        Set(ByVal value As String)
            _DM_Action = value
        End Set
    End Property
    Public Property VM_Action() As String
        Get
            Return _VM_Action
        End Get
        Set(ByVal value As String)
            _VM_Action = value
        End Set
    End Property
    Public Property DM_Fields() As String
        Get
            Return _DM_Fields
        End Get
        Set(ByVal value As String)
            _DM_Fields = value
        End Set
    End Property
    Public Property VM_Fields() As String
        Get
            Return _VM_Fields
        End Get
        Set(ByVal value As String)
            _VM_Fields = value
        End Set
    End Property
    Public Property DM_List() As String
        Get
            Return _DM_List
        End Get
        Set(ByVal value As String)
            _DM_List = value
        End Set
    End Property
    Public Property VM_List() As String
        Get
            Return _VM_List
        End Get
        Set(ByVal value As String)
            _VM_List = value
        End Set
    End Property
    ''' <summary>
    ''' There is no backing field: the action panel's Visible flag is the switch that the add
    ''' handler reads, so hiding the panel also drops the action from new entries.
    ''' </summary>
    Public Property bHaveAction() As Boolean
        Get
            Return _pnlAction.Visible
        End Get
        Set(ByVal value As Boolean)
            _pnlAction.Visible = value
        End Set
    End Property
    Public Property bHaveCondition() As Boolean
        Get
            Return _pnlCondition.Visible
        End Get
        Set(ByVal value As Boolean)
            _pnlCondition.Visible = value
        End Set
    End Property
    ''' <summary>
    ''' The tables are stored first, so the bindings below and the add and remove handlers all work
    ''' on these same instances.
    ''' </summary>
    Public Sub Init(ByVal _dtAction As DataTable, ByVal _dtFields As DataTable, ByVal _dtListBox As DataTable)
        dtAction = _dtAction
        dtFields = _dtFields
        dtlistBox = _dtListBox

        ' Display and value members are set before DataSource, so each combo binds straight to the
        ' named columns.
        _CboAction.DisplayMember = DM_Action
        _CboAction.ValueMember = VM_Action
        _CboAction.DataSource = dtAction

        _cboField.DisplayMember = DM_Fields
        _cboField.ValueMember = VM_Fields
        _cboField.DataSource = dtFields

        _Listbox.DisplayMember = DM_List
        _Listbox.ValueMember = VM_List
        _Listbox.DataSource = dtlistBox

        FillConditionCbo()

    End Sub

    Private Sub FillConditionCbo()
        ' A new table is built on every call, so calling Init again replaces the operator list
        ' instead of appending to it.
        Dim _dt As New DataTable
        _dt.Columns.Add("vcLatinName")
        _dt.Columns.Add("vcFarsiName")
        AddRow(_dt, ">", "بزرگتر")
        AddRow(_dt, ">=", "بزرگترمساوی")
        AddRow(_dt, "<", "کوچکتر")
        AddRow(_dt, "<=", "کوچکترمساوی")
        AddRow(_dt, "=", "مساوی")
        AddRow(_dt, "<>", "نامساوی")
        ' Binds to this table's own column names, independent of DM_Fields and VM_Fields.
        _cboCondition.DisplayMember = "vcFarsiName"
        _cboCondition.ValueMember = "vcLatinName"
        _cboCondition.DataSource = _dt
    End Sub
    ''' <summary>
    ''' The Latin column holds the operator text used in the built value, and the other column holds
    ''' the label shown to the user.
    ''' </summary>
    Private Sub AddRow(ByVal dt As DataTable, ByVal vcLName As String, ByVal vcFName As String)
        Dim _drnew As DataRow
        _drnew = dt.NewRow
        _drnew("vcLatinName") = vcLName
        _drnew("vcFarsiname") = vcFName
        dt.Rows.Add(_drnew)
    End Sub

    
    Private Sub _btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _btnAdd.Click
        ' Empty combo text clears the selection, so a stale SelectedValue cannot pass the checks
        ' below.
        If _CboAction.Text = "" Then
            _CboAction.SelectedIndex = -1
        End If
        If _cboField.Text = "" Then
            _cboField.SelectedIndex = -1
        End If
        If _cboCondition.Text = "" Then
            _cboCondition.SelectedIndex = -1
        End If
        ' The action is required only when the action panel is visible and the condition panel is
        ' hidden, so with both visible an entry can be added without an action.
        If bHaveAction = True And bHaveCondition = False And (_CboAction.SelectedValue Is Nothing Or _CboAction.Text = "") Then
            MsgBox("عملیات مشخص نشده است", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        ' A field is required in every mode.
        If _cboField.SelectedValue Is Nothing Then
            MsgBox("فیلد مشخص نشده است", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        If bHaveCondition = True Then
            If _cboCondition.SelectedValue Is Nothing Or _cboCondition.Text = "" Then
                MsgBox("شرط مربوطه مشخص نشده است", MsgBoxStyle.OkOnly, "")
                _cboCondition.Focus()
                Exit Sub
            End If
        End If
        Dim drNewListBox As DataRow
        Dim ValueCellInConnectionDT As String = ""
        Dim DisplayCellInConnectionDT As String = ""
        ' With action value SUM, field value Price, operator >= and text it's, the value becomes
        ' SUM([Price])>='it''s'. IIf evaluates both branches, so each expression is computed even
        ' when its panel is hidden.
        ValueCellInConnectionDT = IIf(bHaveAction = True, _CboAction.SelectedValue + "(", "")
        ValueCellInConnectionDT += "[" + _cboField.SelectedValue + "]"
        ValueCellInConnectionDT += IIf(bHaveAction = True, ")", "")
        ValueCellInConnectionDT += IIf(bHaveCondition = True, _cboCondition.SelectedValue + "'" + Replace(_txtCondition.Text, "'", "''") + "'", "")
        DisplayCellInConnectionDT = ""
        ' The label is joined from the combos' visible texts and the raw condition text, without
        ' doubling quotes.
        DisplayCellInConnectionDT = IIf(bHaveAction = True, _CboAction.Text + " ", "")
        DisplayCellInConnectionDT += _cboField.Text
        DisplayCellInConnectionDT += IIf(bHaveCondition = True, _cboCondition.Text + " " + _txtCondition.Text, "")
        ' The row goes into whatever columns VM_List and DM_List name, so dtlistBox must already
        ' have them, and the bound list box shows the row at once.
        drNewListBox = dtlistBox.NewRow
        drNewListBox.Item(VM_List) = ValueCellInConnectionDT
        drNewListBox.Item(DM_List) = DisplayCellInConnectionDT
        dtlistBox.Rows.Add(drNewListBox)

    End Sub

    Private Sub _btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _btnRemove.Click
        If dtlistBox IsNot Nothing Then
            If dtlistBox.Rows.Count > 0 Then
                ' Because the list box is bound to this table, its SelectedIndex points to the
                ' same row position.
                dtlistBox.Rows.RemoveAt(_Listbox.SelectedIndex)
            End If
        End If
    End Sub

End Class

''' <summary>
''' Values are set explicitly from 0 to 4, so a stored integer maps to a member by its number.
''' </summary>
Public Enum Get_Langueg
    None = 0
    Farsi = 1
    English = 2
    [Default] = 3
    Ramz = 4
End Enum

''' <summary>
''' Numbering starts at 1, so an Action variable left at its default of 0 matches no named member.
''' </summary>
Public Enum Action
    Insert = 1
    Update = 2
    Delete = 3
End Enum
''' <summary>
''' No values are given, so the members take 0 to 3 in the order they are declared, and
''' No_Formatting is the default 0.
''' </summary>
Public Enum FormatType
    No_Formatting
    Numeric
    Currency
    DateTime
End Enum
