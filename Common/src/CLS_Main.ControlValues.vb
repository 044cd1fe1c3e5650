' Moves values between a form's tagged controls and SQL Server tables. Get_Value_Tag copies the
' first row of a DataTable into one control, using the control's Tag as the column name.
' Fill_Store_Procedure_Auto looks up a table's columns through GetOwner and sp_MShelpcolumns,
' appends values for columns not yet in the shared FIELD_ARRAY/VALUE_ARRAY pair, and then runs a
' stored procedure over those arrays. GetProperty returns the same column metadata as a DataTable.
' Column names and type names sit in two shared lists kept index for index, so each call works on
' whatever state the previous steps left.
Imports System.Object
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports ComponentFactory.Krypton.Toolkit
Imports ComponentFactory.Krypton.Navigator
Imports System.Data.OleDb
Imports GALVANIX
Imports System.ComponentModel
Imports System.Drawing
Imports Microsoft.Win32
Imports System.xml
Imports System.Runtime.InteropServices
Imports System.ServiceProcess
Imports System.Web.Mail
Imports System.Management

Partial Public Class CLS_Main
    ''' <summary>
    ''' Type names from the col_typename column, stored at the same index as the matching name in
    ''' M2_FIELD_NAME_SP. Being Shared, both lists are common to every caller.
    ''' </summary>
    Public Shared M2_NOE_FIELD_SP As New ArrayList
#Region "Lay/Dat du lieu vao dieu khien"
    ''' <summary>
    ''' Reads row 0 of dt, takes the column named by the control's Tag, and writes it into the
    ''' control according to its type. An empty Tag leaves the control untouched. Only the two
    ''' RALDATEC combo and text types reach an explicit Return True; for other types the function
    ''' ends without a Return, so it yields the Boolean default False.
    ''' </summary>
    Private Shared Function Get_Value_Tag(ByVal dt As DataTable, ByVal C2 As System.Windows.Forms.Control, Optional ByVal ShowError As Boolean = True) As Boolean

        If TypeOf C2 Is RALDATEC_ComboBox Then
            Dim C2_ As RALDATEC_ComboBox = C2
            ' Both Tag and U_SaveField must be set. _Set_Item receives the stored value together
            ' with the save field, and the early Return keeps the generic TextBox/ComboBox branch
            ' below from overwriting Text.
            If C2.Tag <> "" And (C2_.U_SaveField & "") <> "" Then
                C2_._Set_Item(dt.Rows(0).Item(C2.Tag), C2_.U_SaveField)
            End If
            Return True
        End If

        If TypeOf C2 Is RALDATEC_TextBoxExc Then
            If C2.Tag <> "" Then
                If IsDBNull(dt.Rows(0).Item(C2.Tag)) Then
                    C2.Text = ""
                Else
                    Dim C2_ As RALDATEC_TextBoxExc = C2
                    ' The stored code is set through the save field, and U_GetItemNameControl is
                    ' called next to refresh the displayed name for that code.
                    C2_.U_SetItem(C2_.U_SaveField, dt.Rows(0).Item(C2.Tag).ToString)
                    C2_.U_GetItemNameControl()
                End If
            End If

            Return True
        End If

        ' The branches below are separate If blocks, not ElseIf, so each matching branch runs in
        ' turn. A non-null value is converted implicitly to String for Text.
        If (TypeOf (C2) Is TextBox Or TypeOf (C2) Is MaskedTextBox Or TypeOf (C2) Is ComboBox Or TypeOf (C2) Is Label) Then

            If C2.Tag <> "" Then
                If IsDBNull(dt.Rows(0).Item(C2.Tag)) Then
                    C2.Text = ""
                Else
                    C2.Text = dt.Rows(0).Item(C2.Tag)
                End If
            End If


        End If
        If TypeOf (C2) Is CheckBox Then
            If C2.Tag <> "" Then
                If IsDBNull(dt.Rows(0).Item(C2.Tag)) Then
                    CType(C2, CheckBox).CheckState = CheckState.Unchecked
                Else
                    ' A Boolean column sets Checked directly. Any other type is cast to
                    ' CheckState, so an integer 2 gives Indeterminate and 1 gives Checked.
                    If dt.Rows(0).Item(C2.Tag).GetType.ToString.ToLower = "system.boolean" Then
                        CType(C2, CheckBox).Checked = dt.Rows(0).Item(C2.Tag)
                    Else
                        CType(C2, CheckBox).CheckState = dt.Rows(0).Item(C2.Tag)
                    End If
                End If

            End If
        End If

        If TypeOf (C2) Is KryptonCheckBox Then
            If C2.Tag <> "" Then
                If IsDBNull(dt.Rows(0).Item(C2.Tag)) Then
                    CType(C2, KryptonCheckBox).CheckState = CheckState.Unchecked
                Else
                    If dt.Rows(0).Item(C2.Tag).GetType.ToString.ToLower = "system.boolean" Then
                        CType(C2, KryptonCheckBox).Checked = dt.Rows(0).Item(C2.Tag)
                    Else
                        CType(C2, KryptonCheckBox).CheckState = dt.Rows(0).Item(C2.Tag)
                    End If
                End If

            End If
        End If

        ' DBNull becomes Red. Otherwise Val parses the stored value as a packed ARGB integer; for
        ' example, -16776961 (0xFF0000FF) gives opaque blue.
        If TypeOf (C2) Is KryptonColorButton Then
            If C2.Tag <> "" Then
                If IsDBNull(dt.Rows(0).Item(C2.Tag)) Then
                    CType(C2, KryptonColorButton).SelectedColor = Color.Red
                Else
                    CType(C2, KryptonColorButton).SelectedColor = Color.FromArgb(Val(dt.Rows(0).Item(C2.Tag)))
                End If

            End If
        End If
        If TypeOf (C2) Is RALDATEC_PictureBox Then
            If C2.Tag <> "" Then
                ' With U_SavePath the column holds a file path, which is kept in U_PathPicture and
                ' loaded through Load_Pic_To_Image. Without it, the column holds the image bytes.
                If CType(C2, RALDATEC_PictureBox).U_SavePath = True Then
                    If IsDBNull(dt.Rows(0).Item(C2.Tag)) Then
                        CType(C2, RALDATEC_PictureBox).U_PathPicture = ""
                        CType(C2, RALDATEC_PictureBox).U_Picture.Image = Nothing
                    Else
                        CType(C2, RALDATEC_PictureBox).U_PathPicture = dt.Rows(0).Item(C2.Tag)
                        CType(C2, RALDATEC_PictureBox).U_Picture.Image = (Load_Pic_To_Image(dt.Rows(0).Item(C2.Tag)))
                    End If
                Else
                    If IsDBNull(dt.Rows(0).Item(C2.Tag)) Then
                        CType(C2, RALDATEC_PictureBox).U_PathPicture = ""
                        CType(C2, RALDATEC_PictureBox).U_Picture.Image = Nothing
                    Else
                        Dim o As Object = dt.Rows(0).Item(C2.Tag)
                        Dim mybytearray() As Byte
                        ' The implicit cast assumes the column holds a Byte array, as an image
                        ' column does.
                        mybytearray = o
                        Dim stream As New System.IO.MemoryStream(mybytearray)
                        ' Streams of 10 bytes or fewer count as no picture. This covers the empty
                        ' Byte array that Fill_Store_Procedure_Auto stores as a default for image
                        ' columns.
                        If stream.Length > 10 Then

                            CType(C2, RALDATEC_PictureBox).U_Picture.Image = System.Drawing.Image.FromStream(stream)
                        Else
                            CType(C2, RALDATEC_PictureBox).U_Picture.Image = Nothing
                        End If
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Lấy owner của bảng
    ''' </summary>
    Public Shared Function GetOwner(ByVal PNameTable As String) As String
        Dim Sqlstring As String
        Dim XReder As Object
        ' Finds the object whose id matches object_id('[dbo].[name]') and returns its owner name
        ' through user_name(uid). Quotes are doubled so that the name stays inside the N''
        ' literal.
        Sqlstring = "select name, owner = user_name(uid), crdate, objtype = sysstat & 0xf, id, deltrig " _
              & "from dbo.sysobjects o where power(2, sysstat & 0xf) & 4607 != 0" _
              & " and not (OBJECTPROPERTY(id, N'IsDefaultCnst') = 1 " _
              & "and category & 0x0800 != 0) and o.name not like N'#%'   and o.id = object_id(N'[dbo].[" & (PNameTable & "").Replace("'", "''") & "]')"
        XReder = Run_Sql_Reader(Sqlstring, True)
        If XReder.HasRows = True Then
            XReder.Read()
            Return XReder.Item("owner").ToString
        End If
        ' Used when no matching object row is found.
        Return "dbo"
    End Function
    Public Shared Function GetProperty(ByVal PNameTable As String) As DataTable
        Dim Sqlstring As String
        Dim dt As New DataTable
        ' A Nothing or empty name returns an empty table without querying.
        If PNameTable Is Nothing Or PNameTable = "" Then Return dt
        Sqlstring = " sp_MShelpcolumns N'" & GetOwner(PNameTable) & "." & (PNameTable & "").Replace("'", "''") & "', null, 'id', 1 "
        dt = Get_DataTable(Sqlstring, False, Nothing, True)
        Return dt
    End Function
    ''' <summary>
    ''' 25/09/2013: Lấy dữ liệu bằng Store Procedure
    ''' </summary>
    ''' <param name="ShowError">Hiển thị thông báo lỗi nếu có</param>
    Public Shared Function Fill_Store_Procedure_Auto(ByVal FRM_NAME As Control, ByVal Name_Table As String, ByVal Name_Store_Procedure As String, Optional ByVal ShowError As Boolean = True, Optional ByVal PSetNullNothing As Boolean = False, Optional ByVal PFillRecdordValue As String = Nothing) As Boolean
        Cursor.Current = Cursors.WaitCursor
        Try
            Dim Reder As Object
            Dim I As Integer = 0
            Dim Sqlstring As String
            ' The owner-qualified name passed to sp_MShelpcolumns returns one row per column,
            ' including col_name and col_typename.
            Sqlstring = " sp_MShelpcolumns N'" & GetOwner(Name_Table) & "." & (Name_Table & "").Replace("'", "''") & "', null, 'id', 1 "
            Reder = Run_Sql_Reader(Sqlstring, True)
            Dim Sqlstring_Store As String = ""
            ' Called before the column loop, so any field it has already put in FIELD_ARRAY is
            ' skipped there and keeps its value.
            Add_All_Tags_To_AR(FRM_NAME)
            If Reder.HasRows = True Then
                ' The lists are cleared only when the column query returns rows.
                M2_FIELD_NAME_SP.Clear()
                M2_NOE_FIELD_SP.Clear()
                While Reder.Read()

                    M2_FIELD_NAME_SP.Add(Reder.Item("col_name"))

                    M2_NOE_FIELD_SP.Add(Reder.Item("col_typename"))
                    I = I + 1

                End While

            End If
            ' With no record query, every missing column gets a default value. Image columns get
            ' an empty Byte array. Other columns get "", or a null marker when PSetNullNothing is
            ' set: DBNull.Value, or __DBNULL when __WebService_Enable is on.
            If PFillRecdordValue = vbNullString Then
                For I = 0 To M2_FIELD_NAME_SP.Count - 1
                    If IS_IN_LIST(M2_FIELD_NAME_SP.Item(I), FIELD_ARRAY) = False Then
                        FIELD_ARRAY.Add(M2_FIELD_NAME_SP.Item(I))
                        Sqlstring_Store = Sqlstring_Store + M2_FIELD_NAME_SP.Item(I) + vbCr
                        If PSetNullNothing = False Then
                            If M2_NOE_FIELD_SP.Item(I).ToString.ToLower = "image" Then
                                VALUE_ARRAY.Add(New Byte() {})

                            Else
                                VALUE_ARRAY.Add("")
                            End If
                        Else
                            If M2_NOE_FIELD_SP.Item(I).ToString.ToLower = "image" Then
                                VALUE_ARRAY.Add(New Byte() {})
                            Else
                                If __WebService_Enable = False Then
                                    VALUE_ARRAY.Add(DBNull.Value)
                                Else
                                    VALUE_ARRAY.Add(__DBNULL)
                                End If

                            End If
                        End If
                    End If
                Next
            Else
                Dim dt2 As Object
                ' Otherwise PFillRecdordValue is run as a SQL query, and only its first row
                ' supplies values, matched by column name.
                dt2 = Run_Sql_Reader(PFillRecdordValue, True)
                If dt2.HasRows = True Then
                    dt2.Read()
                    For I = 0 To M2_FIELD_NAME_SP.Count - 1
                        If IS_IN_LIST(M2_FIELD_NAME_SP.Item(I), FIELD_ARRAY) = False Then
                            FIELD_ARRAY.Add(M2_FIELD_NAME_SP.Item(I))
                            Sqlstring_Store = Sqlstring_Store + M2_FIELD_NAME_SP.Item(I) + vbCr
                            ' Item throws when the query's result lacks that column; the catch
                            ' then falls back to the same defaults as the no-query path.
                            Try
                                VALUE_ARRAY.Add(dt2.Item(M2_FIELD_NAME_SP.Item(I)))
                            Catch ex As Exception
                                If PSetNullNothing = False Then
                                    If M2_NOE_FIELD_SP.Item(I).ToString.ToLower = "image" Then
                                        VALUE_ARRAY.Add(New Byte() {})
                                    Else
                                        VALUE_ARRAY.Add("")
                                    End If
                                Else
                                    If M2_NOE_FIELD_SP.Item(I).ToString.ToLower = "image" Then
                                        VALUE_ARRAY.Add(New Byte() {})
                                    Else
                                        If __WebService_Enable = False Then
                                            VALUE_ARRAY.Add(DBNull.Value)
                                        Else
                                            VALUE_ARRAY.Add(__DBNULL)
                                        End If

                                    End If
                                End If
                            End Try
                        End If
                    Next
                Else
                    ' The query returned no rows. Here image columns receive "" or the null
                    ' marker, not an empty Byte array.
                    For I = 0 To M2_FIELD_NAME_SP.Count - 1
                        If IS_IN_LIST(M2_FIELD_NAME_SP.Item(I), FIELD_ARRAY) = False Then
                            FIELD_ARRAY.Add(M2_FIELD_NAME_SP.Item(I))
                            Sqlstring_Store = Sqlstring_Store + M2_FIELD_NAME_SP.Item(I) + vbCr
                            If PSetNullNothing = False Then
                                VALUE_ARRAY.Add("")
                            Else
                                If __WebService_Enable = False Then
                                    VALUE_ARRAY.Add(DBNull.Value)
                                Else
                                    VALUE_ARRAY.Add(__DBNULL)
                                End If

                            End If
                        End If
                    Next
                End If

            End If
            ' Passes the last index of VALUE_ARRAY. For example, if FIELD_ARRAY already held ID
            ' and Name and the table adds an image column Photo, VALUE_ARRAY has 3 entries and 2
            ' is passed.
            If Not Run_Sql_Store_Procedure_End(FRM_NAME, Name_Store_Procedure, VALUE_ARRAY.Count - 1, True) Then
                Cursor.Current = Cursors.Default
                Return False
            End If

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            ' Message and stack trace are kept for later reading before ShowError_Handle decides
            ' whether to display the error. The cursor is reset on every exit path.
            _LastErrorMessage = ex.Message & " " & ex.StackTrace
            ShowError_Handle(ex, ShowError)
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Linear scan that compares each entry's ToString with DATA. The comparison is case-sensitive,
    ''' so an entry "ID" does not match a column named "Id".
    ''' </summary>
    Private Shared Function IS_IN_LIST(ByVal DATA As String, ByVal LIST As ArrayList) As Boolean
        For I As Integer = 0 To LIST.Count - 1
            If LIST(I).ToString = DATA Then
                Return True
            End If
        Next
        Return False
    End Function

#End Region
End Class
