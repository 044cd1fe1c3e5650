' Stands in for SQL Server: settings, the listener on 127.0.0.1, and the databases (one SQLite file each).
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Module Program
    Public ReadOnly Lock As New Object
    Public ServerName As String = "STANDIN"
    Public User As String = "sa", Password As String = "", DataDir As String = "data"
    Public ReadOnly Sessions As New List(Of Session)
    Public NextSpid As Integer = 51

    ''' <summary>Settings: --settings file (key=value lines), then --port, --user, --password, --data override.</summary>
    Function Main(args As String()) As Integer
        Dim cfg As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {{"port", "1433"}, {"user", "sa"}, {"password", ""}, {"data", "data"}}
        For i = 0 To args.Length - 2 Step 2
            Dim k = args(i).TrimStart("-"c)
            If k.Equals("settings", StringComparison.OrdinalIgnoreCase) Then
                For Each line In File.ReadAllLines(args(i + 1))
                    Dim p = line.IndexOf("="c)
                    If p > 0 AndAlso Not line.TrimStart().StartsWith("#") Then cfg(line.Substring(0, p).Trim()) = line.Substring(p + 1).Trim()
                Next
            Else
                cfg(k) = args(i + 1)
            End If
        Next
        User = cfg("user") : Password = cfg("password") : DataDir = Path.GetFullPath(cfg("data"))
        ServerName = Environment.MachineName
        Directory.CreateDirectory(DataDir)
        If FindDb("master") Is Nothing Then Session.CreateDbFile("master")
        Dim listener As New TcpListener(IPAddress.Loopback, Integer.Parse(cfg("port")))
        listener.Start()
        Console.WriteLine("SQLSERVER READY 127.0.0.1," & CType(listener.LocalEndpoint, IPEndPoint).Port & " data=" & DataDir)
        Console.Out.Flush()
        Do
            Dim c = listener.AcceptTcpClient()
            c.NoDelay = True
            Dim t As New Thread(AddressOf New TdsConn(c).Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Function

    Public Function DbFile(name As String) As String
        Return Path.Combine(DataDir, name & ".mdf")
    End Function

    ''' <summary>The stored name of a database, matched without regard to case; Nothing if none.</summary>
    Public Function FindDb(name As String) As String
        If String.IsNullOrEmpty(name) Then Return Nothing
        For Each f In Directory.GetFiles(DataDir, "*.mdf")
            Dim n = Path.GetFileNameWithoutExtension(f)
            If n.Equals(name, StringComparison.OrdinalIgnoreCase) Then Return n
        Next
        Return Nothing
    End Function

    ''' <summary>All databases, master first, then by name (the order gives dbid).</summary>
    Public Function ListDbs() As List(Of String)
        Dim l = Directory.GetFiles(DataDir, "*.mdf").Select(Function(f) Path.GetFileNameWithoutExtension(f)).Where(Function(n) Not n.Equals("master", StringComparison.OrdinalIgnoreCase)).OrderBy(Function(n) n, StringComparer.OrdinalIgnoreCase).ToList()
        l.Insert(0, "master")
        Return l
    End Function

    ''' <summary>Closes every session's SQLite handle on a database file, so it can be replaced or removed.</summary>
    Public Sub ReleaseDb(name As String)
        For Each s In Sessions
            s.Release(name)
        Next
    End Sub

    ''' <summary>A path as the client wrote it (C:\x\y.bak) made a path on this machine.</summary>
    Public Function HostPath(p As String) As String
        p = p.Replace("\"c, "/"c)
        If p.Length >= 2 AndAlso p(1) = ":"c AndAlso Char.IsLetter(p(0)) Then p = p.Substring(2)
        If Not Path.IsPathRooted(p) Then p = Path.Combine(DataDir, p)
        Return p
    End Function
End Module
