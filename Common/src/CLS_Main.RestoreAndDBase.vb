' Adds database housekeeping and data-binding helpers to CLS_Main, working against SQL Server or,
' when __WebService_Enable is set, against the __WS web service. A start-up check reads a one-shot
' install flag from the registry and waits until no server session is using the last database.
' RESTORE_DATABASE and Check_Ted_Connect each open their own connection to master, built from
' REC_CONNECTION. DBase, DBaseAccess and DBaseNEW each load one query into a DataSet, bind its
' table to a BindingSource and write edits back through an adapter. In DBase a row is added,
' edited or deleted in the bound table before Save sends the pending changes.
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports Common.CLS_Private

Partial Public Class CLS_Main


    ''' <summary>
    ''' Runs only on the first call after the install flag was set, because the flag is cleared
    ''' before it is tested. It then keeps checking sessions until LAST_DB_NAME is free or the user
    ''' answers Cancel.
    ''' </summary>
    Public Function Do_Create_DB_If_Need() As Boolean
        ' Set_Reg is called first, presumably so that the REC_USER key and value names are ready
        ' before any registry access.
        Set_Reg()

        SAK_Path = ""
        SAK_DBNAME = ""

        Dim LAST_DB_NAME As String = ""
        Dim RestoreDAteSTRING As String = ""
        Dim RestoreTimeSTRING As String = ""
        Dim RestorePATHSTRING As String = ""


        ' These three restore values are read here but not used later in this function.
        RestoreDAteSTRING = My.Computer.Registry.GetValue(REC_USER.REG_MAIN_KEY, REC_USER.REG_Date_Restore, "")
        RestoreTimeSTRING = My.Computer.Registry.GetValue(REC_USER.REG_MAIN_KEY, REC_USER.REG_Time_Restore, "")
        RestorePATHSTRING = My.Computer.Registry.GetValue(REC_USER.REG_MAIN_KEY, REC_USER.REG_Path_Restore, "")
        LAST_DB_NAME = My.Computer.Registry.GetValue(REC_USER.REG_MAIN_KEY, REC_USER.REG_DataBase_Name, "")
        '----------
        Dim s As String = My.Computer.Registry.GetValue(REC_USER.REG_MAIN_KEY, REC_USER.REG_New_Install, "")
        Try
            ' The flag is cleared even when it did not match, so the check cannot run twice. A
            ' failure to clear it is shown to the user but does not stop the check.
            My.Computer.Registry.SetValue(REC_USER.REG_MAIN_KEY, REC_USER.REG_New_Install, "")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Clerar_the_reg")
        End Try
        ' Only the exact two-character marker lets the check continue; an empty or missing value
        ' exits.
        If s = "-" & Chr(255) Then
        Else
            Exit Function
        End If

        Do
            ' Passing True makes any connection error show a message. An error also returns False,
            ' so a server that cannot be reached is treated like a database in use.
            If Check_Ted_Connect(LAST_DB_NAME, True) = False Then

                ' Any answer except Cancel runs the loop again, so the session check repeats until
                ' the database is free.
                If MsgBox("بانک اطلاعاتی در حال حاضر توسط کاربر دیگری باز بوده و قابل ايجاد نمی باشد", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.YesNo, "") = Microsoft.VisualBasic.MsgBoxResult.Cancel Then
                    Exit Function
                End If
            Else
                Exit Do
            End If
        Loop

    End Function
    ''' <summary>
    ''' Blanks the stored restore date, time, path and database name together. If one write fails,
    ''' the values after it keep their old contents.
    ''' </summary>
    Private Shared Sub Clerar_the_reg(Optional ShowError As Boolean = True)
        Set_Reg()
        Try
            My.Computer.Registry.SetValue(REC_USER.REG_MAIN_KEY, REC_USER.REG_Date_Restore, "")
            My.Computer.Registry.SetValue(REC_USER.REG_MAIN_KEY, REC_USER.REG_Time_Restore, "")
            My.Computer.Registry.SetValue(REC_USER.REG_MAIN_KEY, REC_USER.REG_Path_Restore, "")
            My.Computer.Registry.SetValue(REC_USER.REG_MAIN_KEY, REC_USER.REG_DataBase_Name, "")

        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Connects to master because the database being restored cannot be in use by this connection.
    ''' Returns True once the statement finishes and False after reporting any error.
    ''' </summary>
    Private Shared Function RESTORE_DATABASE(ByVal PATH As String, ByVal dbName As String, Optional ByVal ShowError As Boolean = True) As Boolean
        Try
            Dim sql As String = ""
            ' The database name and the backup path go in as command parameters rather than being
            ' joined into the text.
            sql = sql & " RESTORE DATABASE @dbName"
            sql = sql & " FROM disk = @path"

            Using con As New SqlClient.SqlConnection("Integrated Security=" & REC_CONNECTION.IntegratedSecurity & ";Initial Catalog=master;Data Source=" & REC_CONNECTION.server & ";Uid=" & REC_CONNECTION.user & ";Pwd=" & REC_CONNECTION.password & ";")
                ' WITH REPLACE lets the restore overwrite an existing database of the same name.
                sql = sql & " with replace "
                con.Open()
                Dim cmd As New SqlClient.SqlCommand(sql, con)
                cmd.Parameters.AddWithValue("@dbName", dbName)
                cmd.Parameters.AddWithValue("@path", PATH)
                cmd.ExecuteNonQuery()
                Return True
            End Using
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Returns True only when no session reported by sp_who has DB_NAME as its current database.
    ''' For example, sessions on master and on DB_NAME give False, sessions on master alone give
    ''' True, and any error gives False.
    ''' </summary>
    Public Shared Function Check_Ted_Connect(ByVal DB_NAME As String, Optional ByVal ShowError As Boolean = True) As Boolean
        Try

            Using con As New SqlClient.SqlConnection("Integrated Security=" & REC_CONNECTION.IntegratedSecurity & ";Initial Catalog=master;Data Source=" & REC_CONNECTION.server & ";Uid=" & REC_CONNECTION.user & ";Pwd=" & REC_CONNECTION.password & ";")
                con.Open()
                Dim cmd As New SqlClient.SqlCommand("sp_who", con)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader()

                Do While dr.Read
                    ' Background sessions can report a null dbname, so those rows are skipped
                    ' before the comparison.
                    If Not IsDBNull(dr.Item("dbname")) Then
                        If dr.Item("dbname") = DB_NAME Then
                            Return False
                        End If
                    End If
                Loop
                Return True
            End Using
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return False
        End Try
    End Function

    Public Shared Function Gettime() As String
        ' Builds a four-digit HHMM string. At 9:05, Str(9) gives " 9", Trim gives "9", and the
        ' last two characters of "009" are "09"; the minutes give "05" the same way, so the result
        ' is "0905".
        Return Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Hour(Now))), 2) & Microsoft.VisualBasic.Right("00" & Trim(Str(Microsoft.VisualBasic.Minute(Now))), 2)
    End Function
    ''' <summary>
    ''' Wraps one query's table for grid editing. In direct mode the SqlDataAdapter in adp does the
    ''' loading and saving; in web-service mode ds is replaced with data returned by __WS.
    ''' </summary>
    Public class DBase
        Public con As New SqlClient.SqlConnection
        Public adp As SqlClient.SqlDataAdapter
        Public dr As SqlClient.SqlDataReader
        Public cmd As SqlClient.SqlCommand
        Public ds As New DataSet
        Public dt As New DataTable
        Public TableName As String
        Public bs As New BindingSource
        ''' <summary>
        ''' The record kind passed on to __WS and written into the noe column of new T_CODING rows.
        ''' </summary>
        Public mNoeRecord As String
        ''' <summary>
        ''' Kept so that Save can send the same query again in web-service mode.
        ''' </summary>
        Public mSelectSql As String


        Public Sub New()

        End Sub
        ''' <summary>
        ''' In direct mode it opens con, fills ds under TableName and binds that table. In
        ''' web-service mode it loads through RefreshData with "id" as the delete, update and except
        ''' key. Errors are shown, not thrown, so the object can be left with an empty dt.
        ''' </summary>
        Public Sub New(ByVal PSelectSQL As String, Optional ByVal PTableName As String = "T_CODING")
            Try
                TableName = PTableName
                mSelectSql = PSelectSQL
                If Not __WebService_Enable Then
                    con.ConnectionString = CONNECTION_STRING

                    con.Open()
                    adp = New SqlClient.SqlDataAdapter(PSelectSQL, con)
                    adp.Fill(ds, TableName)
                    dt = ds.Tables(TableName)
                    bs.DataSource = dt
                    TableName = TableName
                Else
                    Me.RefreshData(PSelectSQL, "", PTableName, "id", "id", "id")
                End If
            Catch ex As Exception
                ShowError_Handle(ex, True)
            End Try
        End Sub
        ''' <summary>
        ''' The same as the first constructor, except that it also stores pNoeRecord, which
        ''' NewRecord and web-service saves read.
        ''' </summary>
        Public Sub New(ByVal PSelectSQL As String, ByVal pNoeRecord As String, ByVal PTableName As String)
            Try
                TableName = PTableName
                mNoeRecord = pNoeRecord
                mSelectSql = PSelectSQL
                If Not __WebService_Enable Then
                    con.ConnectionString = CONNECTION_STRING

                    con.Open()
                    adp = New SqlClient.SqlDataAdapter(PSelectSQL, con)
                    adp.Fill(ds, TableName)
                    dt = ds.Tables(TableName)
                    bs.DataSource = dt
                    TableName = TableName
                Else
                    Me.RefreshData(PSelectSQL, pNoeRecord, PTableName, "id", "id", "id")
                End If
            Catch ex As Exception
                ShowError_Handle(ex, True)
            End Try
        End Sub
        ''' <summary>
        ''' Replaces ds with the service's result and binds its first table, whatever name the
        ''' service gave it.
        ''' </summary>
        Public Sub RefreshData(ByVal PSelectSQL As String, ByVal pNoeRecord As String, ByVal PTableName As String, ByVal pWhereDelete As String, ByVal pWhereUpdate As String, ByVal pExceptFields As String, Optional ByVal pCols As String = "*")
            ds = __WS.GetDataSet(WDS.CreateP_All(PSelectSQL), pNoeRecord, PTableName, pWhereDelete, pWhereUpdate, pExceptFields, pCols)
            dt = ds.Tables(0)
            bs.DataSource = ds.Tables(0)


        End Sub
        ''' <summary>
        ''' Adds one new T_CODING row with the next code for mNoeRecord. pAdd_Record is reset to
        ''' False so repeated calls add nothing until the grid Save sets it to True again. Other
        ''' tables are left unchanged.
        ''' </summary>
        Public Sub NewRecord(ByRef pAdd_Record As Boolean)

            If Not __WebService_Enable Then
                ' Set before the table check, so direct-mode updates accept changes even for
                ' tables that are not T_CODING.
                Me.adp.AcceptChangesDuringUpdate = True
                If Not Me.TableName.ToUpper = "T_CODING" Then Exit Sub
                If Not pAdd_Record Then Exit Sub
                pAdd_Record = False
                ' AddNew returns the new row's view, and IndexOf finds its position so the grid
                ' moves to it.
                Me.bs.Position = Me.bs.IndexOf(Me.bs.AddNew())
                Me.bs.Current.Item("code") = T_CODING.Get_Max_Number_T_CODING(Me.mNoeRecord, "", Nothing, "")
                Me.bs.Current.Item("noe") = Me.mNoeRecord
            Else
                If Not Me.TableName.ToUpper = "T_CODING" Then Exit Sub
                If Not pAdd_Record Then Exit Sub
                pAdd_Record = False
                ' In web-service mode the row goes straight into the table and the binding
                ' position is not moved.
                Dim dr As DataRow = Me.ds.Tables(0).NewRow()
                dr("code") = T_CODING.Get_Max_Number_T_CODING(Me.mNoeRecord, "", Nothing, "")
                dr("noe") = Me.mNoeRecord
                Me.ds.Tables(0).Rows.Add(dr)
            End If

        End Sub
        ''' <summary>
        ''' Asks for confirmation (No is the default button), removes the grid's current row and
        ''' saves at once. Answering No returns False without any change.
        ''' </summary>
        Public Function Delete(ByVal pGrid As GALVANIX.MyDataGrid, Optional ByVal pAskMessage As Boolean = True, Optional ByVal pShowMessageDeleted As Boolean = False, Optional ByVal pMessage As String = "آيا براي حذف ركورد مظمئن هستيد؟") As Boolean
            If pAskMessage Then
                If MessageBox.Show(pMessage, "", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Exit Function
                End If
            End If

            Try
                pGrid.Dgv.EndEdit()
                bs.EndEdit()
                ' Only the row to delete is marked unchanged, so RemoveAt marks it deleted and leaves
                ' it in dt.Rows; the Save that follows writes the other pending rows with it.
                CType(pGrid.bs.Current, DataRowView).Row.AcceptChanges()
                ' The position is taken before MovePrevious so RemoveAt still targets the row that
                ' was current.
                Dim index = pGrid.bs.Position
                ' The row's index in dt can differ from its grid position when the view is sorted
                ' or filtered, so it is found by row, not by position.
                Dim rowIndex = dt.Rows.IndexOf(CType(pGrid.bs.Current, DataRowView).Row)
                pGrid.bs.MovePrevious()
                pGrid.bs.RemoveAt(index)
                If Not Me.Delete(rowIndex, pShowMessageDeleted) Then Return False
            Catch ex As SqlException
                ShowError_Handle(ex, True)
                Return False
            Catch ex As Exception
                ShowError_Handle(ex, True)
                Return False
            End Try
            Return True

        End Function

        ''' <summary>
        ''' Marks the row at pIndex in dt as deleted and calls Save to send it, together with any
        ''' other pending changes. It returns False if either step fails.
        ''' </summary>
        Public Function Delete(ByVal pIndex As Integer, Optional ByVal pShowMessageDeleted As Boolean = False) As Boolean

            Try
                dt.Rows(pIndex).Delete()
                If Not Me.Save() Then Return False
                If pShowMessageDeleted Then MessageBox.Show("رکورد حذف شد", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return True
            Catch ex As SqlException
                ShowError_Handle(ex, True)
                Return False
            Catch ex As Exception
                ShowError_Handle(ex, True)
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Used as the grid's save action. Success sets pAddRecord to True, which lets the next
        ''' NewRecord call add a row.
        ''' </summary>
        Public Function Save(ByVal pGrid As GALVANIX.MyDataGrid, ByRef pAddRecord As Boolean, Optional ByVal pShowMessageSave As Boolean = True) As Boolean
            pGrid.Dgv.EndEdit()
            If Save() Then
                If pShowMessageSave Then MessageBox.Show("رکورد ذخیره شد", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                pAddRecord = True
                Return True
            End If
            Return False

        End Function
        ''' <summary>
        ''' Commits the current edit and writes all pending changes in ds. The binding position is
        ''' restored only when the update succeeds.
        ''' </summary>
        Public Function Save() As Boolean
            Me.bs.EndEdit()
            Dim sbErrore As New System.Text.StringBuilder
            Dim pos = Me.bs.Position
            ' Moving the current row ends any edit still pending on it before the update.
            Me.bs.MoveNext()
            Me.bs.MoveNext()
            Try
                If Not __WebService_Enable Then
                    ' The command builder derives insert, update and delete statements from adp's
                    ' select, which needs that select to return a key column.
                    Dim cb As New SqlCommandBuilder(adp)
                    adp.Update(ds, TableName)
                Else
                    ' The service receives the whole DataSet and returns a fresh one, so dt and bs
                    ' are rebound to it.
                    ds = __WS.Update_T_CODING(ds, WDS.CreateP_All(mSelectSql), mNoeRecord, TableName, "id", "id", "id", "*")
                    dt = ds.Tables(0)
                    bs.DataSource = ds.Tables(0)
                End If
            Catch ex As SqlException
                ShowError_Handle(ex, True)
                Return False
            Catch ex As Exception
                ShowError_Handle(ex, True)
                Return False
            End Try
            Me.bs.Position = pos
            Return True
        End Function

        ''' <summary>
        ''' Reads a field of the bound current row. A missing field or no current row gives DBNull,
        ''' or "" when GetItemCanNull is False.
        ''' </summary>
        Public Function GetItem(ByVal pFieldName As String, Optional ByVal GetItemCanNull As Boolean = True) As Object
            Dim obj1 = New Object
            Try
                Dim dr As DataRowView = Me.bs.Current
                obj1 = dr.Item(pFieldName)
            Catch ex As Exception
                If GetItemCanNull = False Then
                    obj1 = ""
                Else
                    obj1 = DBNull.Value
                End If
                Return obj1
            End Try
            Return obj1
        End Function


    End Class
    ''' <summary>
    ''' The OleDb form of DBase: it loads one query through CONNECTION_STRING and saves with a
    ''' generated command builder, without a web-service mode.
    ''' </summary>
    Public Class DBaseAccess
        Public con As New OleDb.OleDbConnection
        Public adp As OleDb.OleDbDataAdapter
        Public dr As OleDb.OleDbDataReader
        Public cmd As OleDb.OleDbCommand
        Public ds As New DataSet
        Public dt As New DataTable
        Public TableName As String
        Public bs As New BindingSource

        Public Sub New()

        End Sub
        Public Sub New(ByVal PSelectSQL As String, Optional ByVal PTableName As String = "T_CODING")
            Try
                TableName = PTableName
                con.ConnectionString = CONNECTION_STRING

                con.Open()
                adp = New OleDb.OleDbDataAdapter(PSelectSQL, con)
                adp.Fill(ds, TableName)
                dt = ds.Tables(TableName)
                bs.DataSource = dt
                TableName = TableName
            Catch ex As Exception
                ShowError_Handle(ex, True)
            End Try
        End Sub
        ''' <summary>
        ''' Errors are shown but not returned, so the caller cannot tell whether the update
        ''' succeeded.
        ''' </summary>
        Public Sub Save()
            Try
                Dim cb As New OleDb.OleDbCommandBuilder(adp)
                adp.Update(ds, TableName)
            Catch ex As Exception
                ShowError_Handle(ex, True)
            End Try
        End Sub
   
    End Class

End Class
Partial Public Class CLS_Main
    Partial Public Class DBaseNEW
        Public con As New SqlClient.SqlConnection
        Public dr As SqlClient.SqlDataReader
        Public cmd As SqlClient.SqlCommand
        Public ds As New DataSet
        Public dt As New DataTable
        Public bs As New BindingSource

        Public Sub New()

        End Sub
        ''' <summary>
        ''' In web-service mode this constructor only records the table name and query and builds
        ''' dt_cols; it loads no data.
        ''' </summary>
        Public Sub New(ByVal PSelectSQL As String, Optional ByVal PTableName As String = "T_CODING")
            Try
                If Not __WebService_Enable Then
                    TableName = PTableName
                    con.ConnectionString = CONNECTION_STRING

                    con.Open()
                    adp = New SqlClient.SqlDataAdapter(PSelectSQL, con)
                    adp.Fill(ds, TableName)
                    dt = ds.Tables(TableName)
                    bs.DataSource = dt
                    TableName = TableName
                Else
                    TableName = PTableName
                    TableName = TableName
                    mSelectSql = PSelectSQL
                    dt_cols = CreateCols()
                End If
            Catch ex As Exception
                ShowError_Handle(ex, True)
            End Try
        End Sub
        ''' <summary>
        ''' Stores every setting before loading, because RefreshData and the Set*Command methods
        ''' read TableName, mWhereUpdate and dt_cols. CreateCols must therefore run before either
        ''' branch loads data.
        ''' </summary>
        Public Sub New(ByVal PSelectSQL As String, ByVal pNoeRecord As String, ByVal PTableName As String, ByVal pWhereDelete As String, ByVal pWhereUpdate As String, ByVal pExceptFields As String, Optional ByVal pCols As String = "*")
            Try
                TableName = PTableName
                mNoeRecord = pNoeRecord
                TableName = TableName
                mWhereDelete = pWhereDelete
                mWhereUpdate = pWhereUpdate
                mExceptFiels = pExceptFields
                mCols = pCols
                mSelectSql = PSelectSQL
                dt_cols = CreateCols()
                If Not __WebService_Enable Then
                    con.ConnectionString = CONNECTION_STRING

                    con.Open()
                    Me.RefreshData()
                Else
                    Me.RefreshData(PSelectSQL, pNoeRecord, PTableName, pWhereDelete, pWhereUpdate, pExceptFields, pCols)
                End If
            Catch ex As Exception
                ShowError_Handle(ex, True)
            End Try
        End Sub
        Public Sub RefreshData(ByVal PSelectSQL As String, ByVal pNoeRecord As String, ByVal PTableName As String, ByVal pWhereDelete As String, ByVal pWhereUpdate As String, ByVal pExceptFields As String, Optional ByVal pCols As String = "*")
            ds = __WS.GetDataSet(WDS.CreateP_All(PSelectSQL), pNoeRecord, PTableName, pWhereDelete, pWhereUpdate, pExceptFields, pCols)
            dt = ds.Tables(0)
            bs.DataSource = ds.Tables(0)
        End Sub
        ''' <summary>
        ''' A new adapter is made from mSelectSql on each refresh, and ds is cleared so that the
        ''' rows are replaced, not appended. The hand-built commands are attached after the fill.
        ''' </summary>
        Public Sub RefreshData()

            adp = New SqlClient.SqlDataAdapter(mSelectSql, con)
            ds.Clear()
            adp.Fill(ds, TableName)
            dt = ds.Tables(TableName)
            SetUpdateCommand(adp)
            SetInsertCommand(adp)
            SetDeleteCommand(adp)
            bs.DataSource = dt
        End Sub
        Public Sub SetUpdateCommand(ByRef pAdp As SqlClient.SqlDataAdapter)

            Dim sql = " update " & TableName & " set "
            For i As Integer = 0 To dt_cols.Rows.Count - 1
                Dim colName = dt_cols.Rows(i)("col_name").ToString
                sql &= colName & "=@" & colName & " ,"
            Next
            ' Removes the trailing comma left by the loop.
            If sql.Length > 0 Then sql = Mid(sql, 1, Len(sql) - 1)
            sql &= vbCr

            Dim where As String = ""
            ' A value such as "id,code" becomes "id=@id and code=@code and ".
            Dim cols_w() As String = mWhereUpdate.Split(",")
            where = ""
            For i_col_where As Integer = LBound(cols_w) To UBound(cols_w)
                where &= cols_w(i_col_where) & "=@" & cols_w(i_col_where) & " and "
            Next
            If where.Length > 0 Then
                ' Dropping four characters removes "and " and leaves "id=@id and code=@code ".
                where = Mid(where, 1, Len(where) - 4)
                where = " where " & where
            End If

            pAdp.UpdateCommand = New SqlClient.SqlCommand(sql & where, con)
            ' Parameters come from dt_cols_Main, not dt_cols. Every column named in the SET list
            ' or in mWhereUpdate needs a row there, or its parameter is missing when the command
            ' runs.
            For icol = 0 To dt_cols_Main.Rows.Count - 1
                AddParamUpdate(pAdp, icol)
            Next
        End Sub
        ''' <summary>
        ''' Adds one parameter whose SourceColumn is the column name, so the adapter fills it from
        ''' each changed row at update time. bit, bigint, float and image get explicit SQL types;
        ''' text types and all unlisted types take the AddWithValue path.
        ''' </summary>
        Public Sub AddParamUpdate(ByRef pAdp As SqlClient.SqlDataAdapter, ByVal index As Integer)
            Dim col_name As String = dt_cols_Main.Rows(index)("col_name").ToString.Trim
            Dim col_typename As String = dt_cols_Main.Rows(index)("col_typename").ToString.Trim
            Select Case col_typename
                Case "char", "varchar", "nvarchar", "nchar", "ntext", "text"
                    pAdp.UpdateCommand.Parameters.AddWithValue("@" & col_name, GetType(String)).SourceColumn = col_name
                Case Else
                    Select Case col_typename
                        Case "bit"
                            pAdp.UpdateCommand.Parameters.Add("@" & col_name, SqlDbType.Bit).SourceColumn = col_name
                        Case "bigint"
                            pAdp.UpdateCommand.Parameters.Add("@" & col_name, SqlDbType.BigInt).SourceColumn = col_name
                        Case "float"
                            pAdp.UpdateCommand.Parameters.Add("@" & col_name, SqlDbType.Float).SourceColumn = col_name
                        Case "image"
                            pAdp.UpdateCommand.Parameters.Add("@" & col_name, SqlDbType.Image).SourceColumn = col_name
                        Case Else
                            pAdp.UpdateCommand.Parameters.AddWithValue("@" & col_name, GetType(String)).SourceColumn = col_name
                    End Select
            End Select

        End Sub
        Public Sub SetInsertCommand(ByRef pAdp As SqlClient.SqlDataAdapter)

            Dim sqlString As String = " insert into " & TableName & " ( "
            For i As Integer = 0 To dt_cols.Rows.Count - 1
                sqlString &= dt_cols.Rows(i)("col_name").ToString & " ,"
            Next
            If sqlString.Length > 0 Then sqlString = Mid(sqlString, 1, Len(sqlString) - 1)
            sqlString &= vbCr
            sqlString &= " ) values ( " & vbCr

            For i As Integer = 0 To dt_cols.Rows.Count - 1
                sqlString &= "@" & dt_cols.Rows(i)("col_name").ToString & " ,"
            Next
            If sqlString.Length > 0 Then sqlString = Mid(sqlString, 1, Len(sqlString) - 1)
            sqlString &= ") "

            pAdp.InsertCommand = New SqlClient.SqlCommand(sqlString, con)

            Dim col_name As String
            For i As Integer = 0 To dt_cols.Rows.Count - 1
                col_name = dt_cols.Rows(i)("col_name").ToString.Trim
                AddParamInsert(pAdp, i)
            Next


        End Sub

    End Class
End Class
