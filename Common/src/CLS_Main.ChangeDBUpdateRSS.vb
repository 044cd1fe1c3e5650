' Helpers for three jobs: checking and dropping SQL Server objects through catalog procedures and
' OBJECT_ID, deciding whether a newer copy of a file is available and downloading it, and listing
' RSS feed items in a TreeView with their rows kept in T_CODING. The existence checks query
' through Run_Sql_Reader or Get_return_Sql, pass exceptions to ShowError_Handle and return False.
' Update works through shared fields: a caller sets OldFile, NewFile, User and Password, calls
' UpdateNeed, which fills NewFileLength through GetFileInfo for http sources, and then calls
' Do_Update. RSS reads a feed with XPath and pairs titles with links by position.
Option Strict Off
Option Explicit On

Imports System
Imports System.Xml

Partial Public Class CLS_Main
    Partial Public Class ChangeDB
        ''' <summary>
        ''' Scans every row of sp_databases and returns True on the first DATABASE_NAME equal to the
        ''' trimmed argument, with surrounding spaces ignored on both sides. With no match it shows
        ''' the not-found message only when Show_MSG is set. Any exception goes to ShowError_Handle
        ''' and gives False.
        ''' </summary>
        Public Shared Function Exist_DataBase_Change(ByVal DataBase As String, Optional ByVal Show_MSG As Boolean = True, Optional ByVal ShowError As Boolean = True) As Boolean
            ' The reader is late-bound as Object, so HasRows, Read and Item are resolved at run
            ' time under Option Strict Off.
            Dim dtr As Object
            Try

                dtr = Run_Sql_Reader("sp_databases", True)
                If dtr.HasRows = True Then
                    While dtr.Read
                        If DataBase.Trim = dtr.Item("DATABASE_NAME").ToString.Trim Then
                            Return True
                        End If
                    End While
                End If

                If Show_MSG Then
                    MsgBox("پايگاه داده ي مورد نظر پيدا نشد", MsgBoxStyle.Exclamation, "")
                End If

                Return False
            Catch ex As Exception
                Call ShowError_Handle(ex, ShowError)
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Returns True unless Run_Sql leaves an error message. The object name is joined into the
        ''' statement as given, with "dbo." in front when pAdd_dbo2ViewName is set.
        ''' </summary>
        Public Shared Function Drop_View(ByVal pViewName As String, Optional ByVal pAdd_dbo2ViewName As Boolean = True, Optional ByVal Show_MSG As Boolean = False, Optional ByVal ShowError As Boolean = True) As Boolean
            ' DROP affects no rows, so Run_Sql gives -1 on success too; only an error leaves its
            ' message.
            _LastErrorMessage = ""
            Dim xRows As Integer = Run_Sql("DROP VIEW " & IIf(pAdd_dbo2ViewName, "dbo.", "") & pViewName, True, ShowError)
            If xRows <> -1 Or _LastErrorMessage = "" Then Return True
            Return False
        End Function
        Public Shared Function Drop_SP(ByVal pProcedureName As String, Optional ByVal pAdd_dbo2ViewName As Boolean = True, Optional ByVal Show_MSG As Boolean = False, Optional ByVal ShowError As Boolean = True) As Boolean
            ' Same rule as Drop_View: only an error counts as not dropped.
            _LastErrorMessage = ""
            Dim xRows As Integer = Run_Sql("DROP PROCEDURE " & IIf(pAdd_dbo2ViewName, "dbo.", "") & pProcedureName, True, ShowError)
            If xRows <> -1 Or _LastErrorMessage = "" Then Return True
            Return False
        End Function
        Public Shared Function Exist_View(ByVal pViewName As String, Optional ByVal pAdd_dbo2ViewName As Boolean = True, Optional ByVal Show_MSG As Boolean = False, Optional ByVal ShowError As Boolean = True) As Boolean
            Try
                Dim x As Object
                ' OBJECT_ID with type N'V' matches only views. Single quotes in the name are
                ' doubled so they stay inside the N'...' literal. For example, pViewName "v_Test"
                ' becomes OBJECT_ID(N'dbo.v_Test', N'V').
                x = Get_return_Sql("select OBJECT_ID(N'" & IIf(pAdd_dbo2ViewName, "dbo.", "") & pViewName.Replace("'", "''") & "', N'V') v ", True, True)
                ' An existing view gives a numeric object id. Any result whose text is empty
                ' counts as missing.
                If x.ToString <> "" Then Return True
                If Show_MSG Then MsgBox("ویوو مورد نظر پيدا نشد" & vbCr & pViewName, MsgBoxStyle.Exclamation, "")
                Return False
            Catch ex As Exception
                Call ShowError_Handle(ex, ShowError)
                Return False
            End Try
        End Function
        Public Shared Function Exist_SP(ByVal pProcedureName As String, Optional ByVal pAdd_dbo2ProcedureName As Boolean = True, Optional ByVal Show_MSG As Boolean = False, Optional ByVal ShowError As Boolean = True) As Boolean
            Try
                Dim x As Object
                ' Same check as Exist_View, but with type N'P', so only stored procedures match.
                x = Get_return_Sql("select OBJECT_ID(N'" & IIf(pAdd_dbo2ProcedureName, "dbo.", "") & pProcedureName.Replace("'", "''") & "', N'P') p ", True, True)
                If x.ToString <> "" Then Return True
                If Show_MSG Then MsgBox("ویوو مورد نظر پيدا نشد" & vbCr & pProcedureName, MsgBoxStyle.Exclamation, "")
                Return False
            Catch ex As Exception
                Call ShowError_Handle(ex, ShowError)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' sp_tables lists the tables and views of the current database, so a view name also
        ''' returns True here. The match ignores case and surrounding spaces but not the owner, so
        ''' "Orders" matches the TABLE_NAME of a table in any schema.
        ''' </summary>
        Public Shared Function Exist_Table(ByVal Table As String, Optional ByVal Show_MSG As Boolean = False, Optional ByVal ShowError As Boolean = True) As Boolean
            Dim dtr As Object
            Try
                dtr = Run_Sql_Reader("sp_tables", True)
                If dtr.HasRows = True Then
                    While dtr.Read
                        If Table.Trim.ToLower = dtr.Item("TABLE_NAME").ToString.Trim.ToLower Then
                            Return True
                        End If
                    End While
                End If

                If Show_MSG Then
                    MsgBox("جدول مورد نظر پيدا نشد" & vbCr & Table, MsgBoxStyle.Exclamation, "")
                End If

                Return False
            Catch ex As Exception
                Call ShowError_Handle(ex, ShowError)
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Walks the sp_columns rows of the table until COLUMN_NAME equals Column. With an empty
        ''' DataType, finding the column is enough. Otherwise TYPE_NAME must equal DataType as text.
        ''' For example, a column declared nvarchar(50) with DataType "nvarchar" gives True, while
        ''' an identity int column reports "int identity" and so fails against "int". A missing
        ''' column or table gives False.
        ''' </summary>
        Public Shared Function Exist_Col_Type(ByVal Table As String, ByVal Column As String, Optional ByVal DataType As String = "", Optional ByVal ShowError As Boolean = True) As Boolean
            Dim str As String
            Dim result As Boolean
            Dim xIs_Char As Boolean = False
            Dim xIs_Null As Boolean = True
            Dim xIS_NULL_ As String = " NULL "
            Dim XIS_NOT_NULL_ As String = " NOT NULL "
            Dim dr As Object
            Dim precision As String
            Dim lenght As String
            Dim TYPE_NAME As String

            Try
                ' The table name is passed as a quoted N'' literal with its quotes doubled. The
                ' second argument is the same one the other reader calls pass.
                dr = Run_Sql_Reader("sp_columns N'" & Table.Replace("'", "''") & "'", True)

                While dr.Read()
                    str = dr.Item("COLUMN_NAME")
                    TYPE_NAME = dr.Item("TYPE_NAME")
                    precision = dr.Item("PRECISION")
                    lenght = dr.Item("LENGTH")
                    xIs_Null = IIf(dr.Item("IS_NULLABLE") = "YES", True, False)

                    If TYPE_NAME = "nvarchar" Or _
                     TYPE_NAME = "varchar" Or _
                     TYPE_NAME = "char" Then
                        xIs_Char = True
                    Else
                        xIs_Char = False
                    End If

                    ' The first row whose name matches decides the result, so later rows are never
                    ' read.
                    If str = Column Then
                        If DataType <> "" Then
                            If TYPE_NAME = DataType Then Return True
                            Return False
                        Else
                            Return True
                        End If
                    End If
                End While
                result = False
            Catch ex As Exception
                Call ShowError_Handle(ex, ShowError)
                result = False
            End Try
            Return result
        End Function
        ''' <summary>
        ''' Length check on the same sp_columns rows. Only nvarchar, varchar and char columns
        ''' compare PRECISION, which for these types is the character count, against DataLen as
        ''' text. For example, an nvarchar(50) column has PRECISION 50 and LENGTH 100, so DataLen
        ''' "50" gives True and "100" gives False. Any other type, or an empty DataLen, returns True
        ''' once the column is found.
        ''' </summary>
        Public Shared Function Exist_Col_Len(ByVal Table As String, ByVal Column As String, Optional ByVal DataLen As String = "", Optional ByVal ShowError As Boolean = True) As Boolean
            Dim str As String
            Dim result As Boolean
            Dim xIs_Char As Boolean = False
            Dim xIs_Null As Boolean = True
            Dim xIS_NULL_ As String = " NULL "
            Dim XIS_NOT_NULL_ As String = " NOT NULL "
            Dim dr As Object
            Dim precision As String
            Dim lenght As String
            Dim TYPE_NAME As String

            Try
                dr = Run_Sql_Reader("sp_columns N'" & Table.Replace("'", "''") & "'", True)

                While dr.Read()
                    str = dr.Item("COLUMN_NAME")
                    TYPE_NAME = dr.Item("TYPE_NAME")
                    precision = dr.Item("PRECISION")
                    lenght = dr.Item("LENGTH")
                    xIs_Null = IIf(dr.Item("IS_NULLABLE") = "YES", True, False)

                    If TYPE_NAME = "nvarchar" Or _
                     TYPE_NAME = "varchar" Or _
                     TYPE_NAME = "char" Then
                        xIs_Char = True
                    Else
                        xIs_Char = False
                    End If

                    If str = Column Then
                        If DataLen <> "" Then
                            If xIs_Char Then
                                ' This is a string comparison, so "050" does not match a precision
                                ' of 50.
                                If precision = DataLen Then Return True
                                Return False
                            End If
                        End If
                        Return True
                    End If
                End While
                result = False
            Catch ex As Exception
                Call ShowError_Handle(ex, ShowError)
                result = False
            End Try
            Return result
        End Function
        ''' <summary>
        ''' Returns True when the column's nullability equals Is_Null_. IS_NULLABLE "YES" maps to
        ''' True and anything else to False. With the default Is_Null_ = False, a NOT NULL column
        ''' gives True and a nullable one gives False. This is an instance member, so it needs a
        ''' ChangeDB object, unlike the shared checks above it.
        ''' </summary>
        Public Function Exist_Col_Null(ByVal Table As String, ByVal Column As String, Optional ByVal Is_Null_ As Boolean = False, Optional ByVal ShowError As Boolean = True) As Boolean
            Dim str As String
            Dim result As Boolean
            Dim xIs_Char As Boolean = False
            Dim xIs_Null As Boolean = True
            Dim xIS_NULL_ As String = " NULL "
            Dim XIS_NOT_NULL_ As String = " NOT NULL "
            Dim dr As Object
            Dim precision As String
            Dim lenght As String
            Dim TYPE_NAME As String

            Try
                dr = Run_Sql_Reader("sp_columns N'" & Table.Replace("'", "''") & "'", True)

                While dr.Read()
                    str = dr.Item("COLUMN_NAME")
                    TYPE_NAME = dr.Item("TYPE_NAME")
                    precision = dr.Item("PRECISION")
                    lenght = dr.Item("LENGTH")
                    xIs_Null = IIf(dr.Item("IS_NULLABLE") = "YES", True, False)

                    If TYPE_NAME = "nvarchar" Or _
                     TYPE_NAME = "varchar" Or _
                     TYPE_NAME = "char" Then
                        xIs_Char = True
                    Else
                        xIs_Char = False
                    End If

                    If str = Column Then
                        ' A found column always ends the call here, so a mismatch returns False
                        ' without looking at further rows.
                        If xIs_Null = Is_Null_ Then
                            Return True
                        Else
                            Return False
                        End If
                    End If
                End While
                result = False
            Catch ex As Exception
                Call ShowError_Handle(ex, ShowError)
                result = False
            End Try
            Return result
        End Function
    End Class


    ''' <summary>
    ''' Shared state for checking and downloading a newer file. The fields persist between calls, so
    ''' values set by one caller are seen by the next.
    ''' </summary>
    Public Class Update
        Public Shared OldFile As String
        Public Shared NewFile As String
        Public Shared User As String
        Public Shared Password As String
        Public Shared NoeNewFile As NoeFile
        ''' <summary>
        ''' Untyped (Object) field. Do_Update fills it from the save dialog only while it is
        ''' Nothing.
        ''' </summary>
        Public Shared PathToSaveFile
        ''' <summary>
        ''' Filled by GetFileInfo from the HTTP Content-Length. It keeps its previous value for ftp
        ''' and local sources, where no request is made.
        ''' </summary>
        Public Shared NewFileLength As Long

        Public Shared Function PathIsFtp(ByVal pPath As String) As Boolean
            Dim xRes As Boolean = False
            If pPath.StartsWith("ftp") Then Return True
            Return xRes
        End Function
        ''' <summary>
        ''' The "http" prefix already covers both schemes tested before it. Ftp and "www" addresses
        ''' also count as web, which sends them down the web branch of GetFileInfo.
        ''' </summary>
        Public Shared Function PathIsWeb(ByVal pPath As String) As Boolean
            Dim xRes As Boolean = False
            If pPath.StartsWith("http://") Then Return True
            If pPath.StartsWith("https://") Then Return True
            If pPath.StartsWith("http") Then Return True
            If pPath.StartsWith("ftp") Then Return True
            If pPath.StartsWith("www") Then Return True
            Return xRes
        End Function

        ''' <summary>
        ''' Returns "" when the dialog is cancelled, and Do_Update treats that as a reason to stop.
        ''' </summary>
        Public Shared Function BrowsePathToSave() As String
            Dim xFile As String = ""
            Dim xSaveFileDialog As New SaveFileDialog
            If xSaveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                xFile = xSaveFileDialog.FileName
            End If
            Return xFile
        End Function

        Public Shared Function BrowseFile() As String
            Dim xFile As String = ""
            Dim xOpenFileDialog As New OpenFileDialog
            If xOpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                xFile = xOpenFileDialog.FileName
            End If
            Return xFile
        End Function

        ''' <summary>
        ''' For web paths the returned FileInfo is built from NewFile with its scheme removed, so it
        ''' describes a local path rather than the remote file. Its dates then come from the local
        ''' disk, which UpdateNeed relies on to fall back to a size comparison. For http sources a
        ''' request is made only to read ContentLength. A failed request shows a message and returns
        ''' Nothing.
        ''' </summary>
        Public Shared Function GetFileInfo(ByVal pWeb As Boolean) As System.IO.FileInfo
            Dim xInfo As System.IO.FileInfo = Nothing
            Dim xRequest As System.Net.HttpWebRequest
            Dim xResponse As System.Net.HttpWebResponse = Nothing
            If pWeb Then
                Try
                    xInfo = New System.IO.FileInfo(NewFile.Replace("http://", "").Replace("https://", ""))
                    If Not PathIsFtp(NewFile) Then
                        Try
                            xRequest = DirectCast(System.Net.WebRequest.Create(NewFile), System.Net.HttpWebRequest)
                            xResponse = DirectCast(xRequest.GetResponse(), System.Net.HttpWebResponse)
                        Catch ex As Exception
                            MessageBox.Show("An error occurred while downloading file. Possibe causes:" & vbCrLf & "1) File doesn't exist" & vbCrLf & "2) Remote server error", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return Nothing
                        End Try
                        ' HttpWebResponse.ContentLength is -1 when the server sends no length. A
                        ' value of -1 can never exceed the old file's size in UpdateNeed.
                        NewFileLength = xResponse.ContentLength
                        xResponse.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("خطا در گرفتن مشخصات فایل جدید" & vbCr & vbCr & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RtlReading)
                End Try
            Else
                Try
                    xInfo = New System.IO.FileInfo(NewFile)
                Catch ex As Exception
                    MessageBox.Show("خطا در گرفتن مشخصات فایل جدید" & vbCr & vbCr & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RtlReading)
                End Try
            End If

            Return xInfo
        End Function

        ''' <summary>
        ''' Returns True when OldFile is absent. Otherwise it compares creation times when the new
        ''' FileInfo has a real date, or sizes when it does not. For example, an http source with
        ''' NewFileLength 5,000,000 against a 4,800,000 byte old file gives True, and equal sizes
        ''' give False.
        ''' </summary>
        Public Shared Function UpdateNeed(Optional ByVal pCompareAttr As String = "createdate", Optional ByVal pShowMessage As Boolean = True) As Boolean
            Dim newFileInfo As System.IO.FileInfo
            Dim oldFileInfo As System.IO.FileInfo
            Try
                If System.IO.File.Exists(OldFile) Then
                    oldFileInfo = New System.IO.FileInfo(OldFile)
                Else
                    Return True
                End If
                ' NewFile decides the branch inside GetFileInfo, and this call must come before
                ' the size comparison below because it refreshes NewFileLength.
                newFileInfo = GetFileInfo(PathIsWeb(NewFile))
                ' A FileInfo for a file that does not exist reports a creation time in the year
                ' 1601 UTC. The check below uses that year to choose between comparing dates and
                ' comparing sizes.
                If newFileInfo Is Nothing Then
                    ' A failed lookup is reported as "no update needed" rather than as an error.
                    Return False
                End If

                '---------------------  compaire with length and  datetime --------------------
                If newFileInfo.CreationTimeUtc.Year <> 1601 Then


                    ' Only a strictly later creation time counts, so identical times give False.
                    If Date.Compare(newFileInfo.CreationTime, oldFileInfo.CreationTime) > 0 Then
                        Return True
                    Else
                        Return False
                    End If

                Else

                    ' The comparison is strictly greater, so a smaller or same-size remote file
                    ' never triggers an update.
                    If NewFileLength > oldFileInfo.Length Then
                        Return True
                    Else
                        Return False
                    End If

                End If


            Catch ex As Exception
                Call ShowError_Handle(ex, True)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Runs only while PathToSaveFile is Nothing. The path chosen in the dialog stays in the
        ''' shared field, so a later call returns False at once unless a caller sets the field back
        ''' to Nothing.
        ''' </summary>
        Public Shared Function Do_Update(ByVal pFileName As String, Optional ByVal pShowMessage As Boolean = True) As Boolean
            Dim xResult As Boolean = True
            If PathToSaveFile Is Nothing Then
                PathToSaveFile = BrowsePathToSave()
            Else
                Return False
            End If
            If PathToSaveFile Is Nothing Then
                Return False
            End If
            ' Covers a cancelled dialog, since BrowsePathToSave returns "" in that case.
            If PathToSaveFile.ToString = "" Then
                Return False
            End If
            Try
                ' The arguments show the progress UI, use a 100 second connection timeout and
                ' overwrite an existing file. Cancelling throws, which lands in the Catch and
                ' returns False.
                My.Computer.Network.DownloadFile(pFileName, PathToSaveFile, User, Password, True, 100000, True, Microsoft.VisualBasic.FileIO.UICancelOption.ThrowException)
            Catch ex As Exception
                ' Reached on cancel, timeout, bad credentials or any other download error, and
                ' always returns False.
                If pShowMessage Then MessageBox.Show("دانلود قطع شد" & vbCr & ex.Message, "Aborted", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End Try
            If pShowMessage Then MessageBox.Show("دانلود با موفقیت انجام شد", "...", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return xResult
        End Function

        Enum NoeFile
            Web
            Ftp
            Local
        End Enum

    End Class
    
    Public Class RSS
        ''' <summary>
        ''' Returns the number of title nodes added, even if attaching the links fails afterwards.
        ''' Null or blank URLs return 0 before the tree or the cursor is touched. When pClearNodes
        ''' is False, new titles are added after the existing nodes.
        ''' </summary>
        Public Shared Function ReadFromLink(ByVal mRssUrl As String, ByVal tvwRss As System.Windows.Forms.TreeView, Optional ByVal pClearNodes As Boolean = True) As Integer
            Dim xIndex As Integer = 0
            If mRssUrl Is Nothing Then Return 0
            If mRssUrl.Trim = "" Then Return 0
            Try
                If pClearNodes Then tvwRss.Nodes.Clear()
                ' A custom cursor is shown while loading, and every exit path below puts back the
                ' default cursor.
                Windows.Forms.Cursor.Current = CreateCursor(__CursorName)
                Dim doc As New XmlDocument
                ' With no resolver, the document's external references such as DTDs are not
                ' fetched during loading.
                doc.XmlResolver = Nothing
                Try
                    doc.Load(mRssUrl)
                    Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                Catch ex As Exception
                    Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                    ShowError_Handle(ex, True)
                    ' A feed that cannot be loaded or parsed returns 0. The tree may already have
                    ' been cleared by then.
                    Return 0
                End Try
                Dim nav As System.Xml.XPath.XPathNavigator = doc.CreateNavigator()

                Try
                    Dim iterator As System.Xml.XPath.XPathNodeIterator = nav.Select("/rss/channel/item/title")

                    Do While (iterator.MoveNext)

                        xIndex = xIndex + 1
                        Dim node As System.Xml.XPath.XPathNavigator = iterator.Current
                        ' Titles are trimmed and then stripped of line breaks and form feeds, so
                        ' each one fits on a single tree line. vbNewLine equals vbCrLf, so its
                        ' pass removes nothing new.
                        Dim title As String = node.Value.Trim
                        title = title.Replace(vbCrLf, "")
                        title = title.Replace(vbLf, "")
                        title = title.Replace(vbCr, "")
                        title = title.Replace(vbFormFeed, "")
                        title = title.Replace(vbNewLine, "")

                        tvwRss.Nodes.Add(title)
                    Loop

                    Dim xCount As Integer = 0
                    ' Links are matched to titles by position: the n-th link becomes a child of
                    ' tree node n. This pairing assumes every item has both a title and a link,
                    ' and that the tree started empty. Otherwise links land under the wrong nodes,
                    ' or an index error stops the loop and is reported by the inner handler.
                    Dim iterator2 As System.Xml.XPath.XPathNodeIterator = nav.Select("/rss/channel/item/link")
                    Do While (iterator2.MoveNext)
                        Dim node2 As System.Xml.XPath.XPathNavigator = iterator2.Current
                        Dim link As String = node2.Value.Trim
                        link = link.Replace(vbCrLf, "")
                        link = link.Replace(vbLf, "")
                        link = link.Replace(vbCr, "")
                        link = link.Replace(vbFormFeed, "")
                        link = link.Replace(vbNewLine, "")

                        tvwRss.Nodes(xCount).Nodes.Add(link)
                        xCount = xCount + 1


                    Loop
                Catch ex As Exception
                    ShowError_Handle(ex, True)
                End Try
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            Catch ex As Exception
                ShowError_Handle(ex, True)
            End Try
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            Return xIndex
        End Function
        Public Shared Function GetSqlString(Optional ByVal pWhere As String = "", Optional ByVal pOrder As String = "") As String
            ' Filters T_CODING on noe equal to the hash code of Noe_Record.RSS, written as text.
            ' pWhere and pOrder are appended as they are, so they must bring their own leading
            ' space and keywords. For example, " and name1 like 'x%'" and " order by name1".
            Return " select * from T_CODING where noe='" & Noe_Record.RSS.GetHashCode & "' " & pWhere & pOrder
        End Function
        Public Shared Function DeleteRss(ByVal pLink As String) As Boolean
            ' Deletes the RSS rows whose name1 equals the link, with its quotes doubled. Any count
            ' other than zero is True, so a link that matched no row gives False.
            Return Run_Sql("delete T_CODING where noe='" & Noe_Record.RSS.GetHashCode & "' and name1='" & pLink.Replace("'", "''") & "'", True, True) <> 0
        End Function

    End Class

    Partial Public Class Word

    End Class


End Class
