' Wraps table data access for editing forms and builds SQL Server creation scripts. DBaseNEW works
' in one of two ways. Directly, it pushes changes through a SqlDataAdapter whose parameters and
' column list it derives from the table's metadata. When __WebService_Enable is set, it sends its
' DataSet to __WS and takes the returned one in its place. NewRecord, Save and Delete share the
' bs, dt and ds state and a ByRef add-record flag that gates new rows, while DBaseNEW_WEB keeps
' its own DataSet, table and BindingSource and always uses the service. Server holds one shared
' SMO connection, opened by ConnectSmo and read by every scripting method, and assembles a
' whole-database script from tables, routines, views and indexes.
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports System.Collections.Specialized
Imports System.Runtime.CompilerServices
Imports Microsoft.VisualBasic
Partial Public Class CLS_Main

#Region "PartClass"
#Region "DBaseNEW"

    Partial Public Class DBaseNEW
        ''' <summary>
        ''' Adapter used in direct mode; Save calls its Update on dt, and the command builders below
        ''' fill its InsertCommand parameters and DeleteCommand.
        ''' </summary>
        Public adp As SqlDataAdapter
        Public TableName As String

        Public mNoeRecord As String
        ''' <summary>
        ''' Column metadata left after CreateCols filters out excepted and unlisted columns;
        ''' AddParamInsert reads col_name and col_typename from its rows by index.
        ''' </summary>
        Public dt_cols As DataTable
        ''' <summary>
        ''' Unfiltered copy of the metadata for every column of the table, taken before CreateCols
        ''' deletes any rows.
        ''' </summary>
        Public dt_cols_Main As DataTable
        Public mWhereDelete As String
        Public mWhereUpdate As String
        ''' <summary>
        ''' Comma-separated columns to drop from the metadata; CreateCols compares them, after
        ''' trimming, with lowercased column names, so only lowercase entries match.
        ''' </summary>
        Public mExceptFiels As String
        ''' <summary>
        ''' Comma-separated columns to keep, or "*" for all; matched in lowercase by CreateCols like
        ''' the except list.
        ''' </summary>
        Public mCols As String
        Public mSelectSql As String

        ''' <summary>
        ''' Adds one insert parameter for the metadata row at index, named "@" plus the column name
        ''' and bound by SourceColumn so the adapter takes each inserted row's value from that
        ''' column; pAdp.InsertCommand must already exist.
        ''' </summary>
        Public Sub AddParamInsert(ByRef pAdp As SqlDataAdapter, ByVal index As Integer)
            Dim mColName As String = dt_cols.Rows(index)("col_name").ToString.Trim
            Dim mColType As String = dt_cols.Rows(index)("col_typename").ToString.Trim
            ' Only bigint, float and image get a typed parameter; char, varchar, nvarchar and
            ' every unlisted type share the lbl_String branch.
            Select Case mColType
                Case "char" : GoTo lbl_String
                Case "varchar" : GoTo lbl_String
                Case "nvarchar" : GoTo lbl_String

                Case "bigint"
                    pAdp.InsertCommand.Parameters.Add("@" & mColName, SqlDbType.BigInt).SourceColumn = mColName
                Case "float"
                    pAdp.InsertCommand.Parameters.Add("@" & mColName, SqlDbType.Float).SourceColumn = mColName
                Case "image"
                    pAdp.InsertCommand.Parameters.Add("@" & mColName, SqlDbType.Image).SourceColumn = mColName

                Case Else
                    GoTo lbl_String
            End Select
            ' Leaves before the label so the typed cases do not also add the string parameter.
            Exit Sub
lbl_String:
            pAdp.InsertCommand.Parameters.AddWithValue("@" & mColName, GetType(System.String)).SourceColumn = mColName
        End Sub
        ''' <summary>
        ''' Builds a delete statement keyed on the mWhereDelete columns; each parameter's
        ''' SourceColumn makes the adapter fill it from the deleted row's column value.
        ''' </summary>
        Public Sub SetDeleteCommand(ByRef pAdp As SqlDataAdapter)
            Dim mFLDS() As String = mWhereDelete.Split(",")
            Dim mWhere As String = ""
            For i As Integer = LBound(mFLDS) To UBound(mFLDS)
                ' For "id,code" this builds "id=@id and code=@code and ", and the next step cuts
                ' the last four characters, leaving "id=@id and code=@code ".
                mWhere &= mFLDS(i) + "=@" + mFLDS(i) + " and "
            Next
            If mWhere.Length > 0 Then mWhere = Mid(mWhere, 1, Len(mWhere) - 4)
            ' The command runs on the connection in con, and TableName goes into the SQL text as
            ' given.
            pAdp.DeleteCommand = New SqlClient.SqlCommand("delete " & TableName & " where " & mWhere, con)
            For i As Integer = LBound(mFLDS) To UBound(mFLDS)
                pAdp.DeleteCommand.Parameters.AddWithValue("@" & mFLDS(i).Trim, GetType(System.Int32)).SourceColumn = mFLDS(i).Trim
            Next
        End Sub

        ''' <summary>
        ''' Loads the table's column metadata with sp_MShelpcolumns, owner-qualified through
        ''' GetOwner, then keeps only the columns the lists allow.
        ''' </summary>
        Public Function CreateCols() As DataTable
            Dim All As Boolean = True
            Dim mSql As String = " sp_MShelpcolumns N'" & CLS_Main.GetOwner(TableName) & "." & TableName & "', null, 'id', 1 "
            Dim dt As DataTable = Get_DataTable(mSql, False, Nothing, True)
            dt_cols_Main = dt.Copy
            Dim strExceptFields() As String = mExceptFiels.Split(",")
            Dim strFields() As String = mCols.Split(",")
            For i As Integer = LBound(strExceptFields) To UBound(strExceptFields)
                strExceptFields(i) = strExceptFields(i).Trim
            Next
            For i As Integer = LBound(strFields) To UBound(strFields)
                strFields(i) = strFields(i).Trim
            Next
            ' A mCols of "*" (any case, any surrounding spaces) disables the keep-list test, so
            ' only the except list removes columns.
            If mCols.ToLower.Trim = "*" Then
                All = True
            Else
                All = False
            End If
            Dim mColName As String
            Dim mPos As Integer
            ' With mCols "code, noe" and mExceptFiels "id", the id row is deleted by the first
            ' test, a name row by the second, and only code and noe survive.
            For i As Integer = 0 To dt.Rows.Count - 1
                mColName = dt.Rows(i)("col_name").ToString.ToLower
                mPos = Array.IndexOf(strExceptFields, mColName)
                If mPos <> -1 Then
                    dt.Rows(i).Delete()
                End If
                If All = False Then
                    mPos = -1
                    mPos = Array.IndexOf(strFields, mColName)
                    If mPos = -1 Then
                        dt.Rows(i).Delete()
                    End If
                End If
            Next
            ' Commits the deletions so the returned table holds just the kept columns;
            ' dt_cols_Main was copied earlier and still has them all.
            dt.AcceptChanges()
            Return dt
        End Function
        ''' <summary>
        ''' Adds a blank record only while pAdd_Record is True and then clears it, so repeated calls
        ''' add one row until Save(pGrid, …) sets the flag again.
        ''' </summary>
        Public Sub NewRecord(ByRef pAdd_Record As Boolean)
            If __WebService_Enable = False Then
                ' In direct mode only a T_CODING table gets a row; for any other table this call
                ' only sets AcceptChangesDuringUpdate.
                adp.AcceptChangesDuringUpdate = True
                If TableName.ToUpper = "T_CODING" Then
                    If pAdd_Record = False Then Exit Sub
                    pAdd_Record = False
                    ' AddNew appends through the BindingSource and the position moves to the new
                    ' row, so bs.Current below is the row being filled.
                    bs.Position = bs.IndexOf(bs.AddNew())
                    ' The new code comes from T_CODING.Get_Max_Number_T_CODING for this record
                    ' kind, and noe stores that kind on the row.
                    bs.Current.Item("code") = T_CODING.Get_Max_Number_T_CODING(mNoeRecord, "", Nothing, "")
                    bs.Current.Item("noe") = mNoeRecord
                End If
            Else 'WebService
                ' In web-service mode the row goes straight into the first table of ds whatever
                ' TableName is; it reaches the server on the next Save.
                If pAdd_Record = False Then Exit Sub
                pAdd_Record = False
                Dim drv As DataRow = ds.Tables(0).NewRow
                drv!code = T_CODING.Get_Max_Number_T_CODING(mNoeRecord, "", Nothing, "")
                drv!noe = mNoeRecord
                ds.Tables(0).Rows.Add(drv)
            End If
        End Sub
        ''' <summary>
        ''' Commits the grid's pending cell edit, then defers to the index overload, which receives
        ''' pAskMessage as its pShowMessageDeleted argument.
        ''' </summary>
        Public Function Delete(ByVal pGrid As GALVANIX.MyDataGrid, Optional ByVal pAskMessage As Boolean = True _
                               , Optional ByVal pShowMessageDeleted As Boolean = False _
                               , Optional ByVal pMessage As String = "آيا براي حذف ركورد مظمئن هستيد؟") As Boolean
            Try
                pGrid.Dgv.EndEdit()
                If Not Delete(pGrid.Dgv.CurrentCell.RowIndex, pAskMessage) Then Return False
            Catch ex As System.Data.SqlClient.SqlException
                ShowError_Handle(ex, True)
                Return False
            Catch ex As System.Exception
                ShowError_Handle(ex, True)
                Return False
            End Try
            Return True
        End Function
        ''' <summary>
        ''' Removes nothing itself: it calls Save, which writes whatever changes dt or ds already
        ''' hold, and reports success only when that save succeeds.
        ''' </summary>
        Public Function Delete(ByVal pIndex As Integer, Optional ByVal pShowMessageDeleted As Boolean = False) As Boolean
            Try
                If Not Save() Then Return False
                If pShowMessageDeleted Then MessageBox.Show("رکورد حذف شد", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return True
            Catch ex As System.Data.SqlClient.SqlException
                ShowError_Handle(ex, True)
                Return False
            Catch ex As System.Exception
                ShowError_Handle(ex, True)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Commits the grid edit, saves, and on success sets pAddRecord to True so NewRecord may
        ''' add a row again; on failure the flag is left as it was.
        ''' </summary>
        Public Function Save(ByVal pGrid As GALVANIX.MyDataGrid, ByRef pAddRecord As Boolean, Optional ByVal pShowMessageSave As Boolean = True) As Boolean
            pGrid.Dgv.EndEdit()
            If Me.Save() Then
                If pShowMessageSave Then MessageBox.Show("رکورد ذخیره شد", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                pAddRecord = True
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Returns False after showing the error when the write fails, so callers learn of failure
        ''' only from the result.
        ''' </summary>
        Public Function Save() As Boolean
            Try
                ' Commits the BindingSource's current row edit into the table first; otherwise the
                ' row being edited would not be among the changes sent.
                bs.EndEdit()
                If __WebService_Enable = False Then
                    ' Direct mode updates dt through adp; web-service mode sends all of ds and
                    ' replaces ds with the returned set, whose first table dt and bs then show.
                    adp.Update(dt)
                Else
                    ' Position is kept because pointing bs at the new table would otherwise move
                    ' it off the user's row.
                    Dim Pos As Integer = bs.Position
                    ds = __WS.Update_T_CODING(ds, WDS.CreateP_All(mSelectSql), Me.mNoeRecord, Me.TableName, Me.mWhereDelete, Me.mWhereUpdate, Me.mExceptFiels, Me.mCols)
                    dt = ds.Tables(0) : bs.DataSource = dt : bs.Position = Pos
                End If
            Catch ex As System.Data.SqlClient.SqlException
                ShowError_Handle(ex, True)
                Return False
            Catch ex As System.Exception
                ShowError_Handle(ex, True)
                Return False
            End Try
            Return True
        End Function
        ''' <summary>
        ''' Reads a column of the current BindingSource row; only a failure, such as no current row
        ''' or an unknown column, yields the fallback.
        ''' </summary>
        Public Function GetItem(ByVal pFieldName As String, Optional ByVal GetItemCanNull As Boolean = True) As Object
            Dim drv As DataRowView
            Dim mItem As New Object
            Try
                drv = bs.Current
                mItem = drv(pFieldName)
            Catch ex As System.Exception
                ' The fallback is "" when GetItemCanNull is False and DBNull.Value otherwise; a
                ' column that really holds DBNull is returned as DBNull either way.
                If GetItemCanNull = False Then
                    mItem = ""
                Else
                    mItem = DBNull.Value
                End If
                Return mItem
            End Try
            Return mItem
        End Function
    End Class
#End Region

    ''' <summary>
    ''' Service-only counterpart of DBaseNEW that owns its DataSet, table and BindingSource and
    ''' reloads or saves them all through __WS.
    ''' </summary>
    Public Class DBaseNEW_WEB
        Public adp As SqlDataAdapter
        Public ds As New DataSet
        Public dt As New DataTable
        Public bs As New BindingSource
        Public TableName As String

        Public mNoeRecord As String
        Public mWhereDelete As String
        Public mWhereUpdate As String
        Public mExceptFiels As String
        Public mCols As String
        Public mSelectSql As String

        ''' <summary>
        ''' Leaves every setting Nothing and nothing loaded, so the fields must be set before Save
        ''' is called.
        ''' </summary>
        Public Sub New()

        End Sub
        ''' <summary>
        ''' Stores the settings Save later sends to the service, then loads the data; a load failure
        ''' is shown, not thrown, leaving the empty ds, dt and bs.
        ''' </summary>
        Public Sub New(ByVal PSelectSQL As String, ByVal pNoeRecord As String, ByVal PTableName As String _
                    , ByVal pWhereDelete As String, ByVal pWhereUpdate As String, ByVal pExceptFields As String, Optional ByVal pCols As String = "*")
            TableName = PTableName
            mNoeRecord = pNoeRecord
            mWhereDelete = pWhereDelete
            mWhereUpdate = pWhereUpdate
            mCols = pCols
            mExceptFiels = pExceptFields
            mSelectSql = PSelectSQL
            Try
                RefreshData(PSelectSQL, pNoeRecord, PTableName, pWhereDelete, pWhereUpdate, pExceptFields, pCols)
            Catch ex As Exception
                ShowError_Handle(ex, True)
            End Try
        End Sub
        ''' <summary>
        ''' Loads the set through __WS and binds its first table; the stored settings stay as the
        ''' constructor set them, so a later Save still sends those.
        ''' </summary>
        Public Sub RefreshData(ByVal PSelectSQL As String, ByVal pNoeRecord As String, ByVal PTableName As String, ByVal pWhereDelete As String, ByVal pWhereUpdate As String, ByVal pExceptFields As String, Optional ByVal pCols As String = "*")
            ds = __WS.GetDataSet(WDS.CreateP_All(PSelectSQL), pNoeRecord, PTableName, pWhereDelete, pWhereUpdate, pExceptFields, pCols)
            Me.dt = ds.Tables(0)
            bs.DataSource = dt
        End Sub


        ''' <summary>
        ''' Unlike DBaseNEW.Save this has no error handling: a service failure propagates to the
        ''' caller, and a normal return is always True with pAddRecord set.
        ''' </summary>
        Public Function Save(ByVal pGrid As GALVANIX.MyDataGrid, ByRef pAddRecord As Boolean, Optional ByVal pShowMessageSave As Boolean = True) As Boolean
            pGrid.Dgv.EndEdit()
            ' Remembered so the user stays on the same row once bs is rebound below.
            Dim Pos As Integer = bs.Position
            ds = __WS.Update_T_CODING(ds, WDS.CreateP_All(Me.mSelectSql), Me.mNoeRecord, Me.TableName, Me.mWhereDelete, Me.mWhereUpdate, Me.mExceptFiels, Me.mCols)
            ' The returned set replaces ds; dt and bs show its first table, as RefreshData sets them.
            dt = ds.Tables(0) : bs.DataSource = dt : bs.Position = Pos
            pAddRecord = True
            Return True
        End Function

        Public Function GetItem(ByVal pFieldName As String, Optional ByVal GetItemCanNull As Boolean = True) As Object
            Dim drv As DataRowView
            Dim mItem As New Object
            Try
                drv = bs.Current
                mItem = drv(pFieldName)
            Catch ex As System.Exception
                If GetItemCanNull = False Then
                    mItem = ""
                Else
                    mItem = DBNull.Value
                End If
                Return mItem
            End Try
            Return mItem
        End Function
    End Class

    ''' <summary>
    ''' Holds a drive's model, type and serial number as plain read-write strings with no checks.
    ''' </summary>
    Public Class DriveInfo
        Private _model As String
        Private _type As String
        Private _serialNumber As String

        Public Property Model() As String
            Get
                Return _model
            End Get
            Set(ByVal value As String)
                _model = value
            End Set
        End Property

        Public Property Type() As String
            Get
                Return _type
            End Get
            Set(ByVal value As String)
                _type = value
            End Set
        End Property

        Public Property SerialNumber() As String
            Get
                Return _serialNumber
            End Get
            Set(ByVal value As String)
                _serialNumber = value
            End Set
        End Property
    End Class

    Partial Public Class Server
        ''' <summary>
        ''' Shared by every Server method: ConnectSmo sets con, mServer, mDataBase and db, and each
        ''' scripting method then reads db, so ConnectSmo must run first.
        ''' </summary>
        Shared con As Microsoft.SqlServer.Management.Common.ServerConnection
        Shared mServer As Microsoft.SqlServer.Management.Smo.Server
        Shared mDataBase As String
        ''' <summary>
        ''' The _SCRIPT_ lists are read as parallel pairs: a name list gives the count, and the
        ''' script list at the same index gives the text appended.
        ''' </summary>
        Public Shared _SCRIPT_DB As String = ""
        Public Shared _SCRIPT_TED_TABLE As Integer = 0
        Public Shared _SCRIPT_NAME_TABLE As New ArrayList
        Public Shared _SCRIPT_NAME_PROCEDURE As New ArrayList
        Public Shared _SCRIPT_SCRIPT_PROCEDURE As New ArrayList
        Public Shared _SCRIPT_NAME_VIEW As New ArrayList
        Public Shared _SCRIPT_SCRIPT_VIEW As New ArrayList

        Public Shared _SCRIPT_NAME_FUNCTION As New ArrayList
        Public Shared _SCRIPT_SCRIPT_FUNCTION As New ArrayList

        Shared db As New Microsoft.SqlServer.Management.Smo.Database

        ''' <summary>
        ''' An empty or Nothing pServer opens SMO on SQL_CONNECTION; otherwise it uses SQL login
        ''' with pUser and pPass. After an error the function returns False, Boolean's default.
        ''' </summary>
        Public Shared Function ConnectSmo(ByVal pServer As String, ByVal pDatabase As String, ByVal pUser As String, ByVal pPass As String) As Boolean
            Try
                mDataBase = pDatabase
                If (pServer + "") = "" Then
                    con = New Microsoft.SqlServer.Management.Common.ServerConnection(SQL_CONNECTION)
                Else
                    con = New Microsoft.SqlServer.Management.Common.ServerConnection(pServer, pUser, pPass)
                End If
                mServer = New Microsoft.SqlServer.Management.Smo.Server(con)
                ' Databases(pDatabase) yields Nothing for an unknown name, which leaves db unset
                ' for the scripting calls that follow.
                db = mServer.Databases(pDatabase)
                Return True
            Catch ex As Exception
                ShowError_Handle(ex, True)
            End Try
        End Function
        ''' <summary>
        ''' Scripts one table, or with "*" every table named in _SCRIPT_NAME_TABLE after
        ''' _Get_Ted_Tables runs on mDataBase; pWithIndex switches all key, index and constraint
        ''' options together.
        ''' </summary>
        Public Shared Function GetScriptTables(Optional ByVal pTableName As String = "*", Optional ByVal pWithIndex As Boolean = False) As String
            Dim strScript As String = ""
            Dim options As New Microsoft.SqlServer.Management.Smo.ScriptingOptions
            options.ClusteredIndexes = True
            If pWithIndex = False Then
                options.DriAllConstraints = False
                options.DriPrimaryKey = False
                options.DriUniqueKeys = False
                options.DriNonClustered = False
                options.DriIndexes = False
                options.DriClustered = False
            Else
                options.DriAllConstraints = True
                options.DriPrimaryKey = True
                options.DriUniqueKeys = True
                options.DriNonClustered = True
                options.DriIndexes = True
                options.DriClustered = True
            End If

            ' A single name is looked up in db as given; any other value than "*" is taken as that
            ' table's name.
            If pTableName <> "*" Then
                strScript &= GetStr(db.Tables(pTableName).Script(options))
            Else
                _Get_Ted_Tables(mDataBase)
                For i As Integer = 0 To _SCRIPT_NAME_TABLE.Count - 1
                    strScript &= GetStr(db.Tables(_SCRIPT_NAME_TABLE(i)).Script(options))
                Next
            End If
            Return strScript
        End Function
        ''' <summary>
        ''' Scripts the non-system indexes, check constraints, foreign keys and non-system triggers,
        ''' for one table or for every table in db, with all Dri options on.
        ''' </summary>
        Public Shared Function GetScriptIndexes(Optional ByVal pTableName As String = "*") As String
            Dim strScript As String = ""
            Dim options As New Microsoft.SqlServer.Management.Smo.ScriptingOptions
            options.ClusteredIndexes = True
            options.DriAllConstraints = True
            options.DriPrimaryKey = True
            options.DriUniqueKeys = True
            options.DriNonClustered = True
            options.DriIndexes = True
            options.DriClustered = True
            options.DriAll = True
            If pTableName <> "*" Then
                For i As Integer = 0 To db.Tables(pTableName).Indexes.Count - 1
                    If db.Tables(pTableName).Indexes(i).IsSystemObject = False Then
                        strScript = strScript & GetStr(db.Tables(pTableName).Indexes(i).Script(options))
                    End If
                Next
                For i As Integer = 0 To db.Tables(pTableName).Checks.Count - 1
                    strScript = strScript & GetStr(db.Tables(pTableName).Checks(i).Script(options))
                Next
                For i As Integer = 0 To db.Tables(pTableName).ForeignKeys.Count - 1
                    strScript = strScript & GetStr(db.Tables(pTableName).ForeignKeys(i).Script(options))
                Next
                For i As Integer = 0 To db.Tables(pTableName).Triggers.Count - 1
                    If db.Tables(pTableName).Triggers(i).IsSystemObject = False Then
                        strScript = strScript & GetStr(db.Tables(pTableName).Triggers(i).Script(options))
                    End If
                Next
            Else
                ' The "*" case walks db.Tables directly rather than the _SCRIPT_NAME_TABLE list
                ' used by GetScriptTables.
                For i As Integer = 0 To db.Tables.Count - 1
                    For m As Integer = 0 To db.Tables(i).Indexes.Count - 1
                        If db.Tables(i).Indexes(m).IsSystemObject = False Then
                            strScript = strScript & GetStr(db.Tables(i).Indexes(m).Script(options))
                        End If
                    Next
                    For m As Integer = 0 To db.Tables(i).Checks.Count - 1
                        strScript = strScript & GetStr(db.Tables(i).Checks(m).Script(options))
                    Next
                    For m As Integer = 0 To db.Tables(i).ForeignKeys.Count - 1
                        strScript = strScript & GetStr(db.Tables(i).ForeignKeys(m).Script(options))
                    Next
                    For m As Integer = 0 To db.Tables(i).Triggers.Count - 1
                        If db.Tables(i).Triggers(m).IsSystemObject = False Then
                            strScript = strScript & GetStr(db.Tables(i).Triggers(m).Script(options))
                        End If
                    Next
                Next
            End If

            Return strScript
        End Function
        ''' <summary>
        ''' Joins the scripted statements, putting vbCr after each; an empty collection gives an
        ''' empty string.
        ''' </summary>
        Public Shared Function GetStr(ByVal s As StringCollection) As String
            Dim strScript As String = ""
            For i As Integer = 0 To s.Count - 1
                strScript &= s(i) & vbCr
            Next
            Return strScript
        End Function
        ''' <summary>
        ''' Builds a script that drops and recreates New_Name and fills it from Database's objects.
        ''' The object scripts come from db, so ConnectSmo must have opened that same database; the
        ''' file paths are Path plus New_Name, so with Path "D:\Data\" and New_Name "Shop" the data
        ''' file is "D:\Data\Shop.MDF".
        ''' </summary>
        Public Shared Function _Ret_Script_Database(ByVal Database As String, ByVal New_Name As String, ByVal Path As String, _
Optional ByVal Set_COLLATE As Boolean = True, _
Optional ByVal COLLATE As Noe_COLLATE_DB = Noe_COLLATE_DB.Arabic_CS_AS_KS_WS, _
Optional ByVal Insert_GO As Boolean = True, _
Optional ByVal Insert_Size As Boolean = False, _
Optional ByVal Set_Option As Boolean = False, _
Optional ByVal Only_DB As Boolean = False, Optional ByVal Run_Script As Boolean = False) As String

            Dim mCOLLATE_DB As String
            Dim mScript_Table As String = ""

            ' Insert_Size only adds SIZE = 2 and FILEGROWTH = 10% to both files; either branch
            ' first drops any existing database of that name.
            If Insert_Size = True Then
                mScript_Table &= ("use master " & vbCr & _
                                     "IF EXISTS (SELECT name FROM master.dbo.sysdatabases WHERE name = N'" & New_Name & "') " & vbCr)
                mScript_Table &= (" " & vbTab & "DROP DATABASE [" & New_Name & "]" & vbCr & "  " & vbCr)
                mScript_Table &= (" CREATE DATABASE [" & New_Name & "] ")
                mScript_Table &= (" ON (NAME = N'" & New_Name & "', ")
                mScript_Table &= " FILENAME = N'" & Path & New_Name & ".MDF' , "
                mScript_Table &= (" SIZE = 2, FILEGROWTH = 10%) ")
                mScript_Table &= (" LOG ON (NAME = N'" & New_Name & "_Log', ")
                mScript_Table &= " FILENAME = N'" & Path & New_Name & ".LDF' ,"
                mScript_Table &= (" SIZE = 2, FILEGROWTH = 10%) ")


            Else
                mScript_Table &= (" use master " & vbCr & _
                                 " IF EXISTS (SELECT name FROM master.dbo.sysdatabases WHERE name = N'" & New_Name & "') " & vbCr)
                mScript_Table &= (" " & vbTab & "DROP DATABASE [" & New_Name & "]" & vbCr & "  " & vbCr)
                mScript_Table &= (" CREATE DATABASE [" & New_Name & "] ")
                mScript_Table &= (" ON (NAME = N'" & New_Name & "', ")
                mScript_Table &= " FILENAME = N'" & Path & New_Name & ".MDF' ) "
                mScript_Table &= (" LOG ON (NAME = N'" & New_Name & "_Log', ")
                mScript_Table &= " FILENAME = N'" & Path & New_Name & ".LDF' ) "

            End If
            ' Any enum value other than the two listed gets Arabic_CS_AS_KS_WS, the same as the
            ' default.
            If Set_COLLATE Then
                Select Case COLLATE
                    Case Noe_COLLATE_DB.Arabic_CI_AI_KS_WS
                        mCOLLATE_DB = " COLLATE Arabic_CI_AI_KS_WS "
                    Case Noe_COLLATE_DB.Arabic_CS_AS_KS_WS
                        mCOLLATE_DB = " COLLATE Arabic_CS_AS_KS_WS "
                    Case Else : mCOLLATE_DB = " COLLATE Arabic_CS_AS_KS_WS "
                End Select
                mScript_Table &= mCOLLATE_DB
            End If

            mScript_Table += " " & vbCr & IIf(Insert_GO, " GO ", "") + vbCr
            ' With Only_DB the script ends after CREATE DATABASE and returns to master, without
            ' switching to the new database or scripting any objects.
            If Only_DB Then
                Return (mScript_Table + " use master ")
            Else
                mScript_Table += (" use [" & New_Name & "]" & vbCr) & IIf(Insert_GO, " GO ", "") + vbCr
            End If
            Dim p As Integer
            '-------------------- Get Script Tables And Indexes
            p = _Get_Ted_Tables(Database)
            p = _Get_Ted_Views(Database, True)
            p = _Get_Ted_Procedures(Database, True)
            p = _Get_Ted_Functions(Database, True)
            ' Tables are scripted without keys or constraints; indexes, checks, foreign keys and
            ' triggers come last, once every table, function, procedure and view exists, so a
            ' foreign key never names a table not yet created.
            For i As Integer = 0 To _SCRIPT_NAME_TABLE.Count - 1
                mScript_Table &= GetScriptTables(_SCRIPT_NAME_TABLE(i), False)
            Next
            For i As Integer = 0 To _SCRIPT_NAME_FUNCTION.Count - 1
                mScript_Table += _SCRIPT_SCRIPT_FUNCTION(i)
            Next
            For i As Integer = 0 To _SCRIPT_NAME_PROCEDURE.Count - 1
                mScript_Table += _SCRIPT_SCRIPT_PROCEDURE(i)
            Next
            For i As Integer = 0 To _SCRIPT_NAME_VIEW.Count - 1
                mScript_Table += _SCRIPT_SCRIPT_VIEW(i)
            Next
            For i As Integer = 0 To _SCRIPT_NAME_TABLE.Count - 1
                mScript_Table &= GetScriptIndexes(_SCRIPT_NAME_TABLE(i))
            Next
            mScript_Table &= ""
            mScript_Table &= ""
            mScript_Table &= ""
            ' Ends in master so the session running the script leaves the new database.
            Return (mScript_Table + " use master ")
        End Function
    End Class
#End Region

End Class
