''' <summary>
''' Lets the user build a filter for a MyDataGrid as a table of condition rows and then apply it to
''' the grid. The constructor takes the grid's current condition table, or an empty one from
''' ClsFilter, and binds the column list, operator combo and condition list to tables. The add,
''' parenthesis, And, Or and Not buttons each append a row through ClsFilter.AddConditionPart. The
''' table's change events rebuild the condition text shown to the user. OK hands the table to the
''' grid and runs its filter, closing only if that succeeds.
''' </summary>
Public Class FrmFilter
    Private WithEvents _dtFilter As DataTable
    Public Property dtFilter() As DataTable
        Get
            Return _dtFilter
        End Get
        Set(ByVal value As DataTable)
            _dtFilter = value
        End Set
    End Property

    ''' <summary>
    ''' Set once in the constructor; it supplies the column list and receives the finished filter on
    ''' OK.
    ''' </summary>
    Private dgrMaster As MyDataGrid
    Public Sub New(ByVal _dgrMaster As MyDataGrid, _
                   ByVal _dtCurrentFilter As DataTable)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        dgrMaster = _dgrMaster
        ' A missing filter becomes an empty condition table, so every later handler can assume
        ' dtFilter is not Nothing.
        If (_dtCurrentFilter Is Nothing) Then
            _dtCurrentFilter = ClsFilter.CreateConditionTableEmpty
        End If
        dtFilter = _dtCurrentFilter
        ' Runs after dtFilter is set, because FillLstConditions binds the condition list to it.
        InitAndLoad()
    End Sub

    Private Sub InitAndLoad()
        FillColumnsList()
        FillCboOperators()
        FillLstConditions()
    End Sub

    Private Sub FillColumnsList()
        Dim dt As DataTable = ClsFilter.GetGridColumnsTable(dgrMaster)
        FillObjectFromDB(dt, lstColumns, "vcColName", "vcColCaption")
        ' With no columns, no condition can be built, so the editing panel is disabled after the
        ' message.
        If (dt.Rows.Count = 0) Then
            MsgBox("هیچ فیلدی وجود ندارد")
            SplitContainer1.Panel2.Enabled = False
        End If
    End Sub

    Private Sub FillCboOperators()
        ' The checks run in order and a later one overrides an earlier one; with no radio button
        ' checked, the type stays string.
        Dim DataType As ClsFilter.enuDataTypes = ClsFilter.enuDataTypes.cstString
        If rdbNumber.Checked Then
            DataType = ClsFilter.enuDataTypes.cstNumber

        End If
        If rdbDate.Checked Then
            DataType = ClsFilter.enuDataTypes.cstDate

        End If
        If rdbText.Checked Then
            DataType = ClsFilter.enuDataTypes.cstString
        End If

        Dim dt As DataTable = ClsFilter.GetOperatorsDataTable(DataType)
        FillObjectFromDB(dt, cboOperator, "dcId", "vcName", "vcCode")
        ' Equal is preselected, but only if the operator table for this type contains that id.
        cboOperator.SelectedValue = ClsFilter.enuOperators.cstEqual
    End Sub

    Private Sub FillLstConditions()
        FillObjectFromDB(dtFilter, lstConditions, "vcCondition", "vcTitle")
    End Sub

    Private Sub CmdOk_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
                            Handles cmdOk.Click
        ' Any exception from the grid's filter is caught and shown with its text, and the dialog
        ' stays open so the conditions can be corrected.
        Try
            dgrMaster.dtFilters = dtFilter
            dgrMaster._DoFilter()
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Dim msg As String = "بروز خطا در اعمال فیلتر، لطفا فیلتر اعمال" _
            & " شده را بررسی فرمائید" & Environment.NewLine & ex.Message
            MsgBox(msg)
        End Try
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub rdbNumber_CheckedChanged(ByVal sender As Object, _
                                         ByVal e As System.EventArgs) _
                                         Handles rdbNumber.CheckedChanged, _
                                                 rdbDate.CheckedChanged, _
                                                 rdbText.CheckedChanged
        ' All three radio buttons share this handler, so any change of type reloads the operator
        ' list for the newly checked type.
        FillCboOperators()
    End Sub

    Private Function GetDataType() As ClsFilter.enuDataTypes
        If rdbNumber.Checked Then
            Return ClsFilter.enuDataTypes.cstNumber
        End If
        If rdbDate.Checked Then
            Return ClsFilter.enuDataTypes.cstDate
        End If
        Return ClsFilter.enuDataTypes.cstString
    End Function

    Private Function GetFieldName() As String
        ' Brackets let column names with spaces or reserved words appear in the expression; for
        ' example a value of Unit Price becomes [Unit Price].
        Return "[" + lstColumns.SelectedValue + "]"
    End Function

    Private Function GetFieldCaption() As String
        Return lstColumns.Text
    End Function

    Private Function GetOperator() As ClsFilter.enuOperators
        ' Val yields 0 when nothing usable is selected, so that case falls back to Equal rather
        ' than passing 0 on.
        If Val(cboOperator.SelectedValue) = 0 Then
            Return ClsFilter.enuOperators.cstEqual
        End If
        Return Val(cboOperator.SelectedValue)
    End Function

    Private Sub btnAdd_Click(ByVal sender As Object, _
                             ByVal e As System.EventArgs) _
                             Handles btnAdd.Click
        ' Appends one comparison row built from the selected column, its caption, the checked
        ' type, the operator and the typed value; the RowChanged handler then refreshes the text.
        ClsFilter.AddConditionPart(dtFilter, GetFieldName, GetFieldCaption, GetDataType, GetOperator, txtData.Text)
    End Sub

    Private Sub btnRemoveAll_Click(ByVal sender As Object, _
                                   ByVal e As System.EventArgs) _
                                   Handles btnRemoveAll.Click
        If MsgBox("آیا برای حذف تمامی شروط مطمئن هستید؟", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' Clearing raises TableCleared, which resets the condition text to match the now empty
            ' table.
            dtFilter.Rows.Clear()
        End If
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                                Handles btnRemove.Click
        ' The list is bound to dtFilter, so its selected index is used directly as the row
        ' position; -1 means nothing is selected and nothing is removed.
        If lstConditions.SelectedIndex >= 0 Then
            dtFilter.Rows.RemoveAt(lstConditions.SelectedIndex)
        End If
    End Sub

    Private Sub btnOpenParantez_Click(ByVal sender As Object, _
                                      ByVal e As System.EventArgs) _
                                      Handles btnOpenParantez.Click
        ' Grouping and logic rows carry no field, caption or value; only the operator matters, and
        ' the data type is just the current radio choice.
        ClsFilter.AddConditionPart(dtFilter, "", "", GetDataType, ClsFilter.enuOperators.cstOpenParantez, "")
    End Sub

    Private Sub btnCloseParantez_Click(ByVal sender As Object, _
                                       ByVal e As System.EventArgs) _
                                       Handles btnCloseParantez.Click
        ClsFilter.AddConditionPart(dtFilter, "", "", GetDataType, ClsFilter.enuOperators.cstCloseParantez, "")
    End Sub

    Private Sub btnAnd_Click(ByVal sender As Object, _
                             ByVal e As System.EventArgs) _
                             Handles btnAnd.Click
        ClsFilter.AddConditionPart(dtFilter, "", "", GetDataType, ClsFilter.enuOperators.cstAnd, "")
    End Sub

    Private Sub btnOr_Click(ByVal sender As Object, _
                            ByVal e As System.EventArgs) _
                            Handles btnOr.Click
        ClsFilter.AddConditionPart(dtFilter, "", "", GetDataType, ClsFilter.enuOperators.cstOr, "")
    End Sub

    Private Sub btnNot_Click(ByVal sender As Object, _
                             ByVal e As System.EventArgs) _
                             Handles btnNot.Click
        ClsFilter.AddConditionPart(dtFilter, "", "", GetDataType, ClsFilter.enuOperators.cstNot, "")
    End Sub

    Private Sub SetConditionString()
        ' The whole string is rebuilt from every row on each change rather than patched, so it
        ' always reflects the current table order.
        txtConditionString.Text = _
            ClsFilter.CreateConditionString(dtFilter)
    End Sub

    Private Sub _dtFilter_RowChanged(ByVal sender As Object, _
                                     ByVal e As System.Data.DataRowChangeEventArgs) _
                                     Handles _dtFilter.RowChanged
        SetConditionString()
    End Sub

    Private Sub _dtFilter_RowDeleted(ByVal sender As Object, _
                                     ByVal e As System.Data.DataRowChangeEventArgs) _
                                     Handles _dtFilter.RowDeleted
        SetConditionString()
    End Sub

    Private Sub _dtFilter_TableCleared(ByVal sender As Object, _
                                       ByVal e As System.Data.DataTableClearEventArgs) _
                                       Handles _dtFilter.TableCleared
        SetConditionString()
    End Sub

    ''' <summary>
    ''' Handlers are removed first and then re-added only while visible. Repeated show and hide
    ''' cycles therefore leave at most one subscription per event, and a hidden form does not react
    ''' to table changes.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        If _dtFilter IsNot Nothing Then
            RemoveHandler _dtFilter.RowChanged, AddressOf _dtFilter_RowChanged
            RemoveHandler _dtFilter.RowDeleted, AddressOf _dtFilter_RowDeleted
            RemoveHandler _dtFilter.TableCleared, AddressOf _dtFilter_TableCleared
            If Me.Visible Then
                AddHandler _dtFilter.RowChanged, AddressOf _dtFilter_RowChanged
                AddHandler _dtFilter.RowDeleted, AddressOf _dtFilter_RowDeleted
                AddHandler _dtFilter.TableCleared, AddressOf _dtFilter_TableCleared
            End If
        End If
        MyBase.OnVisibleChanged(e)
    End Sub

    ''' <summary>
    ''' The control is late bound as Object, so the same routine fills both the list boxes and the
    ''' operator combo. Whatever their types, it sets the display and value members before assigning
    ''' the data source.
    ''' </summary>
    Private Sub FillObjectFromDB(ByVal dt As DataTable, ByVal cbo As Object, ByVal valueMember As String, _
                                 ByVal displayMember As String, Optional ByVal CodeMember As String = "")
        cbo.DisplayMember = displayMember
        cbo.ValueMember = valueMember
        cbo.DataSource = dt
    End Sub
End Class
