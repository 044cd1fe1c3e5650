' Holds the application's shared state and the helpers that run SQL against SQL Server or an
' Access (Jet) file through module-level connections. The state includes connections, readers,
' lists, key bindings and display settings. Define_Memvar_Sql or Define_Memvar_OLE must run first:
' each builds CONNECTION_STRING and creates three connection objects, which Run_Sql,
' Get_return_Sql, Run_Sql_Reader and their OLE twins close and reopen on every call. Query results
' come back either as return values or, for readers, through the module fields DR_PUBLIC and
' DR_PUBLIC_OLE. The module also has dash-separated key parsers, a Win32 translucency call for
' forms and a grid-to-bitmap capture.
Imports Common.CLS_Main
Imports Common.DEFINITIONS
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Module Module1
    ''' <summary>
    ''' TranslucentForm uses these to read the extended window style and write it back with the
    ''' layered bit added.
    ''' </summary>
    Private Declare Function GetWindowLong Lib "user32" Alias "GetWindowLongA" (ByVal hWnd As Int32, ByVal nIndex As Int32) As Int32
    Private Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hWnd As Int32, ByVal nIndex As Int32, ByVal dwNewLong As Int32) As Int32
    Private Declare Function SetLayeredWindowAttributes Lib "user32" (ByVal hWnd As Int32, ByVal crKey As Int32, ByVal bAlpha As Byte, ByVal dwFlags As Int32) As Int32
    Public Declare Function GetAsyncKeyState Lib "user32" (ByVal vKey As Int32) As Int16


    Public Declare Sub keybd_event Lib "user32" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Int32, ByVal dwExtraInfo As Int32)
    Public Declare Function AnimateWindow Lib "user32" (ByVal hwnd As Int32, ByVal dwTime As Int32, ByVal dwflags As Int32) As Boolean
    Public Declare Function ActivateKeyboardLayout Lib "user32" (ByVal HKL As Int32, ByVal flags As Int32) As Int32
    ''' <summary>
    ''' ConvertDG2BMP uses BitBlt with SRC, the Win32 SRCCOPY raster code, so source pixels are
    ''' copied unchanged.
    ''' </summary>
    <DllImport("gdi32.dll", EntryPoint:="BitBlt", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Function BitBlt(ByVal pHdc As IntPtr, ByVal iX As Int32, ByVal iY As Int32, ByVal iWidth As Int32, ByVal iHeight As Int32, _
                ByVal pHdcSource As IntPtr, ByVal iXSource As Int32, _
                ByVal iYSource As Int32, ByVal dw As Int32) As Boolean
    End Function
    ''' <summary>
    ''' KEYUP is the keybd_event flag that sends a key release, and KEYDown (0) sends a press; 37
    ''' and 39 are the Windows virtual-key codes for the left and right arrows.
    ''' </summary>
    Public Const KEYUP As Integer = &H2
    Public Const KEYDown As Integer = 0
    Public Const KEYLeft As Integer = 37
    Public Const KEYRight As Integer = 39
    ''' <summary>
    ''' GWL_EXSTYLE (-20) selects the extended style word, and LWA_ALPHA tells
    ''' SetLayeredWindowAttributes to apply the bAlpha argument rather than a colour key.
    ''' </summary>
    Private Const GWL_EXSTYLE As Short = (-20)
    Private Const WS_EX_LAYERED As Integer = &H80000
    Private Const LWA_ALPHA As Short = &H2
    ''' <summary>
    ''' Flags for AnimateWindow; combine them with Or, for example AW_SLIDE Or AW_HOR_POSITIVE.
    ''' </summary>
    Public Const AW_CENTER As Integer = &H10
    Public Const AW_HIDE As Integer = &H10000
    Public Const AW_ACTIVE As Integer = &H20000
    Public Const AW_SLIDE As Integer = &H40000
    Public Const AW_BLEND As Integer = &H80000
    Public Const AW_HOR_POSITIVE As Integer = &H1
    Public Const AW_HOR_NEGATIVE As Integer = &H2
    Public Const AW_VER_POSITIVE As Integer = &H4
    Public Const AW_VER_NEGATIVE As Integer = &H8
    Public Const KLF_REORDER As Short = &H8
    Private Const SRC As Integer = &HCC0020
    Public Const MY_MSG_BOX_NO = "NO"
    Public Const MY_MSG_BOX_YES = "YES"
    Public Const MY_MSG_BOX_EXIT = "EXIT"
    Public CURRENT_NAME As String
    Public _RPT_USER_ID As String
    Public DR_PUBLIC1 As SqlDataReader
    Public DR_PUBLIC2 As SqlDataReader
    Public DR_PUBLIC3 As SqlDataReader
    Public CONNECTION_STRING As String
    Public retval 'متغير نتیجه تابع
    ''' <summary>
    ''' Each set has three separate connections on the same string. Run_Sql and Get_return_Sql close
    ''' and reopen the first one, and the reader routines use the third one. A reader left open in
    ''' DR_PUBLIC or DR_PUBLIC_OLE therefore survives later scalar and non-query calls.
    ''' </summary>
    Public OLE_CONNECTION As OleDbConnection
    Public OLE_CONNECTION1 As OleDbConnection
    Public OLE_CONNECTION2 As OleDbConnection
    Public SQL_CONNECTION As SqlConnection
    Public SQL_CONNECTION1 As SqlConnection
    Public SQL_CONNECTION2 As SqlConnection

    ''' <summary>
    ''' In VB.NET one As clause types every name in the list, so all five SELECT_COL variables are
    ''' String; the same holds for the other multi-name declarations here.
    ''' </summary>
    Public SELECT_COL_1, SELECT_COL_2, SELECT_COL_3, SELECT_COL_4, SELECT_COL_5 As String
    Public MCODE_K, MCODE_M, MCODE_T As String
    Public MNAME_K, MNAME_M, MNAME_T As String
    Public MCODE_MA_K, MCODE_MA_M, MCODE_MA_T As String
    Public MTRANS As String
    ''' <summary>
    ''' VB array bounds are inclusive, so AR_NOEE_AMVAL(5) holds six entries (0 to 5) and
    ''' AR_NOEE_SORT(100) holds 101.
    ''' </summary>
    Public AR_NOEE_AMVAL(5) As String
    Public Tahvili As New ArrayList
    Public Mab As New ArrayList
    Public Date_Sar As New ArrayList
    Public Sh_Chek As New ArrayList
    Public Name_Bank As New ArrayList
    Public Babat As New ArrayList
    Public Dastor As New ArrayList
    Public Cod_k_Bank As New ArrayList
    Public Cod_m_Bank As New ArrayList
    Public Cod_t_Bank As New ArrayList
    Public Ser_Dasteh_Chek As New ArrayList
    Public C_m_k As New ArrayList
    Public C_m_m As New ArrayList
    Public C_m_t As New ArrayList
    Public N_m_k As New ArrayList
    Public N_m_m As New ArrayList
    Public N_m_t As New ArrayList
    Public Sharh_Kol As New ArrayList
    Public Sharh_moin As New ArrayList
    Public Sharh_Tafz As New ArrayList
    Public STRANS As String
    Public Sharh_Kol1 As New ArrayList
    Public Sharh_moin1 As New ArrayList
    Public Sharh_Tafz1 As New ArrayList
    Public MGROUP_HESAB As String
    Public MHESAB_FOROSH As String
    Public AR_NOEE_SORT(100) As String
    Public KEY_SAVE As Keys
    Public KEY_EXIT As Keys
    Public KEY_CANCEL As Keys
    Public KEY_EDIT As Keys
    Public KEY_DELETE As Keys
    Public KEY_HELP As Keys
    Public KEY_HELP_CODE As Keys
    Public KEY_T_CODE As Keys
    Public KEY_SEARCH As Keys
    Public KEY_CHAP As Keys
    Public KEY_SHOW_REPORT As Keys
    Public KEY_COPY As Keys
    Public PAGE_NUMBER As Integer
    Public MAX_ROW_SANAD As Integer
    Public MAX_ROW_FACTOR As Integer
    Public MOBJECT As ArrayList
    Public TRANS_VALUE As Integer
    Public DOUBLE_CLICK As Boolean
    Public REPORT_NAME As String
    Public PARAMETER_CHAP As String
    Public FIELD_ARRAY As New ArrayList
    Public VALUE_ARRAY As New ArrayList
    Public RPT

    ''' <summary>
    ''' TranslucentForm ORs the layered bit into the current extended style so other style bits are
    ''' kept, then applies TranslucenceLevel as opacity, where 0 is invisible and 255 is opaque. It
    ''' returns True only if the last API call left no DLL error.
    ''' </summary>
    Function TranslucentForm(ByRef frm As Form, ByRef TranslucenceLevel As Byte) As Boolean
        'Make the form layered by changing the window style - this is done by
        'using the SetWindowLong function
        SetWindowLong(frm.Handle.ToInt32, GWL_EXSTYLE, GetWindowLong(frm.Handle.ToInt32, GWL_EXSTYLE) Or WS_EX_LAYERED)
        'change the opacity of the layered window by calling SetLayeredWindowsAttributes
        SetLayeredWindowAttributes(frm.Handle.ToInt32, 0, TranslucenceLevel, LWA_ALPHA)
        'check the error code
        TranslucentForm = (Err.LastDllError = 0)
    End Function
    ''' <summary>
    ''' FontStyle.Bold Or FontStyle.Bold is plain Bold; the font is 8-point bold Tahoma with GDI
    ''' charset byte 178.
    ''' </summary>
    Public Default_Font As New Font("tahoma", 8, FontStyle.Bold Or FontStyle.Bold, GraphicsUnit.Point, CType(178, Byte), False)
    Public OLD_FILTER_1, OLD_FILTER_2, OLD_FILTER_3, OLD_FILTER_4, OLD_FILTER_5 As String
    Public FILTER_1, FILTER_2, FILTER_3, FILTER_4, FILTER_5 As String
    Public FACTOR_ACTION As String
    Public FACTOR_NOE As String
    Public DR_PUBLIC_OLE As System.Data.OleDb.OleDbDataReader
    Public DR_PUBLIC As System.Data.SqlClient.SqlDataReader
    Public ADO_CONNECTION As String
    Public ADO_SOURCE As String
    Public MY_MSG_BOX_YES_NO As String
    Public TOL_CODE_KOL As Integer
    Public TOL_CODE_MOIN As Integer
    Public TOL_CODE_TAFZ As Integer
    Public TOL_ADAD As Integer
    Public TOL_ASHAR As Integer
    Public TEXTBOX_COLOR_ENTER As System.Drawing.Color
    Public TEXTBOX_COLOR_LEAVE As System.Drawing.Color
    Public MAX_VALUE_ARRAY_LIST As Integer
    ''' <summary>
    ''' Only builds a Jet 4.0 connection string from the file path and creates the connections;
    ''' nothing is opened here. An empty path returns False and leaves the existing connections as
    ''' they were.
    ''' </summary>
    Public Function Define_Memvar_OLE(Optional ByVal Access_File As String = "") As Boolean
        If Access_File <> "" Then
            CONNECTION_STRING = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Access_File
            OLE_CONNECTION = New OleDbConnection(CONNECTION_STRING)
            OLE_CONNECTION1 = New OleDbConnection(CONNECTION_STRING)
            OLE_CONNECTION2 = New OleDbConnection(CONNECTION_STRING)
        Else
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' An empty or "." server becomes the local machine name, so Define_Memvar_Sql("Acc") yields
    ''' Data Source=&lt;machine name&gt;. A blank or whitespace-only _DB returns False before
    ''' CONNECTION_STRING or the connections change. Uid and Pwd are always appended, even when
    ''' empty.
    ''' </summary>
    Public Function Define_Memvar_Sql(ByVal _DB As String, Optional ByVal _Server As String = ".", Optional ByVal _User As String = "", Optional ByVal _Pass As String = "", Optional ByVal Integrated As Boolean = True) As Boolean

        If _Server = Nothing Or _Server = "" Or _Server = "." Then
            _Server = My.Computer.Name
        End If
        If _User = Nothing Then
            _User = ""
        End If
        If _Pass = Nothing Then
            _Pass = ""
        End If
        If Integrated = Nothing Then
            Integrated = True
        End If
        If _DB = Nothing OrElse _DB.Trim = "" Then
            Return False
        End If
        If Integrated = True Then
            CONNECTION_STRING = "Integrated Security=true;Initial Catalog=" & _DB & ";Data Source=" & _Server & ";Uid=" & _User & ";Pwd=" & _Pass & ";"
        Else
            CONNECTION_STRING = "Integrated Security=false;Initial Catalog=" & _DB & ";Data Source=" & _Server & ";Uid=" & _User & ";Pwd=" & _Pass & ";"
        End If
        SQL_CONNECTION = New SqlConnection(CONNECTION_STRING)
        SQL_CONNECTION1 = New SqlConnection(CONNECTION_STRING)
        SQL_CONNECTION2 = New SqlConnection(CONNECTION_STRING)
        Return True
    End Function
    ''' <summary>
    ''' The connection is left open so the caller can read DR_PUBLIC. The next call closes it, which
    ''' ends any reader still in use. Errors are shown in a message, and DR_PUBLIC is then
    ''' Nothing.
    ''' </summary>
    Public Sub Run_Sql_Reader(ByVal SQL_Reader_CONNECTION2 As String, Optional ByVal PConnection As SqlClient.SqlConnection = Nothing)
        Try
            If PConnection Is Nothing Then
                SQL_CONNECTION2.Close()
                Dim reader As SqlCommand = New SqlCommand(SQL_Reader_CONNECTION2, SQL_CONNECTION2)
                SQL_CONNECTION2.Open()
                DR_PUBLIC = reader.ExecuteReader()
            Else
                ' The caller's connection is closed and reopened before the command is built. It
                ' stays open after the call because the reader in DR_PUBLIC depends on it.
                Dim OLE_CONNECTION22 As SqlConnection = PConnection
                OLE_CONNECTION22.Close() 'modi9
                OLE_CONNECTION22.Open()  'modi9
                Dim reader As SqlCommand = New SqlCommand(SQL_Reader_CONNECTION2, OLE_CONNECTION22)
                DR_PUBLIC = reader.ExecuteReader()
            End If
        Catch ex As Exception
            DR_PUBLIC = Nothing
            ' Closes whichever connection the failed command used, so no half-open connection is
            ' left behind.
            If PConnection Is Nothing Then
                SQL_CONNECTION2.Close()
            Else
                PConnection.Close()
            End If
            MsgBox("Error in Run_Sql_Reader ... " & ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same close, reopen and read pattern as Run_Sql_Reader on OLE_CONNECTION2. On
    ''' failure it shows no message and does not reset DR_PUBLIC_OLE; it only closes the connection.
    ''' </summary>
    Public Sub Run_Sql_Reader_OLE(ByVal SQL_Reader_CONNECTION2 As String)
        Try
            OLE_CONNECTION2.Close()
            Dim reader As OleDbCommand = New OleDbCommand(SQL_Reader_CONNECTION2, OLE_CONNECTION2)
            OLE_CONNECTION2.Open()
            DR_PUBLIC_OLE = reader.ExecuteReader()

        Catch ex As Exception
            OLE_CONNECTION2.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Close before Open lets the call succeed whether or not the connection was already open. The
    ''' connection is closed again on both the success and the failure path. Any exception returns
    ''' False without a message, and the wait cursor is restored either way.
    ''' </summary>
    Public Function Run_Sql(ByVal SQL_Excute As String, Optional ByVal Use_Trans As Boolean = True) As Boolean
        Cursor.Current = Cursors.WaitCursor
        Dim Cmd As New SqlClient.SqlCommand(SQL_Excute, SQL_CONNECTION)
        Try

            SQL_CONNECTION.Close()
            SQL_CONNECTION.Open()
            Cmd.ExecuteNonQuery()

            SQL_CONNECTION.Close()
            Cursor.Current = Cursors.Default
            Return True
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            SQL_CONNECTION.Close()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Mirror of Run_Sql for the Access connection, with the same close-reopen-close sequence and
    ''' the same True/False result.
    ''' </summary>
    Public Function Run_Sql_OLE(ByVal SQL_Excute As String, Optional ByVal Use_Trans As Boolean = True) As Boolean
        Cursor.Current = Cursors.WaitCursor
        Dim CmdOle As New OleDbCommand(SQL_Excute, OLE_CONNECTION)
        Try

            OLE_CONNECTION.Close()
            OLE_CONNECTION.Open()
            CmdOle.ExecuteNonQuery()

            OLE_CONNECTION.Close()
            Cursor.Current = Cursors.Default
            Return True
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            OLE_CONNECTION.Close()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' ExecuteScalar returns the first column of the first row, converted implicitly to String. The
    ''' connection stays open after success. Any failure, including a DBNull result that cannot
    ''' convert, returns the literal "Error!!!", so callers must test for that text.
    ''' </summary>
    Public Function Get_return_Sql(ByVal SQL As String) As String
        Dim mycmd As New SqlClient.SqlCommand(SQL, SQL_CONNECTION)
        Try
            SQL_CONNECTION.Close()
            SQL_CONNECTION.Open()
            Return mycmd.ExecuteScalar
        Catch ex As Exception
            Return "Error!!!"
        End Try
    End Function
    Public Function Get_return_Sql_OLE(ByVal SQL As String) As String
        Dim mycmd As New OleDbCommand(SQL, OLE_CONNECTION)
        Try
            OLE_CONNECTION.Close()
            OLE_CONNECTION.Open()
            Return mycmd.ExecuteScalar
        Catch ex As Exception
            Return "Error!!!"
        End Try
    End Function
    ''' <summary>
    ''' Returns field number Ted (0-based) of S split on Ch. Appending Ch first makes the last field
    ''' end with a separator. Example: for Ted=2 and S="10-20-30", S becomes "10-20-30-", the second
    ''' "-" is at position 6, and "3" and "0" are collected until the "-" at 9, giving "30". If Ted
    ''' is larger than the separator count, the result is "". An error returns "-1" as text.
    ''' </summary>
    Public Function Fun_Get_Key(ByVal Ted As Integer, ByVal S As String, Optional ByVal Ch As String = "-") As String
        Try
            Dim i, TedadCh, j As Integer
            S = S & Ch
            If Ted = 0 Then
                Return (Left(S, InStr(S, Ch) - 1))
            End If
            TedadCh = 0
            Dim Kadr As String
            Kadr = ""
            For i = 1 To Len(S)
                If Mid(S, i, 1) = Ch Then
                    TedadCh += 1
                End If
                If TedadCh = Ted Then
                    For j = i + 1 To Len(S)
                        If Mid(S, j, 1) <> Ch Then
                            Kadr = Kadr + Mid(S, j, 1)
                        Else
                            Return Kadr
                        End If
                    Next
                End If
            Next
            Return Kadr
        Catch ex As Exception
            MsgBox("Error in Fun_Get_Key... " & ex.Message, MsgBoxStyle.Critical)
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Counts "-" characters plus one, so "10-20-30" gives 3 and an empty string gives 1.
    ''' </summary>
    Public Function Fun_Get_Tedad_Level(ByVal S As String) As Integer
        Try
            Dim i, TedadCh As Integer

            TedadCh = 1
            For i = 1 To Len(S)
                If Mid(S, i, 1) = "-" Then
                    TedadCh += 1
                End If
            Next
            Return TedadCh
        Catch ex As Exception
            MsgBox("Error in Fun_Get_Tedad_Level... " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Function

    ''' <summary>
    ''' Same count as Fun_Get_Tedad_Level, but with a caller-chosen single-character separator.
    ''' </summary>
    Public Function Fun_Get_Tedad_Level2(ByVal S As String, Optional ByVal ch As String = "-") As Integer
        Try
            Dim i, TedadCh As Integer

            TedadCh = 1
            For i = 1 To Len(S)
                If Mid(S, i, 1) = ch Then
                    TedadCh += 1
                End If
            Next
            Return TedadCh
        Catch ex As Exception
            MsgBox("Error in Fun_Get_Tedad_Level... " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Function

    ''' <summary>
    ''' The default SQL path uses Common.CLS_Main.SQL_CONNECTION, not this module's SQL_CONNECTION,
    ''' and does not open it; SqlDataAdapter.Fill opens a closed connection itself and closes it
    ''' afterwards. A supplied connection is reopened and left open. The Access path uses
    ''' Common.CLS_Main.OLE_CONNECTION and closes it after the fill. On error a message is shown and
    ''' the table built so far, usually empty, is returned.
    ''' </summary>
    Public Function Get_DataTable(ByVal sql As String, Optional ByVal DB_Access As Boolean = False, Optional ByVal PConnection As SqlClient.SqlConnection = Nothing) As DataTable
        Dim dt0 As DataTable
        If DB_Access = False Then
            Try
                If PConnection Is Nothing Then
                    dt0 = New DataTable
                    Dim o_comm = New SqlClient.SqlCommand(sql, Common.CLS_Main.SQL_CONNECTION)
                    Dim da = New SqlClient.SqlDataAdapter(o_comm)
                    da.Fill(dt0)
                    Return dt0
                Else

                    dt0 = New DataTable
                    Dim OLE_CONNECTION22 As SqlConnection = PConnection
                    OLE_CONNECTION22.Close() 'modi9
                    OLE_CONNECTION22.Open() 'modi9
                    Dim o_comm = New SqlClient.SqlCommand(sql, OLE_CONNECTION22)
                    Dim da = New SqlClient.SqlDataAdapter(o_comm)
                    da.Fill(dt0)
                    Return dt0
                End If
            Catch ex As Exception
                MsgBox("Error in Get_DataTable ... " & ex.Message, MsgBoxStyle.Critical, "Error")
                Return dt0
            End Try
        Else
            Try

                dt0 = New DataTable
                Common.CLS_Main.OLE_CONNECTION.Close() 'modi9
                Common.CLS_Main.OLE_CONNECTION.Open() 'modi9
                Dim o_comm = New OleDbCommand(sql, Common.CLS_Main.OLE_CONNECTION)
                Dim da = New OleDbDataAdapter(o_comm)
                da.Fill(dt0)
                Common.CLS_Main.OLE_CONNECTION.Close() 'modi9
                Return dt0
            Catch ex As Exception
                MsgBox("Error in Get_DataTable ... " & ex.Message, MsgBoxStyle.Critical, "Error")
                OLE_CONNECTION.Close()
                Return dt0
            End Try
        End If
    End Function

    ''' <summary>
    ''' Refresh and Select make the grid paint before capture. BitBlt then copies the client area's
    ''' on-screen pixels into a bitmap of the same size, so rows scrolled out of view are not
    ''' included. Both device contexts are released before their Graphics objects are disposed. The
    ''' file is written only when sFilePath is not empty.
    ''' </summary>
    Public Sub ConvertDG2BMP(ByVal dg As Windows.Forms.DataGridView, ByVal sFilePath As String)
        'This function copies the grid image to a bitmap file.
        dg.Refresh()
        dg.Select()

        Dim oU As Graphics = dg.CreateGraphics()
        Dim oB As New Bitmap(dg.ClientSize.Width, dg.ClientSize.Height, oU)
        Dim oG As Graphics
        oG = Graphics.FromImage(oB)

        Dim oDC As IntPtr = oG.GetHdc()
        Dim oSource As IntPtr = oU.GetHdc()

        BitBlt(oDC, 0, 0, dg.ClientSize.Width, dg.ClientSize.Height, oSource, 0, 0, SRC)
        oU.ReleaseHdc(oSource)
        oG.ReleaseHdc(oDC)
        oG.Dispose()
        oU.Dispose()

        If sFilePath <> "" Then oB.Save(sFilePath, System.Drawing.Imaging.ImageFormat.Bmp)
        oB.Dispose()
    End Sub
    ''' <summary>
    ''' Counts decimal places: "12.50" splits into "12" and "50", and Val("50") &gt; 0, so the
    ''' result is 2. "12.00" gives 0. "12" or "1.2.3" does not split into exactly two parts and
    ''' falls through to the Integer default, 0.
    ''' </summary>
    Function GetTedAshar(ByVal pValue As String) As Integer
        Dim strArr As String() = pValue.Split(".")
        Dim tedAdad, tedashar As String
        tedAdad = ""
        tedashar = ""
        If strArr.Length = 2 Then
            tedAdad = strArr(0)
            tedashar = strArr(1)
            If Val(tedashar) > 0 Then
                Return (tedashar.Length)
            Else
                Return 0
            End If
        End If

    End Function
End Module
