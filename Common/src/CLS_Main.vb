Imports System.Data.OleDb
Imports System.Data
Imports System.Runtime.InteropServices
Imports SbNet2.SbRegistry
Imports Microsoft.Win32
Imports System.Collections
Imports System.Reflection.FieldInfo
Partial Public Class CLS_Main

    ''' <summary>
    ''' Each holds the reader last returned by Run_Sql_Reader1, 2 or 3 in turn, so it is replaced by
    ''' the next call of the same function.
    ''' </summary>
    Public Shared DR_PUBLIC1, DR_PUBLIC2, DR_PUBLIC3 As SqlClient.SqlDataReader
    Public Shared CONNECTION_STRING As String
    Public Shared OLE_CONNECTION, OLE_CONNECTION1 As OleDbConnection
    ''' <summary>
    ''' Every one of these is built from the same CONNECTION_STRING. Only SQL_CONNECTION is opened
    ''' at setup. The others are opened on demand: 1 by Run_Sql_Reader, 2 by Run_Sql_Reader1, 3 by
    ''' Run_Sql_Reader2 and 4 by Run_Sql_Reader3.
    ''' </summary>
    Public Shared SQL_CONNECTION, SQL_CONNECTION1, SQL_CONNECTION2, SQL_CONNECTION3, SQL_CONNECTION4 As SqlClient.SqlConnection
    ''' <summary>
    ''' Assigned in _Set_Connction. KEY_HELP and KEY_HELP_CODE both get F1, and KEY_EDIT and
    ''' KEY_T_CODE both get F9, so a handler has to tell them apart by context.
    ''' </summary>
    Public Shared KEY_SAVE, KEY_EXIT, KEY_CANCEL, _
            KEY_EDIT, KEY_DELETE, KEY_HELP, KEY_HELP_CODE, KEY_T_CODE, KEY_SEARCH, _
            KEY_CHAP, KEY_SHOW_REPORT, KEY_COPY As Keys

    Public Shared PAGE_NUMBER As Integer

    Public Shared MAX_ROW_SANAD As Integer
    Public Shared MAX_ROW_FACTOR As Integer


    Public Shared DOUBLE_CLICK As Boolean


    Public Shared DR_PUBLIC_OLE As OleDb.OleDbDataReader
    Public Shared DR_PUBLIC As SqlClient.SqlDataReader
    Public Shared TEXTBOX_COLOR_ENTER, TEXTBOX_COLOR_LEAVE As Drawing.Color

    Public Shared MAX_VALUE_ARRAY_LIST As Integer
    Public Shared _RPT_USER_ID As String
    Public Shared REC_USER As STRU_USER_SERVER
    Public Shared REC_CONNECTION As STRU_CONNECTION

    Public Shared TOL_ADAD As Integer
    Public Shared TOL_ASHAR As Integer
    ''' <summary>
    ''' Set only by the constructor, from pWebService. It switches every Run_Sql_Reader function
    ''' from SQL or OLE to the web service. Calling _Set_Connction directly leaves it unchanged.
    ''' </summary>
    Public Shared __WebService_Enable As Boolean

    Public Shared __WS As Global.Common.WebReference.WS_DRAVADEX_DEH
    ''' <summary>
    ''' _LastErrorCode is "0" or "1" after Define_Memvar_Sql. _LastErrorMessage is written only by
    ''' the failure paths of Run_Sql_Reader.
    ''' </summary>
    Public Shared _LastErrorCode, _LastErrorMessage As String
    Public Shared SAK_Path, SAK_DBNAME As String
    ''' <summary>
    ''' Both lists get MAX_VALUE_ARRAY_LIST (50) empty strings in _Set_Connction, so indices 0 to 49
    ''' can be assigned without Add.
    ''' </summary>
    Public Shared FIELD_ARRAY As ArrayList
    Public Shared VALUE_ARRAY As ArrayList


    Public Shared __CursorName As String
    ''---------------------------------------------------
    Public Shared Function Delete_Value_Grid(ByVal Dg As DataGridView, _
                             ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        ' Only the current cell is cleared, and only when the grid has focus and the key is
        ' Delete. Nothing assigns the result, so the function returns False.
        If Dg.Focused = True And e.KeyCode = Keys.Delete Then
            Dg.Item(Dg.CurrentCell.ColumnIndex, Dg.CurrentCell.RowIndex).Value = ""
        End If
    End Function

    Public Shared Function Delete_All_Value_From_Grid(ByVal Dg As DataGridView) As Boolean
        Dim i, i2 As Integer
        ' A missing grid counts as success. An exception part way through returns False, and cells
        ' already set to "" stay cleared.
        If Dg Is Nothing Then
            Return True
        End If
        Try

            For i = 0 To Dg.RowCount - 1
                For i2 = 0 To Dg.ColumnCount - 1
                    Dg.Item(i2, i).Value = ""
                Next
            Next
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Shared Function ImageToByteArray(ByVal imageIn As Image) As Byte()
        Dim ms As New System.IO.MemoryStream()
        ' The bytes are always JPEG, whatever format the source image had.
        imageIn.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
        Return ms.ToArray
    End Function
    Public Shared Function ByteArrayToImage(ByVal byteArrayIn As Byte()) As Image
        ' The stream is not disposed here. Image.FromStream needs the stream to stay open for as
        ' long as the returned Image is used.
        Dim ms As New System.IO.MemoryStream(byteArrayIn)
        Return Image.FromStream(ms)

    End Function
    Public Shared Function GetSure(Optional ByVal PLenWord As Integer = 4, Optional ByVal pWord As Boolean = True) As Boolean

        Dim mEnteredByUser As String = ""
        Dim i As Integer
        Dim word As String
        Dim RndNum As New System.Random


        word = ""
        ' Any length outside 2 to 10 falls back to 5.
        If PLenWord < 2 Or PLenWord > 10 Then

            PLenWord = 5
        End If
        If pWord Then
            For i = 1 To PLenWord

                ' Random.Next excludes its upper bound, so this gives codes 65 to 90: uppercase A
                ' to Z.
                word = word + (Chr(RndNum.Next(65, 91)))

            Next
        Else
            For i = 1 To PLenWord

                ' With the upper bound excluded this gives codes 48 to 56, so the digit 9 never
                ' appears.
                word = word + (Chr(RndNum.Next(48, 57)))

            Next

        End If
        ' InputBox's second argument is the title, so the challenge word appears in the title bar.
        ' Cancel returns "", which never matches a word of two or more characters.
        mEnteredByUser = InputBox("عبارت بالا را برای تایید وارد نمایید؟", word)

        ' The comparison is exact and case-sensitive, so "abcd" does not confirm "ABCD".
        If mEnteredByUser = word Then
            Return True

        Else
            Return False
        End If

    End Function
    Public Shared Function CreateCursor(ByVal filename As String) As Cursor
        ' The filename is ignored; the standard wait cursor is returned every time.
        Return Cursors.WaitCursor
    End Function


    Public Shared Function OKSTR(ByVal vcText As String) As String

        ' A Nothing or empty input returns "".
        If vcText = Nothing Then Return ""
        ' Five code points are folded onto three. For example 1705 becomes 1603, and both 1609 and
        ' 1740 become 1610. Text normalised this way compares equal whichever of the variants was
        ' typed.
        OKSTR = vcText.Replace(ChrW(1705), ChrW(1603)).Replace(ChrW(1609), ChrW(1610)).Replace(ChrW(1740), ChrW(1610)).Replace(ChrW(1729), ChrW(1607)).Replace(ChrW(1577), ChrW(1607))

    End Function



    Public Sub New(Optional ByVal Pass_Dll As String = "", _
                   Optional ByVal Server As String = ".", _
                   Optional ByVal DataBase As String = "RALDATEC_DB", _
                   Optional ByVal UserName As String = "sa", _
                   Optional ByVal Password As String = "", _
                   Optional ByVal IntegratedSecurity As Boolean = True, _
                   Optional ByVal Set_Login_SQL As Boolean = False, _
                   Optional ByVal Access_File As String = Nothing, _
                   Optional ByVal OpenConnection As Boolean = True, _
                   Optional ByVal GetDefaultValue As Boolean = True, _
            Optional ByVal pShowError As Boolean = True, Optional ByVal pSetNew_REC_USER As Boolean = True, Optional ByVal pWebService As String = "")

        ' Any non-empty service value turns on web-service mode for the Run_Sql_Reader functions.
        If pWebService <> "" Then
            __WebService_Enable = True
        Else
            __WebService_Enable = False
        End If

        ' The wait resource is written out only if no file exists at __CursorName. A write failure
        ' is swallowed and setup goes on.
        If System.IO.File.Exists(__CursorName) = False Then
            Try
                System.IO.File.WriteAllBytes(__CursorName, My.Resources.wait)

            Catch ex As Exception
                '====================ERROR FROM TRY
            End Try

        End If


        _Set_Connction(Pass_Dll, Server, DataBase, UserName, Password, IntegratedSecurity, Set_Login_SQL, Access_File, OpenConnection, GetDefaultValue, pShowError, pSetNew_REC_USER, pWebService)
    End Sub

    Public Shared Sub _Set_Connction(Optional ByVal Pass_Dll As String = "", _
                   Optional ByVal Server As String = ".", _
                   Optional ByVal DataBase As String = "RALDATEC_DB", _
                   Optional ByVal UserName As String = "sa", _
                   Optional ByVal Password As String = "", _
                   Optional ByVal IntegratedSecurity As Boolean = True, _
                   Optional ByVal Set_Login_SQL As Boolean = False, _
                   Optional ByVal Access_File As String = Nothing, _
                   Optional ByVal OpenConnection As Boolean = True, _
                   Optional ByVal GetDefaultValue As Boolean = True, _
            Optional ByVal pShowError As Boolean = True, Optional ByVal pSetNew_REC_USER As Boolean = True, Optional ByVal pWebService As String = "")
        Dim I As Integer


        ' Pass_Dll "1" returns before any state is touched, so connections, keys and REC_USER keep
        ' their previous values.
        If Pass_Dll = "1" Then Exit Sub

        REC_CONNECTION = Nothing
        ' When pSetNew_REC_USER is False, REC_USER keeps its fields across a reconnect.
        If pSetNew_REC_USER Then REC_USER = Nothing
        REC_CONNECTION.server = Server
        REC_CONNECTION.database = DataBase
        REC_CONNECTION.password = Password
        REC_CONNECTION.user = UserName
        REC_CONNECTION.IntegratedSecurity = IntegratedSecurity
        REC_CONNECTION.Set_Login_SQL = Set_Login_SQL
        REC_CONNECTION.Access_File = Access_File
        REC_CONNECTION.OpenConnection = OpenConnection
        REC_CONNECTION.WebService = pWebService

        ' With an Access path, OLE is used only if the file exists. A missing file silently falls
        ' back to SQL with the same Server and DataBase. For example, "c:\x.mdb" not found means a
        ' SQL connection.
        If REC_CONNECTION.Access_File <> "" Or REC_CONNECTION.Access_File <> Nothing Then
            If System.IO.File.Exists(Access_File) Then
                REC_CONNECTION.Connect_OLE = True
                REC_CONNECTION.Connect_SQL = False
            Else
                REC_CONNECTION.Connect_SQL = True
                REC_CONNECTION.Connect_OLE = False
            End If
        Else
            REC_CONNECTION.Connect_SQL = True
            REC_CONNECTION.Connect_OLE = False
        End If
        ' Exactly one of the two flags is True at this point, so exactly one backend is set up.
        ' Its Boolean result is ignored here; failures show through _LastErrorCode and the error
        ' dialog.
        If REC_CONNECTION.Connect_SQL Then
            Define_Memvar_Sql(REC_CONNECTION.database, REC_CONNECTION.server, REC_CONNECTION.user, REC_CONNECTION.password, REC_CONNECTION.IntegratedSecurity, REC_CONNECTION.OpenConnection, pShowError, pWebService)
        ElseIf REC_CONNECTION.Connect_OLE Then
            Define_Memvar_OLE(REC_CONNECTION.Access_File, REC_CONNECTION.OpenConnection, pShowError)
        End If

        KEY_HELP = Windows.Forms.Keys.F1
        KEY_CANCEL = Windows.Forms.Keys.F3
        KEY_DELETE = Windows.Forms.Keys.F8
        KEY_EDIT = Windows.Forms.Keys.F9
        KEY_SAVE = Windows.Forms.Keys.F2
        KEY_COPY = Windows.Forms.Keys.F6
        KEY_HELP_CODE = Windows.Forms.Keys.F1
        KEY_T_CODE = Windows.Forms.Keys.F9
        KEY_EXIT = Windows.Forms.Keys.Escape
        KEY_SEARCH = Windows.Forms.Keys.F7
        KEY_CHAP = Windows.Forms.Keys.F12
        KEY_SHOW_REPORT = Windows.Forms.Keys.F5

        PAGE_NUMBER = 10 ' tedad matn search shode
        MAX_ROW_SANAD = 200
        MAX_ROW_FACTOR = 20
        DOUBLE_CLICK = False

        TOL_ADAD = 12
        TOL_ASHAR = 3

        MAX_VALUE_ARRAY_LIST = 50

        FIELD_ARRAY = New ArrayList
        VALUE_ARRAY = New ArrayList
        TEXTBOX_COLOR_ENTER = Drawing.Color.LightBlue
        TEXTBOX_COLOR_LEAVE = Drawing.Color.White
        FIELD_ARRAY = New ArrayList
        VALUE_ARRAY = New ArrayList
        ' Randomize seeds Rnd from the system timer, so each run gets a different report id.
        Randomize()
        Dim NUM(4) As String
        ' Each part is 0 to 99998, at most five digits. For example 123, "00", 4567, "00", 89
        ' gives "12300456700089". The longest result is 19 characters, so the Left to 20 keeps the
        ' whole string.
        NUM(0) = Int(Rnd() * 99999).ToString
        NUM(1) = "00"
        NUM(2) = Int(Rnd() * 99999).ToString
        NUM(3) = "00"
        NUM(4) = Int(Rnd() * 99999).ToString
        _RPT_USER_ID = String.Concat(NUM)
        _RPT_USER_ID = Left(_RPT_USER_ID, 20)
        ' Appends 50 empty strings to each list, on top of the fresh ArrayLists created above.
        For I = 0 To MAX_VALUE_ARRAY_LIST - 1
            CType(FIELD_ARRAY, ArrayList).Add("")
            CType(VALUE_ARRAY, ArrayList).Add("")
        Next

        Clear_Field_And_Value_Store_Procedure()
        If pSetNew_REC_USER Then
            Fill_Registry()
            REC_USER.SAK_Path = ""
            REC_USER.SAK_DBNAME = ""
            REC_USER.Server = REC_CONNECTION.server
            REC_USER.DataBase = REC_CONNECTION.database
            ' The login table and field names are fixed here, not read from configuration.
            REC_USER.UserR_TbRamz = "T_CODING"
            REC_USER.UserR_FieldNameKarbar = "name1"
            REC_USER.UserR_FieldRamz = "name2"
            ' The leading " and " means this text is appended to an existing WHERE clause.
            REC_USER.UserR_ShartUpdate = " and noe='2' "

        End If
    End Sub
    Public Shared Sub Fill_Registry()
        ' Only the key path and value names are stored here; the registry itself is not read or
        ' written.
        REC_USER.REG_MAIN_KEY = "HKEY_CURRENT_USER\Software\IXROREX\1\"
        REC_USER.REG_Date_Restore = "Date_Restore"
        REC_USER.REG_Time_Restore = "Time_Restore"
        REC_USER.REG_Path_Restore = "Path_Restore"
        REC_USER.REG_DataBase_Name = "DataBase_Name"
        REC_USER.REG_New_Install = "New_Install"


    End Sub
    Public Shared Function Get_Value_Reader(ByVal Value As Object) As String
        ' DBNull becomes "". Other values go through CType, so a number such as 5 becomes "5".
        If IsDBNull(Value) = True Then Return ""
        Return CType(Value, String)
    End Function
    Public Shared Function GET_IP() As String
        ' Takes whatever address DNS lists first for this machine's name. An empty list throws.
        Return Net.Dns.GetHostAddresses(My.Computer.Name)(0).ToString
    End Function

    ''' <summary>
    ''' This overload is chosen only when the argument's static type is SqlException. A value caught
    ''' as Exception goes to the other overload even when it is a SQL error.
    ''' </summary>
    Public Shared Sub ShowError_Handle(ByVal Ex As SqlClient.SqlException, Optional ByVal ShowError As Boolean = True)
        ' With ShowError False, the error is dropped without any record.
        If ShowError = False Then Exit Sub
        Dim F As New Frm_Show_Error
        F.ExSql = Ex
        F.ShowDialog()
        F.Dispose()
    End Sub
    Public Shared Sub ShowError_Handle(ByVal Ex As Exception, Optional ByVal ShowError As Boolean = True)
        If ShowError = False Then Exit Sub
        Dim F As New Frm_Show_Error
        F.Ex = Ex
        F.ShowDialog()
        F.Dispose()
    End Sub

    Public Shared Function GET_STRING(ByVal S As String) As String

        ' Removes eight symbol characters, so "a#b%c" becomes "abc". A Nothing argument throws.
        Return S.Replace("~", "").Replace("!", "").Replace("^", "").Replace("×", "").Replace("@", "").Replace("#", "").Replace("$", "").Replace("%", "")
    End Function
    Private Shared Function Define_Memvar_OLE(Optional ByVal Access_File As String = "", Optional ByVal OpenConnection As Boolean = True, Optional ByVal ShowError As Boolean = True) As Boolean

        ' An empty or missing file returns False with no dialog and leaves CONNECTION_STRING
        ' unchanged.
        If Access_File <> "" And System.IO.File.Exists(Access_File) = True Then
            CONNECTION_STRING = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Access_File
            Try
                OLE_CONNECTION = New OleDbConnection(CONNECTION_STRING)
                ' Two connections share one string. Run_Sql_Reader and Run_Sql_Reader_OLE reuse
                ' OLE_CONNECTION1, so a reader from one invalidates a reader from the other.
                OLE_CONNECTION1 = New OleDbConnection(CONNECTION_STRING)

                If OpenConnection = True Then
                    OLE_CONNECTION.Open()
                    OLE_CONNECTION1.Open()
                End If
            Catch ex As Exception
                Call ShowError_Handle(ex, ShowError)
                Return False
            End Try
        Else
            Return False
        End If
        Return True
    End Function

    Private Shared Function Define_Memvar_Sql(ByVal _DB As String, Optional ByVal _Server As String = ".", _
                                        Optional ByVal _User As String = "", _
                                        Optional ByVal _Pass As String = "", _
                                        Optional ByVal Integrated As Boolean = True, _
                                        Optional ByVal OpenConnection As Boolean = True, _
                                        Optional ByVal ShowError As Boolean = True, _
                                Optional ByVal pWebService As String = "") As Boolean


        ' An empty or "." server is replaced by the local machine name.
        If _Server = Nothing Or _Server = "" Or _Server = "." Then
            _Server = My.Computer.Name 'System.Net.Dns.GetHostName
        End If
        If _User = Nothing Then _User = ""
        If _Pass = Nothing Then _Pass = ""

        ' An empty database name returns before any connection objects are created, so the
        ' previous SQL_CONNECTION objects remain in place.
        If (_DB = Nothing OrElse _DB.Trim = "") Then
            Return False
        End If
        If pWebService = "" Then
            ' With integrated security the user name and password are not put into the string.
            If Integrated = True Then
                CONNECTION_STRING = "packet size=4096;Integrated Security=SSPI;data source=" & _Server & ";persist security info=True;initial catalog=" & _
                 _DB & ";Connection Timeout=60;"
            Else
                CONNECTION_STRING = "Integrated Security=false;Initial Catalog=" & _DB & ";Data Source=" & _Server & _
                                ";Uid=" & _User & ";Pwd=" & _Pass & _
                                 ";Connection Timeout=60;"
            End If
            SQL_CONNECTION = New SqlClient.SqlConnection(CONNECTION_STRING)
            SQL_CONNECTION1 = New SqlClient.SqlConnection(CONNECTION_STRING)
            SQL_CONNECTION2 = New SqlClient.SqlConnection(CONNECTION_STRING)
            SQL_CONNECTION3 = New SqlClient.SqlConnection(CONNECTION_STRING)
            SQL_CONNECTION4 = New SqlClient.SqlConnection(CONNECTION_STRING)

            ' Assigning 0 to the String field stores "0". Callers read "1" as failure.
            _LastErrorCode = 0

            Try
                ' Only the main connection is opened here. A connection that is already open, or
                ' OpenConnection False, skips the open.
                If OpenConnection = True AndAlso SQL_CONNECTION.State <> ConnectionState.Open Then SQL_CONNECTION.Open()
            Catch ex As Exception

                SQL_CONNECTION.Close()
                ' A missing database or a failed login skips the dialog but still sets
                ' _LastErrorCode and returns False, so the caller can react, for example by
                ' offering another database.
                If ex.Message.Contains("Cannot open database") Or ex.Message.Contains("Login failed for user") Then

                Else
                    Call ShowError_Handle(ex, ShowError)
                End If
                _LastErrorCode = 1
                Return False

            End Try
        Else
            _LastErrorCode = 0

            Try
                __WS = New WebReference.WS_DRAVADEX_DEH

                ' Success requires the exact reply "OK". In this branch no SQL connections are
                ' created, so the old SQL_CONNECTION objects stay as they were.
                If __WS.Login(WDS.CreateP_All(WDS.Hash_PWD("YOUR_WEBSERVICE_KEY", False)), WDS.CreateP_All(WDS.Hash_PWD("YOUR_WEBSERVICE_KEY", False)), WDS.CreateP_All(WDS.Hash_PWD("YOUR_WEBSERVICE_KEY", False))) = "OK" Then
                    Return True
                Else
                    _LastErrorCode = 1
                    Return False
                End If

            Catch ex As Exception
                Call ShowError_Handle(ex, ShowError)
                _LastErrorCode = 1
                Return False


            End Try


        End If
        Return True

    End Function
    ''' <summary>
    ''' PCmb is late-bound, so any object with an Items collection supporting Clear and Add works. A
    ''' Nothing PArray throws.
    ''' </summary>
    Public Shared Sub FillArrayList2ComboBox(ByVal PArray As ArrayList, ByVal PCmb As Object, Optional ByVal PClearCombo As Boolean = True)
        If PClearCombo Then
            PCmb.Items.Clear()
        End If
        For i As Integer = 0 To PArray.Count - 1
            PCmb.Items.Add(PArray(i))
        Next

    End Sub
    ''' <summary>
    ''' For an enum with A = 1 and B = 2, the name-and-value mode with "-" returns "1-A" and "2-B".
    ''' Unknown modes fall back to names.
    ''' </summary>
    Public Shared Function GetEnumName(ByVal PEnum As Type, Optional ByVal PNoeRet As Noe_GetEnumName = Noe_GetEnumName.نام, Optional ByVal PSeperator As String = "-") As ArrayList


        Dim names As String() 'Array of all names within the enumeration
        Dim values As Integer() 'Array of values
        Dim tempStr As String = String.Empty 'String used to hold text before a newline
        Dim i As Integer
        names = System.Enum.GetNames(PEnum)
        values = System.Enum.GetValues(PEnum)
        GetEnumName = New ArrayList()
        For i = 0 To names.Length - 1
            Select Case PNoeRet
                Case Noe_GetEnumName.نام
                    GetEnumName.Add(names(i))
                Case Noe_GetEnumName.مقدار
                    GetEnumName.Add(values(i))
                Case Noe_GetEnumName.نام_و_مقدار
                    GetEnumName.Add(CStr(values(i)) & PSeperator & names(i))
                Case Else
                    GetEnumName.Add(names(i))

            End Select

        Next
    End Function

    Public Shared Function Run_Sql_Reader1(ByVal SQL_Reader_CONNECTION_DR1 As String, Optional ByVal ShowError As Boolean = True) As Object
        If __WebService_Enable = False Then
            Try
                ' Closing first ends any reader still open from the previous call. A reader from
                ' this function is therefore usable only until the function is called again.
                If SQL_CONNECTION2.State <> ConnectionState.Closed Then SQL_CONNECTION2.Close()


                SQL_CONNECTION2.Open()
                Dim CMD1 As New SqlClient.SqlCommand(SQL_Reader_CONNECTION_DR1, SQL_CONNECTION2)
                DR_PUBLIC1 = CMD1.ExecuteReader
            Catch ex As Exception
                SQL_CONNECTION2.Close()
                Call ShowError_Handle(ex, ShowError)
                ' Errors return Nothing after the dialog, so callers must check for Nothing before
                ' reading.
                Return Nothing
            End Try
            Return DR_PUBLIC1

        Else
            ' In web mode the whole result is fetched as a DataTable and a DataTableReader is
            ' returned instead. Callers should use only IDataReader members. Web errors are not
            ' caught here.
            Dim Dt As DataTable = __WS.Get_DataTable(WDS.CreateP_All(SQL_Reader_CONNECTION_DR1), "1")
            Dim DrTemp As DataTableReader
            DrTemp = Dt.CreateDataReader()
            Return DrTemp


        End If


    End Function
    Public Shared Function Run_Sql_Reader2(ByVal SQL_Reader_CONNECTION_DR2 As String, Optional ByVal ShowError As Boolean = True) As Object
        If __WebService_Enable = False Then
            Try
                ' Owns SQL_CONNECTION3 and DR_PUBLIC2 exactly as Run_Sql_Reader1 owns its pair, so
                ' its reader lasts until its own next call.
                If SQL_CONNECTION3.State <> ConnectionState.Closed Then SQL_CONNECTION3.Close()


                SQL_CONNECTION3.Open()
                Dim CMD2 As New SqlClient.SqlCommand(SQL_Reader_CONNECTION_DR2, SQL_CONNECTION3)
                DR_PUBLIC2 = CMD2.ExecuteReader
            Catch ex As Exception
                SQL_CONNECTION3.Close()
                Call ShowError_Handle(ex, ShowError)
                Return Nothing
            End Try
            Return DR_PUBLIC2

        Else
            Dim Dt As DataTable = __WS.Get_DataTable(WDS.CreateP_All(SQL_Reader_CONNECTION_DR2), "1")
            Dim DrTemp As DataTableReader
            DrTemp = Dt.CreateDataReader()
            Return DrTemp


        End If


    End Function
    Public Shared Function Run_Sql_Reader3(ByVal sqlStr As String, Optional ByVal ShowError As Boolean = True) As Object
        If __WebService_Enable = False Then
            Try
                ' Same pattern on SQL_CONNECTION4 and DR_PUBLIC3.
                If SQL_CONNECTION4.State <> ConnectionState.Closed Then SQL_CONNECTION4.Close()


                SQL_CONNECTION4.Open()
                Dim CMD3 As New SqlClient.SqlCommand(sqlStr, SQL_CONNECTION4)
                DR_PUBLIC3 = CMD3.ExecuteReader
            Catch ex As Exception
                SQL_CONNECTION4.Close()
                Call ShowError_Handle(ex, ShowError)
                Return Nothing
            End Try
            Return DR_PUBLIC3

        Else
            Dim Dt As DataTable = __WS.Get_DataTable(WDS.CreateP_All(sqlStr), "1")
            Dim DrTemp As DataTableReader
            DrTemp = Dt.CreateDataReader()
            Return DrTemp


        End If


    End Function
    Public Shared Function Run_Sql_Reader(ByVal SQL_Reader_CONNECTION2 As String, Optional ByVal ShowError As Boolean = True) As Object
        ' CreateCursor always yields the wait cursor. The SQL and OLE paths restore Default on
        ' both success and failure.
        System.Windows.Forms.Cursor.Current = CreateCursor(__CursorName)

        If __WebService_Enable = False Then
            ' The backend chosen in _Set_Connction decides the path: SQL through SQL_CONNECTION1,
            ' otherwise OLE through OLE_CONNECTION1.
            If REC_CONNECTION.Connect_SQL Then
                Try
                    If SQL_CONNECTION1.State <> ConnectionState.Closed Then SQL_CONNECTION1.Close()


                    Dim CMD2 As New SqlClient.SqlCommand(SQL_Reader_CONNECTION2, SQL_CONNECTION1)
                    SQL_CONNECTION1.Open()
                    DR_PUBLIC = CMD2.ExecuteReader

                Catch ex As Exception
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    SQL_CONNECTION1.Close()
                    ' The stack trace is kept with the message, so _LastErrorMessage holds the
                    ' details even when ShowError hides the dialog.
                    _LastErrorMessage = ex.Message & " " & ex.StackTrace
                    Call ShowError_Handle(ex, ShowError)
                    Return Nothing
                End Try
                System.Windows.Forms.Cursor.Current = Cursors.Default
                Return DR_PUBLIC


            Else
                Try
                    ' Closing an already closed connection does nothing, so this runs without a
                    ' state check.
                    OLE_CONNECTION1.Close()

                    OLE_CONNECTION1.Open()
                    Dim CMD3 As New OleDb.OleDbCommand(SQL_Reader_CONNECTION2, OLE_CONNECTION1)
                    DR_PUBLIC_OLE = CMD3.ExecuteReader

                Catch ex As Exception
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    OLE_CONNECTION1.Close()
                    _LastErrorMessage = ex.Message & " " & ex.StackTrace
                    Call ShowError_Handle(ex, ShowError)
                    Return Nothing
                End Try
                System.Windows.Forms.Cursor.Current = Cursors.Default
                Return DR_PUBLIC_OLE

            End If

        Else
            Dim Dt As DataTable = __WS.Get_DataTable(WDS.CreateP_All(SQL_Reader_CONNECTION2), "1")
            Return Dt.CreateDataReader()
        End If


    End Function
    Public Function ConvertDT2DR(ByVal dt As DataTable) As SqlClient.SqlDataReader


    End Function

    Public Shared Function Run_Sql_Reader_OLE(ByVal SQL_Reader_CONNECTION2 As String, Optional ByVal ShowError As Boolean = True) As OleDb.OleDbDataReader

        Try

            ' Shares OLE_CONNECTION1 and DR_PUBLIC_OLE with the OLE path of Run_Sql_Reader. Unlike
            ' that path, it ignores web-service mode and does not change the cursor.
            OLE_CONNECTION1.Close()

            OLE_CONNECTION1.Open()
            Dim CMD3 As New OleDb.OleDbCommand(SQL_Reader_CONNECTION2, OLE_CONNECTION1)
            DR_PUBLIC_OLE = CMD3.ExecuteReader
        Catch ex As Exception
            ' On failure the connection is left in whatever state Open reached; the next call
            ' closes it first.
            Call ShowError_Handle(ex, ShowError)
            Return Nothing
        End Try
        Return DR_PUBLIC_OLE
    End Function

End Class
