' The program's start: reads its settings (Start.exe.config), connects CLS_Main (a new database is
' made from Schema.sql and given its first user, also the service's in web-service mode), runs the
' library's licence check and ends when it refuses.  Run, what follows the check, is public so that
' tests and tries call it directly.
Imports System.Configuration
Imports System.Data.SqlClient
Imports Common

Public Class Program

    <STAThread>
    Public Shared Function Main() As Integer
        Application.EnableVisualStyles()
        Dim S = ConfigurationManager.AppSettings
        Dim Server As String = S("Server")
        Dim Where As String = If(S("WebService") <> "", "the web service " & S("WebService"), "database " & S("DataBase") & " on " & Server)
        If Not Connect(Server, S("DataBase"), S("User"), S("Password"), S("WebService")) Then
            Console.Error.WriteLine("Start: no connection to " & Where & ".")
            Return 1
        End If
        Console.WriteLine("Start: connected to " & Where & ".")
        ' The library's licence check, on the program's Setting.ini, hashed as Lock.Add_Counter does.
        If Not CLS_Main.C_L_3(CLS_Main.Lock.Ini_Path, Noe_HashMethod.MD5) Then
            Console.Error.WriteLine("Start: the licence check (CLS_Main.C_L_3 on " & CLS_Main.Lock.Ini_Path & ") refused; the program ends.")
            Return 1
        End If
        Run()
        Return 0
    End Function

    ''' <summary>
    ''' Connects CLS_Main to pDataBase on pServer with a SQL login (or to the web service when
    ''' pWebService is set; pDataBase is then the service's database). A database not there yet is
    ''' made from Schema.sql and gets its first user. False when the server or CLS_Main could not
    ''' connect.
    ''' </summary>
    Public Shared Function Connect(pServer As String, pDataBase As String, pUser As String, pPassword As String, Optional pWebService As String = "") As Boolean
        Dim IsNew As Boolean
        ' A server that can't be reached or refuses the SQL login: no connection.
        Try
            IsNew = CreateDataBase(pServer, pDataBase, pUser, pPassword)
        Catch ex As SqlException
            Return False
        End Try
        Dim M As New CLS_Main("", pServer, pDataBase, pUser, pPassword, False, pWebService:=pWebService)
        If Val(CLS_Main._LastErrorCode) <> 0 Then Return False
        ' The password store Frm_Change_Password reads and writes: the one the login Frm_GetRamz reads.
        With CLS_Main.REC_USER
            .UserR_TbRamz = "T_USERS"
            .UserR_FieldNameKarbar = "code"
            .UserR_FieldRamz = "pass"
            .UserR_ShartUpdate = ""
        End With
        If IsNew Then
            AddFirstUser(New SqlConnectionStringBuilder With {.DataSource = pServer, .InitialCatalog = pDataBase, .UserID = pUser, .Password = pPassword, .Pooling = False}.ConnectionString)
            Console.WriteLine("Start: database " & pDataBase & " made from Schema.sql, with user 1 (password 1).")
        End If
        Return True
    End Function

    ''' <summary>
    ''' Makes pDataBase from Schema.sql (its batches one by one, as sqlcmd sends them) unless it is
    ''' there; True when it was made.
    ''' </summary>
    Public Shared Function CreateDataBase(pServer As String, pDataBase As String, pUser As String, pPassword As String) As Boolean
        Dim B As New SqlConnectionStringBuilder With {.DataSource = pServer, .InitialCatalog = "master", .UserID = pUser, .Password = pPassword, .Pooling = False}
        Using Cn As New SqlConnection(B.ConnectionString), Cmd As SqlCommand = Cn.CreateCommand()
            Cn.Open()
            Cmd.CommandText = "select count(*) from master.dbo.sysdatabases where name = @name"
            Cmd.Parameters.AddWithValue("@name", pDataBase)
            If CInt(Cmd.ExecuteScalar()) > 0 Then Return False
            Cmd.Parameters.Clear()
            Dim Name As String = "[" & pDataBase.Replace("]", "]]") & "]"
            Cmd.CommandText = "CREATE DATABASE " & Name
            Cmd.ExecuteNonQuery()
            Cmd.CommandText = "USE " & Name
            Cmd.ExecuteNonQuery()
            Dim Schema As String
            Using R As New IO.StreamReader(GetType(Program).Assembly.GetManifestResourceStream("Schema.sql"))
                Schema = R.ReadToEnd()
            End Using
            For Each Batch In Text.RegularExpressions.Regex.Split(Schema, "^\s*GO\s*$", Text.RegularExpressions.RegexOptions.Multiline)
                If Batch.Trim() = "" Then Continue For
                Cmd.CommandText = Batch
                Cmd.ExecuteNonQuery()
            Next
        End Using
        Return True
    End Function

    ''' <summary>
    ''' User 1 with password 1, as a new installation gets it (the library's message after it
    ''' installs a database says so): CLS_Main.Add_One_User stores it in T_CODING (noe 2). The login
    ''' Frm_GetRamz reads T_USERS, so user 1 goes there too (on pConnection), its password encrypted
    ''' as the login checks it, with every right on every menu row.
    ''' </summary>
    Private Shared Sub AddFirstUser(pConnection As String)
        CLS_Main.Add_One_User(False)
        Dim Rights = From R As DataRow In CLS_Main.Get_DataTable("select tag from T_MENUS where noe = 0").Rows
                     Select Val(CLS_Main.Fun_Get_Key(CLS_Main.Noe_TreeTag.IndexMenu, R("tag") & "", "|")) & "-1111111"
        Using Cn As New SqlConnection(pConnection), Cmd As New SqlCommand("insert into T_USERS (code, name, pass, active, f1, f2) values (@code, @name, @pass, 1, @f1, @f2)", Cn)
            Cn.Open()
            Cmd.Parameters.AddWithValue("@code", "1")
            Cmd.Parameters.AddWithValue("@name", "1")
            Cmd.Parameters.AddWithValue("@pass", CLS_Main.CLSHash.Encrypt("1", "Pas5pr@se", "s@1tValue", "SHA1", 2, "@1B2c3D4e5F6g7H8", 256))
            Cmd.Parameters.AddWithValue("@f1", String.Join("#", Rights.Distinct()))
            Cmd.Parameters.AddWithValue("@f2", "")
            Cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' What follows the licence check: a restore queued from the menu (Frm_Restore_Database) is done
    ''' (CLS_Main.Do_Restore_If_Need, whose check refuses while any session, idle pooled ones too, is
    ''' open on the database, so the start's own are closed first), then the login Frm_GetRamz, then,
    ''' after a good login, the main window, handed to the library as CLS_Main.FrmMain. pOnLogin is
    ''' called once the login shows (a test fills the code and password there and presses OK). With
    ''' pWait the main window runs until it closes; without, it is shown and returned. Nothing when
    ''' the login is left.
    ''' </summary>
    Public Shared Function Run(Optional pOnLogin As Action(Of Form) = Nothing, Optional pWait As Boolean = True) As Frm_Main
        CLS_Main.SQL_CONNECTION?.Close()
        SqlConnection.ClearAllPools()
        CLS_Main.Do_Restore_If_Need()
        Using Login As New Frm_GetRamz()
            If pOnLogin IsNot Nothing Then AddHandler Login.Shown, Sub() pOnLogin(Login)
            If Login.ShowDialog() <> DialogResult.OK Then Return Nothing
        End Using
        Dim F As New Frm_Main
        CLS_Main.FrmMain = F
        If pWait Then Application.Run(F) Else F.Show()
        Return F
    End Function

End Class
