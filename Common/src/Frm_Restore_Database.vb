' Lets the user pick a SQL Server backup file and records a restore request instead of running the
' restore directly. The OK path validates the chosen file and asks for confirmation. It then
' writes the date, time, backup path and database name to registry values under
' REC_USER.REG_MAIN_KEY, raises REC_USER.RESTORE_Should_Exit_Program and closes the form. Load
' clears that flag first and refuses to open unless Check_Client decides this machine hosts the
' server. RESTORE_DATABASE performs the actual restore when called.
Imports System.Data.SqlClient
Public Class Frm_Restore_Database
    Dim Should_Exit As Boolean = False
#Region "Control Box"
    Private Const CS_DROPSHADOW As Integer = 131072
    ''' <summary>
    ''' Windows reads CreateParams when it creates the window handle, so OR-ing in the CS_DROPSHADOW
    ''' class style gives the form a drop shadow from the start.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams As System.Windows.Forms.CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
            Return cp
        End Get
    End Property
#End Region
    Private Sub c_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cancel.Click
        Me.Close()
    End Sub
#Region "Restore"
    ''' <summary>
    ''' A path of three characters or fewer, such as a bare drive root "C:\", is rejected before the
    ''' existence check. Each failure warns the user, moves focus to the browse button and returns
    ''' False.
    ''' </summary>
    Private Function Check_Text() As Boolean
        If T_Path.Text.Length <= 3 Then MsgBox("ابتدا فایل پشتیبان مربوطه را انتخاب نمائید", MsgBoxStyle.Exclamation, "") : Call c_brows.Focus() : Return False
        If My.Computer.FileSystem.FileExists(T_Path.Text) = False Then MsgBox("فایل انتخاب شده در مسیر خود قرار ندارد", MsgBoxStyle.Exclamation, "") : Call c_brows.Focus() : Return False
        Return True
    End Function
    Private Sub c_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ok.Click
        ' Each step is a gate: validation, then confirmation with No as the default button, then
        ' the registry save. A failure at any step exits before the exit flag is set.
        If Check_Text() = False Then Exit Sub
        Dim Ms As MsgBoxResult
        Ms = MsgBox("آیا برای بازیابی نسخه پشتیبان از فایل " & vbCr & vbCr & T_Path.Text & vbCr & vbCr & "مطمئن هستید؟", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.YesNo, "")
        If Ms = MsgBoxResult.No Then Exit Sub
        If Save_Restor_To_Registery() = False Then Exit Sub

        Dim Str As String : Str = ""
        Str = "اطلاعات مربوط به بازیابی نسخه پشتیبان ذخیره شد"
        Str += vbCr & vbCr & "جهت انجام عملیات بازیابی، برنامه بطور کامل بسته خواهد شد و شما باید"
        Str += vbCr & vbCr & "پس از پایان برنامه مجدداً آن را اجرا نمائید تا عملیات بازیابی انجام شود"
        MsgBox(Str, MsgBoxStyle.MsgBoxRight + MsgBoxStyle.Information, "")

        ' The exit flag stays False (Load resets it) unless all registry writes succeeded, so
        ' cancelling or closing the form never requests a shutdown.
        REC_USER.RESTORE_Should_Exit_Program = True
        Me.Close()
    End Sub
    Private Function Save_Restor_To_Registery() As Boolean
        Try
            ' The four values are written one by one, so an exception on a later write leaves the
            ' earlier values already stored while the function still returns False.
            My.Computer.Registry.SetValue(REC_USER.REG_MAIN_KEY, REC_USER.REG_Date_Restore, f_date(False, False, True))
            My.Computer.Registry.SetValue(REC_USER.REG_MAIN_KEY, REC_USER.REG_Time_Restore, Get_time)
            My.Computer.Registry.SetValue(REC_USER.REG_MAIN_KEY, REC_USER.REG_Path_Restore, T_Path.Text)
            My.Computer.Registry.SetValue(REC_USER.REG_MAIN_KEY, REC_USER.REG_DataBase_Name, REC_USER.DataBase)
            Return True
        Catch ex As Exception
            MsgBox("خطا در ذخیره اطلاعات در رجیستری" & vbCr & ex.Message, MsgBoxStyle.Exclamation, "Save_Restor_To_Registery")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Connects to master because SQL Server cannot restore a database while the session is using
    ''' it. The database name and file path travel as parameters rather than being concatenated into
    ''' the statement. Returns True only if ExecuteNonQuery completes without an exception.
    ''' </summary>
    Private Function RESTORE_DATABASE(ByVal PATH As String) As Boolean
        Try
            Dim SqlQuery As String
            SqlQuery = ""
            SqlQuery += " RESTORE DATABASE @DataBase"
            SqlQuery += " FROM disk = @Path"
            Using SQL_CONNECTION_INSERT As New SqlConnection("Integrated Security=true;Initial Catalog=master;Data Source=" & REC_CONNECTION.server & ";Uid=" & REC_USER.User_Server & ";Pwd=" & REC_USER.Pass_Server & ";")
                SQL_CONNECTION_INSERT.Open()

                Dim SQL_COMMAND_INSERT As New SqlCommand(SqlQuery, SQL_CONNECTION_INSERT)
                SQL_COMMAND_INSERT.Parameters.AddWithValue("@DataBase", REC_USER.DataBase)
                SQL_COMMAND_INSERT.Parameters.AddWithValue("@Path", PATH)
                SQL_COMMAND_INSERT.ExecuteNonQuery()
            End Using
            RESTORE_DATABASE = True
        Catch ex As Exception
            MsgBox("بروز خطا در زمان بازیابی نسخه پشتیبان" & vbCr & ex.Message, MsgBoxStyle.Critical, "RESTORE_DATABASE")
            RESTORE_DATABASE = False
        End Try
    End Function
    Private Sub c_brows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_brows.Click
        ' Clearing FileName first means a cancelled dialog leaves it empty, so T_Path keeps its
        ' previous text.
        CD.FileName = ""
        CD.Title = "فایل پشتیبان مورد نظر خود را انتخاب نمائید"
        CD.ShowDialog()
        If CD.FileName = "" Then Exit Sub
        T_Path.Text = CD.FileName
        Call c_ok.Focus()
    End Sub
    ''' <summary>
    ''' Closes both shared connections and drops the references. If the first Close throws, for
    ''' example on a connection that is already Nothing, the second is never attempted and the
    ''' function returns False.
    ''' </summary>
    Private Function Close_All_Connections() As Boolean
        Try
            Dim Str As String
            Str = ""
            SQL_CONNECTION.Close()
            SQL_CONNECTION = Nothing
            SQL_CONNECTION1.Close()
            SQL_CONNECTION1 = Nothing
            Should_Exit = True
            Close_All_Connections = True
        Catch ex As Exception
            MsgBox("بروز خطا در زمان بستن اتصالات به بانک اطلاعاتی" & vbCr & ex.Message, MsgBoxStyle.Exclamation, "")
            Close_All_Connections = False
        End Try
    End Function
#End Region
    Private Sub Frm_Restore_Database_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
        ' The KEY_SAVE key runs the same validate-confirm-save path as the OK button.
        If e.KeyCode = KEY_SAVE Then Call c_ok_Click(sender, New System.EventArgs)
    End Sub
    Private Sub Set_Reg()
    End Sub

    Private Sub Frm_Restore_Database_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Call Set_Reg()
        ' The flag is cleared before the client check, so an early close on a client machine also
        ' leaves it False.
        REC_USER.RESTORE_Should_Exit_Program = False
        If Check_Client(True) = False Then Me.Close() : Exit Sub
        T_Path.Text = ""
        Should_Exit = False
        Set_Focus(c_brows, 100)
    End Sub
    Private Function Check_Client(Optional With_msg As Boolean = True) As Boolean
        Dim SERVER_NAME, CLIENT_NAME As String
        ' Both sides of every name comparison are uppercased, making the match case-insensitive.
        SERVER_NAME = REC_USER.Server.ToUpper

        CLIENT_NAME = Fun_Get_Key(0, SERVER_NAME, "\", True)
        ' An empty or "." result falls back to this computer's name, which alone makes the check
        ' below pass.
        If CLIENT_NAME = "" Then CLIENT_NAME = SystemInformation.ComputerName.ToUpper
        If CLIENT_NAME.Trim = "." Then CLIENT_NAME = SystemInformation.ComputerName.ToUpper
        ' The server counts as local if its name is this computer, ".", "(LOCAL)", "LOCAL" or the
        ' value of GET_IP(). It also counts as local if the client name derived above equals this
        ' computer.
        If SERVER_NAME = SystemInformation.ComputerName.ToUpper Or _
        SERVER_NAME = "." Or _
        SERVER_NAME = "(LOCAL)" Or _
        SERVER_NAME = "LOCAL" Or _
        SERVER_NAME = GET_IP() Or _
        CLIENT_NAME = SystemInformation.ComputerName.ToUpper Then
            Return True
        End If
        ' With_msg set to False suppresses the warning, so callers can test silently.
        If With_msg = True Then MsgBox("شما نمی توانید از روی یک کلاینت عملیات بازیابی را انجام دهید", MsgBoxStyle.Exclamation, "")
        Return False
    End Function
End Class
