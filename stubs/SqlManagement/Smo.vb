' Stand-in for SQL Server Management Objects (SMO: Microsoft.SqlServer.Management.Common and .Smo).
' The served package (Microsoft.SqlServer.SqlManagementObjects) takes only Microsoft.Data.SqlClient
' connections, not the System.Data.SqlClient one the code passes, and its SqlClient calls kernel32 under
' Mono. This one reads the database's catalog with plain SQL on the same connection (sysobjects,
' sp_columns, IDENT_SEED/IDENT_INCR, sp_helpindex, sp_fkeys, INFORMATION_SCHEMA, sp_helptext) and
' builds the scripts from it. Only the members the code calls.
Imports System.Collections.Specialized
Imports System.Data.SqlClient

Namespace Microsoft.SqlServer.Management.Common

    Public Class ServerConnection
        Friend ReadOnly Connection As SqlConnection

        Public Sub New(ByVal sqlConnection As SqlConnection)
            Connection = sqlConnection
        End Sub

        Public Sub New(ByVal serverInstance As String, ByVal userName As String, ByVal password As String)
            Connection = New SqlConnection(New SqlConnectionStringBuilder With {.DataSource = serverInstance, .UserID = userName, .Password = password}.ConnectionString)
        End Sub

        ''' <summary>
        ''' Runs a query (or a procedure) in the named database with name/value parameter pairs, and
        ''' leaves the connection as it found it (open or closed, same current database).
        ''' </summary>
        Friend Function Query(ByVal database As String, ByVal sql As String, ByVal isProc As Boolean, ByVal ParamArray args() As Object) As DataTable
            Dim wasClosed As Boolean = Connection.State = ConnectionState.Closed
            If wasClosed Then Connection.Open()
            Dim back As String = Connection.Database
            Try
                If database <> "" AndAlso Not String.Equals(database, back, StringComparison.OrdinalIgnoreCase) Then Connection.ChangeDatabase(database)
                Using cmd As New SqlCommand(sql, Connection)
                    If isProc Then cmd.CommandType = CommandType.StoredProcedure
                    For i As Integer = 0 To args.Length - 1 Step 2
                        cmd.Parameters.AddWithValue(args(i), args(i + 1))
                    Next
                    Dim t As New DataTable
                    Using a As New SqlDataAdapter(cmd)
                        a.Fill(t)
                    End Using
                    Return t
                End Using
            Finally
                If wasClosed Then
                    Connection.Close()
                ElseIf Connection.Database <> back Then
                    Connection.ChangeDatabase(back)
                End If
            End Try
        End Function
    End Class

End Namespace

Namespace Microsoft.SqlServer.Management.Smo

    Public Class ScriptingOptions
        Public Property ClusteredIndexes As Boolean
        Public Property DriAllConstraints As Boolean
        Public Property DriPrimaryKey As Boolean
        Public Property DriUniqueKeys As Boolean
        Public Property DriNonClustered As Boolean
        Public Property DriIndexes As Boolean
        Public Property DriClustered As Boolean
        Public Property DriAll As Boolean
    End Class

    Public Class Server
        Friend ReadOnly Context As Management.Common.ServerConnection

        Public Sub New(ByVal serverConnection As Management.Common.ServerConnection)
            Context = serverConnection
        End Sub

        Public ReadOnly Property Databases As New DatabaseCollection(Me)
    End Class

    Public Class DatabaseCollection
        Private ReadOnly Server As Server

        Friend Sub New(ByVal s As Server)
            Server = s
        End Sub

        ''' <summary>The database of that name, or Nothing when the server has none.</summary>
        Default Public ReadOnly Property Item(ByVal name As String) As Database
            Get
                Dim t As DataTable = Server.Context.Query("", "select name from master.dbo.sysdatabases where name = @name", False, "@name", name)
                If t.Rows.Count = 0 Then Return Nothing
                Return New Database(Server, t.Rows(0)(0).ToString)
            End Get
        End Property
    End Class

    Public Class Database
        Private ReadOnly Server As Server
        Private mTables As TableCollection
        Friend ReadOnly Name As String

        Public Sub New()
        End Sub

        Friend Sub New(ByVal s As Server, ByVal n As String)
            Server = s
            Name = n
        End Sub

        Friend Function Query(ByVal sql As String, ByVal isProc As Boolean, ByVal ParamArray args() As Object) As DataTable
            If Server Is Nothing Then Throw New InvalidOperationException("This Database object is not on a server.")
            Return Server.Context.Query(Name, sql, isProc, args)
        End Function

        ''' <summary>The stored text of a procedure or trigger (sp_helptext), as one string.</summary>
        Friend Function Text(ByVal objectName As String) As StringCollection
            Dim sb As New System.Text.StringBuilder
            For Each r As DataRow In Query("sp_helptext", True, "@objname", objectName).Rows
                sb.Append(r(0))
            Next
            If sb.Length = 0 Then Throw New InvalidOperationException("No text stored for " & objectName & ".")
            Return One(sb.ToString)
        End Function

        Friend Shared Function One(ByVal s As String) As StringCollection
            One = New StringCollection
            One.Add(s)
        End Function

        Public ReadOnly Property Tables As TableCollection
            Get
                If mTables Is Nothing Then mTables = New TableCollection(Me)
                Return mTables
            End Get
        End Property

        Public ReadOnly Property StoredProcedures As New StoredProcedureCollection(Me)
    End Class

    Public Class TableCollection
        Private ReadOnly List As New List(Of Table)

        Friend Sub New(ByVal db As Database)
            For Each r As DataRow In db.Query("select name, OBJECTPROPERTY(id, 'IsMSShipped') as ms from sysobjects where type = 'U' order by name", False).Rows
                List.Add(New Table(db, r("name").ToString, Val(r("ms").ToString) = 1))
            Next
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Table
            Get
                Return List(index)
            End Get
        End Property

        ''' <summary>The table of that name (case ignored), or Nothing.</summary>
        Default Public ReadOnly Property Item(ByVal name As String) As Table
            Get
                ' The name always matches with case ignored and with no owner part, whereas SMO
                ' compares names by the database collation and can tell schemas apart.
                Return List.Find(Function(t) String.Equals(t.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class

    Public Class Table
        Friend ReadOnly Db As Database
        Friend ReadOnly Name As String
        Friend ReadOnly IsSystemObject As Boolean
        Private mColumns As DataTable
        Private mIndexes As List(Of Index)
        Private mChecks As List(Of Check)
        Private mForeignKeys As List(Of ForeignKey)
        Private mTriggers As List(Of Trigger)

        Friend Sub New(ByVal d As Database, ByVal n As String, ByVal sys As Boolean)
            Db = d
            Name = n
            IsSystemObject = sys
        End Sub

        ''' <summary>sp_columns rows: COLUMN_NAME, TYPE_NAME ("int identity" for an identity column), PRECISION, SCALE, COLUMN_DEF, IS_NULLABLE.</summary>
        Friend ReadOnly Property Columns As DataTable
            Get
                If mColumns Is Nothing Then mColumns = Db.Query("sp_columns", True, "@table_name", Name)
                Return mColumns
            End Get
        End Property

        ''' <summary>[owner].[name], the owner as sp_columns reports it.</summary>
        Friend ReadOnly Property FullName As String
            Get
                Dim owner As String = If(Columns.Rows.Count > 0, Columns.Rows(0)("TABLE_OWNER").ToString, "dbo")
                Return Q(owner) & "." & Q(Name)
            End Get
        End Property

        Friend Shared Function Q(ByVal name As String) As String
            Return "[" & name.Replace("]", "]]") & "]"
        End Function

        Public ReadOnly Property Indexes As List(Of Index)
            Get
                If mIndexes Is Nothing Then
                    Dim l As New List(Of Index)
                    For Each r As DataRow In Db.Query("sp_helpindex", True, "@objname", Name).Rows
                        l.Add(New Index(Me, r("index_name").ToString, r("index_description").ToString, r("index_keys").ToString))
                    Next
                    mIndexes = l
                End If
                Return mIndexes
            End Get
        End Property

        Public ReadOnly Property Checks As List(Of Check)
            Get
                If mChecks Is Nothing Then
                    Dim l As New List(Of Check)
                    For Each r As DataRow In Db.Query("select c.CONSTRAINT_NAME, c.CHECK_CLAUSE from INFORMATION_SCHEMA.CHECK_CONSTRAINTS c join INFORMATION_SCHEMA.TABLE_CONSTRAINTS t on t.CONSTRAINT_NAME = c.CONSTRAINT_NAME where t.TABLE_NAME = @t order by c.CONSTRAINT_NAME", False, "@t", Name).Rows
                        l.Add(New Check("ALTER TABLE " & FullName & " WITH CHECK ADD CONSTRAINT " & Q(r(0).ToString) & " CHECK " & r(1).ToString))
                    Next
                    mChecks = l
                End If
                Return mChecks
            End Get
        End Property

        ''' <summary>One key per FK_NAME from sp_fkeys; its columns in KEY_SEQ order, rules 0 = CASCADE, 2 = SET NULL, 3 = SET DEFAULT.</summary>
        Public ReadOnly Property ForeignKeys As List(Of ForeignKey)
            Get
                If mForeignKeys Is Nothing Then
                    Dim l As New List(Of ForeignKey)
                    Dim t As DataTable = Db.Query("sp_fkeys", True, "@fktable_name", Name)
                    For Each g In t.Rows.Cast(Of DataRow).OrderBy(Function(r) r("FK_NAME").ToString).ThenBy(Function(r) Val(r("KEY_SEQ").ToString)).GroupBy(Function(r) r("FK_NAME").ToString)
                        Dim f As DataRow = g.First
                        Dim s As String = "ALTER TABLE " & FullName & " WITH CHECK ADD CONSTRAINT " & Q(g.Key) & _
                            " FOREIGN KEY(" & String.Join(", ", g.Select(Function(r) Q(r("FKCOLUMN_NAME").ToString))) & ")" & vbCrLf & _
                            "REFERENCES " & Q(f("PKTABLE_OWNER").ToString) & "." & Q(f("PKTABLE_NAME").ToString) & _
                            " (" & String.Join(", ", g.Select(Function(r) Q(r("PKCOLUMN_NAME").ToString))) & ")"
                        For Each rule In {"UPDATE", "DELETE"}
                            Select Case Val(f(rule & "_RULE").ToString)
                                Case 0 : s &= vbCrLf & "ON " & rule & " CASCADE"
                                Case 2 : s &= vbCrLf & "ON " & rule & " SET NULL"
                                Case 3 : s &= vbCrLf & "ON " & rule & " SET DEFAULT"
                            End Select
                        Next
                        l.Add(New ForeignKey(s))
                    Next
                    mForeignKeys = l
                End If
                Return mForeignKeys
            End Get
        End Property

        Public ReadOnly Property Triggers As List(Of Trigger)
            Get
                If mTriggers Is Nothing Then
                    Dim l As New List(Of Trigger)
                    For Each r As DataRow In Db.Query("select name, OBJECTPROPERTY(id, 'IsMSShipped') as ms from sysobjects where type = 'TR' and parent_obj = OBJECT_ID(@t) order by name", False, "@t", Name).Rows
                        l.Add(New Trigger(Db, r("name").ToString, Val(r("ms").ToString) = 1))
                    Next
                    mTriggers = l
                End If
                Return mTriggers
            End Get
        End Property

        ''' <summary>
        ''' CREATE TABLE with each column's type, size, identity, default and nullability; the primary
        ''' key and unique keys inside it when the options ask for them; with DriAllConstraints or DriAll
        ''' the checks and foreign keys follow as ALTER TABLE statements.
        ''' </summary>
        Public Function Script(ByVal options As ScriptingOptions) As StringCollection
            ' The ClusteredIndexes, DriIndexes, DriClustered and DriNonClustered options are never
            ' read, so an index that backs no key is left out of this script, whereas SMO adds one
            ' when those options ask for it; the result also lacks the SET ANSI_NULLS and SET
            ' QUOTED_IDENTIFIER lines that SMO puts before CREATE TABLE.
            Dim o As ScriptingOptions = If(options, New ScriptingOptions)
            Dim all As Boolean = o.DriAll OrElse o.DriAllConstraints
            Dim parts As New List(Of String)
            Dim ident As DataRow = Nothing
            For Each r As DataRow In Columns.Rows
                Dim type As String = r("TYPE_NAME").ToString
                Dim s As String = vbTab & Q(r("COLUMN_NAME").ToString) & " "
                If type.EndsWith(" identity") Then
                    type = type.Substring(0, type.Length - 9)
                    If ident Is Nothing Then ident = Db.Query("select IDENT_SEED(@t) as seed, IDENT_INCR(@t) as incr", False, "@t", FullName).Rows(0)
                End If
                s &= Q(type)
                Dim p As Long = Val(r("PRECISION").ToString)
                Select Case type
                    Case "char", "varchar", "nchar", "nvarchar", "binary", "varbinary"
                        s &= "(" & If(p <= 0 OrElse p >= 1073741823, "max", p.ToString) & ")"
                    Case "decimal", "numeric"
                        s &= "(" & p & ", " & r("SCALE").ToString & ")"
                End Select
                If r("TYPE_NAME").ToString.EndsWith(" identity") Then s &= " IDENTITY(" & ident("seed").ToString & "," & ident("incr").ToString & ")"
                s &= If(r("IS_NULLABLE").ToString = "YES", " NULL", " NOT NULL")
                If Not IsDBNull(r("COLUMN_DEF")) Then s &= " DEFAULT " & r("COLUMN_DEF").ToString
                parts.Add(s)
            Next
            For Each ix As Index In Indexes
                If (ix.IsPrimaryKey AndAlso (o.DriPrimaryKey OrElse all)) OrElse (ix.IsUniqueKey AndAlso (o.DriUniqueKeys OrElse all)) Then parts.Add(" " & ix.Constraint)
            Next
            Script = Database.One("CREATE TABLE " & FullName & "(" & vbCrLf & String.Join("," & vbCrLf, parts) & vbCrLf & ")")
            If all Then
                For Each c As Check In Checks
                    Script.Add(c.Text)
                Next
                For Each f As ForeignKey In ForeignKeys
                    Script.Add(f.Text)
                Next
            End If
        End Function
    End Class

    ''' <summary>An index as sp_helpindex gives it: description like "clustered, unique, primary key located on PRIMARY", keys like "a, b(-)" (descending marked "(-)").</summary>
    Public Class Index
        Private ReadOnly Table As Table
        Private ReadOnly Name, Description, Keys As String

        Friend Sub New(ByVal t As Table, ByVal n As String, ByVal d As String, ByVal k As String)
            Table = t
            Name = n
            Description = d.ToLowerInvariant
            Keys = k
        End Sub

        ''' <summary>An index of a system table is a system object.</summary>
        Public ReadOnly Property IsSystemObject As Boolean
            Get
                Return Table.IsSystemObject
            End Get
        End Property

        Friend ReadOnly Property IsPrimaryKey As Boolean
            Get
                Return Description.Contains("primary key")
            End Get
        End Property

        Friend ReadOnly Property IsUniqueKey As Boolean
            Get
                Return Description.Contains("unique key")
            End Get
        End Property

        Private ReadOnly Property Body As String
            Get
                Dim cols = Keys.Split(","c).Select(Function(k) k.Trim).Select(Function(k) If(k.EndsWith("(-)"), Table.Q(k.Substring(0, k.Length - 3)) & " DESC", Table.Q(k) & " ASC"))
                Return If(Description.StartsWith("clustered"), "CLUSTERED", "NONCLUSTERED") & " (" & String.Join(", ", cols) & ")"
            End Get
        End Property

        Friend ReadOnly Property Constraint As String
            Get
                Return "CONSTRAINT " & Table.Q(Name) & If(IsPrimaryKey, " PRIMARY KEY ", " UNIQUE ") & Body
            End Get
        End Property

        ''' <summary>A key as ALTER TABLE ... ADD CONSTRAINT; any other index as CREATE [UNIQUE] INDEX.</summary>
        Public Function Script(ByVal options As ScriptingOptions) As StringCollection
            ' The options argument is not read here, whereas in SMO it shapes the statement; each
            ' key or plain index comes out as this single statement only.
            If IsPrimaryKey OrElse IsUniqueKey Then Return Database.One("ALTER TABLE " & Table.FullName & " ADD " & Constraint)
            Dim b As String = Body
            Dim cut As Integer = b.IndexOf(" (")
            Return Database.One("CREATE " & If(Description.Contains("unique"), "UNIQUE ", "") & b.Substring(0, cut) & " INDEX " & Table.Q(Name) & " ON " & Table.FullName & b.Substring(cut))
        End Function
    End Class

    Public Class Check
        Friend ReadOnly Text As String

        Friend Sub New(ByVal s As String)
            Text = s
        End Sub

        ''' <summary>
        ''' The same stored text comes back whatever the options say, whereas SMO applies them.
        ''' </summary>
        Public Function Script(ByVal options As ScriptingOptions) As StringCollection
            Return Database.One(Text)
        End Function
    End Class

    ''' <summary>Scripted like a check: its stored ALTER TABLE text.</summary>
    Public Class ForeignKey
        Inherits Check

        Friend Sub New(ByVal s As String)
            MyBase.New(s)
        End Sub
    End Class

    Public Class Trigger
        Private ReadOnly Db As Database
        Private ReadOnly Name As String
        Public ReadOnly IsSystemObject As Boolean

        Friend Sub New(ByVal d As Database, ByVal n As String, ByVal sys As Boolean)
            Db = d
            Name = n
            IsSystemObject = sys
        End Sub

        Public Function Script(ByVal options As ScriptingOptions) As StringCollection
            ' The trigger text comes back exactly as sp_helptext stores it, joined into one
            ' string, and the options are ignored; SMO's trigger script also puts SET ANSI_NULLS
            ' and SET QUOTED_IDENTIFIER lines ahead of the text.
            Return Db.Text(Name)
        End Function
    End Class

    Public Class StoredProcedureCollection
        Private ReadOnly Db As Database

        Friend Sub New(ByVal d As Database)
            Db = d
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As StoredProcedure
            Get
                ' Any name gives a procedure object here, even one the database lacks, whereas SMO
                ' returns Nothing for a missing name; here the failure only shows when Script runs
                ' sp_helptext on that name.
                Return New StoredProcedure(Db, name)
            End Get
        End Property
    End Class

    Public Class StoredProcedure
        Private ReadOnly Db As Database
        Private ReadOnly Name As String

        Friend Sub New(ByVal d As Database, ByVal n As String)
            Db = d
            Name = n
        End Sub

        Public Function Script() As StringCollection
            ' Only the stored text comes back, as one string, without the SET ANSI_NULLS and SET
            ' QUOTED_IDENTIFIER lines that SMO scripts ahead of a procedure.
            Return Db.Text(Name)
        End Function
    End Class

End Namespace
