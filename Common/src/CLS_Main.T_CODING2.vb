' Shared helpers for the T_CODING2 table: they look up a record by id or by code, load a record
' set into a binding source, grid and navigator, compute the next numeric code, delete or
' soft-delete rows, update one field, and save a form through a stored procedure after
' required-field checks. Every query scopes rows by the noe column, set from the hash code of the
' given Noe_Record. Saving relies on a shared stored-procedure parameter buffer: the first
' SaveForm overload clears it and adds action and noe, then hands off to the table-level overload.
' MonitorDataBase wraps SqlDependency to raise an event when query results change. ChangeDB builds
' and runs temp-table, key and column DDL statements.
Imports System.Data.SqlClient

Imports System.Management

Imports GALVANIX
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Imports System.Data.SqlTypes



Partial Public Class CLS_Main


    Partial Public Class T_CODING2
        ''' <summary>
        ''' Loads the matching row from V_Acc_List_T_CODING2 and reports through PAdd_Record whether
        ''' it exists. The result is either an open data reader or a DataTable, chosen by
        ''' pGetWithDataReader, and the caller receives it as Object. When a row is found, its
        ''' values are copied into PForm's controls.
        ''' </summary>
        Public Shared Function LeaveControl(ByVal PIdControl As Control, _
                               ByVal PnoeRecord As Noe_Record, _
                               ByVal PForm As Control, _
                               Optional ByRef PAdd_Record As Boolean = True, _
                               Optional ByRef PBindingSource As BindingSource = Nothing, Optional ByVal PSetBindingSource As Boolean = True, Optional ByVal PCheckMojavez As Boolean = True, _
                               Optional ByVal pWithFieldSelect As String = "id", _
                               Optional ByVal pWhere As String = "", Optional ByVal pGetWithDataReader As Boolean = True)
            Dim dr As Object
            ' "id" looks up by the id column; any other value looks up by code within the current
            ' noe. In both cases single quotes in the typed text are doubled.
            If pWithFieldSelect = "id" Then

                If pGetWithDataReader = True Then
                    dr = Run_Sql_Reader("select * from V_Acc_List_T_CODING2 where id='" & Replace(PIdControl.Text, "'", "''") & "' " & pWhere, True)
                Else
                    dr = Get_DataTable("select * from V_Acc_List_T_CODING2 where id='" & Replace(PIdControl.Text, "'", "''") & "' " & pWhere, False, Nothing, True)
                End If
            Else
                If pGetWithDataReader = True Then
                    dr = Run_Sql_Reader("select * from V_Acc_List_T_CODING2 where code='" & Replace(PIdControl.Text, "'", "''") & "'  and noe='" & PnoeRecord.GetHashCode & "' " & pWhere, True)
                Else
                    dr = Get_DataTable("select * from V_Acc_List_T_CODING2 where code='" & Replace(PIdControl.Text, "'", "''") & "'  and noe='" & PnoeRecord.GetHashCode & "' " & pWhere, False, Nothing, True)
                End If
            End If


            ' A reader signals rows through HasRows and a DataTable through Rows.Count, so the
            ' later branches must match the type that was requested.
            If pGetWithDataReader = True Then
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

            If PAdd_Record = False Then
                If pGetWithDataReader = True Then
                    Get_Value_From_Sql_Data_Reader(PForm, dr, True, True)
                Else
                    Get_Value_From_Sql_Data_Reader(PForm, CType(dr, DataTable), True)
                End If
                ' The control's Tag supplies the property name for BindingSource.Find, so the
                ' binding source moves to the row whose value equals the typed text.
                If PSetBindingSource = True And PBindingSource IsNot Nothing Then PBindingSource.Position = PBindingSource.Find(PIdControl.Tag, PIdControl.Text)

            End If
            Return dr
        End Function

        ''' <summary>
        ''' Loads every T_CODING2 row of one noe into PBindingSource and, when given, into the
        ''' navigator and grid. It then resets the form and fills the max-number box with the next
        ''' free code.
        ''' </summary>
        Public Shared Function GetDataTarif(ByVal PIdParent As Noe_Record, ByRef PBindingSource As BindingSource, Optional ByVal PDgv As MyDataGrid = Nothing, Optional ByVal PNavigator As RALDATEC_Nevigator = Nothing, Optional ByVal PTextBoxMaxNumber As Control = Nothing, Optional ByVal PFrm As Control = Nothing, Optional ByRef Padd_Reocrd As Boolean = False, _
                           Optional ByVal PLeaveControl As Boolean = True, Optional ByVal PWhere As String = "", Optional ByVal POrder As String = "") As DataTable

            Dim PDt As DataTable

            Dim Pstring As String = "select * from T_CODING2 where noe='" & PIdParent.GetHashCode & "' " & PWhere & " " & POrder

            ' The query runs only when a navigator or a grid is supplied; otherwise PDt stays
            ' Nothing, and the binding source is cleared.
            If Not PNavigator Is Nothing Or Not PDgv Is Nothing Then
                PDt = Get_DataTable(Pstring, False, Nothing, True)
            End If
            PBindingSource.DataSource = PDt
            If Not PNavigator Is Nothing Then
                ' Leave handling on the navigator is switched off while the binding source is
                ' swapped, then restored from PLeaveControl once loading ends.
                PNavigator.U_LeaveControl = False
                PNavigator.BindingNavigator1.BindingSource = PBindingSource
            End If
            If Not PDgv Is Nothing Then PDgv.Dgv_SetData(PDgv.Dgv, PDt, Nothing)

            Reset_Control(PFrm, True, True)


            If Not PTextBoxMaxNumber Is Nothing Then
                PTextBoxMaxNumber.Text = Get_Max_Number_T_CODING(PIdParent, "", Nothing, PWhere)
            End If

            If Not PNavigator Is Nothing Then
                PNavigator.U_LeaveControl = PLeaveControl
            End If

            If Padd_Reocrd = True Then
                Padd_Reocrd = True
            End If

            Return PDt
        End Function

        ''' <summary>
        ''' Builds a select over PTable for one noe. The id is also returned first as an
        ''' nvarchar(20) column named id111. PWhere and PSortString are appended verbatim, so PWhere
        ''' should begin with "and".
        ''' </summary>
        Public Shared Function GetSQLString(ByVal PId As Noe_Record, _
                                    Optional ByVal PWhere As String = "", _
                                    Optional ByVal PSortString As String = "", _
                                    Optional ByVal PTable As Noe_NameTable = Noe_NameTable.T_CODING, Optional ByVal pSelectCols As String = "*") As String
            If pSelectCols = "*" Then
                Return "select cast(id as nvarchar(20)) as id111 ,* from " & PTable.ToString & " where noe='" & PId.GetHashCode & "' " & PWhere & " " & PSortString
            Else
                Return "select cast(id as nvarchar(20)) as id111 ," & pSelectCols & " from " & PTable.ToString & " where noe='" & PId.GetHashCode & "' " & PWhere & " " & PSortString
            End If
        End Function


        ''' <summary>
        ''' Same as GetSQLString but without the extra id111 column, so the grid gets exactly
        ''' pSelectCols.
        ''' </summary>
        Public Shared Function GetSQLStringGrid(ByVal PId As Noe_Record, _
                                      Optional ByVal PWhere As String = "", _
                                      Optional ByVal PSortString As String = "", _
                                      Optional ByVal PTable As Noe_NameTable = Noe_NameTable.T_CODING, Optional ByVal pSelectCols As String = "*") As String
            Return "select " & pSelectCols & " from " & PTable.ToString & " where noe='" & PId.GetHashCode & "' " & PWhere & " " & PSortString
        End Function

        ''' <summary>
        ''' Returns the next code as max(code)+1 for the noe, optionally limited to one id_parent.
        ''' Codes are cast to bigint so that 9 is treated as smaller than 10. With codes 5 and 12 it
        ''' returns 13; with no rows isnull yields 0, so it returns 1; if the query throws, it
        ''' returns "0".
        ''' </summary>
        Public Shared Function Get_Max_Number_T_CODING(ByVal NoeRecord As Noe_Record, Optional ByVal Set_Id_Parent As String = "", Optional ByVal Frm As Control = Nothing, Optional ByVal pWhere As String = "") As String
            Dim PNumber As String = "0"

            Try
                PNumber = Get_return_Sql("select isnull(max(cast(code as bigint)),0)+1 from T_CODING2 where noe='" & NoeRecord.GetHashCode & "' " & IIf(Set_Id_Parent = "", "", " and id_parent='" & Replace(Set_Id_Parent, "'", "''") & "'") & pWhere, True, True)

            Catch ex As Exception
                Return PNumber
            End Try
            Return PNumber

        End Function

        ''' <summary>
        ''' Deletes the rows of a noe, narrowed to one code if Code is given; an empty Code affects
        ''' every row of that noe. Returns the affected row count.
        ''' </summary>
        Public Shared Function Delete_T_CODING(ByVal NoeRecord As Noe_Record, _
                                    Optional ByVal Code As String = "", _
                                    Optional ByVal Frm As Control = Nothing, Optional ByVal ShowMsgQuestion As Boolean = True, _
                                    Optional ByVal ShowMsgDeleted As Boolean = True, _
                                    Optional ByVal MsgText As String = "آیا برای حذف مطمئن هستید؟", _
                                    Optional ByVal MsgCaption As String = "حذف" _
                                    , Optional ByVal MsgDeleted As String = "رکورد حذف شد", Optional ByVal pDeleted As Boolean = False _
                                    ) As Integer
            Dim rv As Integer = 0
            If ShowMsgQuestion = True Then
                ' Button2 makes No the default answer. Answering No leaves the function with rv's
                ' default of 0, which a caller cannot tell apart from "nothing matched".
                If MessageBox.Show(MsgText, MsgCaption, MessageBoxButtons.YesNo, _
                      MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Exit Function
                End If
            End If


            ' pDeleted switches from a physical delete to a soft delete that sets deleted=1 on the
            ' same rows.
            If Not pDeleted Then
                rv = Run_Sql("delete T_CODING2 where noe='" & NoeRecord.GetHashCode & "' " & IIf(Code = "", "", " and code='" & Replace(Code, "'", "''") & "'"), True, True)
            Else
                rv = Run_Sql("update T_CODING2 set deleted=1 where noe='" & NoeRecord.GetHashCode & "' " & IIf(Code = "", "", " and code='" & Replace(Code, "'", "''") & "'"), True, True)
            End If

            If rv > 0 Then
                If ShowMsgDeleted = True Then
                    ' The row count is put directly in front of the message text, so 3 deleted
                    ' rows show as "3" followed by MsgDeleted.
                    MessageBox.Show(rv & MsgDeleted, MsgCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

            Return rv

        End Function


        ''' <summary>
        ''' Same confirm, delete or soft-delete and report flow as Delete_T_CODING, but targets a
        ''' single id.
        ''' </summary>
        Public Shared Function Delete_T_CODINGByID(ByVal pID As String, _
                              Optional ByVal Frm As Control = Nothing, Optional ByVal ShowMsgQuestion As Boolean = True, _
                              Optional ByVal ShowMsgDeleted As Boolean = True, _
                              Optional ByVal MsgText As String = "آیا برای حذف مطمئن هستید؟", _
                              Optional ByVal MsgCaption As String = "حذف" _
                              , Optional ByVal MsgDeleted As String = "رکورد حذف شد", Optional ByVal pDeleted As Boolean = False _
                              ) As Integer
            Dim rv As Integer = 0
            If ShowMsgQuestion = True Then
                If MessageBox.Show(MsgText, MsgCaption, MessageBoxButtons.YesNo, _
                      MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Exit Function
                End If
            End If


            If Not pDeleted Then
                rv = Run_Sql("delete T_CODING2 where id='" & Replace(pID, "'", "''") & "'", True, True)
            Else
                rv = Run_Sql("update T_CODING2 set deleted=1 where id='" & Replace(pID, "'", "''") & "'", True, True)
            End If

            If rv > 0 Then
                If ShowMsgDeleted = True Then
                    MessageBox.Show(rv & MsgDeleted, MsgCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

            Return rv

        End Function

        ''' <summary>
        ''' Sets one column of the row with the given id. In direct mode it uses the shared
        ''' connection; otherwise the call is forwarded to the web service.
        ''' </summary>
        Public Shared Function Update_T_CODING_FieldByID(ByVal pID As String, ByVal pNewValue As Object, ByVal pField As String) As Boolean
            If __WebService_Enable = False Then
                ' Closing before opening means Open never fails because the shared connection was
                ' left open by an earlier call.
                SQL_CONNECTION.Close()
                SQL_CONNECTION.Open()
                ' A column name cannot be a SQL parameter, so pField is placed into the text while
                ' the value and the id go through parameters.
                Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("update T_CODING2 set " & pField & "=@p where id=@id", SQL_CONNECTION)

                cmd.Parameters.AddWithValue("@p", pNewValue)
                ' A Nothing id is sent as an empty string.
                cmd.Parameters.AddWithValue("@id", If(pID, ""))
                Try
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    ' Errors are reported through ShowError_Handle and turned into a False result
                    ' after the shared connection is closed.
                    ShowError_Handle(ex, True)
                    SQL_CONNECTION.Close()
                    Return False
                End Try

                SQL_CONNECTION.Close()
                Return True
            Else
                Return __WS.Update_T_CODING2_FieldByID(pID, pNewValue, pField)
            End If
        End Function

        ''' <summary>
        ''' Validates and saves the form as an insert or an update. It checks that the listed
        ''' controls are filled and that required text boxes pass Chek_Ejbari, then queues the
        ''' action and noe parameters.
        ''' </summary>
        Public Shared Function SaveForm(ByVal PIdControl As Control, _
                                     ByVal PNoeRecord As Noe_Record, _
                                     ByVal PForm As Control, _
                                     ByVal PCheckObject As Control(), Optional ByVal PAdd_Record As Boolean = True, Optional ByVal PSaveData As Boolean = True, _
                     Optional ByVal PShowMsgNullText As Boolean = True, _
                     Optional ByVal PShowMsgSaveOK As Boolean = False, Optional ByVal PTextMsgNullText As String = "اطلاعات تكميل نيست ") As Boolean

            Dim FlagCheckObject As Boolean = True

            If PCheckObject IsNot Nothing Then
                For i As Integer = 0 To UBound(PCheckObject)
                    ' Nothing entries in the array are skipped; only whitespace-only text counts
                    ' as empty, and the first one found stops the scan.
                    If PCheckObject(i) IsNot Nothing AndAlso PCheckObject(i).Text.Trim = "" Then
                        FlagCheckObject = False
                        Exit For
                    End If

                Next

                ' Empty required controls stop the save; PShowMsgNullText only says whether the
                ' message is shown.
                If Not FlagCheckObject Then
                    If PShowMsgNullText Then MessageBox.Show(PTextMsgNullText, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            End If

            If Chek_Ejbari(PForm) = False Then Return False


            ' The shared parameter buffer is cleared before action and noe are added, so values
            ' from an earlier save cannot leak into this one.
            Clear_Field_And_Value_Store_Procedure()
            Fill_Store_Procedure(0, "action", IIf(PAdd_Record, "insert", "update"))
            Fill_Store_Procedure(0, "noe", PNoeRecord)



            ' With PSaveData False the method only validates and queues parameters, and returns
            ' True without writing.
            If PSaveData = True Then
                Return SaveForm(PForm, Noe_NameTable.T_CODING2, PAdd_Record, PShowMsgSaveOK, False)
            End If
            Return True

        End Function

        ''' <summary>
        ''' Single-control variant: wraps PCheckObject in a one-element array and defers to the
        ''' array overload. When none is given, the slot stays Nothing and is skipped there.
        ''' </summary>
        Public Shared Function SaveForm(ByVal PIdControl As Control, _
                           ByVal PNoeRecord As Noe_Record, _
                           ByVal PForm As Control, _
                           Optional ByVal PCheckObject As Control = Nothing, Optional ByVal PAdd_Record As Boolean = True, Optional ByVal PSaveData As Boolean = True, _
                   Optional ByVal PShowMsgNullText As Boolean = True, _
                   Optional ByVal PShowMsgSaveOK As Boolean = False, Optional ByVal PTextMsgNullText As String = "اطلاعات تكميل نيست ") As Boolean
            Dim ObjectCheckMojaz(0) As Control


            If PCheckObject IsNot Nothing Then
                ObjectCheckMojaz(0) = PCheckObject
            End If
            Return SaveForm(PIdControl, PNoeRecord, PForm, ObjectCheckMojaz, PAdd_Record, PSaveData, PShowMsgNullText, PShowMsgSaveOK, PTextMsgNullText)
        End Function

        ''' <summary>
        ''' Fills the stored procedure named "SP_" plus the table name (SP_T_CODING2 by default)
        ''' from the form's controls and runs it. Any exception, or a False result from
        ''' Fill_Store_Procedure_Auto, returns False without a message.
        ''' </summary>
        Public Shared Function SaveForm(ByVal PForm As Control, Optional ByVal PNameTable As Noe_NameTable = Noe_NameTable.T_CODING2, Optional ByRef PAddRecord As Boolean = True, Optional ByVal PShowMsgSaveOK As Boolean = False, Optional ByVal pSetNullNothing As Boolean = False) As Boolean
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

        ''' <summary>
        ''' Walks the control tree depth-first and stops at the first required text box that fails,
        ''' which then receives focus. Children of a MyDataGrid are not visited.
        ''' </summary>
        Public Shared Function Chek_Ejbari(ByVal pConrtol As Control) As Boolean
            If CheckTextBoxControl(pConrtol) = False Then Return False
            If TypeOf pConrtol Is MyDataGrid Then
            ElseIf pConrtol.Controls.Count > 0 Then
                ' The loop runs 1..Count and reads index i-1, so it covers indexes 0..Count-1.
                For i As Integer = 1 To pConrtol.Controls.Count
                    If Chek_Ejbari(pConrtol.Controls(i - 1)) = False Then Return False
                Next
            End If
            Return True
        End Function

        Private Shared Function CheckTextBoxControl(ByVal pConrtol As Control) As Boolean

            ' Only RALDATEC_TextBox controls are checked; any other control type passes.
            If TypeOf pConrtol Is RALDATEC_TextBox AndAlso CLS_Main.Chek_Ejbari_TextBox(pConrtol) = False Then
                pConrtol.Focus()
                Return False
            End If
            Return True
        End Function

    End Class


    ''' <summary>
    ''' Runs a stored procedure with a SqlDependency attached and raises ChangeData when SQL Server
    ''' reports that the result has changed.
    ''' </summary>
    Public Class MonitorDataBase
        Dim m_sqlConn As SqlConnection = Nothing
        Public Event ChangeData(ByVal sender As Object, ByVal e As SqlNotificationEventArgs)


        Private WithEvents dependency As SqlDependency

        Public Sub New()
            ' Stopping before starting restarts the notification listener for CONNECTION_STRING.
            SqlDependency.Stop(CONNECTION_STRING)
            SqlDependency.Start(CONNECTION_STRING)
            m_sqlConn = New SqlConnection(CONNECTION_STRING)
        End Sub

        Public Function StopService() As Boolean
            SqlDependency.Stop(CONNECTION_STRING)
        End Function

        ''' <summary>
        ''' Command is the name of a stored procedure. The dependency must be created before the
        ''' command executes so that it subscribes to that execution; a SqlDependency fires only
        ''' once, so StartService has to be called again to keep watching.
        ''' </summary>
        Public Function StartService(ByVal Command As String) As DataTable
            Dim dt As New DataTable
            Dim cmd As SqlCommand = New SqlCommand(Command, m_sqlConn)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Notification = Nothing
            dependency = New SqlDependency(cmd)

            If m_sqlConn.State = ConnectionState.Closed Then
                m_sqlConn.Open()
            End If

            ' CloseConnection ties closing the connection to closing the reader, so m_sqlConn is
            ' reopened by the State check on the next call.
            dt.Load(cmd.ExecuteReader(CommandBehavior.CloseConnection))
            Return dt
        End Function

        Private Sub dependency_OnChange(ByVal sender As Object, ByVal e As SqlNotificationEventArgs) Handles dependency.OnChange
            RaiseEvent ChangeData(sender, e)
        End Sub

    End Class


    Partial Public Class ChangeDB
        ''' <summary>
        ''' Drops the session temp table #pTable_Name if it exists. The OBJECT_ID check keeps the
        ''' statement from failing when the table is absent.
        ''' </summary>
        Public Shared Function DropTableTemp(ByVal pTable_Name As String) As Boolean
            Dim PStr As String = ""
            PStr = "if OBJECT_ID(N'tempdb..#" & pTable_Name & "',N'U') is not null  " & vbCr
            PStr = PStr & " DROP Table #" & pTable_Name
            Run_Sql(PStr, True, False)
            Return True
        End Function

        ''' <summary>
        ''' Drops a named constraint, the primary key included. pOwner, when given, is bracketed and
        ''' prefixed as the schema.
        ''' </summary>
        Public Shared Function DropPerimeryKey(ByVal pTableName As String, ByVal pNameConstraint As String, Optional ByVal pOwner As String = "") As Boolean
            Dim PStr As String = ""
            Dim pOwner1 As String = ""
            If pOwner.Trim <> "" Then
                pOwner1 = "[" & pOwner & "]."
            End If

            PStr = PStr & "ALTER TABLE " & pOwner1 & "[" & pTableName & "] DROP CONSTRAINT [" & pNameConstraint & "] "
            Run_Sql(PStr, True, True)
            Return True
        End Function

        Public Shared Function AddPrimeryKey2Table(ByVal pTableName As String, ByVal pNameConstraint As String, ByVal pFields As String(), Optional ByVal pOwner As String = "") As Boolean
            Dim PStr As String = ""
            Dim pOwner1 As String = ""
            If pOwner.Trim <> "" Then
                pOwner1 = "[" & pOwner & "]."
            End If

            ' Fields are joined with a trailing comma that Mid then removes. For {"a","b"} the
            ' statement ends with "PRIMARY KEY (  a, b ) ".
            PStr = PStr & "ALTER TABLE " & pOwner1 & "[" & pTableName & "] ADD CONSTRAINT [" & pNameConstraint & "] PRIMARY KEY ( "

            For i As Integer = LBound(pFields) To UBound(pFields)
                PStr = PStr & " " & pFields(i) & ","
            Next
            PStr = Mid(PStr, 1, Len(PStr) - 1)
            PStr = PStr & " ) "
            Run_Sql(PStr, True, True)
            Return True
        End Function

        ''' <summary>
        ''' Adds a foreign key from pForeignKey columns to pRefrenceKey columns of pTableRefrence;
        ''' both lists are matched by position. pOwner is applied to both tables.
        ''' </summary>
        Public Shared Function AddForignKey2Table(ByVal pTableName As String, ByVal pTableRefrence As String, ByVal pNameConstraint As String, ByVal pForeignKey As String(), ByVal pRefrenceKey As String(), Optional ByVal pOwner As String = "") As Boolean

            Dim PStr As String = ""
            Dim pOwner1 As String = ""
            If pOwner.Trim <> "" Then
                pOwner1 = "[" & pOwner & "]."
            End If

            ' WITH CHECK validates existing rows when the key is created; the second statement, in
            ' the same batch, then enables the constraint.
            PStr = PStr & "ALTER TABLE " & pOwner1 & "[" & pTableName & "] WITH CHECK ADD  CONSTRAINT [" & pNameConstraint & "] FOREIGN KEY ( "
            For i As Integer = LBound(pForeignKey) To UBound(pForeignKey)
                PStr = PStr & " " & pForeignKey(i) & ","
            Next
            PStr = Mid(PStr, 1, Len(PStr) - 1)
            PStr = PStr & " ) "

            PStr = PStr & " REFERENCES " & pOwner1 & "[" & pTableRefrence & "] ("
            For i As Integer = LBound(pRefrenceKey) To UBound(pRefrenceKey)
                PStr = PStr & " " & pRefrenceKey(i) & ","
            Next
            PStr = Mid(PStr, 1, Len(PStr) - 1)
            PStr = PStr & " ) "

            PStr = PStr & ""

            PStr = PStr & " ALTER TABLE " & pOwner1 & "[" & pTableName & "] CHECK CONSTRAINT [" & pNameConstraint & "] "
            Run_Sql(PStr, True, True)
            Return True

        End Function

        ''' <summary>
        ''' Adds a column to a table and can then fill it with one value. The length pTol and
        ''' collation apply only to char, nchar, varchar and nvarchar. With the defaults the
        ''' statement is "ALTER TABLE t ADD c nvarchar (200)  ", and for "int" it is "ALTER TABLE t
        ''' ADD c int  ".
        ''' </summary>
        Public Shared Function AddCol2Table(ByVal pTableName As String, ByVal pNameCol As String, Optional ByVal pNoeName As String = "nvarchar", Optional ByVal pTol As String = "200", Optional ByVal pCollate As String = "", Optional ByVal pWhereUpdate As String = "", Optional ByVal pValueUpdate As Object = Nothing) As Boolean
            Dim pCollate2 As String
            Dim pTol2 As String
            Dim pNoeName2 As String = pNoeName.ToLower

            pCollate2 = ""
            pTol2 = ""
            If pNoeName2 = "nvarchar" Or pNoeName2 = "varchar" Or pNoeName2 = "char" Or pNoeName2 = "nchar" Then
                pTol2 = " (" & pTol & ") "
                pCollate2 = pCollate
            End If

            Dim PStr As String = "ALTER TABLE " & pTableName & _
            " ADD " & pNameCol & " " & _
            pNoeName & pTol2 & " " & pCollate2

            ' ALTER TABLE affects no rows, so Run_Sql gives -1 on success too; only an error leaves
            ' its message. The follow-up update runs only when both pWhereUpdate and pValueUpdate
            ' are given.
            _LastErrorMessage = ""
            If Run_Sql(PStr, True, True) <> -1 Or _LastErrorMessage = "" Then
                If pWhereUpdate.Trim <> "" And pValueUpdate IsNot Nothing Then
                    ' The value is written as a quoted string with single quotes doubled, and
                    ' pWhereUpdate is appended verbatim, so it must start with "where".
                    Run_Sql("update " & pTableName & " set " & pNameCol & "='" & Replace(CStr(pValueUpdate), "'", "''") & "' " & pWhereUpdate, True, True)
                End If


                Return True
            Else
                Return False
            End If

        End Function


    End Class

End Class
