Imports Common
Imports System.Data.SqlClient
Imports System.Reflection
Imports Tests.Ui

' Log in, change password, supervisor password, working date, lock screen, error dialog, splash and
' wait screen: the real forms shown non-modally, their handlers called; message boxes are closed
' by a timer.
Public Class LoginTests

    ' The password as the login and Frm_Change_Password encrypt it.
    Private Shared Function Hash(p As String) As String
        Return CLS_Main.CLSHash.Encrypt(p, "Pas5pr@se", "s@1tValue", "SHA1", 2, "@1B2c3D4e5F6g7H8", 256)
    End Function

    ' Closes each modal window (message box, Frm_Show_Error) once it is open; Seen tells what it closed.
    Private Class Modals
        Implements IDisposable
        ''' <summary>
        ''' Filled by the timer; a form that does not close is recorded again at the next tick.
        ''' </summary>
        Public ReadOnly Seen As New List(Of String)
        ''' <summary>
        ''' Enabled at construction, so closing starts as soon as a Modals is made and lasts until
        ''' Dispose.
        ''' </summary>
        Private WithEvents T As New Timer With {.Interval = 50, .Enabled = True}
        Private Sub T_Tick(s As Object, e As EventArgs) Handles T.Tick
            For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                ' For the error form, its message and stack trace boxes are joined with |; for any
                ' other form, its type name.
                Seen.Add(If(TypeOf f Is Frm_Show_Error, C(f, "t_message").Text & "|" & C(f, "t_stack_trac").Text, f.GetType().Name))
                f.Close()
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            T.Dispose()
        End Sub
    End Class

    <Fact>
    Public Sub Log_in_refuses_inactive_user_and_wrong_password_then_fills_REC_USER()
        Db.Connect()
        ' A unit in T_CODING (noe 3) for user 5 to point to by its id.
        CLS_Main.Run_Sql("insert into T_CODING (code, noe, name1) values ('U7', 3, N'Unit')", True, True)
        Dim unit = CLS_Main.Get_return_Sql("select id from T_CODING where code = 'U7'")
        ' User 5 is active with a unit, user 6 is inactive and user 7 is active with no unit.
        CLS_Main.Run_Sql($"insert into T_USERS (code, name, pass, active, idvahed, f1, f2) values ('5', N'Ali', '{Hash("s3")}', 1, {unit}, 'F1', 'F2')", True, True)
        CLS_Main.Run_Sql($"insert into T_USERS (code, name, pass, active) values ('6', N'Old', '{Hash("s3")}', 0)", True, True)
        CLS_Main.Run_Sql($"insert into T_USERS (code, name, pass, active) values ('7', N'New', '{Hash("s7")}', 1)", True, True)
        ' Without idshift, logging in adds the column and its key.
        CLS_Main.Run_Sql("alter table T_USERS drop constraint T_USERS_T_CODING_IDSHIFT", True, True)
        CLS_Main.Run_Sql("alter table T_USERS drop column idshift", True, True)
        Assert.False(CLS_Main.ChangeDB.Exist_Col_Type("T_USERS", "idshift"))
        Dim f As New Frm_GetRamz()
        f.Show()
        ' The expected answer is read from the form before each try and typed into t_ans, so only
        ' the password decides the outcome.
        Dim ans = GetType(Frm_GetRamz).GetField("mAnsCap", BindingFlags.NonPublic Or BindingFlags.Instance)
        Using m As New Modals
            ' The form is not focused, so its Leave handler is called directly; the inactive
            ' user's code is cleared.
            C(f, "t_code").Text = "6" : f.t_code_Leave(f, EventArgs.Empty)
            Assert.Equal("", C(f, "t_code").Text)
            C(f, "t_code").Text = "5" : f.t_code_Leave(f, EventArgs.Empty)
            Assert.Equal("Ali", C(f, "t_name").Text)
            C(f, "t_ramz").Text = "bad" : C(f, "t_ans").Text = ans.GetValue(f).ToString()
            Click(f, "c_ok")
            ' A wrong password leaves the form without a result.
            Assert.Equal(DialogResult.None, f.DialogResult)
            C(f, "t_ramz").Text = "s3" : C(f, "t_ans").Text = ans.GetValue(f).ToString()
            Click(f, "c_ok")
            Assert.Equal(DialogResult.OK, f.DialogResult)
            With CLS_Main.REC_USER
                Assert.Equal({"5", "Ali", "F1", "F2", "Unit", "U7"}, { .User_Code, .User_Name_App, .Mojavez_Forms, .Mojavez_Edit, .User_NameVahed, .User_CodeVahed})
                Assert.Equal(CLS_Main.Get_return_Sql("select id from T_USERS where code = '5'"), .USER_ID)
                Assert.Equal(CLS_Main.f_date(False, True), .Date_App)
            End With
            ' The login added idshift as bigint, and its constraint.
            Assert.True(CLS_Main.ChangeDB.Exist_Col_Type("T_USERS", "idshift", "bigint"))
            Assert.Equal("1", CLS_Main.Get_return_Sql("select count(*) from sysobjects where name = 'T_USERS_T_CODING_IDSHIFT'"))
            ' A user with no unit (idvahed null) logs in too.
            C(f, "t_code").Text = "7" : f.t_code_Leave(f, EventArgs.Empty)
            C(f, "t_ramz").Text = "s7" : C(f, "t_ans").Text = ans.GetValue(f).ToString()
            Click(f, "c_ok")
            Assert.Equal({"7", "New", ""}, {CLS_Main.REC_USER.User_Code, CLS_Main.REC_USER.User_Name_App, CLS_Main.REC_USER.User_IdVahed})
            ' The message boxes for the inactive user and the wrong password.
            Assert.Equal(2, m.Seen.Count)
        End Using
        f.Close()
    End Sub

    <Fact>
    Public Sub Log_in_counts_failed_tries_per_user_code()
        Db.Connect()
        CLS_Main.Run_Sql($"insert into T_USERS (code, name, pass, active) values ('05', N'Ali', '{Hash("s3")}', 1)", True, True)
        CLS_Main.Run_Sql($"insert into T_USERS (code, name, pass, active) values ('7', N'New', '{Hash("s7")}', 1)", True, True)
        Dim f As New Frm_GetRamz()
        f.Show()
        Dim ans = GetType(Frm_GetRamz).GetField("mAnsCap", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' One try: code entered and left, password and answer typed, OK pressed.
        Dim Attempt = Sub(pCode As String, pPass As String)
                       C(f, "t_code").Text = pCode : f.t_code_Leave(f, EventArgs.Empty)
                       C(f, "t_ramz").Text = pPass : C(f, "t_ans").Text = ans.GetValue(f).ToString()
                       Click(f, "c_ok")
                   End Sub
        Using m As New Modals
            Attempt("05", "bad")
            Attempt("05", "bad")
            ' Two failures of user 05 leave user 7 free to log in.
            Attempt("7", "s7")
            ' User 7 logs in after user 05's two failures.
            Assert.Equal(DialogResult.OK, f.DialogResult)
            Assert.Equal("1", CLS_Main.Get_return_Sql("select active from T_USERS where code = '7'"))
            ' A third try of user 05 blocks that user, by its own code, even with its right password.
            Attempt("05", "s3")
            Assert.Equal(DialogResult.Cancel, f.DialogResult)
            ' The block is kept in the database as active = 0 on user 05's row.
            Assert.Equal("0", CLS_Main.Get_return_Sql("select active from T_USERS where code = '05'"))
        End Using
        f.Close()
    End Sub

    <Fact>
    Public Sub Change_password_checks_repeat_and_updates_only_the_user_row()
        Db.Connect()
        ' The row with noe 2 and name1 '5' holds user 5's password hash in name2; the noe 3 row
        ' has the same name1 and must stay as it is.
        CLS_Main.Run_Sql($"insert into T_CODING (noe, name1, name2) values (2, '5', '{Hash("old")}')", True, True)
        CLS_Main.Run_Sql("insert into T_CODING (noe, name1, name2) values (3, '5', 'other')", True, True)
        CLS_Main.REC_USER.User_Code = "5"
        Dim f As New Frm_Change_Password()
        f.Show()
        Using m As New Modals
            C(f, "t_ramz_ghadim").Text = "old" : C(f, "t_ramz_jadid").Text = "n1" : C(f, "t_tekrar_ramz").Text = "n2"
            ' The repeat does not match, so nothing is written.
            Click(f, "c_ok")
            Assert.Equal(Hash("old"), CLS_Main.Get_return_Sql("select name2 from T_CODING where noe = 2"))
            C(f, "t_tekrar_ramz").Text = "n1"
            Click(f, "c_ok")
            ' One message for the refusal and one for the change.
            Assert.Equal(2, m.Seen.Count)
        End Using
        Assert.Equal(Hash("n1"), CLS_Main.Get_return_Sql("select name2 from T_CODING where noe = 2"))
        ' Only the noe 2 row changed.
        Assert.Equal("other", CLS_Main.Get_return_Sql("select name2 from T_CODING where noe = 3"))
        ' The new-password box is cleared after the change.
        Assert.Equal("", C(f, "t_ramz_jadid").Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub Supervisor_password_accepts_only_the_given_one()
        Dim f As New Frm_Get_Password("k9", "Supervisor")
        f.Show()
        Using m As New Modals
            C(f, "T_Pass").Text = "x"
            Click(f, "c_run")
            ' Modals is disposed before the right try, so that try must open no modal form or it
            ' would block.
            Assert.Equal(1, m.Seen.Count)
        End Using
        Assert.Equal("0", CLS_Main.SELECT_COL_1)
        C(f, "T_Pass").Text = "k9"
        Click(f, "c_run")
        ' SELECT_COL_1 turns "1" once the given password is typed.
        Assert.Equal("1", CLS_Main.SELECT_COL_1)
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub Change_date_from_the_menu_keeps_the_logins_format_refuses_an_invalid_date_and_pads_a_good_one()
        Dim main = StartTests.Started()
        Dim today = CLS_Main.REC_USER.Date_App
        Dim open = Function()
                       ' The working date form opened from the main menu: item "12" under menu
                       ' "1".
                       CType(main.Menu.Items("1"), ToolStripMenuItem).DropDownItems("12").PerformClick()
                       ' The newest working date form owned by the main form.
                       Return main.OwnedForms.OfType(Of Frm_Change_Date).Last()
                   End Function
        Try
            Using m As New RecordsTests.Modals
                ' OK without a change keeps the date the login set (yyyy/mm/dd).
                Dim f = open()
                Assert.Equal(today, C(f, "MaskedTextBox1").Text)
                Click(f, "c_run")
                Assert.True(f.IsDisposed)
                Assert.Equal(today, CLS_Main.REC_USER.Date_App)
                ' An invalid month: the form's message when the box is left, and OK keeps the form and the date.
                f = open()
                Dim t = C(f, "MaskedTextBox1")
                t.Text = "1405/13/01"
                ' Focusing the box and then the button makes it lose focus, which shows the
                ' message.
                t.Focus()
                C(f, "c_run").Focus()
                Click(f, "c_run")
                Assert.Equal({"تاريخ وارد شده معتبر نميباشد"}, m.Seen)
                Assert.False(f.IsDisposed)
                Assert.Equal(today, CLS_Main.REC_USER.Date_App)
                ' A good date, padded.
                t.Text = "1405/ 1/ 2"
                Click(f, "c_run")
                Assert.True(f.IsDisposed)
                Assert.Equal("1405/01/02", CLS_Main.REC_USER.Date_App)
            End Using
        Finally
            ' Closing the main form is done in Finally so a failure leaves no main form behind.
            StartTests.Close(main)
        End Try
    End Sub

    <Fact>
    Public Sub Lock_screen_opens_only_with_the_given_password()
        Dim f As New Frm_Lock("Ali", "k9")
        f.Show()
        Dim until = Now.AddSeconds(1)
        ' Messages are pumped for one second before the first try.
        While Now < until : Application.DoEvents() : End While
        Using m As New Modals
            C(f, "T_Pass").Text = "x"
            Click(f, "c_ok")
            Assert.Equal(1, m.Seen.Count)
        End Using
        ' Closing does not get rid of the lock screen.
        f.Close()
        Assert.False(f.IsDisposed)
        C(f, "T_Pass").Text = "k9"
        Click(f, "c_ok")
        until = Now.AddSeconds(5)
        ' Waits up to five seconds, pumping messages, for the form to go once the right password
        ' is typed.
        While Not f.IsDisposed AndAlso Now < until : Application.DoEvents() : End While
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub Error_dialog_shows_sql_and_other_exceptions()
        Db.Connect()
        Dim sqlEx As SqlException = Nothing
        Try
            If CLS_Main.SQL_CONNECTION.State <> ConnectionState.Open Then CLS_Main.SQL_CONNECTION.Open()
            ' T_NONE is not in the schema, so this raises a SqlException.
            Call New SqlCommand("select * from T_NONE", CLS_Main.SQL_CONNECTION).ExecuteNonQuery()
        Catch ex As SqlException
            sqlEx = ex
        Finally
            CLS_Main.SQL_CONNECTION.Close()
        End Try
        Using m As New Modals
            ' The SQL error shows an empty message box; its text and the number 208 are in the
            ' second box.
            CLS_Main.ShowError_Handle(sqlEx)
            CLS_Main.ShowError_Handle(New InvalidOperationException("boom"))
            ' With False no dialog opens, hence two forms seen for three calls.
            CLS_Main.ShowError_Handle(New InvalidOperationException("quiet"), False)
            Assert.Equal(2, m.Seen.Count)
            Assert.StartsWith("|", m.Seen(0))
            Assert.Contains("Invalid object name 'T_NONE'", m.Seen(0))
            Assert.Contains("208", m.Seen(0))
            Assert.StartsWith("boom|", m.Seen(1))
        End Using
    End Sub

    <Fact>
    Public Sub Splash_steps_through_its_texts_and_wait_screen_comes_and_goes()
        Dim owner As New Form, grid As New DataGridView
        owner.Controls.Add(grid)
        owner.Show()
        Dim fs As New Frm_Splash
        Dim s As New CLS_Main.Splash(fs, New ArrayList From {"1/2", "2/2"}, False, "T", "V", "m", "t")
        ' The grid's parent is the owner form, so the splash is owned by it.
        s.Show(grid.Parent)
        Assert.Same(owner, fs.Owner)
        ' One step of two gives 50 %.
        s.Add_Value(True, 0)
        Assert.Equal({"1/2", "50 %"}, {fs.l_txt.Text, fs.l_progress.Text})
        ' The text stays on the first item while the progress shows 100 %.
        s.Add_Value(False, 7)
        Assert.Equal({"1/2", "100 %"}, {fs.l_txt.Text, fs.l_progress.Text})
        s.Hide()
        ' Hide disposes the splash form.
        Assert.True(fs.IsDisposed)
        owner.Close()
        Dim waits = Function() Application.OpenForms.OfType(Of SplashScreen1)().Count()
        ' MWait(True) opens one wait screen and MWait(False) closes it.
        CLS_Main.MWait(True)
        Assert.Equal(1, waits())
        CLS_Main.MWait(False)
        Assert.Equal(0, waits())
    End Sub

End Class
