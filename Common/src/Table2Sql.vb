Partial Public Class CLS_Main
    ''' <summary>
    ''' Creates a SQL Server table shaped like a DataTable and fills it by bulk copy. All members
    ''' are Shared.
    ''' </summary>
    Class Table2Sql

        ''' <summary>
        ''' Returns an empty string on success, or else a message explaining why no data was copied.
        ''' An empty table is rejected before any SQL is sent, so no existing table is dropped.
        ''' </summary>
        Public Shared Function CreateCopyTableDataSQLServer(dt As DataTable, tableName As String,
                 connectionString As String) As String
            Dim sql As String = String.Empty
            Dim ErrorDescription As String = String.Empty
            Try
                If dt.Rows.Count = 0 Then
                    ErrorDescription = ErrorDescription & "The table " & tableName & " was NOT created because the source table contained zero (0) rows of data"
                Else
                    ' Any existing dbo table with this name is dropped first, so its contents are
                    ' lost. Inside the N'...' literal both "]" and "'" are escaped, but in the
                    ' bracketed identifier only "]" is doubled.
                    Dim sbSQL As New System.Text.StringBuilder(String.Format("IF  EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[{0}]') AND type in (N'U')) DROP TABLE [dbo].[{1}] ", tableName.Replace("]", "]]").Replace("'", "''"), tableName.Replace("]", "]]")))
                    sbSQL.Append("Create Table [" & tableName.Replace("]", "]]") & "] (")


                    Dim FS2 As String = String.Empty
                    Dim DataFiledType As String
                    For Each Column As DataColumn In dt.Columns
                        DataFiledType = Column.DataType.Name
                        ' Matching uses the short .NET type name: for example, Int32 maps to
                        ' bigint, Double to float, and Byte[] to varbinary(MAX). DateTime, Boolean
                        ' and unlisted types fall to nvarchar(MAX). Every column is nullable.
                        Select Case DataFiledType
                            Case "String"
                                FS2 = " nvarchar(MAX) "

                            Case "DateTime"
                                FS2 = " nvarchar(MAX) "
                            Case "Boolean"
                                FS2 = " nvarchar(MAX) "
                            Case "Int32", "Int64", "Int", "Ineteger"
                                FS2 = " bigint "
                            Case "Double"
                                FS2 = " float "
                            Case "Byte[]"
                                FS2 = " varbinary(MAX) "
                            Case "Bit"
                                FS2 = " bit "
                            Case Else
                                FS2 = " nvarchar(MAX) "
                        End Select

                        Dim ColName As String = Column.ColumnName.ToString()
                        ' For example, "Part-#]" becomes "Part__]]", which is written as
                        ' "[Part__]]]".
                        ColName = Column.ColumnName.ToString().Replace("-", "_").Replace("#", "_").Replace("]", "]]")
                        sbSQL.Append("[" + ColName + "]" & FS2 & " null, ")

                    Next
                    ' Strips the trailing ", " after the last column, so "[A] bigint  null, " ends
                    ' as "[A] bigint  null)".
                    sbSQL.Remove(sbSQL.Length - 2, 2)
                    sbSQL.Append(")")
                    sql = sbSQL.ToString()
                    ' Slashes become underscores across the whole statement, including column
                    ' names. The destination name gets the same change, so the bulk copy targets
                    ' the table that was just created.
                    sql = sql.Replace("/", "_").Replace("\", "_")
                    Dim IsBulkTrue As Boolean = SQLServerBulkCopy(dt, sql, tableName.Replace("/", "_").Replace("\", "_"), connectionString)
                    ' A failed copy adds only this generic line. Any detail goes to the handler
                    ' called inside the copy.
                    If (Not IsBulkTrue) Then
                        ErrorDescription = ErrorDescription & " " & vbCr & vbLf
                        ErrorDescription = ErrorDescription & "There was an error!"
                    End If
                End If
                Return ErrorDescription
            Catch ex As Exception
                ' Exceptions become a message naming the table instead of propagating.
                ErrorDescription = String.Format("Error - There was a problem with table {0} and thus it's data has NOT been transferred - {1}", tableName, ex.Message)
                Return ErrorDescription
            End Try
        End Function


        ''' <summary>
        ''' Opens and disposes its own connection, and runs the statement before copying. No column
        ''' mappings are set, so columns match by position, which follows dt's column order.
        ''' </summary>
        Public Shared Function SQLServerBulkCopy(dt As DataTable, Sql As String, TableName As String,
              connectionString As String, Optional connectionTypeSQL As Boolean = True) As Boolean
            Try
                If connectionTypeSQL Then
                    Using _sqlConnection As New SqlClient.SqlConnection(connectionString)
                        _sqlConnection.Open()

                        Using bulkCopy As New SqlClient.SqlBulkCopy(_sqlConnection)
                            Using _sqlCommand As New SqlClient.SqlCommand(Sql, _sqlConnection)
                                _sqlCommand.ExecuteNonQuery()
                                bulkCopy.DestinationTableName = TableName
                                bulkCopy.WriteToServer(dt)
                            End Using
                        End Using
                    End Using
                    Return True
                Else
                    ' The Catch below turns this into a False result, like any other failure.
                    Throw New ArgumentOutOfRangeException("This method is only for SQL Server Engines")
                End If
            Catch ex As Exception
                ShowError_Handle(ex, True)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Opens the shared SQL_CONNECTION unless its State is Open and leaves it open afterwards.
        ''' The destination table must already exist, and its column names must equal dt's names,
        ''' although their order may differ.
        ''' </summary>
        Public Shared Function SQLServerBulkCopy(pDataTable As DataTable, pTableName As String) As Boolean
            Try
                If SQL_CONNECTION.State <> ConnectionState.Open Then SQL_CONNECTION.Open()
                Using bulkCopy As New SqlClient.SqlBulkCopy(SQL_CONNECTION)
                    bulkCopy.DestinationTableName = pTableName
                    For Each col As DataColumn In pDataTable.Columns
                        bulkCopy.ColumnMappings.Add(col.ColumnName, col.ColumnName)
                    Next
                    bulkCopy.WriteToServer(pDataTable)
                End Using
            Catch ex As Exception
                ShowError_Handle(ex, True)
                Return False
            End Try
            Return True
        End Function


    End Class
End Class
