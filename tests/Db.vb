' Test helpers: a fresh database on the SQL Server stand-in (started by test.sh), made from
' Common/Schema.sql, and CLS_Main connected to it with a SQL login, as the program's start does.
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

    ''' <summary>Creates database pName (dropped first if there) from Schema.sql, as the start makes one.</summary>
    Public Sub Create(pName As String)
        Using cn As New SqlConnection($"Data Source={Server};Initial Catalog=master;Integrated Security=false;User ID={User};Password={Password};Pooling=false")
            cn.Open()
            Dim cmd = cn.CreateCommand()
            cmd.CommandText = $"IF EXISTS (SELECT name FROM master.dbo.sysdatabases WHERE name = N'{pName}') DROP DATABASE [{pName}]"
            cmd.ExecuteNonQuery()
        End Using
        Start.Program.CreateDataBase(Server, pName, User, Password)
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

' Finding controls on the forms under test and pressing their buttons (files that use these import Tests.Ui).
Public NotInheritable Class Ui
    ''' <summary>The first control named n on f, at any depth.</summary>
    Public Shared Function C(f As Control, n As String) As Control
        Return f.Controls.Find(n, True)(0)
    End Function

    ''' <summary>Presses button n of f.</summary>
    Public Shared Sub Click(f As Control, n As String)
        CType(C(f, n), Button).PerformClick()
    End Sub

    ''' <summary>Every control on c, at any depth.</summary>
    Public Shared Function All(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(All(x)))
    End Function
End Class
