Imports System.Windows.Forms
Imports System.Text
Imports System.Drawing.Printing
Imports Common.DB_Structure
Imports System.Management
Imports Sh.B_M
Imports System.Globalization
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class CLS_Main

#Region "Varible"
    ''' <summary>
    ''' Holds the control last passed to Set_Focus. Each call overwrites it.
    ''' </summary>
    Public Shared M_FOCUS_CTRL As Control
    ''' <summary>
    ''' Holds the identity found by the last Run_Sql on the SqlClient route. Run_Sql resets it to 0
    ''' on entry, so it stays 0 when no identity is found, on the OleDb or web service routes, and
    ''' after an error.
    ''' </summary>
    Public Shared _LastIdentity As Integer
#End Region
#Region "Sql and Sql_ole"
    ''' <summary>
    ''' Runs a batch by one of three routes: the web service when __WebService_Enable is set,
    ''' SqlClient when REC_CONNECTION.Connect_SQL is set, and OleDb otherwise. It returns the rows
    ''' affected, or -1 on error. A batch with no INSERT, UPDATE or DELETE also reports -1, so a
    ''' caller that must detect failure empties _LastErrorMessage first and tests it afterwards, as
    ''' Delete_Database does.
    ''' </summary>
    Public Shared Function Run_Sql(ByVal SQL_Excute As String, Optional Use_Trans As Boolean = True, Optional ByVal ShowError As Boolean = True) As Integer
        ' The cursor from CreateCursor is set on entry, and the success and error paths of the two
        ' local routes set it back to Default.
        System.Windows.Forms.Cursor.Current = CreateCursor(__CursorName)
        _LastIdentity = 0
        If Not __WebService_Enable Then
            Dim RET As Integer
            If REC_CONNECTION.Connect_SQL Then
                ' The shared SQL_CONNECTION is closed if it was left open and then opened again.
                ' Each call therefore starts on a freshly opened connection, and every return path
                ' of this route closes it.
                If SQL_CONNECTION.State <> ConnectionState.Closed Then
                    SQL_CONNECTION.Close()
                End If
                SQL_CONNECTION.Open()
                Dim CMD = New System.Data.SqlClient.SqlCommand(SQL_Excute, SQL_CONNECTION)
                RET = -1
                Dim SB As New StringBuilder
                Try
                    ' A procedure, view, trigger or function takes the rest of its batch as its body, so
                    ' SCOPE_IDENTITY is asked in the same batch only when none is made there.
                    Dim Is_Module As Boolean = System.Text.RegularExpressions.Regex.IsMatch(SQL_Excute, "\b(create|alter)\s+(proc|procedure|view|trigger|function)\b", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                    CMD = New System.Data.SqlClient.SqlCommand(SQL_Excute & If(Is_Module, "", vbCrLf & ";select SCOPE_IDENTITY() as id "), SQL_CONNECTION)
                    Dim dr As Object = DBNull.Value
                    Dim RD As System.Data.SqlClient.SqlDataReader = CMD.ExecuteReader()
                    ' Every result set is walked. The first column of the first row of each set
                    ' that has columns replaces dr, so the appended SCOPE_IDENTITY select, being
                    ' last, decides dr. An insert gives the new id; a batch without one gives
                    ' NULL, and dr becomes DBNull.
                    Do
                        If RD.FieldCount > 0 AndAlso RD.Read() Then dr = RD(0)
                    Loop While RD.NextResult()
                    ' RecordsAffected is only final once the reader is closed, and it totals the
                    ' whole batch. An UPDATE of 2 rows followed by an INSERT of 1 gives 3.
                    RD.Close()
                    RET = RD.RecordsAffected
                    ' When no scope identity is found, which includes every module batch,
                    ' @@IDENTITY is asked on the same open connection. It reports the last
                    ' identity made in this session in any scope, so it can be a value produced by
                    ' a trigger. A NULL result leaves _LastIdentity at 0.
                    If dr Is DBNull.Value Then

                        CMD = New System.Data.SqlClient.SqlCommand("select @@IDENTITY as id ", SQL_CONNECTION)
                        Dim dr2 As Object = CMD.ExecuteScalar()
                        If dr2 Is DBNull.Value Then Else _LastIdentity = Val(dr2)
                    Else
                        _LastIdentity = Val(dr)

                    End If

                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Catch ex As System.Data.SqlClient.SqlException
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    _LastErrorMessage = ex.Message & " " & ex.StackTrace
                    SQL_CONNECTION.Close()
                    If ShowError Then
                        ShowError_Handle(ex, ShowError)
                    End If
                    Return -1
                Catch ex2 As System.Exception
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    _LastErrorMessage = ex2.Message & " " & ex2.StackTrace
                    SQL_CONNECTION.Close()
                    If ShowError Then
                        ShowError_Handle(ex2, ShowError)
                    End If
                    Return -1
                End Try
                SQL_CONNECTION.Close()
                Return RET
            Else
                ' This route uses OLE_CONNECTION without opening or closing it, so the connection
                ' must already be open. A closed connection makes ExecuteNonQuery throw, which
                ' lands in the catch and returns -1. _LastIdentity is not set on this route.
                Dim CMD = New System.Data.OleDb.OleDbCommand(SQL_Excute, OLE_CONNECTION)
                RET = -1
                Try
                    RET = CMD.ExecuteNonQuery()
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

                Catch ex As Exception
                    If ShowError Then
                        ShowError_Handle(ex, ShowError)
                    End If
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    _LastErrorMessage = ex.Message & " " & ex.StackTrace
                    Return -1
                End Try
                Return RET
            End If
        Else
            Dim RET As Integer = -1
            ' The text goes through WDS.CreateP_All to __WS.Run_Sql, and that result is returned
            ' unchanged. _LastIdentity stays 0.
            RET = __WS.Run_Sql(WDS.CreateP_All(SQL_Excute), "1")
            Return RET
        End If

    End Function
    ''' <summary>
    ''' Instance counterpart of Run_Sql's OleDb route, with the same open-connection requirement.
    ''' Errors are not stored in _LastErrorMessage, and ShowError_Handle is always called, with
    ''' ShowError passed on to it.
    ''' </summary>
    Public Function Run_Sql_OLE(ByVal SQL_Excute As String, Optional Use_Trans As Boolean = True, Optional ByVal ShowError As Boolean = True) As Integer
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim CMD = New OleDb.OleDbCommand(SQL_Excute, OLE_CONNECTION)
        Dim RET As Integer = -1
        Try


            RET = CMD.ExecuteNonQuery()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Return -1
        End Try
        Return RET

    End Function
    ''' <summary>
    ''' Returns the first column of the first row through ExecuteScalar, using the same three routes
    ''' as Run_Sql. An error, no row at all, and (with Convert2String) a NULL value all give an
    ''' empty string, because DBNull.ToString is empty. Without Convert2String, a NULL comes back as
    ''' DBNull.Value, while no row still gives an empty string.
    ''' </summary>
    Public Shared Function Get_return_Sql(ByVal SQL As String, Optional ByVal Convert2String As Boolean = True, Optional ByVal ShowError As Boolean = True) As Object
        If Not __WebService_Enable Then
            If REC_CONNECTION.Connect_SQL Then

                Dim CMD = New System.Data.SqlClient.SqlCommand(SQL, SQL_CONNECTION)
                ' As in Run_Sql, the connection is reopened before the command runs and closed
                ' again on both the success and the error path.
                If SQL_CONNECTION.State <> ConnectionState.Closed Then
                    SQL_CONNECTION.Close()
                End If
                SQL_CONNECTION.Open()
                Dim RET As Object
                Try
                    RET = CMD.ExecuteScalar
                Catch ex As Exception
                    _LastErrorMessage = ex.Message & " " & ex.StackTrace
                    ShowError_Handle(ex, ShowError)
                    SQL_CONNECTION.Close()
                    Return ""
                End Try


                SQL_CONNECTION.Close()
                If Convert2String Then
                    If RET Is Nothing Then
                        Return ""
                    Else
                        Return RET.ToString
                    End If
                Else
                    If RET Is Nothing Then
                        Return ""
                    Else
                        Return RET
                    End If
                End If
            Else
                ' The OleDb route neither opens nor closes OLE_CONNECTION. Its results otherwise
                ' follow the SqlClient route.
                Dim CMD = New OleDb.OleDbCommand(SQL, OLE_CONNECTION)
                Dim RET As Object
                Try
                    RET = CMD.ExecuteScalar
                Catch ex As Exception
                    _LastErrorMessage = ex.Message & " " & ex.StackTrace
                    ShowError_Handle(ex, ShowError)
                    Return ""
                End Try
                If Convert2String Then
                    If RET Is Nothing Then
                        Return ""
                    Else
                        Return RET.ToString
                    End If
                Else
                    If RET Is Nothing Then
                        Return ""
                    Else
                        Return RET
                    End If
                End If
            End If
        Else
            ' IIf turns both flags into the strings "1" or "0" before they are passed on.
            Dim RET As Object = __WS.Get_return_Sql(WDS.CreateP_All(SQL), IIf(Convert2String, "1", "0"), IIf(ShowError, "1", "0"))
            Return RET
        End If

    End Function
    ''' <summary>
    ''' Always uses OLE_CONNECTION. Unlike Get_return_Sql, with Convert2String False a missing row
    ''' comes back as Nothing rather than an empty string. Errors are not stored in
    ''' _LastErrorMessage.
    ''' </summary>
    Public Shared Function Get_return_Sql_OLE(ByVal SQL As String, Optional ByVal Convert2String As Boolean = True, Optional ByVal ShowError As Boolean = True) As Object
        Dim CMD = New OleDb.OleDbCommand(SQL, OLE_CONNECTION)
        Dim RET As Object
        Try
            RET = CMD.ExecuteScalar
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return ""
        End Try
        If Convert2String Then
            If RET Is Nothing Then
                Return ""
            End If
            Return RET.ToString
        Else
            Return RET
        End If

    End Function
    ''' <summary>
    ''' Fills a new DataTable by the same routes as Run_Sql. On the two local routes the result is
    ''' never Nothing: an error or a missing OLE_CONNECTION returns that same table, empty when Fill
    ''' added nothing, so callers get a table instead of an exception.
    ''' </summary>
    Public Shared Function Get_DataTable(ByVal sql As String, Optional ByVal DB_Access As Boolean = False, Optional ByVal Db_Path As String = Nothing, Optional ByVal ShowError As Boolean = True) As DataTable
        System.Windows.Forms.Cursor.Current = CreateCursor(__CursorName)
        Dim BS As System.Windows.Forms.BindingSource
        Dim DT As New DataTable
        BS = New System.Windows.Forms.BindingSource
        If Not __WebService_Enable Then
            If REC_CONNECTION.Connect_SQL Then
                Try
                    If SQL_CONNECTION.State <> ConnectionState.Closed Then
                        SQL_CONNECTION.Close()
                    End If
                    SQL_CONNECTION.Open()
                    Dim CMD As New System.Data.SqlClient.SqlCommand(sql, SQL_CONNECTION)
                    Dim DA As New System.Data.SqlClient.SqlDataAdapter(CMD)
                    DA.Fill(DT)
                    BS.DataSource = DT
                    SQL_CONNECTION.Close()
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Catch ex As Exception
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    _LastErrorMessage = ex.Message & " " & ex.StackTrace
                    ShowError_Handle(ex, ShowError)
                    SQL_CONNECTION.Close()
                    Return DT
                End Try
                Return DT
            Else
                If OLE_CONNECTION Is Nothing Then
                    Return DT
                End If
                Try
                    ' DataAdapter.Fill opens a closed connection for the call and closes it again,
                    ' so this route works whether OLE_CONNECTION was left open or closed.
                    Dim CMD As New System.Data.OleDb.OleDbCommand(sql, OLE_CONNECTION)
                    Dim DA As New System.Data.OleDb.OleDbDataAdapter(CMD)
                    DA.Fill(DT)
                    BS.DataSource = DT
                Catch ex As Exception
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    _LastErrorMessage = ex.Message & " " & ex.StackTrace
                    ShowError_Handle(ex, ShowError)
                    Return DT
                End Try
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Return DT
            End If
        Else
            ' The web service route returns whatever __WS.Get_DataTable gives, with no check for
            ' Nothing.
            DT = __WS.Get_DataTable(WDS.CreateP_All(sql), "1")
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Return DT
        End If

    End Function
#End Region
#Region "Date"
    ''' <summary>
    ''' Formats today's local date in the Persian calendar as yy/MM/dd, or yyyy/MM/dd when
    ''' Show_Sal_Kamel is set, optionally prefixed by the weekday text from d_o_w. Any error returns
    ''' an empty string.
    ''' </summary>
    Public Shared Function Get_Date(ByVal week As Boolean, Optional Show_Sal_Kamel As Boolean = False, Optional ByVal ShowError As Boolean = True) As String
        Dim list As String = ""
        Try
            Dim pc As PersianCalendar = New PersianCalendar
            Dim d As DateTime = DateTime.Now
            Dim mounth As Integer = pc.GetMonth(d)
            Dim j_year As Integer = pc.GetYear(d)
            Dim j_day As Integer = pc.GetDayOfMonth(d)
            ' Right(j_year, 2) keeps the last two digits of the year. A one-digit month or day
            ' gets a leading zero, so month 7 becomes 07 and day 12 stays 12. Weekday with
            ' FirstDayOfWeek.Sunday gives 1 for Sunday up to 7 for Saturday.
            list = IIf(week, d_o_w(Weekday(Today, FirstDayOfWeek.Sunday)), "") & IIf(Show_Sal_Kamel, j_year, Right(j_year, 2)) & "/" & IIf(Len(Trim(mounth)) = 1, "0" & Trim(mounth), Trim(mounth)) & "/" + IIf(Len(Trim(j_day)) = 1, "0" & Trim(j_day), Trim(j_day))

        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return ""
        End Try
        Return list

    End Function
    ''' <summary>
    ''' Uses the same format as Get_Date. When REC_USER.Emal_Date is 1, the date and weekday come
    ''' from the database server's GETDATE instead of the local clock. Do_Restore_If_Need compares
    ''' this text with a stored date text, so both must come from the same flags.
    ''' </summary>
    Public Shared Function f_date(ByVal week As Boolean, Optional Show_Sal_Kamel As Boolean = False, Optional ByVal ShowError As Boolean = True) As String
        Dim list As String = ""
        Try
            Dim pc As PersianCalendar = New PersianCalendar

            If REC_USER.Emal_Date <> 1 Then
                Dim d As DateTime = DateTime.Now
                Dim mounth As Integer = pc.GetMonth(d)
                Dim j_year As Integer = pc.GetYear(d)
                Dim j_day As Integer = pc.GetDayOfMonth(d)
                list = IIf(week, d_o_w(Weekday(Today, FirstDayOfWeek.Sunday)), "") & IIf(Show_Sal_Kamel, j_year, Right(j_year, 2)) & "/" & IIf(Len(Trim(mounth)) = 1, "0" & Trim(mounth), Trim(mounth)) & "/" & IIf(Len(Trim(j_day)) = 1, "0" & Trim(j_day), Trim(j_day))
            Else

                ' Get_return_Sql returns the server time as text, and Convert.ToDateTime parses it
                ' back with the current culture. If the query fails, Get_return_Sql returns an
                ' empty string, Convert.ToDateTime throws, and the catch returns an empty string.
                Dim Server_Date As Date = Convert.ToDateTime(Get_return_Sql("select GETDATE() "))
                Dim mounth As Integer = pc.GetMonth(Server_Date)
                Dim j_year As Integer = pc.GetYear(Server_Date)
                Dim j_day As Integer = pc.GetDayOfMonth(Server_Date)
                list = IIf(week, d_o_w(Weekday(Server_Date, FirstDayOfWeek.Sunday)), "") & IIf(Show_Sal_Kamel, j_year, Right(j_year, 2)) & "/" & IIf(Len(Trim(mounth)) = 1, "0" & Trim(mounth), Trim(mounth)) & "/" & IIf(Len(Trim(j_day)) = 1, "0" & Trim(j_day), Trim(j_day))
            End If
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return ""
        End Try
        Return list

    End Function
    ''' <summary>
    ''' Maps a Weekday number from 1 (Sunday) to 7 (Saturday) to a day name padded with spaces. Any
    ''' other number gets a fixed fallback text.
    ''' </summary>
    Private Shared Function d_o_w(ByVal r_o As Integer) As String
        Select Case r_o
            Case 1
                Return " يك شنبــه "
            Case 2
                Return " دو شنبــه "
            Case 3
                Return " سه شنبــه "
            Case 4
                Return " چهارشنبـه "
            Case 5
                Return " پنج شنبـه "
            Case 6
                Return " جمعــــــه "
            Case 7
                Return " شنبـــــه "

            Case Else
                Return "ناشناخته"
        End Select
    End Function
#End Region
#Region  "Function Get Key For Tree"
    ''' <summary>
    ''' Returns the Ted-th piece, counting from 0, of S split on the one-character separator Ch. Ch
    ''' is appended so the last piece also ends in a separator. For "10-20-30", Ted 0 gives "10"
    ''' through InStr, and Ted 1 finds the first "-" at position 3 and collects "20" up to the next
    ''' "-". A negative Ted, or one past the last piece, gives an empty string.
    ''' </summary>
    Public Shared Function Fun_Get_Key(ByVal Ted As Integer, ByVal S As String, Optional ByVal Ch As String = "-", Optional ByVal ShowError As Boolean = True) As String
        Try
            Dim a As Integer
            Dim B As Integer
            S = S & Ch
            If Ted = 0 Then
                Return Strings.Left(S, InStr(S, Ch) - 1)
            End If
            Dim intFlag As Integer = 0
            Dim ch_f As String = ""
            For a = 1 To Len(S)

                If Mid(S, a, 1) = Ch Then
                    intFlag = intFlag + 1
                End If
                If intFlag = Ted Then
                    For B = (a + 1) To Len(S)
                        If Mid(S, B, 1) <> Ch Then
                            ch_f = ch_f & Mid(S, B, 1)
                        Else
                            Return ch_f
                        End If
                    Next
                End If
            Next
            Return ch_f
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Counts the pieces of a "-"-separated key as separators plus one: "1-4-7" gives 3, and an
    ''' empty string gives 1.
    ''' </summary>
    Public Shared Function Fun_Get_Tedad_Level(ByVal S As String, Optional ByVal ShowError As Boolean = True) As Integer
        Try
            Dim Tedad As Integer
            Dim a As Integer
            Tedad = 1
            For a = 1 To Len(S)
                If Mid(S, a, 1) = "-" Then Tedad = Tedad + 1
            Next
            Return Tedad
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Gives the same count for any one-character separator ch. Fun_FindChars and _Get_Script_Table
    ''' use it as the bound of their Fun_Get_Key loops.
    ''' </summary>
    Public Shared Function Fun_Get_Tedad_Level2(ByVal S As String, Optional ByVal ch As String = "-", Optional ByVal ShowError As Boolean = True) As Integer
        Try
            Dim Tedad As Integer
            Dim a As Integer
            Tedad = 1
            For a = 1 To Len(S)
                If Mid(S, a, 1) = ch Then Tedad = Tedad + 1
            Next
            Return Tedad
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Tells whether PFindStr equals one whole piece of PMainStr, so "1-12-3" holds "12" but not
    ''' "2".
    ''' </summary>
    Public Shared Function Fun_FindChars(ByVal PMainStr As String, ByVal PFindStr As String, Optional ByVal PCh_Spilt As String = "-", Optional ByVal ShowError As Boolean = True) As Boolean
        Try
            Dim I As Integer = 0
            For I = 0 To Fun_Get_Tedad_Level2(PMainStr, PCh_Spilt) - 1
                Dim FindStr As String = Fun_Get_Key(I, PMainStr, PCh_Spilt)
                If FindStr = PFindStr Then
                    Return True
                End If
            Next
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return False
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Works like Fun_Get_Key for a separator of any length, comparing Len(Ch) characters at each
    ''' position. For "a::b::c" with "::", Ted 1 finds "::" at position 2, starts at position 4, and
    ''' collects "b" until "::" at position 5.
    ''' </summary>
    Public Shared Function Fun_Get_Key3(ByVal Ted As Integer, ByVal S As String, Optional ByVal Ch As String = "-", Optional ByVal ShowError As Boolean = True) As String
        Try
            Dim a As Integer
            Dim B As Integer
            S = S & Ch
            If Ted = 0 Then
                Return Strings.Left(S, InStr(S, Ch) - 1)
            End If
            Dim intFlag As Integer = 0
            Dim ch_f As String = ""
            For a = 1 To Len(S)

                If Mid(S, a, Len(Ch)) = Ch Then
                    intFlag = intFlag + 1
                End If
                If intFlag = Ted Then
                    For B = (a + Len(Ch)) To Len(S)
                        If Mid(S, B, Len(Ch)) <> Ch Then
                            ch_f = ch_f & Mid(S, B, 1)
                        Else
                            Return ch_f
                        End If
                    Next
                End If
            Next
            Return ch_f
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Counts each position where ch begins, plus one, so "a::b" with "::" gives 2.
    ''' </summary>
    Public Shared Function Fun_Get_Tedad_Level3(ByVal S As String, Optional ByVal ch As String = "-", Optional ByVal ShowError As Boolean = True) As Integer
        Try
            Dim Tedad As Integer
            Dim a As Integer
            Tedad = 1
            For a = 1 To Len(S)
                If Mid(S, a, Len(ch)) = ch Then Tedad = Tedad + 1
            Next
            Return Tedad
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return -1
        End Try
    End Function
#End Region
#Region "Set Focus"
    ''' <summary>
    ''' Stores Ctrl in the shared M_FOCUS_CTRL, then starts Timer1 of a new Frm_Setting with an
    ''' interval of Time milliseconds. The form itself is not shown here. Any exception returns
    ''' False without a message.
    ''' </summary>
    Public Shared Function Set_Focus(ByVal Ctrl As Control, Optional Time As Integer = 100) As Boolean
        Try
            Dim F As Frm_Setting = New Frm_Setting
            With F
                M_FOCUS_CTRL = Ctrl
                .Timer1.Interval = Time
                .Timer1.Enabled = True

            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region
#Region "Sub Wait Time"
    ''' <summary>
    ''' Waits Delay milliseconds by polling timeGetTime, the system millisecond count from
    ''' winmm.dll. Each pass calls Application.DoEvents, so the UI keeps handling messages,
    ''' including re-entrant events, while this thread stays busy.
    ''' </summary>
    Public Sub Sub_Wait(ByVal Delay As Long)
        Dim Ct As Long
        Ct = timeGetTime + Delay
        While Ct > timeGetTime
            Application.DoEvents()
        End While
    End Sub
    Private Declare Function timeGetTime Lib "winmm.dll" () As Long
#End Region
#Region "Set Key In DataGrid"
    ''' <summary>
    ''' Up and Down move Binding_Source one record, and PageUp and PageDown move it PAGE_NUMBER
    ''' records, one Move call at a time. Any other key does nothing and still returns True.
    ''' </summary>
    Public Shared Function Set_Key_In_DataGrid(ByVal Key As System.Windows.Forms.KeyEventArgs, ByVal Binding_Source As System.Windows.Forms.BindingSource, Optional ByVal PAGE_NUMBER As Integer = 10, Optional ByVal ShowError As Boolean = True) As Boolean
        Try
            Select Case Key.KeyCode
                Case Keys.Down
                    Binding_Source.MoveNext()
                Case Keys.Up
                    Binding_Source.MovePrevious()
                Case Keys.PageDown
                    For I As Integer = 1 To PAGE_NUMBER
                        Binding_Source.MoveNext()
                    Next
                Case Keys.PageUp
                    For I As Integer = 1 To PAGE_NUMBER
                        Binding_Source.MovePrevious()
                    Next
            End Select
            Return True
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return False
        End Try

    End Function
#End Region
#Region "Get_Is"
    ''' <summary>
    ''' Tells whether a SQL Server name refers to this machine. The name is upper-cased and cut at
    ''' the first "\", so "mypc\sqlexpress" is compared as "MYPC" against the computer name, ".",
    ''' "(LOCAL)", "LOCAL" and the text from GET_IP. Or is used rather than OrElse, so GET_IP is
    ''' called every time.
    ''' </summary>
    Public Shared Function _IS_THIS_SYSTEM(ByVal PNameServer As String, Optional ByVal PCutExpress As Boolean = True) As Boolean
        Dim NameServer As String = PNameServer.ToUpper
        NameServer = Fun_Get_Key(0, NameServer, "\")
        If NameServer = SystemInformation.ComputerName.ToUpper Or NameServer = "." Or NameServer = "(LOCAL)" Or NameServer = "LOCAL" Or NameServer = GET_IP() Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Forwards only the server name to _IS_THIS_SYSTEM.
    ''' </summary>
    Public Shared Function IS_THIS_SYSTEM(ByVal PNameServer As String, Optional ByVal PCutExpress As Boolean = True) As Boolean
        Return _IS_THIS_SYSTEM(PNameServer)
    End Function
#End Region

End Class
