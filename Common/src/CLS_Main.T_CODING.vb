Imports System.Data.SqlClient

Partial Public Class CLS_Main
    Partial Public Class Common
        ''' <summary>
        ''' Looks up the record whose key is typed in PIdControl and loads it into PForm. The query
        ''' starts as a select of the whole table; if the table has an entry in _WhereTables, that
        ''' entry's where, code and order clauses are appended. PAdd_Record comes back True when
        ''' nothing matched, meaning the caller should treat the form as a new record, and False
        ''' when a row was found and copied into the form. The untyped result is a data reader or a
        ''' DataTable, depending on pGetWithDataReader.
        ''' </summary>
        Public Shared Function LeaveControl([PIdControl] As Control, ByVal pTable As Noe_NameTable, ByVal pValueNoeRecord As String, [PForm] As Control, Optional ByRef [PAdd_Record] As Boolean = True, Optional ByRef [PBindingSource] As BindingSource = Nothing, Optional ByVal [PSetBindingSource] As Boolean = True, Optional ByVal [PCheckMojavez] As Boolean = True, Optional ByVal pGetWithDataReader As Boolean = True)
            Dim _SQLSelect = "select * from " & pTable.ToString
            ' With no _WhereTables entry no filter is added, so any row in the table counts as a
            ' match and sets PAdd_Record to False.
            If IndexofTable(pTable) <> -1 Then
                ' '#' in WhereSelect is the placeholder for the id text. Single quotes are doubled
                ' so the text fits inside a quoted SQL literal; for example ab'c becomes ab''c.
                _SQLSelect = _SQLSelect & " " & _WhereTables(IndexofTable(pTable)).WhereSelect.Replace("#", PIdControl.Text.Replace("'", "''"))
                ' '@' in WhereCode is replaced by pValueNoeRecord exactly as passed, with no quote
                ' doubling.
                _SQLSelect = _SQLSelect & " " & _WhereTables(IndexofTable(pTable)).WhereCode.Replace("@", pValueNoeRecord)
                _SQLSelect = _SQLSelect & " " & _WhereTables(IndexofTable(pTable)).Order
            End If

            ' Declared without a type because it holds either a reader or a DataTable. The
            ' HasRows, Rows and later calls are late-bound and depend on which one was loaded.
            Dim dr
            If pGetWithDataReader = True Then
                dr = Run_Sql_Reader(_SQLSelect, True)
                ' With the reader, HasRows only reports whether a row exists. The rows themselves
                ' stay unread until Get_Value_From_Sql_Data_Reader consumes them below.
                If dr.HasRows = True Then
                    PAdd_Record = False
                Else
                    PAdd_Record = True
                End If

            Else
                dr = Get_DataTable(_SQLSelect, False, Nothing, True)
                If dr.Rows.Count > 0 Then
                    PAdd_Record = False
                Else
                    PAdd_Record = True
                End If

            End If
            ' The form is filled only for an existing record. When adding, the controls keep
            ' whatever the user already entered.
            If PAdd_Record = False Then
                If pGetWithDataReader Then
                    Get_Value_From_Sql_Data_Reader(PForm, dr, True, True)
                Else
                    Get_Value_From_Sql_Data_Reader(PForm, CType(dr, DataTable), True)
                End If

                ' BindingSource.Find searches the property named by the id control's Tag for its
                ' text, so Tag must hold a column name of the bound data. This step also needs
                ' PBindingSource to be already bound, for example by GetDataTarif.
                If PSetBindingSource = True And PBindingSource IsNot Nothing Then
                    PBindingSource.Position = PBindingSource.Find(PIdControl.Tag, PIdControl.Text)
                End If
            End If


            Return dr
        End Function
        ''' <summary>
        ''' Loads the rows of pTable into PBindingSource and into the optional navigator and grid,
        ''' then clears PFrm for a fresh entry and fills the next free number. The WhereMax clause
        ''' gets pValueNoeRecord in place of '#'. PWhere and the table's Order are appended only
        ''' when the table is registered in _WhereTables.
        ''' </summary>
        Public Shared Function GetDataTarif(pValueNoeRecord As String, ByRef PBindingSource As BindingSource, pTable As CLS_Main.Noe_NameTable, Optional PDgv As GALVANIX.MyDataGrid = Nothing, Optional PNavigator As GALVANIX.RALDATEC_Nevigator = Nothing, Optional PTextBoxMaxNumber As Control = Nothing, Optional PFrm As Control = Nothing, Optional ByRef Padd_Reocrd As Boolean = False, Optional ByVal PLeaveControl As Boolean = True, Optional ByVal PWhere As String = "", Optional POrder As String = "") As DataTable
            Dim _SQLSelect As String
            _SQLSelect = "select * from " & pTable.ToString

            If IndexofTable(pTable) <> -1 Then
                _SQLSelect = _SQLSelect & " " & _WhereTables(IndexofTable(pTable)).WhereMax.Replace("#", pValueNoeRecord)
                _SQLSelect = _SQLSelect & " " & PWhere
                _SQLSelect = _SQLSelect & " " & _WhereTables(IndexofTable(pTable)).Order
            End If

            Dim dataSourceg As DataTable
            ' Data is fetched only when a navigator or grid is supplied. Otherwise dataSourceg
            ' stays Nothing and the binding source below is cleared rather than filled.
            If PNavigator IsNot Nothing Or PDgv IsNot Nothing Then
                dataSourceg = Get_DataTable(_SQLSelect, False, Nothing, True)
            End If
            PBindingSource.DataSource = dataSourceg
            If PNavigator IsNot Nothing Then
                ' U_LeaveControl is switched off while the navigator is rebound and the form
                ' reset. It is restored to PLeaveControl only at the end, so this order must be
                ' kept.
                PNavigator.U_LeaveControl = False
                PNavigator.BindingNavigator1.BindingSource = PBindingSource
            End If
            If PDgv IsNot Nothing Then
                PDgv.Dgv_SetData(PDgv.Dgv, dataSourceg, Nothing)
            End If

            ' The reset runs after binding, which leaves the form controls empty even though the
            ' grid and navigator now hold data.
            Reset_Control(PFrm, True, True)


            If PTextBoxMaxNumber IsNot Nothing Then
                ' Get_Max_Number supplies the next number for this table and record value, ready
                ' for a new entry.
                PTextBoxMaxNumber.Text = Get_Max_Number(pTable, pValueNoeRecord)
            End If
            If PNavigator IsNot Nothing Then
                PNavigator.U_LeaveControl = PLeaveControl
            End If

            ' The ByRef flag is handed back exactly as it came in.
            If Padd_Reocrd = True Then
                Padd_Reocrd = True
            End If
            Return dataSourceg
        End Function

        ''' <summary>
        ''' Saves PForm through Fill_Store_Procedure_Auto, using the table name and "SP_" followed
        ''' by that name as the procedure; with the default table this is SP_T_CODING. A False
        ''' result or any exception gives False and no message is shown. This call passes False as
        ''' its fifth argument, whereas T_CODING.SaveForm passes True.
        ''' </summary>
        Public Shared Function SaveForm(ByVal PForm As Control, Optional PNameTable As Noe_NameTable = Noe_NameTable.T_CODING, Optional ByRef PAddRecord As Boolean = True, Optional PShowMsgSaveOK As Boolean = False) As Boolean
            Try
                If Fill_Store_Procedure_Auto(PForm, PNameTable.ToString, "SP_" & PNameTable.ToString, True, False, Nothing) = False Then
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try
            If PShowMsgSaveOK = True Then
                MessageBox.Show("ركورد ذخيره شد", "ذخيره", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Return True
        End Function

        ''' <summary>
        ''' Validation then save, in a fixed order. First every non-Nothing control in PCheckObject
        ''' must have non-blank text, and the first blank one stops the save. Next the recursive
        ''' Chek_Ejbari must pass. Only then is the shared parameter list cleared and the action and
        ''' noe values staged before the form is written.
        ''' </summary>
        Public Shared Function SaveForm(ByVal PIdControl As Control, ByVal PNoeRecord As Noe_Record, ByVal PForm As Control, ByVal pTableName As Noe_NameTable, ByVal PCheckObject As Control(), Optional ByVal PAdd_Record As Boolean = True, Optional ByVal PSaveData As Boolean = True, Optional ByVal PShowMsgNullText As Boolean = True, Optional ByVal PShowMsgSaveOK As Boolean = False, Optional ByVal PTextMsgNullText As String = "اطلاعات تكميل نيست ") As Boolean
            Dim z_Chek_Null_Text As Boolean = True

            If PCheckObject IsNot Nothing Then
                For t = 0 To UBound(PCheckObject)
                    If PCheckObject(t) IsNot Nothing AndAlso PCheckObject(t).Text.Trim = "" Then
                        z_Chek_Null_Text = False
                        Exit For
                    End If
                Next
                If z_Chek_Null_Text = False Then
                    If PShowMsgNullText = True Then MessageBox.Show(PTextMsgNullText, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            End If

            If T_CODING.Chek_Ejbari(PForm) = False Then
                Return False
            End If

            Clear_Field_And_Value_Store_Procedure()
            ' The action value is the string insert or update, taken from PAdd_Record.
            Fill_Store_Procedure(0, "action", IIf(PAdd_Record = True, "insert", "update"))
            Fill_Store_Procedure(0, "noe", PNoeRecord)
            ' With PSaveData False the method returns True with the two parameters staged but
            ' nothing written, so the caller can add more parameters and save later.
            If PSaveData = False Then Return True

            If SaveForm(PForm, pTableName, PAdd_Record, PShowMsgSaveOK) = False Then
                Return False
            End If


            Return True
        End Function

        ''' <summary>
        ''' Single-control overload. The control is wrapped in a one-element array; when it is
        ''' Nothing that element is skipped by the blank check, so only Chek_Ejbari applies.
        ''' </summary>
        Public Shared Function SaveForm(ByVal PIdControl As Control, ByVal PNoeRecord As Noe_Record, ByVal PForm As Control, ByVal pTableName As Noe_NameTable, Optional ByVal PCheckObject As Control = Nothing, Optional ByVal PAdd_Record As Boolean = True, Optional ByVal PSaveData As Boolean = True, Optional ByVal PShowMsgNullText As Boolean = True, Optional ByVal PShowMsgSaveOK As Boolean = False, Optional ByVal PTextMsgNullText As String = "اطلاعات تكميل نيست ") As Boolean
            Dim z_CheckObject(0) As Control
            If PCheckObject IsNot Nothing Then
                z_CheckObject(0) = PCheckObject
            End If
            Return SaveForm(PIdControl, PNoeRecord, PForm, pTableName, z_CheckObject, PAdd_Record, PSaveData, PShowMsgNullText, PShowMsgSaveOK, PTextMsgNullText)
        End Function
    End Class
    ''' <summary>
    ''' Shared helpers for T_CODING, where rows are grouped by the noe column. Each record kind is
    ''' written into the noe filter as its GetHashCode value.
    ''' </summary>
    Public Class T_CODING

#Region "Shared Function"
        ''' <summary>
        ''' T_CODING version of LeaveControl. When pWithFieldSelect is "id", the row is looked up by
        ''' id alone; any other value looks it up by code together with the noe of PnoeRecord.
        ''' pWhere is appended as raw SQL, so it has to start with its own "and". PAdd_Record and
        ''' the form filling behave as in Common.LeaveControl.
        ''' </summary>
        Public Shared Function LeaveControl(ByVal PIdControl As Control, ByVal PnoeRecord As Noe_Record, ByVal PForm As Control, Optional ByRef PAdd_Record As Boolean = True, Optional ByRef PBindingSource As BindingSource = Nothing, Optional ByVal PSetBindingSource As Boolean = True, Optional ByVal PCheckMojavez As Boolean = True, Optional ByVal pWithFieldSelect As String = "id", Optional ByVal pWhere As String = "", Optional pGetWithDataReader As Boolean = True)
            Dim dr

            If pWithFieldSelect = "id" Then
                If pGetWithDataReader Then
                    dr = Run_Sql_Reader("select * from T_CODING where id='" & PIdControl.Text.Replace("'", "''") & "' " & pWhere, True)
                Else
                    dr = Get_DataTable("select * from T_CODING where id='" & PIdControl.Text.Replace("'", "''") & "' " & pWhere, False, Nothing, True)

                End If

            Else
                If pGetWithDataReader Then
                    ' Example: text 15 with pWithFieldSelect "code" gives where code='15' and
                    ' noe='h', where h is PnoeRecord.GetHashCode.
                    dr = Run_Sql_Reader("select * from T_CODING where code='" & PIdControl.Text.Replace("'", "''") & "'  and noe='" & PnoeRecord.GetHashCode & "' " & pWhere, True)
                Else
                    dr = Get_DataTable("select * from T_CODING where code='" & PIdControl.Text.Replace("'", "''") & "'  and noe='" & PnoeRecord.GetHashCode & "' " & pWhere, False, Nothing, True)
                End If


            End If

            If pGetWithDataReader Then
                If dr.HasRows = True Then
                    PAdd_Record = False
                Else
                    PAdd_Record = True
                End If
            Else
                If dr.Rows.Count > 0 Then
                    PAdd_Record = False
                Else
                    PAdd_Record = True
                End If
            End If


            ' The form is filled only when a row exists. On a new code the user's input stays in
            ' place.
            If PAdd_Record = False Then
                If pGetWithDataReader Then
                    Get_Value_From_Sql_Data_Reader(PForm, dr, True, True)
                Else
                    Get_Value_From_Sql_Data_Reader(PForm, CType(dr, DataTable), True)
                End If


                ' Positions the binding source on the row whose Tag column equals the id control's
                ' text.
                If PSetBindingSource = True And PBindingSource IsNot Nothing Then
                    PBindingSource.Position = PBindingSource.Find(PIdControl.Tag, PIdControl.Text)
                End If

            End If


            Return dr
        End Function

        ''' <summary>
        ''' Same flow as Common.GetDataTarif, but the query is fixed to T_CODING filtered by noe.
        ''' PWhere and POrder are appended verbatim, so POrder must include "order by" itself.
        ''' </summary>
        Public Shared Function GetDataTarif(ByVal PIdParent As Noe_Record, ByRef PBindingSource As BindingSource, Optional PDgv As GALVANIX.MyDataGrid = Nothing, Optional PNavigator As GALVANIX.RALDATEC_Nevigator = Nothing, Optional PTextBoxMaxNumber As Control = Nothing, Optional PFrm As Control = Nothing, Optional ByRef Padd_Reocrd As Boolean = False, Optional ByVal PLeaveControl As Boolean = True, Optional ByVal PWhere As String = "", Optional POrder As String = "") As DataTable
            Dim _SQLSelect As String
            _SQLSelect = "select * from T_CODING where noe='" & PIdParent.GetHashCode & "' " & PWhere & " " & POrder
            Dim dataSourceg As DataTable

            If PNavigator IsNot Nothing Or PDgv IsNot Nothing Then
                dataSourceg = Get_DataTable(_SQLSelect, False, Nothing, True)
            End If
            PBindingSource.DataSource = dataSourceg
            If PNavigator IsNot Nothing Then
                PNavigator.U_LeaveControl = False
                PNavigator.BindingNavigator1.BindingSource = PBindingSource
            End If

            If PDgv IsNot Nothing Then
                PDgv.Dgv_SetData(PDgv.Dgv, dataSourceg, Nothing)
            End If
            Reset_Control(PFrm, True, True)


            If PTextBoxMaxNumber IsNot Nothing Then
                ' The next code is computed within the same record kind and PWhere filter, so it
                ' matches the rows now shown.
                PTextBoxMaxNumber.Text = Get_Max_Number_T_CODING(PIdParent, "", , PWhere)
            End If

            If PNavigator IsNot Nothing Then
                PNavigator.U_LeaveControl = PLeaveControl
            End If

            If Padd_Reocrd = True Then
                Padd_Reocrd = True
            End If
            Return dataSourceg
        End Function

#End Region

        ''' <summary>
        ''' Builds a T_CODING-style select filtered by noe, with id cast to nvarchar(20) and
        ''' prepended as id111. Example: the defaults with record hash h give select cast(id as
        ''' nvarchar(20)) as id111 ,* from T_CODING where noe='h', followed by PWhere and
        ''' PSortString.
        ''' </summary>
        Public Shared Function GetSQLString(PId As Noe_Record, Optional ByVal PWhere As String = "", Optional ByVal PSortString As String = "", Optional ByVal PTable As Noe_NameTable = Noe_NameTable.T_CODING, Optional pSelectCols As String = "*") As String
            If pSelectCols = "*" Then
                Return "select cast(id as nvarchar(20)) as id111 ,* from " & PTable.ToString & " where noe='" & PId.GetHashCode & "' " & PWhere & " " & PSortString
            Else
                Return "select cast(id as nvarchar(20)) as id111 ," & pSelectCols & " from " & PTable.ToString & " where noe='" & PId.GetHashCode & "' " & PWhere & " " & PSortString
            End If
        End Function

        ''' <summary>
        ''' Same filter as GetSQLString, but without the extra id111 column, so the grid sees only
        ''' pSelectCols.
        ''' </summary>
        Public Shared Function GetSQLStringGrid(PId As Noe_Record, Optional ByVal PWhere As String = "", Optional ByVal PSortString As String = "", Optional ByVal PTable As Noe_NameTable = Noe_NameTable.T_CODING, Optional pSelectCols As String = "*") As String
            Return "select " & pSelectCols & " from " & PTable.ToString & " where noe='" & PId.GetHashCode & "' " & PWhere & " " & PSortString
        End Function


        ''' <summary>
        ''' Returns max(code)+1 within one record kind, optionally narrowed to one id_parent and by
        ''' pWhere. Codes 3, 7 and 12 give "13", and no rows gives "1" through isnull. If the query
        ''' throws, for example because a code will not cast to bigint, the result is "0", which
        ''' callers can tell apart from any real next number.
        ''' </summary>
        Public Shared Function Get_Max_Number_T_CODING(ByVal NoeRecord As Noe_Record, Optional ByVal Set_Id_Parent As String = "", Optional ByVal Frm As Control = Nothing, Optional ByVal pWhere As String = "") As String
            Dim _return As String = "0"
            Try
                _return = Get_return_Sql("select isnull(max(cast(code as bigint)),0)+1 from T_CODING where noe='" & NoeRecord.GetHashCode & "' " & IIf(Set_Id_Parent <> "", " and id_parent='" & Set_Id_Parent.Replace("'", "''") & "'", "") & pWhere, True, True)
            Catch ex As Exception
                Return _return
            End Try

            Return _return
        End Function
        ''' <summary>
        ''' Deletes every T_CODING row of one record kind, or only the row with Code when Code is
        ''' not empty. An empty Code therefore affects the whole kind. With pDeleted True the rows
        ''' are only flagged deleted=1 and not removed. Returns the count from Run_Sql, which is 0
        ''' when the user declines.
        ''' </summary>
        Public Shared Function Delete_T_CODING(ByVal NoeRecord As Noe_Record, Optional ByVal Code As String = "", Optional ByVal Frm As Control = Nothing, Optional ByVal ShowMsgQuestion As Boolean = True _
                                                   , Optional ByVal ShowMsgDeleted As Boolean = True _
                                                   , Optional ByVal MsgText As String = "آیا برای حذف مطمئن هستید؟" _
                                                   , Optional ByVal MsgCaption As String = "حذف" _
                                                   , Optional ByVal MsgDeleted As String = "رکورد حذف شد", Optional pDeleted As Boolean = False) As Integer

            Dim _Return As Integer = 0
            If ShowMsgQuestion = True Then
                ' Button2 (No) is the default button, so pressing Enter cancels. A cancel returns
                ' 0, just like a delete that matched nothing.
                If MessageBox.Show(MsgText, MsgCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    Return 0

                End If
            End If
            If pDeleted = False Then
                _Return = Run_Sql("delete T_CODING where noe='" & NoeRecord.GetHashCode & "' " & IIf(Code <> "", " and code='" & Code.Replace("'", "''") & "'", ""), True, True)
            Else
                _Return = Run_Sql("update T_CODING set deleted=1 where noe='" & NoeRecord.GetHashCode & "' " & IIf(Code <> "", " and code='" & Code.Replace("'", "''") & "'", ""), True, True)
            End If

            ' The deleted message is shown only when something changed, with the row count put in
            ' front of MsgDeleted.
            If _Return > 0 Then
                If ShowMsgDeleted Then MessageBox.Show(_Return & MsgDeleted, MsgCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Return _Return
        End Function
        ''' <summary>
        ''' Same confirm, hard or soft delete, and count message as Delete_T_CODING, but aimed at
        ''' one row by id.
        ''' </summary>
        Public Shared Function Delete_T_CODINGByID(ByVal pID As String, Optional ByVal Frm As Control = Nothing, Optional ByVal ShowMsgQuestion As Boolean = True _
                                                   , Optional ByVal ShowMsgDeleted As Boolean = True _
                                                   , Optional ByVal MsgText As String = "آیا برای حذف مطمئن هستید؟" _
                                                   , Optional ByVal MsgCaption As String = "حذف" _
                                                   , Optional ByVal MsgDeleted As String = "رکورد حذف شد", Optional pDeleted As Boolean = False) As Integer

            Dim _Return As Integer = 0
            If ShowMsgQuestion = True Then
                If MessageBox.Show(MsgText, MsgCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    Return 0

                End If
            End If
            If pDeleted = False Then
                _Return = Run_Sql("delete T_CODING where id='" & pID.Replace("'", "''") & "'", True, True)
            Else
                _Return = Run_Sql("update T_CODING set deleted=1 where id='" & pID.Replace("'", "''") & "'", True, True)

            End If

            If _Return > 0 Then
                If ShowMsgDeleted Then MessageBox.Show(_Return & MsgDeleted, MsgCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Return _Return
        End Function
        ''' <summary>
        ''' Sets a single column of one T_CODING row. Locally it runs a parameterized update on the
        ''' shared SQL_CONNECTION; when the web service is enabled the call is passed to __WS.
        ''' pField is concatenated into the SQL, so it must be a plain column name.
        ''' </summary>
        Public Shared Function Update_T_CODING_FieldByID(ByVal pID As String, ByVal pNewValue As Object, ByVal pField As String) As Boolean
            If __WebService_Enable = False Then
                ' Closing before opening makes Open start from a closed state whatever state the
                ' shared connection was left in.
                SQL_CONNECTION.Close()
                SQL_CONNECTION.Open()

                Dim IQAdd As New SqlClient.SqlCommand("update T_CODING set " & pField & "=@p where id=@id", SQL_CONNECTION)
                IQAdd.Parameters.AddWithValue("@p", pNewValue)
                IQAdd.Parameters.AddWithValue("@id", pID)
                Try
                    IQAdd.ExecuteNonQuery()

                Catch ex As Exception
                    ShowError_Handle(ex, True)
                    ' The connection is closed on both the failure path and the success path, so
                    ' the shared connection is never left open after this call.
                    SQL_CONNECTION.Close()
                    Return False
                End Try

                SQL_CONNECTION.Close()
                Return True
            Else
                Return __WS.Update_T_CODING_FieldByID(pID, pNewValue, pField)
            End If
        End Function

#Region "SaveForm"

        ''' <summary>
        ''' T_CODING version of the validate-then-save flow. The check order and staged parameters
        ''' match Common.SaveForm, but the data always goes to T_CODING through the overload below.
        ''' </summary>
        Public Shared Function SaveForm(ByVal PIdControl As Control, ByVal PNoeRecord As Noe_Record, ByVal PForm As Control, ByVal PCheckObject As Control(), Optional ByVal PAdd_Record As Boolean = True, Optional ByVal PSaveData As Boolean = True, Optional ByVal PShowMsgNullText As Boolean = True, Optional ByVal PShowMsgSaveOK As Boolean = False, Optional ByVal PTextMsgNullText As String = "اطلاعات تكميل نيست ") As Boolean
            Dim z_Chek_Null_Text As Boolean = True

            If PCheckObject IsNot Nothing Then
                For t = 0 To UBound(PCheckObject)
                    If PCheckObject(t) IsNot Nothing AndAlso PCheckObject(t).Text.Trim = "" Then
                        z_Chek_Null_Text = False
                        Exit For
                    End If
                Next
                If z_Chek_Null_Text = False Then
                    If PShowMsgNullText = True Then MessageBox.Show(PTextMsgNullText, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If

            End If

            If Chek_Ejbari(PForm) = False Then
                Return False
            End If

            Clear_Field_And_Value_Store_Procedure()
            Fill_Store_Procedure(0, "action", IIf(PAdd_Record = True, "insert", "update"))
            Fill_Store_Procedure(0, "noe", PNoeRecord)
            ' Returning here leaves action and noe staged in the shared parameter list for the
            ' caller to complete.
            If PSaveData = False Then Return True

            If SaveForm(PForm, Noe_NameTable.T_CODING, PAdd_Record, PShowMsgSaveOK, False) = False Then
                Return False
            End If


            Return True


        End Function

        ''' <summary>
        ''' Wraps a single optional check control into a one-element array. A Nothing control is
        ''' skipped by the blank check.
        ''' </summary>
        Public Shared Function SaveForm(ByVal PIdControl As Control, ByVal PNoeRecord As Noe_Record, ByVal PForm As Control, Optional ByVal PCheckObject As Control = Nothing, Optional ByVal PAdd_Record As Boolean = True, Optional ByVal PSaveData As Boolean = True, Optional ByVal PShowMsgNullText As Boolean = True, Optional ByVal PShowMsgSaveOK As Boolean = False, Optional ByVal PTextMsgNullText As String = "اطلاعات تكميل نيست ") As Boolean
            Dim z_CheckObject(0) As Control
            If PCheckObject IsNot Nothing Then
                z_CheckObject(0) = PCheckObject
            End If
            Return SaveForm(PIdControl, PNoeRecord, PForm, z_CheckObject, PAdd_Record, PSaveData, PShowMsgNullText, PShowMsgSaveOK, PTextMsgNullText)
        End Function

        ''' <summary>
        ''' Writes through SP_ followed by the table name, passing True as the fifth argument of
        ''' Fill_Store_Procedure_Auto. A False result or any exception gives False with no message.
        ''' </summary>
        Public Shared Function SaveForm(ByVal PForm As Control, Optional PNameTable As Noe_NameTable = Noe_NameTable.T_CODING, Optional ByRef PAddRecord As Boolean = True, Optional PShowMsgSaveOK As Boolean = False, Optional pSetNullNothing As Boolean = False) As Boolean
            Try
                If Fill_Store_Procedure_Auto(PForm, PNameTable.ToString, "SP_" & PNameTable.ToString, True, True, Nothing) = False Then
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try
            If PShowMsgSaveOK = True Then
                MessageBox.Show("ركورد ذخيره شد", "ذخيره", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Return True
        End Function
#End Region

#Region "Chek_Ojbari"

        ''' <summary>
        ''' Depth-first check of a control and all of its descendants. The control itself is checked
        ''' first, then its children in order, and the first failure stops the walk. Children of a
        ''' MyDataGrid are not visited.
        ''' </summary>
        Public Shared Function Chek_Ejbari(pConrtol As Control) As Boolean


            If Chek_Object1(pConrtol) = False Then
                Return False
            End If
            If TypeOf (pConrtol) Is GALVANIX.MyDataGrid Then
            ElseIf pConrtol.Controls.Count > 0 Then
                ' The loop runs from 1 to Count and reads index C-1, so every child from 0 to
                ' Count-1 is checked.
                For C = 1 To pConrtol.Controls.Count
                    If Chek_Ejbari(pConrtol.Controls(C - 1)) = False Then
                        Return False
                    End If
                Next

            End If

            Return True

        End Function
        ''' <summary>
        ''' Only RALDATEC_TextBox controls are checked, and every other control passes. A failing
        ''' text box gets focus, so the user lands on the first field that needs attention.
        ''' </summary>
        Private Shared Function Chek_Object1(pConrtol As Control) As Boolean
            If TypeOf (pConrtol) Is GALVANIX.RALDATEC_TextBox Then
                If Chek_Ejbari_TextBox(pConrtol) = False Then
                    pConrtol.Focus()
                    Return False
                End If

            End If
            Return True
        End Function

#End Region

    End Class

    Partial Public Class T_CODING2
    End Class
End Class
