' Reads and writes text files, checks a license kept in the Lock section of an INI file, collects
' disk and volume serials, and builds a SQL Server database-options script. C_L_3 reads the Lock
' fields and decodes them through Hash_Value and Fun_Hashing. It then compares them with a hash of
' the key, the counter limit, the disk serial from Get_HDD_Serial_XP_And_Vista and a recomputed
' checksum. Add_Couner_InI_Lock2 advances the Counter field and rewrites Chek_Sum so the checksum
' still matches on the next check. Shared state includes __Noe_Ver, set by C_L_3, and Have_Error,
' set by Get_HDD_Serial_From_Win and read by Get_HDD_Serial_XP_And_Vista.
Imports System.IO
Imports System.Data.SqlClient
Imports GALVANIX.CLS_Compress
Imports System.Security.Cryptography
Imports System.Text
Imports System.Management

Partial Public Class CLS_Main

    ''' <summary>
    ''' Starting value of NoeD in Get_Chek_Sum_INI2; it is replaced by the Noe value read from the
    ''' INI file once that read succeeds.
    ''' </summary>
    Public Const NOE_SANAD_EKHTETAMI As String = "100"
    ''' <summary>
    ''' Set to True by Get_HDD_Serial_From_Win when it falls back to the volume serial;
    ''' Get_HDD_Serial_XP_And_Vista then skips hex decoding, because that fallback text is not
    ''' hex-encoded.
    ''' </summary>
    Private Shared Have_Error As Boolean
    ''' <summary>
    ''' Set by C_L_3 from the decoded Noe value: 0, 1 and 2 pick the three named versions, and
    ''' anything below 0 or above 2 picks ناشناخته.
    ''' </summary>
    Public Shared __Noe_Ver As Enu_Noe_Ver
    ''' <summary>
    ''' Chooses which of the two suffixes C_L_3 appends to the program name it writes to the Info
    ''' section.
    ''' </summary>
    Public Shared ISTER As Boolean
    Public Shared _NOE_PROG As _ENU_NOE_PRGO

    ''' <summary>
    ''' Copies the first syslock row into REC_LOCK; cn, cntr and p1 pass through Fun_Hashing with 0
    ''' and True, and the other columns are stored as read; with no rows, REC_LOCK keeps its
    ''' previous values.
    ''' </summary>
    Private Shared Sub get_data()
        Dim x As Object = Run_Sql_Reader("select * from syslock ", True)

        If x.HasRows = True Then
            x.Read()
            REC_LOCK.r = x.Item("r")
            REC_LOCK.l = x.Item("l")
            REC_LOCK.cn = Fun_Hashing(x.Item("cn"), 0, True)
            REC_LOCK.cntr = Fun_Hashing(x.Item("cntr"), 0, True)
            REC_LOCK.x = x.Item("x")
            REC_LOCK.p1 = Fun_Hashing(x.Item("p1"), 0, True)
            REC_LOCK.p2 = x.Item("p2")
            REC_LOCK.p3 = x.Item("p3")
            REC_LOCK.p4 = x.Item("p4")
        End If
    End Sub

#Region "   File Read Write   "

    ''' <summary>
    ''' File writer
    ''' </summary>
    ''' <param name="Path">Path for save default current</param>
    ''' <param name="File_Name">File Name for save</param>
    ''' <param name="S">Source string for save</param>
    ''' <returns>Boolean</returns>
    ''' <remarks>FOR EXAMPLE CALL TO ME: Save_File(current,test,'abc')</remarks>
    Public Shared Function Save_File(ByVal Path As String, ByVal File_Name As String, ByVal S As String) As Boolean
        Try
            ' Path and File_Name are joined with no separator, so Path must already end with one;
            ' False overwrites any existing file.
            My.Computer.FileSystem.WriteAllText(Path & File_Name, S, False)
            Return True
        Catch ex As Exception
            ShowError_Handle(ex, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' File Reader
    ''' </summary>
    ''' <param name="Path">Path for Read</param>
    ''' <param name="File_Name">File Name for Read</param>
    ''' <returns>Readed string</returns>
    ''' <remarks>FOR EXAMPLE CALL TO ME: Read_File(current,test)</remarks>
    Public Shared Function Read_File(ByVal Path As String, ByVal File_Name As String) As String
        Try
            ' An empty result means either an empty file or a failed read, since the Catch also
            ' returns "".
            Return My.Computer.FileSystem.ReadAllText(Path & File_Name)
        Catch ex As Exception
            ShowError_Handle(ex, True)
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Get Hash Hunction ...
    ''' </summary>
    ''' <param name="F">PAth file INI </param>
    ''' <param name="Action">Actione for ChekSum Element write</param>
    ''' <returns>RETURN HASH STRING</returns>
    ''' <remarks>FOR EXAMPLE CALL TO ME: Get_Chek_Sum_INI(INI PATH, MD5, true)</remarks>
    Public Shared Function Get_Chek_Sum_INI2(ByVal F As String, _
                                     Optional ByVal Noe As Noe_HashMethod = Noe_HashMethod.MD5, _
                                     Optional ByVal Action As Noe_ChekSum = Noe_ChekSum.هيچكدام) _
                                        As String
        ' An empty or missing path gives "", the same as a failure inside the Try.
        If F = "" Then Return ""
        If IO.File.Exists(F) = False Then Return ""

        Dim S As String = ""
        Dim VV As String
        Dim NoeD As String = NOE_SANAD_EKHTETAMI
        Try
            Dim V As String
            V = ""
            ' V receives each Lock value in turn, and S is built in the fixed order Drive, Key,
            ' Noe, Count, Counter, Serial; changing this order changes every digest. Chek_Sum is
            ' left out of S, so storing the digest does not alter what is hashed.
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Drive, V, F, "", 512, True) : S = V
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key, V, F, "", 512, True) : S &= V

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Noe, V, F, "", 512, True)
            NoeD = Val(V)
            S &= V
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Count, V, F, "", 512, True) : S &= V
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Counter, V, F, "", 512, True) : S &= V
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Serial, V, F, "", 512, True) : S &= V

            ' Read mode returns the stored Chek_Sum, write mode stores a fresh digest and returns
            ' "", and none or any other value returns the digest without writing.
            Select Case Action
                Case Noe_ChekSum.خواندن
                    Dim V1 As String = "" : Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Chek_Sum, V1, F, "", 512, True) : VV = V1
                Case Noe_ChekSum.نوشتن
                    Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Chek_Sum, _
                                       Fun_GenerateHashDigest(S, Noe), F, True) : VV = ""
                Case Noe_ChekSum.هيچكدام
                    VV = Fun_GenerateHashDigest(S, Noe)
                Case Else
                    VV = Fun_GenerateHashDigest(S, Noe)
            End Select

        Catch ex As Exception
            MsgBox("Error in Get_Chek_Sum_INI ... " & ex.Message, MsgBoxStyle.Critical, "")
            Return ""
        End Try

        Return VV
    End Function

    ''' <summary>
    ''' Check License 3  by vol dr and serial 
    ''' </summary>
    ''' <param name="F">PAth file INI </param>
    ''' <param name="Noe">Noe Release for chek number user and ...</param>
    ''' <returns>True => License Is Vailed false => license is invaile</returns>
    ''' <remarks>FOR EXAMPLE CALL TO ME: C_L_3(INI PATH,KARBORDI)</remarks>
    Public Shared Function C_L_3(ByVal F As String, ByVal Noe As Noe_HashMethod) As Boolean
        Dim V As String : V = ""
        Dim V_lci As String
        Dim V_Couner As String
        Dim V_Noe As String = ""
        Dim V_VOL As String


        Dim V_CHKS As String = ""
        Dim V_Chk_Sum As String = ""
        Dim V_Chk_File As String = ""
        Dim Msg As String = ""
        Dim V_HDD As String = ""
        Dim V_Serial As String = ""
        Dim S1 As String = ""
        Dim V_Key As String = ""


        Try

            If F = "" Then Return False
            If IO.File.Exists(F) = False Then Return False

            ' The key is split at character 9: the first nine characters, decoded, become S1 in
            ' the volume-serial form; characters 10 to the end, decoded, become V_VOL and are
            ' compared with the disk serial. For a 20-character key, that means characters 1 to 9
            ' and 10 to 20.
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key, V, F, "", 512, True) : V_Key = V '  VOL DRIVE 
            S1 = Hash_Value(Mid(Trim(V_Key), 1, 9), False)  'VOL DRIVE
            V_VOL = Hash_Value(Mid(Trim(V_Key), 10, Len(V_Key)), False)  'HEX TO ASCI CONVERTED HDD SERIAL

            V_lci = Hash_Value(V_Key, False) ' KEY HASHED

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Drive, V, F, "", 512, True) : V_HDD = Trim(Hash_Value(V, False))

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Noe, V_Noe, F, "", 512, True)
            ' Noe is stored encoded; after Fun_Hashing and Val it is a number that sets __Noe_Ver.
            ' It is also passed on as the hash method for the serial and checksum comparisons.
            V_Noe = Val(Fun_Hashing(V_Noe.Trim(), 0, True)) 'securty hacker mod
            If Val(V_Noe) = 0 Then __Noe_Ver = Enu_Noe_Ver.کلاینت
            If Val(V_Noe) = 1 Then __Noe_Ver = Enu_Noe_Ver.سرور1
            If Val(V_Noe) = 2 Then __Noe_Ver = Enu_Noe_Ver.سرور2
            If Val(V_Noe) < 0 Or Val(V_Noe) > 2 Then __Noe_Ver = Enu_Noe_Ver.ناشناخته

            ' Count is decoded into V_Couner, the usage limit; Counter, read next, is decoded into
            ' the current use count.
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Count, V, F, "", 512, True) : V_Chk_File = V

            V_Chk_File = Hash_Value(Trim(V_Chk_File), False)
            V_Couner = Val(V_Chk_File)

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Counter, V, F, "", 512, True) : V_Chk_File = V
            V_Chk_File = Hash_Value(Trim(V_Chk_File), False)
            V_Chk_File = Val(V_Chk_File)

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key, V, F, "", 512, True) : V_Key = V
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Serial, V, F, "", 512, True) : V_Serial = V
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Chek_Sum, V_Chk_Sum, F, "", 512, True)
            ' Recomputes the checksum over the current Lock fields without writing, so it can be
            ' compared with the stored Chek_Sum below.
            V_CHKS = Get_Chek_Sum_INI(F, Val(V_Noe), Noe_ChekSum.هيچكدام)

            ' Serial
            If V_Serial.Trim <> Fun_GenerateHashDigest(V_Key, Val(V_Noe)) Then
                Msg = " S "
            ElseIf (Val(V_Chk_File) > Val(V_Couner)) Then
                'counter
                Msg = " T "
            Else
                ' HDD Name
                If S1 <> Get_Vol_DR() Then

                End If

                ' hard serial
                Dim V_hdd2 As String = Get_HDD_Serial_XP_And_Vista.Trim
                If V_VOL <> V_hdd2 Then
                    Msg = " H "
                End If
            End If

            ' Both branches write the program name with underscores turned into spaces, plus a
            ' suffix chosen by ISTER, before the result is known.
            If ISTER = False Then
                Write_INI_File(Noe_Part_INI.Info, Noe_Key_INI.Name_Noe, _NOE_PROG.ToString().Replace("_", " ") + "- کاربردی", "", True)
            Else
                Write_INI_File(Noe_Part_INI.Info, Noe_Key_INI.Name_Noe, _NOE_PROG.ToString().Replace("_", " ") + "- آزمایشی", "", True)
            End If
            ' The license is valid only when the recomputed checksum equals the stored one and no
            ' check set Msg; otherwise the message box title carries the Msg code.
            If V_CHKS = V_Chk_Sum And Msg = "" Then
                Return True
            End If

            MsgBox("ب%ر%و%ز خط%ای دا%خ%ل$ی در اج$را$ی برن#ا$م#ه".Replace("#", "").Replace("%", "").Replace("$", "") _
                   , MsgBoxStyle.Information, "ق@ف@ل ن@رم اف@زا@@ر".Replace("@", "") & Msg)
            Return False

        Catch ex As Exception
            MsgBox("Error in C_L_3... " & ex.Message, MsgBoxStyle.Critical, "")
            Return False
        End Try

    End Function

    Public Shared Function Add_Couner_InI_Lock2(ByVal F As String, ByVal Noe As Noe_HashMethod) As Boolean

        Try
            Dim V_Chk_File As String
            Dim V_CNTR As String
            Dim V As String
            Dim V_Noe As String

            V_Noe = ""
            ' Noe is decoded the same way as in C_L_3, so the checksum here uses the same hash
            ' method C_L_3 will use.
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Noe, V_Noe, F, "", 512, True) : V_Noe = Val(Fun_Hashing(V_Noe.Trim(), 0, True))

            V_Chk_File = "" : V = ""

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Counter, V, F, "", 512, True)
            ' The counter is decoded, incremented and re-encoded with Hash_Value(…, True). For
            ' example, a stored value decoding to 4 is written back as the encoded form of 5; an
            ' empty value gives Val 0 and becomes 1.
            V_Chk_File = Hash_Value(Trim(V), False)

            V_CNTR = Val(V_Chk_File) + 1
            Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Counter, Hash_Value(Trim(V_CNTR), True), F, True)

            ' WRITE CHKSUM
            Dim V_CHKS As String = ""
            ' The checksum must be recomputed after Counter is written, because Counter is part of
            ' the hashed text; otherwise the next C_L_3 call would fail the checksum comparison.
            V_CHKS = Get_Chek_Sum_INI(F, Val(V_Noe), Noe_ChekSum.هيچكدام)
            Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Chek_Sum, V_CHKS, F, True)

            Return True

        Catch ex As Exception
            ShowError_Handle(ex, True)

            Return False
        End Try

    End Function


#End Region


#Region "   Lock software functions   "

#Region "   Get data serail hard   "

    ''' <summary>
    ''' Filled by GET_SERIAL_HARD, which appends one entry per disk on every call and never removes
    ''' any here; its Count is the bound used for the ID check.
    ''' </summary>
    Private Shared drives As New ArrayList

    Public Shared Function Get_Volume_Drive(ByVal Drive As String, _
                                     Optional ByVal Noe As Noe_Drive = Noe_Drive.سريال_درايو) _
                                    As String
        Try

            Dim V As String
            Dim S1 As String
            Dim SBase As String

            Select Case Noe
                Case Noe_Drive.سريال_درايو
                    ' The drive must be empty or a letter and colon once backslashes become spaces
                    ' and the text is trimmed; for example, "C:\" passes as "C:", and "C:\x"
                    ' returns "".
                    If Trim(Replace(Drive, "\", " ")) <> "" AndAlso Not Trim(Replace(Drive, "\", " ")) Like "[A-Za-z]:" Then Return ""
                    ' Runs the vol command through a temporary batch file on C:, hidden, and waits
                    ' for it to finish so the output file exists before it is read.
                    My.Computer.FileSystem.WriteAllText(
                        "c:\t.bat", " vol " & Replace(Drive, "\", " ") & " >  c:\t.txt ", False, System.Text.Encoding.ASCII)
                    Shell("c:\t.bat", AppWinStyle.Hide, True)
                    S1 = "Volume Serial Number is"
                    V = My.Computer.FileSystem.ReadAllText("c:\t.txt")
                    ' Takes the 9 characters after the 23-character label and its following space,
                    ' which is the "XXXX-XXXX" serial. If the label is missing, InStr gives 0, so
                    ' the text starting at position 24 is returned instead.
                    SBase = Mid(V, InStr(V, S1) + 1 + Len(S1), 9)

                Case Noe_Drive.ورژن_ويندوز
                    My.Computer.FileSystem.WriteAllText(
                        "c:\t.bat", " ver > c:\t.txt ", False, System.Text.Encoding.ASCII)
                    Shell("c:\t.bat", AppWinStyle.Hide, True)
                    V = My.Computer.FileSystem.ReadAllText("c:\t.txt")
                    ' For the Windows-version option, the whole output of ver is returned
                    ' unparsed.
                    SBase = V

                Case Else
                    Return ""
            End Select

            ' A failure to delete the temporary files is ignored, so the result is still returned.
            Try
                My.Computer.FileSystem.DeleteFile("c:\t.txt")
                My.Computer.FileSystem.DeleteFile("c:\t.bat")
            Catch ex As Exception

            End Try

            Return SBase

        Catch ex As Exception
            ShowError_Handle(ex, True)
            Return ""
        End Try

    End Function

#End Region



#End Region

    ''' <summary>
    ''' Purposes  Finds the serial number of hard drive ID
    ''' </summary>
    ''' <value>0..1..2..3.. and ...</value>
    ''' <returns>Serail hard </returns>
    Public Shared Function GET_SERIAL_HARD(ByVal ID As Integer) As String
        ' Starts as ""; the result is left unchanged when no physical-media row reports a serial.
        GET_SERIAL_HARD = ""
        Try
            Dim searcher As ManagementObjectSearcher = _
                New ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive")
            For Each queryObj As ManagementObject In searcher.Get()
                Dim diskInfo As New DriveInfo
                diskInfo.Model = queryObj("Model").ToString()
                diskInfo.Type = queryObj("InterfaceType").ToString()
                drives.Add(diskInfo)
            Next
            searcher = _
            New ManagementObjectSearcher("SELECT * FROM Win32_PhysicalMedia")
            Dim i As Integer = 0

            ' Checks ID against the number of collected drive entries; an ID past the end shows a
            ' message and returns "ERROR".
            If ID > drives.Count - 1 Then
                MsgBox("شماره هارد وارد شده معتبر نميباشد", MsgBoxStyle.Exclamation, "Error in get serial hard")
                Return "ERROR"
            End If

            ' Each Win32_PhysicalMedia row updates the entry at ID, and the result is the serial
            ' of the last row that has one; a missing serial is recorded as "None".
            For Each queryObj As ManagementObject In searcher.Get()

                Dim drive As DriveInfo = CType(drives(ID), DriveInfo)
                If queryObj("SerialNumber") Is Nothing Then
                    drive.SerialNumber = "None"
                Else

                    drive.SerialNumber = queryObj("SerialNumber").ToString()
                    GET_SERIAL_HARD = queryObj("SerialNumber").ToString()
                End If

            Next

        Catch Ex As Exception
            MsgBox("خطاي ناشناخته در تابع تعيين سريال هارد" & vbCr & Ex.Message _
                       , MsgBoxStyle.Critical, "")
            Return "UnKnown Error..."

        End Try

    End Function

    ''' <summary>
    ''' Characterizes vol into two parts vol + serial => vol =7 bit
    ''' </summary>
    ''' <returns>ex c:\ ==> </returns>
    Public Shared Function Get_Vol_DR(Optional ByVal Drive As String = "") As String
        ' Without a drive, the root of the application folder is used; for example, "C:\Prog\Bin"
        ' gives "C:\". Longer inputs are cut to their first three characters in the same way.
        If Drive = "" Then
            Dim Pathx As String = My.Application.Info.DirectoryPath
            Drive = Left(Pathx, 3)
        End If
        If Drive.Length > 3 Then
            Drive = Left(Drive, 3)
        End If

        Dim volumeName As String
        Dim serialNumber As Integer
        Dim maxFileNameLen As Integer
        Dim sysFlags As Integer

        '  Pre-allocate space for the strings.
        volumeName = Space(256)
        ' The Win32 call fills serialNumber with the volume serial; the name and flag outputs are
        ' not used afterwards.
        GetVolumeInformation( _
                    Drive, _
                    volumeName, volumeName.Length, _
                    serialNumber, maxFileNameLen, _
                    sysFlags, vbNullString, 0 _
                   )
        '  Put the serial number in Hex format, which is 
        '  how Windows Explorer displays the volume Serial number.
        Dim SerailHex As String = Hex(serialNumber)
        ' Hex of a negative Integer still gives 8 digits, so high-bit serials format as
        ' "XXXX-XXXX". Shorter values stay unformatted, for example, 0x00ABCDEF gives "ABCDEF".
        If SerailHex.Length = 8 Then
            SerailHex = Left(SerailHex, 4) & "-" & Right(SerailHex, 4)
        End If
        Return SerailHex

    End Function


#Region "       volume serial 3  "

    Private Shared Function Is_Vista() As Boolean
        Dim V, VN, S As String
        V = My.Computer.Info.OSVersion
        VN = My.Computer.Info.OSFullName
        S = My.Computer.Info.OSPlatform

        ' Only versions whose text starts with "6" count; for example, "6.1.7601" is True, while
        ' "10.0.19045" and "5.1.2600" are False.
        If Left(V, 1) = "6" Then 'Vista
            Return True
        End If

        Return False

    End Function

    Public Shared Function Get_HDD_Serial_XP_And_Vista() As String
        Dim S As String = ""
        S = Get_HDD_Serial_From_Win()
        ' The WMI serial is hex-decoded only on version 6 and only when it came from WMI rather
        ' than the volume-serial fallback.
        If (Is_Vista() = True AndAlso Have_Error = False) Then S = HexToStr(S)
        Return S
    End Function


    Private Shared Function Get_HDD_Serial_From_Win() As String
        ' Cleared on every call so a fallback in an earlier call cannot affect the decoding choice
        ' in this one.
        Have_Error = False
        Try
            Dim i As Integer = 0
            Dim bootIndex As Integer = 0
            Dim drive As New DriveInfo

            Dim searcher As ManagementObjectSearcher = _
                New ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive")

            'Wmi for geting disk info&&&&&&&


            For Each queryObj As ManagementObject In searcher.Get()
                drive.Model = queryObj("Model").ToString()
                drive.Type = queryObj("InterfaceType").ToString()

                If drive.Type = "IDE" Then
                    GoTo MMM
                Else : bootIndex += 1
                End If

            Next
MMM:
            Dim X As String = ""

            searcher = New ManagementObjectSearcher("SELECT * FROM Win32_PhysicalMedia")

            ' Walks the physical-media rows until it reaches the row at position bootIndex. For
            ' disks SCSI then IDE, bootIndex is 1, and row 0 is skipped while row 1's serial is
            ' kept. With no IDE disk, the last row's serial remains in X.
            For Each queryObj As ManagementObject In searcher.Get()
                ' A row with no SerialNumber makes ToString throw, which leads to the Catch and
                ' the volume-serial fallback.
                X = CStr(Trim(queryObj("SerialNumber").ToString()))
                If i < bootIndex Then 'THIS CHEK FOR XP ===> THE SERQIAL OF LAST DRIVE REPLaces
                    i += 1
                Else
                    GoTo NNN
                End If

            Next

NNN:
            ' Serials shorter than 5 characters are treated as unusable; the volume serial is
            ' returned instead, and Have_Error is set so it is not hex-decoded.
            If X.Length >= 5 Then
                Return X.Trim.ToUpper
            Else
                Have_Error = True
                Return Get_Vol_DR()

            End If

        Catch ex As Exception
            Have_Error = True
            Return Get_Vol_DR()
        End Try

    End Function

    Private Shared Function HexToStr(ByVal S As String) As String
        Try
            Dim drt As String = "", I As Integer = 0
            Dim tmp_0 As String, S1 As String

            ' Consumes four hex digits per pass and prepends them as two characters, second pair
            ' first; the final reversal then swaps each pair. For example, "41424344" builds
            ' "CDAB", which reverses to "BADC".
            While S.Length > 0

                tmp_0 = Mid(S, 1, 2)
                S = Mid(S, 3, S.Length - 2)
                S1 = Mid(S, 1, 2)
                drt = Chr(Convert.ToSByte(S1, 16)) & drt

                drt = Chr(Convert.ToSByte(tmp_0, 16)) & drt

                S = Mid(S, 3, S.Length - 2)
            End While
            tmp_0 = "" : I = 1 ' REVERSE SERAIL 
            While I <= drt.Length
                tmp_0 = Mid(drt, I, 1) & tmp_0
                I += 1
            End While
            drt = tmp_0
            Return drt.Trim
        Catch ex As Exception
            ' Any conversion failure returns this fixed text rather than raising, so callers
            ' compare it as if it were a serial.
            Return "Error in Get vol"
        End Try
    End Function

#End Region

#Region "   Greate data base in hir   "

    Public Shared Function _Insert_DB_Option(ByVal DB_NAME As String) As String
        ' Doubling single quotes keeps the name inside the N'…' literals.
        DB_NAME = Replace(DB_NAME, "'", "''")
        _Insert_DB_Option = ""
        _Insert_DB_Option += " exec sp_dboption N'" & DB_NAME & "', N'autoclose', N'false' "
        ' GO separates batches and is understood by client tools, not by the server, so whoever
        ' runs this script must split it on these lines.
        _Insert_DB_Option += vbCr & " GO " & vbCr
        _Insert_DB_Option += " exec sp_dboption N'" & DB_NAME & "', N'bulkcopy', N'false' "
        _Insert_DB_Option += vbCr & " GO " & vbCr
        _Insert_DB_Option += " exec sp_dboption N'" & DB_NAME & "', N'trunc. log', N'true' "
        _Insert_DB_Option += vbCr & " GO " & vbCr
        _Insert_DB_Option += " exec sp_dboption N'" & DB_NAME & "', N'torn page detection', N'false' "
        _Insert_DB_Option += vbCr & " GO " & vbCr
        _Insert_DB_Option += " exec sp_dboption N'" & DB_NAME & "', N'read only', N'false' "
        _Insert_DB_Option += vbCr & " GO " & vbCr

        _Insert_DB_Option += " exec sp_dboption N'" & DB_NAME & "', N'dbo use', N'false' "
        _Insert_DB_Option += vbCr & " GO " & vbCr

        _Insert_DB_Option += " exec sp_dboption N'" & DB_NAME & "', N'single', N'false' "
        _Insert_DB_Option += vbCr & " GO " & vbCr

        _Insert_DB_Option += " exec sp_dboption N'" & DB_NAME & "', N'autoshrink', N'true' "
        _Insert_DB_Option += vbCr & " GO " & vbCr

        _Insert_DB_Option += " exec sp_dboption N'" & DB_NAME & "', N'ANSI null default', N'false' "
        _Insert_DB_Option += vbCr & " GO " & vbCr

        _Insert_DB_Option += " exec sp_dboption N'" & DB_NAME & "', N'recursive triggers', N'false' "
        _Insert_DB_Option += vbCr & " GO " & vbCr

        _Insert_DB_Option += " exec sp_dboption N'" & DB_NAME & "', N'ANSI nulls', N'false' "
        _Insert_DB_Option += vbCr & " GO " & vbCr

        _Insert_DB_Option += " exec sp_dboption N'" & DB_NAME & "', N'concat null yields null', N'false' "
        _Insert_DB_Option += vbCr & " GO " & vbCr

        _Insert_DB_Option += " exec sp_dboption N'" & DB_NAME & "', N'cursor close on commit', N'false' "
        _Insert_DB_Option += vbCr & " GO " & vbCr

        _Insert_DB_Option += " exec sp_dboption N'" & DB_NAME & "', N'default to local cursor', N'false' "
        _Insert_DB_Option += vbCr & " GO " & vbCr

        _Insert_DB_Option += " exec sp_dboption N'" & DB_NAME & "', N'quoted identifier', N'false' "
        _Insert_DB_Option += vbCr & " GO " & vbCr

        _Insert_DB_Option += " exec sp_dboption N'" & DB_NAME & "', N'ANSI warnings', N'false' "
        _Insert_DB_Option += vbCr & " GO " & vbCr

        _Insert_DB_Option += " exec sp_dboption N'" & DB_NAME & "', N'auto create statistics', N'true' "
        _Insert_DB_Option += vbCr & " GO " & vbCr

        _Insert_DB_Option += " exec sp_dboption N'" & DB_NAME & "', N'auto update statistics', N'true' "

        _Insert_DB_Option += vbCr & " GO " & vbCr
        ' Makes this database the default database of the sa login.
        _Insert_DB_Option += " EXEC sp_defaultdb 'sa', '" & DB_NAME & "' "


        _Insert_DB_Option += vbCr & " GO " & vbCr

        ' @@microsoftversion / 2^24 gives the major version and & 0xffff the build, so the db
        ' chaining option runs only for major version 8 at build 724 or later; for example, major
        ' 8 build 760 runs it. The IF governs only the single statement that follows.
        _Insert_DB_Option += " if( (@@microsoftversion / power(2, 24) = 8) and (@@microsoftversion & 0xffff >= 724) ) "
        _Insert_DB_Option += vbCr
        _Insert_DB_Option += " exec sp_dboption N'" & DB_NAME & "', N'db chaining', N'false' "
        _Insert_DB_Option += vbCr & " GO " & vbCr


    End Function

#End Region


End Class
