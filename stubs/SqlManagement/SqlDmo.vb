' Stand-in for SQL-DMO (the COM library SQLDMO; there is no COM here). It does its work through
' System.Data.SqlClient: Connect opens a connection, Databases reads master.dbo.sysdatabases, Backup runs
' BACKUP DATABASE. Server lists come from SQL Server Browser services (SSRP, UDP port 1434), the way
' servers are found on a network. Only the members the code calls.
Imports System.Data.SqlClient
Imports System.Net
Imports System.Net.Sockets

Namespace SQLDMO

    Public Class SQLServer
        Friend Connection As SqlConnection
        Private mDatabases As Databases
        Public Property LoginSecure As Boolean
        Public Property LoginTimeout As Integer = -1
        Public Property ODBCPrefix As Boolean = True

        ''' <summary>Opens a connection: a trusted one with LoginSecure, else with the login and password. No server name means the local one.</summary>
        Public Sub Connect(Optional ByVal ServerName As Object = Nothing, Optional ByVal Login As Object = Nothing, Optional ByVal Password As Object = Nothing)
            DisConnect()
            Dim b As New SqlConnectionStringBuilder With {.DataSource = If(CStr(ServerName) = "", "(local)", CStr(ServerName))}
            If LoginSecure Then
                b.IntegratedSecurity = True
            Else
                b.UserID = CStr(Login)
                b.Password = CStr(Password)
            End If
            If LoginTimeout > 0 Then b.ConnectTimeout = LoginTimeout
            Dim c As New SqlConnection(b.ConnectionString)
            c.Open()
            Connection = c
        End Sub

        Public Sub DisConnect()
            If Connection IsNot Nothing Then Connection.Close()
            Connection = Nothing
            mDatabases = Nothing
        End Sub

        Public ReadOnly Property Databases As Databases
            Get
                If Connection Is Nothing Then Throw New InvalidOperationException("The SQLServer object is not connected.")
                If mDatabases Is Nothing Then mDatabases = New Databases(Connection)
                Return mDatabases
            End Get
        End Property
    End Class

    Public Class SQLServerClass
        Inherits SQLServer
    End Class

    Public Class SQLServer2
        Inherits SQLServer

        ''' <summary>The instances the SQL Server Browser of that machine (default: this one) reports.</summary>
        Public Function ListInstalledInstances(Optional ByVal ServerName As String = "") As NameList
            Return NameList.Browse(If(ServerName = "", IPAddress.Loopback, Dns.GetHostAddresses(ServerName)(0)))
        End Function
    End Class

    Public Class Application
        ''' <summary>The servers whose SQL Server Browser answers a broadcast on the local network or on this machine.</summary>
        Public Function ListAvailableSQLServers() As NameList
            Return NameList.Browse(IPAddress.Broadcast, IPAddress.Loopback)
        End Function
    End Class

    Public Class NameList
        Private ReadOnly List As New List(Of String)

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ''' <summary>Indexes run from 1 to Count.</summary>
        Public Function Item(ByVal Index As Integer) As String
            Return List(Index - 1)
        End Function

        ''' <summary>
        ''' SSRP: sends CLNT_BCAST_EX (2) to a broadcast address or CLNT_UCAST_EX (3) to a host on UDP
        ''' 1434 and collects the SVR_RESP (5) answers for one second. Each answer lists instances as
        ''' "ServerName;HOST;InstanceName;NAME;...;;"; the default instance MSSQLSERVER is named HOST,
        ''' any other HOST\NAME.
        ''' </summary>
        Friend Shared Function Browse(ByVal ParamArray targets() As IPAddress) As NameList
            Dim l As New NameList
            Using u As New UdpClient
                u.EnableBroadcast = True
                u.Client.ReceiveTimeout = 1000
                For Each t As IPAddress In targets
                    Try
                        u.Send({If(t.Equals(IPAddress.Broadcast), CByte(2), CByte(3))}, 1, New IPEndPoint(t, 1434))
                    Catch ex As SocketException
                    End Try
                Next
                Dim stopAt As Date = Now.AddSeconds(1)
                Try
                    Do While Now < stopAt
                        Dim from As IPEndPoint = Nothing
                        Dim b() As Byte = u.Receive(from)
                        If b.Length < 4 OrElse b(0) <> 5 Then Continue Do
                        Dim f() As String = Text.Encoding.ASCII.GetString(b, 3, b.Length - 3).Split(";"c)
                        For i As Integer = 0 To f.Length - 4
                            If f(i).Equals("ServerName", StringComparison.OrdinalIgnoreCase) AndAlso f(i + 2).Equals("InstanceName", StringComparison.OrdinalIgnoreCase) Then
                                Dim n As String = If(f(i + 3).Equals("MSSQLSERVER", StringComparison.OrdinalIgnoreCase), f(i + 1), f(i + 1) & "\" & f(i + 3))
                                If Not l.List.Contains(n) Then l.List.Add(n)
                            End If
                        Next
                    Loop
                Catch ex As SocketException
                    ' The receive timed out (or nothing listens): the list is what came.
                End Try
            End Using
            Return l
        End Function
    End Class

    Public Class Databases
        Private ReadOnly List As New List(Of _Database)

        ''' <summary>Reads name and primary file of each database; master, tempdb, model and msdb are the system ones (by name: the SQL Server stand-in has only master, and numbers the others from 2).</summary>
        Friend Sub New(ByVal c As SqlConnection)
            Using cmd As New SqlCommand("select name, filename, dbid from master.dbo.sysdatabases order by name", c)
                Using r As SqlDataReader = cmd.ExecuteReader
                    While r.Read
                        List.Add(New _Database(r("name").ToString, r("filename").ToString.Trim, {"master", "tempdb", "model", "msdb"}.Contains(r("name").ToString.ToLowerInvariant)))
                    End While
                End Using
            End Using
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ''' <summary>Indexes run from 1 to Count.</summary>
        Public Function Item(ByVal Index As Integer) As _Database
            Return List(Index - 1)
        End Function
    End Class

    Public Class _Database
        Public ReadOnly Name As String
        Public ReadOnly SystemObject As Boolean
        Private ReadOnly FileName As String

        Friend Sub New(ByVal n As String, ByVal f As String, ByVal sys As Boolean)
            Name = n
            FileName = f
            SystemObject = sys
        End Sub

        ''' <summary>The folder of the primary data file (a server path, "\" or "/" separated).</summary>
        Public ReadOnly Property PrimaryFilePath As String
            Get
                Return FileName.Substring(0, Math.Max(0, FileName.LastIndexOfAny({"\"c, "/"c})))
            End Get
        End Property
    End Class

    Public Class Backup
        Public Event PercentComplete(ByVal Message As String, ByVal Percent As Integer)
        Public Property Database As String
        Public Property Files As String
        Private LastMessage As String

        ''' <summary>
        ''' Runs BACKUP DATABASE [Database] TO DISK = Files on the server's connection. A server message
        ''' "N percent processed." raises PercentComplete(message, N); the end raises it with 100 and the
        ''' server's last message.
        ''' </summary>
        Public Sub SQLBackup(ByVal ServerObject As SQLServer)
            Dim c As SqlConnection = ServerObject.Connection
            If c Is Nothing Then Throw New InvalidOperationException("The SQLServer object is not connected.")
            LastMessage = ""
            AddHandler c.InfoMessage, AddressOf Info
            Try
                Using cmd As New SqlCommand("BACKUP DATABASE [" & Database.Replace("]", "]]") & "] TO DISK = @file", c)
                    cmd.CommandTimeout = 0
                    cmd.Parameters.AddWithValue("@file", Files.Trim("["c, "]"c))
                    cmd.ExecuteNonQuery()
                End Using
            Finally
                RemoveHandler c.InfoMessage, AddressOf Info
            End Try
            RaiseEvent PercentComplete(LastMessage, 100)
        End Sub

        Private Sub Info(ByVal sender As Object, ByVal e As SqlInfoMessageEventArgs)
            For Each er As SqlError In e.Errors
                LastMessage = er.Message
                Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(er.Message, "^\s*(\d+) percent")
                If m.Success Then RaiseEvent PercentComplete(er.Message, CInt(m.Groups(1).Value))
            Next
        End Sub
    End Class

    Public Class BackupClass
        Inherits Backup
    End Class

End Namespace
