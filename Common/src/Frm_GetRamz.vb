''' <summary>
''' Login dialog that checks a user code and password against T_USERS and, on success, fills
''' CLS_Main.REC_USER with the session's user data. The constructor records exempt codes and modes,
''' and Load sets the date and a sum captcha, optionally auto-filling the fields. Leaving the code
''' field looks up the name and active flag. The OK click checks, in order, the date format, empty
''' fields, the captcha answer and the per-code failure count, then the password hash. A code with
''' two recorded failures is deactivated on its next attempt unless it is exempt. Setting
''' DialogResult ends the modal dialog with OK or Cancel.
''' </summary>
Public Class Frm_GetRamz

    Private mAutoConnect As Boolean
    Private mExceptLockUsers As String
    Private mAutoComplate As Boolean
    Dim ar_list As New ArrayList
    Sub New(Optional ByVal pAutoConnect As Boolean = False, Optional ByVal pExceptLockUsers As String = "", Optional ByVal pAutoComplate As Boolean = False)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mAutoConnect = pAutoConnect
        mExceptLockUsers = pExceptLockUsers
        mAutoComplate = pAutoComplate
        ' Split always returns at least one element, so an empty exemption string adds one empty
        ' entry. Entries are kept exactly as typed, so "a, b" stores " b", which will not match
        ' the code "b".
        Dim a() As String
        a = mExceptLockUsers.Split(","c)
        Try
            For i = LBound(a) To UBound(a)
                ar_list.Add(a(i))
            Next
        Catch ex As Exception

        End Try
    End Sub
    Dim mName As String
    ''' <summary>
    ''' Runs when focus leaves the code box and is also called directly by SetAutoLogin. Any
    ''' database or reader error is swallowed, leaving the fields as they were.
    ''' </summary>
    Public Sub t_code_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles t_code.Leave
        Dim myReader As Object = CLS_Main.Run_Sql_Reader("select active , name from T_USERS where code='" & t_code.Text.Replace("'", "''") & "'", True)
        Try
            If myReader.HasRows = True Then
                myReader.read()
                ' Val turns a null or non-numeric active value into 0, so such users are treated
                ' as blocked; clearing the code then stops c_ok from proceeding.
                If Val(myReader.Item("active").ToString) = 0 Then
                    MessageBox.Show("این کاربر غیر فعال شده است لطفا با مدیر سیستم تماس بگیرید", "User is blocked." _
                             , MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    t_code.Text = ""
                    Exit Sub
                End If
                mName = myReader.Item("name").ToString
                ' In auto-connect mode t_name is hidden, so the name is only kept in mName for
                ' REC_USER.
                If mAutoConnect = False Then
                    t_name.Text = mName
                End If
            Else
                t_name.Text = ""
                mName = ""
            End If

        Catch ex As Exception

        End Try
    End Sub
    Private Sub c_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_exit.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' Must run after DrawCapcha, because it copies the current captcha answer into t_ans so that
    ''' the check in c_ok passes. It returns False if any step throws.
    ''' </summary>
    Public Function SetAutoLogin() As Boolean
        Try
            t_code.Text = "2"
            t_ramz.Text = "2"
            t_code_Leave(New Object, New EventArgs)
            t_ans.Text = mAnsCap
            CLS_Main.Set_Focus(c_ok, 100)
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function
    Public Function chekdate() As Boolean
        ' If the Shamsi date text has no "/" separator, Split yields a single element and login is
        ' refused.
        Dim a() As String = t_date.Text.Split("/"c)
        If a.Length = 1 Then
            MessageBox.Show("کاراکتر تاریخ غیر مجاز می باشد لطفا از کنترل پنل تنظیم نموده سپس مجدد وارد برنامه شوید", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, _
      MessageBoxDefaultButton.Button1, MessageBoxOptions.RtlReading)
            Return False
        End If
        Return True
    End Function
    Private Sub c_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ok.Click
        If chekdate() = False Then
            Exit Sub
        End If
        If t_code.Text.Trim = "" Or t_ramz.Text = "" Then
            Exit Sub
        End If
        ' Val reads leading digits only, so "19x" counts as 19. A wrong answer draws a new captcha
        ' before the user can retry.
        If Val(t_ans.Text) <> mAnsCap Then
            mAnsCap = DrawCapcha()
            l_message.Visible = True
            t_ramz.Focus()
            Exit Sub
        Else
            l_message.Visible = False
        End If
        ' t is reloaded from mFails for the typed code on each click. The counts live only in this
        ' form instance, so reopening the dialog starts every code at zero.
        If mFails.ContainsKey(t_code.Text) Then t = mFails(t_code.Text) Else t = 0
        ' For example, after two wrong passwords for a code, the third click with a correct
        ' captcha sets active=0 and cancels, unless ar_list contains that exact code.
        If t = 2 Then
            If ar_list.Contains(t_code.Text) = False Then
                CLS_Main.Run_Sql("update T_USERS set active=0 where code='" & t_code.Text.Replace("'", "''") & "' ", False, False)
                DialogResult = Windows.Forms.DialogResult.Cancel
                Exit Sub
            End If
        End If
        Dim myReader As Object
        myReader = CLS_Main.Run_Sql_Reader("select * from T_USERS where code='" & t_code.Text.Replace("'", "''") & "'", True)

        If myReader.HasRows = True Then
            myReader.read()
            Dim mpass As String
            mpass = myReader.Item("pass")
            ' The stored pass column holds the output of CLSHash.Encrypt with these fixed
            ' parameters, so the entered text is run through the same call and the results are
            ' compared as strings.
            If mpass <> CLS_Main.CLSHash.Encrypt(t_ramz.Text, "Pas5pr@se", "s@1tValue", "SHA1", 2, "@1B2c3D4e5F6g7H8", 256) Then
                MessageBox.Show("رمز عبور اشتباه می باشد", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                t += 1
                mFails(t_code.Text) = t
                CLS_Main.Set_Focus(t_ramz, 100)
                Exit Sub
            End If
        Else
            ' An unknown code counts as a failure and shows the same message as a wrong password,
            ' so the two cases look identical to the user.
            t += 1
            mFails(t_code.Text) = t
            MessageBox.Show("رمز عبور اشتباه می باشد", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            CLS_Main.Set_Focus(t_ramz, 100)
            Exit Sub
        End If
        ' Falls back to 0 when the idshakhs column is absent or its value cannot be converted.
        Try
            CLS_Main.REC_USER.User_IDShakhs = myReader.Item("idshakhs").ToString
        Catch ex As Exception
            CLS_Main.REC_USER.User_IDShakhs = 0
        End Try
        CLS_Main.REC_USER.USER_ID = myReader.Item("id").ToString
        CLS_Main.REC_USER.Pass_App = t_ramz.Text
        CLS_Main.REC_USER.User_Code = t_code.Text
        ' Rnd with a positive argument just returns the next value in [0,1), so each factor lies
        ' in [1,2) and the product lies in [1,8).
        CLS_Main.REC_USER.User_Id_App = ((Rnd(1000) + 1) * (Rnd(77) + 1) * (Rnd(50000) + 1))
        CLS_Main.REC_USER.User_Name_App = mName
        CLS_Main.REC_USER.Sal_Mali_App = "00"
        CLS_Main.REC_USER.Date_App = t_date.Text
        CLS_Main.REC_USER.Mojavez_Forms = myReader.Item("f1").ToString
        CLS_Main.REC_USER.Mojavez_Edit = myReader.Item("f2").ToString

        ' The unit and shift lookups only run when the idvahed column exists as bigint, which lets
        ' this login work against databases that lack it.
        If CLS_Main.ChangeDB.Exist_Col_Type("T_USERS", "idvahed", "bigint", False) = True Then
            Dim myReader1 As Object
            myReader1 = CLS_Main.Run_Sql_Reader("select idvahed from T_USERS where code='" & t_code.Text.Replace("'", "''") & "'", True)
            If myReader1.HasRows = True Then
                myReader1.read()
                CLS_Main.REC_USER.User_IdVahed = myReader1.Item("idvahed").ToString
                If CLS_Main.ChangeDB.Exist_Col_Len("T_CODING", "id", "8", False) = True Then

                    CLS_Main.REC_USER.User_NameVahed = CLS_Main.Get_return_Sql("select isnull(name1,'') from T_CODING where id='" & CLS_Main.REC_USER.User_IdVahed & "'", True, True)
                    CLS_Main.REC_USER.User_CodeVahed = CLS_Main.Get_return_Sql("select isnull(code,'') from T_CODING where id='" & CLS_Main.REC_USER.User_IdVahed & "'", True, True)
                End If
                If CLS_Main.ChangeDB.Exist_Col_Len("T_USERS", "idshift", "8", False) = True Then
                    CLS_Main.REC_USER.USER_IdShift = CLS_Main.Get_return_Sql("select top 1 idshift from T_USERS where code='" & t_code.Text.Replace("'", "''") & "' ", True, True)
                Else
                    ' When idshift is missing, the column and a foreign key to T_CODING.id are
                    ' added here, so later logins take the branch above.
                    If CLS_Main.ChangeDB.Exist_Col_Type("T_USERS", "idshift", "bigint", True) = False Then
                        CLS_Main.ChangeDB.AddCol2Table("T_USERS", "idshift", "bigint", "200", "", "", Nothing)
                        CLS_Main.ChangeDB.AddForignKey2Table("T_USERS", "T_CODING", "T_USERS_T_CODING_IDSHIFT", {"idshift"}, {"id"}, "dbo")
                    End If
                End If
            End If
        End If
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Dim ted_key As Integer
    Private Sub Frm_GetRamz_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Only the third Ctrl+Shift+Alt+U press triggers the call. ted_key keeps counting
        ' afterwards, so later presses do nothing.
        If e.Control And e.Shift And e.Alt And e.KeyCode = Keys.U Then
            ted_key += 1
            If ted_key = 3 Then
                If CLS_Main.Get_Pwd_Time = True Then
                    CLS_Main.CLSHash.UpValidSignDlls()
                End If
            End If
        End If
    End Sub
    Private Sub Frm_GetRamz_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        t_name.Visible = Not mAutoConnect
        t_date.Text = CLS_Main.Date.GetDateShamsi(False, True, True)
        mAnsCap = DrawCapcha()
        If mAutoComplate = True Then
            SetAutoLogin()
        End If
    End Sub

    ''' <summary>
    ''' line0 is Round(Rnd*10), in 0..10, and line1 is Round(Rnd*25), in 0..25. For example, 0.34
    ''' and 0.62 give 3 and 16 (15.5 rounds to even), so the label shows 3+16 and the method returns
    ''' 19.
    ''' </summary>
    Public Function DrawCapcha() As Double
        Dim line0 As Double
        Dim line1 As Double

        Dim randdom_str As String = ""
        Dim ans As Double

        line0 = Math.Round(Rnd(20) * 10)
        line1 = Math.Round(Rnd(15) * 25)

        randdom_str = CLS_Main.FZS(line0, False, True) & "+" & CLS_Main.FZS(line1, False, True) & "=؟"
        l_ans.Text = randdom_str
        ans = line0 + line1
        Return ans
    End Function
    Dim t As Integer = 0
    Dim mFails As New System.Collections.Generic.Dictionary(Of String, Integer)
    Dim mAnsCap As Double

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Randomize reseeds the shared Rnd generator from the system timer on each tick, which
        ' changes the sequence that DrawCapcha and the User_Id_App calculation draw from.
        Randomize()
        Dim line0 As Double = Math.Round(Rnd(20) * 10)
        Dim line1 As Double = Math.Round(Rnd(15) * 25)
        Dim ans As Double
        ans = line0 * line1
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Reseeds the same shared generator as Timer1_Tick.
        Randomize()
        Dim line0 As Double = Math.Round(Rnd(210) * 100)
        Dim line1 As Double = Math.Round(Rnd(5) * 250)
        Dim ans As Double
        ans = line0 * line1
    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        ' Reseeds the same shared generator as the other timers.
        Randomize()
        Dim line0 As Double = Math.Round(Rnd(200) * 110)
        Dim line1 As Double = Math.Round(Rnd(150) * 215)
        Dim ans As Double
        ans = line0 * line1

    End Sub

End Class
