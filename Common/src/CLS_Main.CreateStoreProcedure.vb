' Generates a SQL Server stored procedure that inserts, updates or deletes a row of a given table
' depending on an @action parameter, collects values from form controls for such calls, and
' renumbers the tab order of a form. Both generators follow the same steps. They drop any
' procedure of that name, read the table's columns, declare @action plus one parameter per column,
' and build an IF/ELSE chain of INSERT, UPDATE and DELETE. Then they run the script, returning
' False after handing any exception to ShowError_Handle. Add_All_Tags_To_AR walks a control tree
' and passes each tagged control's value to Fill_Store_Procedure, with its Tag as the name.
' Main_Set_TabIndexs fills the shared Ar_C list, reorders it with Is_C1_First and assigns TabIndex
' by position.
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.Management

Imports System.Drawing.Drawing2D
Imports System.Drawing

Imports System.Data.OleDb
Imports ComponentFactory.Krypton.Toolkit
Imports System.Collections
Imports System.Data.SqlClient
Imports GALVANIX


Partial Public Class CLS_Main

#Region "Create_Store_Procedure"
    ''' <summary>
    ''' Column data comes from sp_MShelpcolumns, and the script ends with a SELECT of
    ''' SCOPE_IDENTITY(), which the Ex variant lacks. Identity_Field is left out of the INSERT and
    ''' SET lists but still declared as a parameter.
    ''' </summary>
    Public Shared Function Create_Store_Procedure(ByVal Name_Table As String, ByVal Name_Store_Procedure As String, ByVal SH_UPDATE As String, ByVal SH_DELETE As String, Optional ByVal Encrypt As Boolean = True, Optional ByVal Identity_Field As String = "", Optional ByVal ShowError As Boolean = True) As Boolean
        'đã cập nhật TYPE_Field text

        Dim n As Integer = 0
        Dim Ar_Col As New ArrayList
        Dim SSql As String, rd As Object
        Try
            'do delete store procedure
            Dim SH As String = "IF EXISTS (SELECT name FROM sysobjects " & _
                               "WHERE name = '" & Replace(Name_Store_Procedure, "'", "''") & "' AND type = 'P') " & _
                               " DROP PROCEDURE " & Name_Store_Procedure

            ' The drop must come first because CREATE PROCEDURE fails when a procedure of that
            ' name already exists; this call passes True where the create call passes ShowError.
            Run_Sql(SH, True, True)
            '---------------------------------------------------------------------
            'đọc tên cột, kiểu dữ liệu , độ dài cột từ table đưa vào ArrayList
            '---------------------------------------------------------------------

            SSql = "select a.name as Table_Name , b.name as Field_Name, "
            SSql &= "'Type_Filed'= case b.type when 39 then 'nvarchar' "
            SSql &= "when 63  then 'bigint' "
            SSql &= "when 108 then 'bigint' "
            SSql &= "when 62  then 'float'  "
            SSql &= "when 109 then 'float'  "
            SSql &= "when 35 then 'ntext' "
            SSql &= "when 34 then 'image' "
            SSql &= "else '' end "
            SSql &= ",'Tol_Field'=case when b.type=39 then length/2 "
            SSql &= "when b.type=63 then length when b.type=62 then length when b.type=35 then length end "
            SSql &= ", b.type  "
            SSql &= "from sysobjects a, syscolumns b "
            SSql = SSql & "where a.name='" & Name_Table & "' and a.id=b.id "
            ' The query is owner-qualified through GetOwner, with quotes doubled in both parts.
            ' Rows are read by position: the third value is the type name, the fourth the length,
            ' and the fifth and sixth the precision and scale.
            SSql = " sp_MShelpcolumns N'" & Replace(GetOwner(Name_Table), "'", "''") & "." & Replace(Name_Table, "'", "''") & "', null, 'id', 1 "

            rd = Run_Sql_Reader(SSql, True)

            Dim SH_Store_Procedure As String = "Create Procedure " & Name_Store_Procedure & " " & vbCr & _
           vbTab & "@action   nvarchar(30)," & vbCr

            ' Parameters are emitted in the reader's row order, and Ar_Col keeps the same order
            ' for the INSERT and UPDATE lists built below.
            If rd.HasRows = True Then
                Ar_Col.Clear()
                While rd.Read
                    With rd
                        ' Each column becomes "@name type", and a size suffix is added only for
                        ' the types tested next. For example, int or datetime columns are declared
                        ' bare.
                        SH_Store_Procedure = SH_Store_Procedure + vbTab + "@" + .Item("col_name") + "   " + .Item(2)

                        If .Item(2) = "varchar" OrElse .Item(2) = "nvarchar" OrElse .Item(2) = "char" OrElse .Item(2) = "binary" OrElse .Item(2) = "nchar" OrElse .Item(2) = "varbinary" Then
                            ' A length of 0 on nvarchar, varchar or varbinary becomes (max), so a column
                            ' reported with length 0 is declared as nvarchar(max); any other
                            ' length is copied as given.
                            If .Item(2) = "nvarchar" And .GetValue(3).ToString = "0" Then
                                SH_Store_Procedure = SH_Store_Procedure & "(max) "
                            ElseIf (.Item(2) = "varchar" OrElse .Item(2) = "varbinary") And .GetValue(3).ToString = "0" Then
                                SH_Store_Procedure = SH_Store_Procedure & "(max) "
                            Else
                                SH_Store_Procedure = SH_Store_Procedure & "(" & .GetValue(3).ToString & ") "
                            End If
                        ElseIf .Item(2) = "decimal" OrElse .Item(2) = "numeric" Then
                            ' A decimal column with values 18 and 2 in those positions is declared
                            ' as "decimal(18,2)".
                            SH_Store_Procedure = SH_Store_Procedure & "(" & .GetValue(4).ToString & "," & .GetValue(5).ToString & ") "
                        End If

                        ' Every parameter line ends with " ," plus a carriage return, a fixed
                        ' three-character tail the trim after the loop relies on.
                        SH_Store_Procedure = SH_Store_Procedure & " ," & vbCr
                        Ar_Col.Add(.Item("col_name"))
                    End With
                    n = n + 1
                End While
                ' Cutting two characters removes the comma and carriage return of the last line
                ' and leaves its space, so the final parameter carries no comma before the
                ' carriage return is added back.
                SH_Store_Procedure = Microsoft.VisualBasic.Left(SH_Store_Procedure, Len(SH_Store_Procedure) - 2) & vbCr

            End If
            ' WITH ENCRYPTION sits between the parameter list and AS, where T-SQL expects
            ' procedure options.
            SH_Store_Procedure = SH_Store_Procedure + IIf(Encrypt = True, " with ENCRYPTION ", " ")
            SH_Store_Procedure = SH_Store_Procedure & "as" & vbCr & "begin" & vbCr & _
            vbTab & "if @action='insert'" & vbCr & vbTab & "begin" & vbCr & vbTab
            '-------------------------------
            'do insert vào store procedure
            '-------------------------------
            SH_Store_Procedure = SH_Store_Procedure & vbTab & "insert into " & Name_Table & "( "
            Dim i As Integer
            ' The comparison with Identity_Field is an exact string match, so the excluded column
            ' must be named exactly as it comes back from the reader.
            For i = 0 To Ar_Col.Count - 1
                If Ar_Col(i) <> Identity_Field Then
                    SH_Store_Procedure = SH_Store_Procedure + Ar_Col(i) + ", "
                End If
            Next
            ' Drops the ", " after the last column name, closes the column list and opens VALUES.
            SH_Store_Procedure = Microsoft.VisualBasic.Left(SH_Store_Procedure, Len(SH_Store_Procedure) - 2) & ")" & vbCr & vbTab & vbTab & " values ( "
            '
            Dim g As Integer
            ' Values follow the same Ar_Col order as the column list, so each @col lines up with
            ' its own column.
            For g = 0 To Ar_Col.Count - 1
                If Ar_Col(g) <> Identity_Field Then
                    SH_Store_Procedure = SH_Store_Procedure + "@" + Ar_Col(g) + ", "
                End If
            Next
            ' The branches are chained with else, so an @action other than insert, update or
            ' delete runs none of the data statements.
            SH_Store_Procedure = Microsoft.VisualBasic.Left(SH_Store_Procedure, Len(SH_Store_Procedure) - 2) & ")" & vbCr & vbTab & "end" & vbCr & vbTab & "else" & vbCr & vbTab & "if @action='update'" & vbCr & vbTab & "begin" & vbCr & vbTab
            '-------------------------------
            'do update vào store procedure
            '-------------------------------
            SH_Store_Procedure = SH_Store_Procedure & vbTab & "update " & Name_Table & " set"
            Dim h As Integer
            For h = 0 To Ar_Col.Count - 1
                If Ar_Col(h) <> Identity_Field Then
                    ' Each assignment goes on its own line as "col = @col, ", and the trailing ",
                    ' " is cut after the loop.
                    SH_Store_Procedure = SH_Store_Procedure + vbCr + vbTab + vbTab + vbTab + Ar_Col(h) + " = @" + Ar_Col(h) + ", "
                End If
            Next
            ' SH_UPDATE is appended verbatim after the last assignment, so the caller's text, for
            ' example a WHERE clause, decides which rows change. SH_DELETE is used the same way
            ' after "delete table". An empty string leaves that statement unfiltered.
            SH_Store_Procedure = Microsoft.VisualBasic.Left(SH_Store_Procedure, Len(SH_Store_Procedure) - 2) & vbCr & vbTab & vbTab & SH_UPDATE & vbCr & vbTab & "end" & vbCr & vbTab & "else" & vbCr & vbTab & "if @action='delete'" & vbCr & vbTab & "begin" & vbCr & vbTab & vbTab
            '-------------------------------
            'do delete vào store procedure
            '-------------------------------
            SH_Store_Procedure = SH_Store_Procedure & "delete " & Name_Table & " " & SH_DELETE & vbCr & vbTab & "end" & vbCr

            ' The SELECT follows the whole if/else chain, so it runs for every action.
            ' SCOPE_IDENTITY() returns NULL when no identity value was generated in this scope,
            ' for example after an update or delete.
            SH_Store_Procedure = SH_Store_Procedure & " select SCOPE_IDENTITY() _id " & vbCr & "end "

            ' ShowError governs both this call and the handler in the Catch.
            Run_Sql(SH_Store_Procedure, True, ShowError)
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return False
        End Try
        Return True
    End Function


    ''' <summary>
    ''' Same procedure layout as Create_Store_Procedure, but columns come from sp_columns and the
    ''' script ends without the SCOPE_IDENTITY select.
    ''' </summary>
    Public Shared Function Create_Store_ProcedureEx(ByVal Name_Table As String, ByVal Name_Store_Procedure As String, ByVal SH_UPDATE As String, ByVal SH_DELETE As String, Optional ByVal Encrypt As Boolean = True, Optional ByVal Identity_Field As String = "", Optional ByVal ShowError As Boolean = True) As Boolean
        'chưa cập nhật TYPE_Field text

        Dim n As Integer = 0
        Dim Ar_Col As New ArrayList
        Dim SSql As String, rd As Object
        Dim Re_Scale As String
        Dim IsNotCount_Scale As Boolean
        Dim Re_Name As String
        Try
            'do delete store procedure
            Dim SH As String = "IF EXISTS (SELECT name FROM sysobjects " & _
                               "WHERE name = '" & Replace(Name_Store_Procedure, "'", "''") & "' AND type = 'P') " & _
                               " DROP PROCEDURE " & Name_Store_Procedure

            Run_Sql(SH, True, True)
            '---------------------------------------------------------------------
            'đọc tên cột, kiểu dữ liệu , độ dài cột từ table đưa vào ArrayList
            '---------------------------------------------------------------------
            SSql = "sp_columns  N'" & Replace(Name_Table, "'", "''") & "'"

            ' sp_columns returns one row per column, with COLUMN_NAME, TYPE_NAME, PRECISION and
            ' SCALE read by name below.
            rd = Run_Sql_Reader(SSql, True)

            Dim SH_Store_Procedure As String = "Create Procedure " & Name_Store_Procedure & " " & vbCr & _
           vbTab & "@action   nvarchar(30)," & vbCr

            If rd.HasRows = True Then
                Ar_Col.Clear()
                While rd.Read
                    With rd
                        ' Reset for each row so a bare type does not carry over the flag of the
                        ' previous column.
                        IsNotCount_Scale = False
                        Re_Name = .Item("TYPE_NAME")
                        ' PRECISION serves as the size; decimal and numeric append ",SCALE", so
                        ' precision 18 and scale 2 give "18,2".
                        Re_Scale = .Item("PRECISION")
                        If Re_Name = "decimal" Or Re_Name = "numeric" Then
                            Re_Scale = Re_Scale & "," & .Item("SCALE").ToString
                        End If
                        ' Only character, binary, decimal and numeric types take a size in
                        ' parentheses, so a 50-character nvarchar column becomes "@Name
                        ' nvarchar(50)".
                        If Not (Re_Name = "varchar" Or Re_Name = "nvarchar" Or Re_Name = "char" Or Re_Name = "nchar" Or Re_Name = "binary" Or Re_Name = "varbinary" Or Re_Name = "decimal" Or Re_Name = "numeric") Then
                            IsNotCount_Scale = True
                        End If


                        ' The line ends with exactly "," plus Chr(13), the two characters the trim
                        ' after the loop removes.
                        SH_Store_Procedure = SH_Store_Procedure + vbTab + "@" + .Item("COLUMN_NAME") + "   " + .Item("TYPE_NAME") + IIf(IsNotCount_Scale = False, "(" & Re_Scale & ")", "") + "," + Chr(13)
                        Ar_Col.Add(.Item("COLUMN_NAME"))
                    End With
                    n = n + 1
                End While
                'Thu xoa ,
                SH_Store_Procedure = Microsoft.VisualBasic.Left(SH_Store_Procedure, Len(SH_Store_Procedure) - 2) & vbCr

            End If
            ' Placed before AS, as in Create_Store_Procedure.
            SH_Store_Procedure = SH_Store_Procedure + IIf(Encrypt = True, " with ENCRYPTION ", " ")
            SH_Store_Procedure = SH_Store_Procedure & "as" & vbCr & _
            "begin" & vbCr & _
            vbTab & "if @action='insert'" & vbCr & _
            vbTab & "begin" & vbCr & vbTab
            '-------------------------------
            'do insert vào store procedure
            '-------------------------------
            SH_Store_Procedure = SH_Store_Procedure & vbTab & "insert into " & Name_Table & "( "
            Dim i As Integer
            For i = 0 To Ar_Col.Count - 1
                If Ar_Col(i) <> Identity_Field Then
                    SH_Store_Procedure = SH_Store_Procedure + Ar_Col(i) + ", "
                End If
            Next
            SH_Store_Procedure = Microsoft.VisualBasic.Left(SH_Store_Procedure, Len(SH_Store_Procedure) - 2) & ")" & vbCr & vbTab & vbTab & " values ( "
            '
            Dim g As Integer
            For g = 0 To Ar_Col.Count - 1
                If Ar_Col(g) <> Identity_Field Then
                    SH_Store_Procedure = SH_Store_Procedure + "@" + Ar_Col(g) + ", "
                End If
            Next
            SH_Store_Procedure = Microsoft.VisualBasic.Left(SH_Store_Procedure, Len(SH_Store_Procedure) - 2) & ")" & vbCr & vbTab & "end" & vbCr & vbTab & "else" & vbCr & vbTab & "if @action='update'" & vbCr & vbTab & "begin" & vbCr & vbTab
            '-------------------------------
            'do update vào store procedure
            '-------------------------------
            SH_Store_Procedure = SH_Store_Procedure & vbTab & "update " & Name_Table & " set"
            Dim h As Integer
            For h = 0 To Ar_Col.Count - 1
                If Ar_Col(h) <> Identity_Field Then
                    SH_Store_Procedure = SH_Store_Procedure + vbCr + vbTab + vbTab + vbTab + Ar_Col(h) + " = @" + Ar_Col(h) + ", "
                End If
            Next
            ' The delete branch and the closing "end" of the procedure follow in one step, with
            ' nothing selected afterwards.
            SH_Store_Procedure = Microsoft.VisualBasic.Left(SH_Store_Procedure, Len(SH_Store_Procedure) - 2) & vbCr & vbTab & vbTab & SH_UPDATE & vbCr & vbTab & "end" & vbCr & vbTab & "else" & vbCr & vbTab & "if @action='delete'" & vbCr & vbTab & "begin" & vbCr & vbTab & vbTab
            '-------------------------------
            'do delete vào store procedure
            '-------------------------------
            SH_Store_Procedure = SH_Store_Procedure & "delete " & Name_Table & " " & SH_DELETE & vbCr & vbTab & "end" & vbCr & "end "

            Run_Sql(SH_Store_Procedure, True, ShowError)
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return False
        End Try
        Return True
    End Function


    ''' <summary>
    ''' Depth-first and parent before children; unlike Full_Ar_Controls, it descends into every
    ''' control that has children, whatever its type.
    ''' </summary>
    Private Shared Sub Add_All_Tags_To_AR(ByVal Ctrl As Control)
        Add_Tag(Ctrl)
        If Ctrl.Controls.Count > 0 Then
            For i As Integer = 0 To Ctrl.Controls.Count - 1 Step 1
                Add_All_Tags_To_AR(Ctrl.Controls(i))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Each branch sends a value only when the control's Tag is non-empty, and the Tag is the name
    ''' passed to Fill_Store_Procedure.
    ''' </summary>
    Private Shared Sub Add_Tag(ByVal C As Control)
        Dim separators As Char() = New [Char]() {",", "-", ";"}
        If TypeOf C Is RALDATEC_ComboBox AndAlso C.Tag <> "" Then
            Dim CMBX As New RALDATEC_ComboBox
            CMBX = C
            Dim DsTag As String()
            Dim dsfield As String()
            ' Tag and U_SaveField are split on comma, dash or semicolon and paired by position.
            ' For example, Tag "A;B" with U_SaveField "X;Y" sends U_GetItem("X") as A and
            ' U_GetItem("Y") as B.
            DsTag = C.Tag.ToString().Split(separators)
            dsfield = (DirectCast(C, RALDATEC_ComboBox).U_SaveField + "").Split(separators)
            ' When both lists are non-empty but differ in length, this pairing sends nothing.
            If CMBX.Tag <> "" And DirectCast(C, RALDATEC_ComboBox).U_SaveField + "" <> "" And DsTag.Length = dsfield.Length Then
                For i As Integer = LBound(DsTag) To UBound(DsTag)
                    Fill_Store_Procedure(0, DsTag(i).Trim, CMBX.U_GetItem(dsfield(i), True))
                Next
            End If

            ' Without U_SaveField, the whole Tag receives the combo's displayed text.
            If CMBX.Tag <> "" And DirectCast(C, RALDATEC_ComboBox).U_SaveField + "" = "" Then
                Fill_Store_Procedure(0, CMBX.Tag, C.Text)
            End If
        End If
        If TypeOf C Is RALDATEC_TextBoxExc Then
            If C.Tag <> "" Then
                Dim txt As RALDATEC_TextBoxExc = C
                Dim Obj As Object
                ' Blank text becomes DBNull when U_GetItemCanNull is set and an empty string
                ' otherwise. Only non-blank text goes through U_GetItemMy.
                If txt.Text.Trim = "" Then
                    If DirectCast(C, RALDATEC_TextBoxExc).U_GetItemCanNull Then
                        Fill_Store_Procedure(0, txt.Tag, DBNull.Value)
                    Else

                        Fill_Store_Procedure(0, txt.Tag, "")

                    End If
                Else
                    Obj = txt.U_GetItemMy(txt.U_SaveField)

                    Fill_Store_Procedure(0, txt.Tag, Obj)
                End If
                ' Returns once the text box is handled; the remaining type checks are in the Else
                ' branch anyway.
                Exit Sub
            End If
        ElseIf TypeOf C Is RALDATEC_TextBox Then
            If C.Tag <> "" Then
                Dim txt As RALDATEC_TextBox = C
                ' For this text type, thousands separators are stripped, so "1,234,567" is sent as
                ' "1234567".
                If txt.U_Type_Text = Get_Noe.So Then
                    Fill_Store_Procedure(0, txt.Tag, txt.Text.Replace(",", ""))
                Else
                    Fill_Store_Procedure(0, txt.Tag, txt.Text)
                End If
                Exit Sub
            End If
        Else
            If (TypeOf C Is TextBox) Or (TypeOf C Is MaskedTextBox) Or (TypeOf C Is ComboBox) Or (TypeOf C Is Label) Then
                If C.Tag <> "" Then
                    Fill_Store_Procedure(0, C.Tag, C.Text)

                End If
            End If
            If TypeOf C Is CheckBox Then
                If C.Tag <> "" Then
                    ' The CheckState enum value is sent, so an indeterminate box gives a third
                    ' value besides checked and unchecked.
                    Fill_Store_Procedure(0, C.Tag, DirectCast(C, CheckBox).CheckState)
                End If
            End If
            If TypeOf C Is KryptonCheckBox Then
                If C.Tag <> "" Then
                    Fill_Store_Procedure(0, C.Tag, CType(C, KryptonCheckBox).CheckState)
                End If
            End If
            If TypeOf C Is KryptonColorButton Then
                If C.Tag <> "" Then
                    ' An unset colour is sent as Color.Transparent's ARGB value instead of
                    ' Color.Empty's.
                    If CType(C, ComponentFactory.Krypton.Toolkit.KryptonColorButton).SelectedColor = Color.Empty Then
                        Fill_Store_Procedure(0, C.Tag, Color.Transparent.ToArgb)
                    Else
                        Fill_Store_Procedure(0, C.Tag, CType(C, ComponentFactory.Krypton.Toolkit.KryptonColorButton).SelectedColor.ToArgb)

                    End If
                End If
            End If

            ' U_SavePath decides whether the picture's path or its bytes are sent.
            If TypeOf C Is RALDATEC_PictureBox AndAlso C.Tag <> "" Then
                If CType(C, RALDATEC_PictureBox).U_SavePath Then
                    Fill_Store_Procedure(0, C.Tag, CType(C, RALDATEC_PictureBox).U_PathPicture)
                Else
                    Fill_Store_Procedure(0, C.Tag, CType(C, RALDATEC_PictureBox).U_GetPictureBytes)
                End If
            End If
        End If
    End Sub


#End Region

#Region " Set Tab Index "

    ''' <summary>
    ''' Ar_C is shared class state, cleared and refilled on each call, so its contents reflect only
    ''' the last form processed.
    ''' </summary>
    Public Shared Sub Main_Set_TabIndexs(ByVal frm As Form)
        Dim I As Integer
        Dim J As Integer
        Dim C As Control
        ' xóa mảng
        Ar_C.Clear()
        'đưa control vào mảng
        Full_Ar_Controls(frm)
        'sắp xếp control
        For I = 0 To Ar_C.Count - 1 Step 1
            ' Every ordered pair (I, J) is tested, including J below I, and swapped whenever
            ' Is_C1_First returns True for the pair as it currently stands.
            For J = 0 To Ar_C.Count - 1 Step 1
                If Is_C1_First(Ar_C(I), Ar_C(J)) = True Then
                    C = Ar_C(I)
                    Ar_C(I) = Ar_C(J)
                    Ar_C(J) = C
                End If
            Next
        Next
        ' TabIndex is set to the list position. WinForms compares TabIndex only among siblings, so
        ' the global numbering still orders controls within each container.
        For I = 0 To Ar_C.Count - 1 Step 1
            CType(Ar_C(I), Control).TabIndex = I
        Next
    End Sub

    ''' <summary>
    ''' Every visited control is added, including the form itself.
    ''' </summary>
    Private Shared Sub Full_Ar_Controls(ByVal C As Control)
        Dim C1 As Control
        Ar_C.Add(C)
        ' Only Panel, GroupBox and Form are opened. A control of any other container type is
        ' listed, but its children are not.
        If TypeOf C Is Panel Or TypeOf C Is GroupBox Or TypeOf C Is Form Then
            For Each C1 In C.Controls
                Full_Ar_Controls(C1)
            Next
        End If
    End Sub

#End Region

End Class
