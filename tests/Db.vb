' Test helper: a fresh database on the SQL Server stand-in (started by test.sh), made from
' 001_Common/Schema.sql, and CLS_Main connected to it with a SQL login, as the program's start does.
Imports System.Data.SqlClient

Public Module Db
    Public ReadOnly Root As String = IO.Path.GetFullPath(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Db).Assembly.Location), "..", ".."))
    Public Const User As String = "sa"
    Public Const Password As String = "Raldatec.StandIn1"
    Private _count As Integer

    Public ReadOnly Property Server As String
        Get
            Return "127.0.0.1," & IO.File.ReadAllText(IO.Path.Combine(Root, "out", "sqlserver.port")).Trim()
        End Get
    End Property

    ''' <summary>Creates database pName (dropped first if there) from Schema.sql.</summary>
    Public Sub Create(pName As String)
        Using cn As New SqlConnection($"Data Source={Server};Initial Catalog=master;Integrated Security=false;User ID={User};Password={Password};Pooling=false")
            cn.Open()
            Dim cmd = cn.CreateCommand()
            cmd.CommandText = $"IF EXISTS (SELECT name FROM master.dbo.sysdatabases WHERE name = N'{pName}') DROP DATABASE [{pName}]"
            cmd.ExecuteNonQuery()
            cmd.CommandText = $"CREATE DATABASE [{pName}]"
            cmd.ExecuteNonQuery()
            cmd.CommandText = $"USE [{pName}]"
            cmd.ExecuteNonQuery()
            For Each batch In Text.RegularExpressions.Regex.Split(IO.File.ReadAllText(IO.Path.Combine(Root, "001_Common", "Schema.sql")), "^\s*GO\s*$", Text.RegularExpressions.RegexOptions.Multiline)
                If batch.Trim() = "" Then Continue For
                cmd.CommandText = batch
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ''' <summary>A new database from Schema.sql, with CLS_Main connected to it; returns its name.</summary>
    Public Function Connect(Optional pPrefix As String = "T") As String
        _count += 1
        Dim name = $"{pPrefix}_{Process.GetCurrentProcess().Id}_{_count}"
        Create(name)
        Dim m As New Common.CLS_Main("", Server, name, User, Password, False, pShowError:=False)
        Return name
    End Function
End Module
