Imports System.Drawing
Imports System.Windows.Forms
Imports Common.CLS_Main
Imports System.Data.SqlClient
Imports System.Management

Partial Public Class CLS_Main

    ''' <summary>
    ''' Decides the swap in the sort in Main_Set_TabIndexs. Tops within 3 pixels count as one row,
    ''' and then C1 wins only when it lies further right. Otherwise C1 wins when it is higher.
    ''' Example: C1 at Top 100, Left 200 and C2 at Top 102, Left 50 share a row, so the result is
    ''' True.
    ''' </summary>
    Private Shared Function Is_C1_First(ByVal C1 As Control, ByVal C2 As Control) As Boolean
        If Math.Abs(C1.Top - C2.Top) <= 3 Then
            If C1.Left > C2.Left Then
                Return True
            End If
        Else
            If C1.Top < C2.Top Then Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Commas are stripped and Val reads the leading number, which is then regrouped. For example,
    ''' "1234,567" becomes "1,234,567". Val stops at the first character it cannot read, and the #
    ''' placeholders round away any fraction.
    ''' </summary>
    Public Shared Function Is_number2(ByVal Num As String) As String
        Num = Format(Num.Replace(",", ""))
        Num = Format(Val(Num), "###,###,###")
        Return Num
    End Function
    ''' <summary>
    ''' Only Panels, GroupBoxes and Forms are searched, so text boxes inside other containers keep
    ''' their text. A MaskedTextBox is reset to the blank date layout, which IS_FREE_DATE treats as
    ''' empty.
    ''' </summary>
    Public Shared Sub Free_All_Texts(ByVal C As Control)
        Dim c1 As Control
        If TypeOf C Is Panel Or TypeOf C Is GroupBox Or TypeOf C Is Form Then
            For Each c1 In C.Controls
                Free_All_Texts(c1)
            Next
        End If
        If TypeOf C Is TextBox Then
            C.Text = ""
        End If
        If TypeOf C Is MaskedTextBox Then
            C.Text = "  /  /  "
        End If
    End Sub
    ''' <summary>
    ''' Unlike Free_All_Texts, this descends into every container. Each control is handled before
    ''' its children.
    ''' </summary>
    Public Shared Sub Set_Az_Ta_Msks(ByVal Ctrl As Control)
        Set_Txt_Msk(Ctrl)
        If Ctrl.Controls.Count > 0 Then
            For I As Integer = 0 To Ctrl.Controls.Count - 1
                Set_Az_Ta_Msks(Ctrl.Controls(I))
            Next
        End If
    End Sub
    ''' <summary>
    ''' The name test ignores case. A name containing both an _AZ/_AS part and _TA ends up with
    ''' REC_USER.Date_App, because that assignment runs last.
    ''' </summary>
    Private Shared Sub Set_Txt_Msk(ByVal C As Control)
        If TypeOf C Is MaskedTextBox Then
            If InStr(UCase(C.Name), "_AZ") > 0 Or InStr(UCase(C.Name), "_AS") > 0 Then
                C.Text = REC_USER.Sal_Mali_App + "/01/01"
            End If
            If InStr(UCase(C.Name), "_TA") > 0 Then
                C.Text = REC_USER.Date_App
            End If
        End If
    End Sub

    ''' <summary>
    ''' Semicolons and dashes are turned into commas, so "80;120-60" sets columns 0, 1 and 2 to 80,
    ''' 120 and 60. Columns beyond the list keep their width. A non-numeric or empty item, or more
    ''' widths than columns, raises an error. That error is caught, and widths already set stay set.
    ''' </summary>
    Public Shared Sub Set_dg_Columns_Wide(ByVal Dg As DataGridView, ByVal S As String, Optional ByVal ShowError As Boolean = True)
        Try
            S = S.Replace(";", ",").Replace("-", ",")
            Dim Sp, Num As Integer
            Num = 0
            While S <> ""
                Sp = InStr(S, ",")
                Dim W As Integer
                If Sp = 0 Then
                    W = CInt(S)
                    S = ""
                Else
                    W = CInt(Left(S, Sp - 1))
                    S = Right(S, Len(S) - Sp)
                End If
                Dg.Columns(Num).Width = W
                Num = Num + 1
            End While
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
        End Try
    End Sub

    ''' <summary>
    ''' The image goes through a temporary JPEG file, which is read back into a byte array and sent
    ''' as a SQL parameter. The stream is opened before the Try, so a failure creating the file is
    ''' not caught here.
    ''' </summary>
    Public Shared Function Save_Pic_To_Db(ByVal Pic As PictureBox, Optional ByVal File_Name As String = "Temp.tmp", Optional ByVal Table_Name As String = "ITITLE", Optional ByVal Field_Name As String = "joz", Optional ByVal Chek_Temp_Table As Boolean = True, Optional ByVal ShowError As Boolean = True) As Boolean
        Dim sFile As New IO.FileStream(File_Name, IO.FileMode.Create)
        Try
            Pic.BackgroundImage.Save(sFile, System.Drawing.Imaging.ImageFormat.Jpeg)
            ' The array is sized from the stream length after the save, which gives one slot per
            ' written byte because the upper bound is Length - 1.
            Dim buffer(sFile.Length - 1) As Byte
            sFile.Position = 0
            sFile.Read(buffer, 0, buffer.Length)
            sFile.Close()
            ' When the table has no rows, one is inserted with Field_Name set to '1'. Without it,
            ' the UPDATE below would change nothing.
            If Chek_Temp_Table AndAlso Val(Get_return_Sql("select count(*) from " + Table_Name, True, True)) <= 0 Then
                Run_Sql("insert into " & Table_Name & " (" & Field_Name & ") values('1')", True, True)
            End If
            Dim CMD As New SqlCommand("", SQL_CONNECTION)
            ' The UPDATE has no WHERE clause, so the pic column of every row in Table_Name
            ' receives the image.
            CMD.CommandText = "update " & Table_Name & " set pic=@arm"
            CMD.Parameters.AddWithValue("@arm", CType(buffer, Object))
            ' Run_Sql and Get_return_Sql leave SQL_CONNECTION closed; the update needs it open.
            SQL_CONNECTION.Open()
            CMD.ExecuteNonQuery()
            SQL_CONNECTION.Close()
            Clear_Field_And_Value_Store_Procedure()
            Return True
        Catch ex As Exception
            ' The stream is closed on this path as well, so the file is not left open after an
            ' error.
            ShowError_Handle(ex, ShowError)
            sFile.Close()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Centres an item of the given Height between StartY and EndY. For example, 0, 100 and 20 give
    ''' 50 - 10 = 40. The "/" divisions are floating point, and the result is converted to Integer
    ''' on assignment.
    ''' </summary>
    Public Shared Function Get_New_Top(ByVal StartY As Integer, ByVal EndY As Integer, ByVal Height As Integer) As Integer
        Get_New_Top = ((StartY + EndY) / 2) - Height / 2
    End Function
    ''' <summary>
    ''' The checks run in this order: an untouched mask is tested first, then validity through
    ''' is_date, and only a valid date is rewritten by SET_OK_DATE. An empty mask passes only when
    ''' Allow_free is set.
    ''' </summary>
    Public Shared Function Check_Msk_Date(ByVal MSK As MaskedTextBox, Optional ByVal Do_Focus As Boolean = True, Optional ByVal Do_Msg As Boolean = True, Optional ByVal Msg As String = "تاریخ وارد شده معتبر نمیباشد", Optional ByVal Allow_free As Boolean = True, Optional ByVal Set_OOk_Datee As Boolean = True) As Boolean
        If IS_FREE_DATE(MSK.Text) Then
            If Allow_free Then
                Return True
            Else
                If Do_Msg Then MsgBox("تاریخ را وارد نمائید", MsgBoxStyle.Information)
                If Do_Focus Then MSK.Focus()
                Return False
            End If
        End If
        If Not is_date(MSK.Text, True) Then
            If Do_Msg Then MsgBox(Msg, MsgBoxStyle.Information)
            If Do_Focus Then MSK.Focus()
            Return False
        End If
        SET_OK_DATE(MSK)
        Return True
    End Function
    ''' <summary>
    ''' Text made only of spaces counts as empty because of Trim.
    ''' </summary>
    Public Shared Function Check_one_Object(ByVal Obj As Control, ByVal Msg As String, Optional ByVal Do_Msg As Boolean = True, Optional ByVal Do_Focus As Boolean = True) As Boolean
        If Trim(Obj.Text) = "" Then
            If Do_Msg Then MsgBox(Msg, MsgBoxStyle.Information)
            If Do_Focus Then Obj.Focus()
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' S lists column indexes wrapped in apostrophes, such as "'0','3'". Those columns are hidden
    ''' and every other column is shown. The apostrophes keep '1' from matching inside '11'.
    ''' </summary>
    Public Shared Sub Set_dg_Columns_Visible(ByRef Dg As DataGridView, ByVal S As String)
        For I As Integer = 0 To Dg.ColumnCount - 1
            If InStr(S, "'" & I.ToString & "'") > 0 Then
                Dg.Columns(I).Visible = False
            Else
                Dg.Columns(I).Visible = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' The "\" operator rounds the product to a whole number and then divides without a remainder.
    ''' For example, 1999 at 15% gives 29985 \ 100 = 299, so "1700" is returned.
    ''' </summary>
    Public Shared Function Fun_Darsad_Calc(ByVal Ghimat As Double, ByVal Darsad As Integer) As String
        Return Ghimat - (Ghimat * Darsad) \ 100
    End Function
    ''' <summary>
    ''' The full bounds of the primary screen are used, not its working area. For example, an
    ''' 800x600 form on a 1920x1080 screen gets Left 560 and Top 240.
    ''' </summary>
    Public Shared Sub SET_FORM_IN_CENTER(ByVal FRM As System.Windows.Forms.Form)
        Dim W, H As Long
        W = Screen.PrimaryScreen.Bounds.Width
        H = Screen.PrimaryScreen.Bounds.Height
        FRM.Left = W \ 2 - FRM.Width \ 2
        FRM.Top = H \ 2 - FRM.Height \ 2
    End Sub


    ''' <summary>
    ''' The slashes are removed before Val, which also drops leading zeros. For example, "02/05/14"
    ''' becomes the number 20514 before formatting.
    ''' </summary>
    Public Shared Function MyFormat_Date(ByVal Adad As String) As String
        Adad = Format(Adad.Replace("/", ""))
        Dim S As String = Format(Val(Adad), "##,##,##")
        Return S
    End Function


    ''' <summary>
    ''' Text is reformatted only when its length is above 2 and no more than Tol. The colons are
    ''' removed and a colon is placed before the last two digits, so "1230" gives "12:30" and "930"
    ''' gives "9:30".
    ''' </summary>
    Public Shared Function Is_Time_Format(ByVal T As TextBox, ByVal Tol As Integer) As Object
        If T.Text.Length <= Tol AndAlso T.Text.Length > 2 Then
            T.SelectionStart = T.TextLength
            Dim N As String
            N = Format(T.Text.Replace(":", ""))
            T.Text = Format(Val(N), "##:##")
        End If
        Return T.Text
    End Function

    ''' <summary>
    ''' Tol is raised by half to leave room for the separators, so 6 becomes 9. SendKeys sends End
    ''' to whichever control has focus. "140512" becomes "14/05/12".
    ''' </summary>
    Public Shared Function Is_Date_Format(ByVal T As TextBox, ByVal Tol As Integer) As Object
        Tol = Tol + Tol \ 2
        If T.Text.Length <= Tol AndAlso T.Text.Length > 2 Then
            SendKeys.Send("{END}")
            Dim N As String
            N = Format(T.Text.Replace("/", ""))
            T.Text = Format(Val(N), "##/##/##")
        End If
        Return T.Text
    End Function
    ''' <summary>
    ''' For example, 7 gives "07" and 12 gives "12". The Integer result is converted to String
    ''' implicitly.
    ''' </summary>
    Public Shared Function ADD_ZEROO(ByVal N As Integer) As String
        If N < 10 Then Return "0" & N
        Return N
    End Function
    ''' <summary>
    ''' Trimming the blank mask "  /  /  " leaves "/  /". Any other spacing between the slashes is
    ''' not treated as empty.
    ''' </summary>
    Public Shared Function IS_FREE_DATE(ByVal MDATE As String) As Boolean
        If Trim(MDATE) = "/  /" Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Expects day, month and year parts at positions 1-2, 4-5 and 7-8. Each part is read with Val
    ''' and padded, so "1 /2 /09" becomes "01/02/09". Invalid or blank input leaves the control
    ''' untouched.
    ''' </summary>
    Public Shared Sub SET_OK_DATE(ByVal MSK As MaskedTextBox)
        Dim STR As String = MSK.Text
        If Not is_date(STR, True) Or IS_FREE_DATE(STR) Then Exit Sub
        STR = ADD_ZEROO(Val(Mid(STR, 1, 2))) + "/" + ADD_ZEROO(Val(Mid(STR, 4, 2))) + "/" + ADD_ZEROO(Val(Mid(STR, 7, 2)))
        MSK.Text = STR
    End Sub
    ''' <summary>
    ''' This string form of SET_OK_DATE returns "" where the control form would leave the text
    ''' unchanged.
    ''' </summary>
    Public Shared Function SET_OK_DATE(ByVal STR As String) As String
        If Not is_date(STR, True) Or IS_FREE_DATE(STR) Then Return ""
        STR = ADD_ZEROO(Val(Mid(STR, 1, 2))) + "/" + ADD_ZEROO(Val(Mid(STR, 4, 2))) + "/" + ADD_ZEROO(Val(Mid(STR, 7, 2)))
        Return STR
    End Function
    ''' <summary>
    ''' Returns False when any visible, enabled TextBox is empty or any MaskedTextBox still shows
    ''' the blank date. CM receives the one with the lowest TabIndex. CM is left untouched when
    ''' nothing is missing.
    ''' </summary>
    Public Shared Function Check_Text_ALL(ByVal FRM As Form, ByRef CM As Control) As Boolean
        Dim c, C1 As Control
        Check_Text_ALL = True
        Dim IS_FIRST As Boolean = True
        ' Trimming first makes whitespace-only boxes count as empty below. It reaches only the
        ' form's direct children and the children of its Panels.
        For Each c In FRM.Controls
            If TypeOf c Is TextBox Then
                c.Text = Trim(c.Text)
            End If
            If TypeOf c Is Panel Then
                For Each C1 In c.Controls
                    If TypeOf C1 Is TextBox Then
                        C1.Text = Trim(C1.Text)
                    End If
                Next
            End If
        Next
        For Each c In FRM.Controls
            If TypeOf c Is TextBox And c.Text = "" And c.Visible And c.Enabled Then
                If IS_FIRST Then
                    CM = c
                    IS_FIRST = False
                Else
                    ' The TabIndex values compared here can come from different parents, because
                    ' panel children compete with top-level controls.
                    If CM.TabIndex > c.TabIndex Then CM = c
                End If
                Check_Text_ALL = False
            End If
            If TypeOf c Is MaskedTextBox And Trim(c.Text) = "/  /" And c.Visible And c.Enabled Then
                If IS_FIRST Then
                    CM = c
                    IS_FIRST = False
                Else
                    If CM.TabIndex > c.TabIndex Then CM = c
                End If
                Check_Text_ALL = False
            End If
            If TypeOf c Is Panel Then
                For Each C1 In c.Controls
                    If TypeOf C1 Is TextBox And C1.Text = "" And C1.Visible And C1.Enabled Then
                        If IS_FIRST Then
                            CM = C1
                            IS_FIRST = False
                        Else
                            If CM.TabIndex > C1.TabIndex Then CM = C1
                        End If
                        Check_Text_ALL = False
                    End If
                    If TypeOf C1 Is MaskedTextBox And Trim(C1.Text) = "/  /" And C1.Visible And C1.Enabled Then
                        If IS_FIRST Then
                            CM = C1
                            IS_FIRST = False
                        Else
                            If CM.TabIndex > C1.TabIndex Then CM = C1
                        End If
                        Check_Text_ALL = False
                    End If
                Next
            End If
        Next
    End Function

    ''' <summary>
    ''' Gives the same result as Is_number2.
    ''' </summary>
    Public Shared Function Add_Simicolon_to_Num(ByVal N As String) As String
        N = Format(N.Replace(",", ""))
        Dim S As String = Format(Val(N), "###,###,###")
        Return S
    End Function

    ''' <summary>
    ''' Image.FromFile keeps the file locked while the image is in use, unlike the stream copy in
    ''' Load_Pic_To_PictureBox. A missing file still returns True, and the image is cleared only
    ''' when Set_Nothing is set.
    ''' </summary>
    Public Shared Function Set_Background_Image_Frm_Main(ByVal Ctrl As Control, ByVal File_Path As String, Optional ByVal Set_Nothing As Boolean = True, Optional ByVal ShowError As Boolean = True) As Boolean
        Try
            If My.Computer.FileSystem.FileExists(File_Path) Then
                Ctrl.BackgroundImage = Image.FromFile(File_Path)
            Else
                If Set_Nothing Then Ctrl.BackgroundImage = Nothing
            End If
            Return True
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A missing file clears the picture and returns False. Any other failure also returns False,
    ''' but without a message and without changing the current picture.
    ''' </summary>
    Public Shared Function Load_Pic_To_PictureBox(ByVal Image_Path As String, ByVal Pic As PictureBox) As Boolean
        Try
            If My.Computer.FileSystem.FileExists(Image_Path) Then
                'Puts the image file into the file stream
                'so you don't lock the original file
                Using fs As New System.IO.FileStream(Image_Path, IO.FileMode.Open, IO.FileAccess.Read)
                    'Put a copy of the picture into the picture box, as the stream closes below
                    Using Img As Image = System.Drawing.Bitmap.FromStream(fs)
                        Pic.BackgroundImage = New Bitmap(Img)
                    End Using
                End Using
                Return True
            Else
                Pic.BackgroundImage = Nothing
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns Nothing both for a missing file and for one that cannot be read as an image.
    ''' </summary>
    Public Shared Function Load_Pic_To_Image(ByVal Image_Path As String) As Image
        Dim Imagee As Image = Nothing
        Try
            If My.Computer.FileSystem.FileExists(Image_Path) Then
                'Puts the image file into the file stream
                'so you don't lock the original file
                Using fs As New System.IO.FileStream(Image_Path, IO.FileMode.Open, IO.FileAccess.Read)
                    Using Img As Image = System.Drawing.Bitmap.FromStream(fs)
                        Imagee = New Bitmap(Img)
                    End Using
                End Using
            End If
            Return Imagee
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds a zero-padded 24-hour time such as "09:05:03".
    ''' </summary>
    Public Shared Function Get_time() As String
        Get_time = Right("00" + CStr(Hour(Now)), 2) + ":" + Right("00" + CStr(Minute(Now)), 2) + ":" + Right("00" + CStr(Second(Now)), 2)
    End Function
    ''' <summary>
    ''' The expected answer comes from the current hour and minute. At 14:37:05, "143705" is cut to
    ''' "1437" and halved with integer division to 718. The prompt's title shows a number computed
    ''' from that answer, and the typed text must equal it exactly.
    ''' </summary>
    Public Shared Function Get_Pwd_Time() As Boolean
        Dim T As String = Get_time()
        T = T.Replace(":", "") 'وقت سیستم
        T = Left(T, 4) '4 رقم اول از وقت سیستم
        T = Val(T) \ 2   'تقسیم بر 2 اراروک
        Dim S As String
        S = InputBox("Enter Password : ", Val(T) * 8 + 123456, "")
        If S = T Then Return True
        Return False
    End Function

    Public Shared Function Add_One_User(Optional ByVal ShowMsg As Boolean = True, Optional ByVal ShowError As Boolean = False) As Boolean
        Try
            ' Any existing noe='2' row named "1" is removed first, so repeated calls keep just one
            ' such user.
            Run_Sql("delete T_CODING where name1='1' and noe='2' ", True, ShowError)
            Clear_Field_And_Value_Store_Procedure()
            Fill_Store_Procedure(0, "action", "insert")
            Fill_Store_Procedure(0, "noe", "2")
            Fill_Store_Procedure(0, "code_p", 0)
            ' The new code_d is one more than the highest existing noe='2' code, or 1 when there
            ' is none.
            Fill_Store_Procedure(0, "code_d", Get_return_Sql("select isnull(max(code_d),0)+1 from T_CODING where noe='2' ", True, True))
            Fill_Store_Procedure(0, "name1", "1")
            Fill_Store_Procedure(0, "name2", Fun_Hashing("1", 0, False))
            Fill_Store_Procedure(0, "name5", Replicate("1", 1000))
            Fill_Store_Procedure(0, "name6", Replicate("1", 2000))
            Run_Store_Procedure_Auto("T_CODING", "SP_T_CODING", ShowError)
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return False
        End Try
        ' The message appears only when no exception reached the Catch.
        If ShowMsg Then MessageBox.Show("کاربر 1 با رمز عبور 1 به سیستم اضافه شد", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return True
    End Function
    ''' <summary>
    ''' For example, ("1", 3) gives "111". A count of zero or less gives "".
    ''' </summary>
    Public Shared Function Replicate(ByVal S As String, ByVal Ted As Integer) As String
        Dim Tmp As String = ""
        For I As Integer = 1 To Ted
            Tmp += S
        Next
        Return Tmp
    End Function


    ''' <summary>
    ''' Keeps everything up to and including the last backslash. "C:\Data\Backup\file.bak" yields
    ''' "C:\Data\Backup\", and that folder must exist. A path with no backslash is rejected.
    ''' </summary>
    Public Shared Function Check_Dir(ByVal Path As String, ByVal Do_Msg As Boolean, Optional ByVal ShowError As Boolean = True) As Boolean
        Try
            Dim Pos As Integer
            Dim S As String = Path
            Pos = 0
            Dim Dir As String = ""
            While S.Length > 0
                If InStr(S, "\") <= 0 Then Exit While
                Pos = InStr(S, "\")
                Dir += Left(S, Pos)
                ' Continues with the text after the backslash just found, so Dir grows one folder
                ' at a time.
                S = Mid(S, Pos + 1, S.Length - Pos + 1)
            End While
            If Pos <= 0 Or Dir.Length <= 0 Then
                If Do_Msg Then MsgBox("مسیر تعیین شده معتبر نمی باشد" & vbCr & Dir, MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.Exclamation)
                Return False
            End If
            If Not My.Computer.FileSystem.DirectoryExists(Dir) Then
                If Do_Msg Then MsgBox("مسیر تعیین شده وجود ندارد" & vbCr & Dir, MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.Exclamation)
                Return False
            End If
            Return True
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Uses the same apostrophe-quoted index list as Set_dg_Columns_Visible. Listed columns get
    ''' "N0", which adds group separators and shows no decimals. Other columns keep their format.
    ''' </summary>
    Function ADD_SIMICOLUN_TO_DG(ByVal DG As DataGridView, ByVal S As String, Optional ByVal ShowError As Boolean = True) As Boolean
        Try
            For I As Integer = 0 To DG.ColumnCount - 1
                If InStr(S, "'" & I.ToString & "'") > 0 Then
                    DG.Columns(I).DefaultCellStyle.Format = "N0"
                End If
            Next
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Every character except an apostrophe comes back unchanged.
    ''' </summary>
    Public Shared Function FILTER_SQL_STRING(ByVal c As Char) As Char
        If InStr("'", CStr(c)) > 0 Then c = ""
        Return c
    End Function
    ''' <summary>
    ''' Searches the tree depth-first for a node whose Name equals Key and returns its index path
    ''' joined by "-". For example, child 0 of root 2 gives "2-0", and no match gives "". Along the
    ''' way, M_TREE_STRING is rebuilt with one "1" or "0" per visited node, stopping at the match.
    ''' When Chek_It is set, each visited node is first set to Chek.
    ''' </summary>
    Public Shared Function Fun_Is_In_This_Tree(ByVal Tree As TreeView, ByVal Key As String, ByVal Chek As Boolean, ByVal Chek_It As Boolean) As String
        M_TREE_STRING = ""
        For I As Integer = 0 To Tree.Nodes.Count - 1
            If Chek_It Then Tree.Nodes(I).Checked = Chek
            M_TREE_STRING += IIf(Tree.Nodes(I).Checked, "1", "0")
            Dim S As String = Fun_Is_In_This_Node(Key, Tree.Nodes(I), Chek, Chek_It)
            If S <> "" Then
                Return S
            End If
        Next
        Return ""
    End Function
    ''' <summary>
    ''' Each node's own check flag is recorded by its caller, before this runs for it.
    ''' </summary>
    Public Shared Function Fun_Is_In_This_Node(ByVal Key As String, ByVal Nod As TreeNode, ByVal Chek As Boolean, ByVal Chek_It As Boolean) As String
        Dim S As String = ""
        If Nod.Name = Key Then
            Return Nod.Index
        End If
        For I As Integer = 0 To Nod.Nodes.Count - 1
            If Chek_It Then Nod.Nodes(I).Checked = Chek
            M_TREE_STRING += IIf(Nod.Nodes(I).Checked, "1", "0")
            S = Fun_Is_In_This_Node(Key, Nod.Nodes(I), Chek, Chek_It)
            If S <> "" Then
                ' Each level puts its own index in front, which builds the path from the root
                ' down.
                Return Nod.Index & "-" & S
            End If
        Next
        If S = "" Then
            Return ""
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Every top-level menu tree is searched, so the item goes under each matching menu found.
    ''' </summary>
    Public Shared Function Fun_Add_New_Menu(ByVal Menu As MenuStrip, ByVal KeyFind As String, ByVal KeyAdd As ToolStripMenuItem) As Boolean
        For K As Integer = 0 To Menu.Items.Count - 1
            Add_New_Menu(Menu.Items(K), KeyFind, KeyAdd)
        Next
    End Function
    ''' <summary>
    ''' Names match regardless of case. An item whose text is "-" is replaced by a new separator.
    ''' Once a menu matches, its own children are not searched.
    ''' </summary>
    Private Shared Function Add_New_Menu(ByVal Mnu As ToolStripMenuItem, ByVal Name_Find As String, ByVal ItemAdd As ToolStripItem, Optional ByVal ShowError As Boolean = True) As Boolean
        Try
            If Mnu.Name.ToUpper = Name_Find.ToUpper Then
                If ItemAdd.Text.Trim = "-" Then
                    Mnu.DropDownItems.Add(New ToolStripSeparator)
                Else
                    Mnu.DropDownItems.Add(ItemAdd)
                End If
                Return True
            End If
            Dim Itm As ToolStripItem
            For Each Itm In Mnu.DropDownItems
                If TypeOf Itm Is ToolStripMenuItem Then
                    Add_New_Menu(Itm, Name_Find, ItemAdd)
                End If
            Next
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

End Class
