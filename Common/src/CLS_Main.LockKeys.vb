' Keeps license and run-count state in two places, a Setting.ini file next to the executable and
' one T_CODING database row, and checks installed program keys against this machine. CreateINI
' seeds the INI file with connection settings, a machine key, hashed zero counters and today's
' date, then writes a checksum. GenerateKey rebuilds the expected key from the same drive-volume
' and hard-disk serial hashes plus MREG_MSA, and ExistProgram compares stored REC_LOCK keys with
' its MD5, SHA1 and SHA384 digests. Counters are kept hashed: Save_Counter increments or seeds the
' database row, while Get_Date_Run_Program advances the INI day counter once per new date and
' returns what is left of _COUNT.
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports System.Configuration
Imports System.Management
Partial Public Class CLS_Main
Partial Public Class Lock
    ''' <summary>
    ''' ExistProgram reads key1 to key6 and their "i" counterparts from this record, and
    ''' Get_Date_Run_Program fills it through FillRecLock and then overwrites counterid and counterd
    ''' with decoded values.
    ''' </summary>
    Public Shared REC_LOCK As STRU_LOCK
    ''' <summary>
    ''' GenerateKey appends this to the machine part for every listed program, so it must be set
    ''' before keys are generated or compared.
    ''' </summary>
    Public Shared MREG_MSA As String
    ''' <summary>
    ''' Written unchanged into the INI Count entry and decoded with Hash_Value(..., False) as the
    ''' total allowance. Get_Date_Run_Program subtracts days used from it, and the other readers
    ''' fall back to it.
    ''' </summary>
    Public Shared _COUNT As String
    ''' <summary>
    ''' Stored as name12 when Save_Counter inserts a new registration row.
    ''' </summary>
    Public Shared _COUNTDATE As String
    ''' <summary>
    ''' The Lock key written here is the hash of the volume serial of the directory's drive followed
    ''' by the hash of the first hard-disk serial. GenerateKey uses the same formula, so keys
    ''' generated later on this machine line up with this file. CheckSumIni(True) is called last so
    ''' it runs after every entry has been written.
    ''' </summary>
    Public Shared Function CreateINI() As Boolean

        Dim _Path As String = My.Application.Info.DirectoryPath & "\Setting.ini"

        Write_INI_File(Noe_Part_INI.DataBase, Noe_Key_INI.Server, REC_USER.Server, "", True)
        Write_INI_File(Noe_Part_INI.DataBase, Noe_Key_INI.DataBase, REC_USER.DataBase, _Path, True)
        Write_INI_File(Noe_Part_INI.DataBase, Noe_Key_INI.Active_Sal, REC_USER.Sal_Mali_App, _Path, True)
        Write_INI_File(Noe_Part_INI.DataBase, Noe_Key_INI.PathDataFile, "", _Path, True)
        Write_INI_File(Noe_Part_INI.DataBase, Noe_Key_INI.PathLogFile, "", _Path, True)

        ' Left(_Path, 3) keeps the drive root, e.g. "C:\" for a path under C:.
        Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Drive, Fun_Hashing(Left(_Path, 3), 0, False), _Path, True)
        Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key, Hash_Value(Get_Volume_Drive(_Path, Noe_Drive.سريال_درايو).Trim, True) _
                                                      & Hash_Value(GET_SERIAL_HARD(0).Trim, True), _Path, True)
        Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Noe, "", _Path, True)

        ' Count takes _COUNT as given. Counter and Counterd start at the encoded "0", so on a
        ' fresh file Get_Ted_Run_Program(F) returns the full Count minus 0.
        Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Count, _COUNT, _Path, True)
        Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Counter, Fun_Hashing(Hash_Value("0", True), 0, False), _Path, True)
        Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Counterd, Fun_Hashing(Hash_Value("0", True), 0, False), _Path, True)

        Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Ver_Software, Trim(f_date(False, False, True)), _Path, True)
        Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key1, "", _Path, True)
        Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key2, "", _Path, True)
        Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key3, "", _Path, True)
        Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key4, "", _Path, True)
        Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key5, "", _Path, True)
        Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key6, "", _Path, True)
        Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Path_INI_File, _Path, _Path, True)

        ' Date_Sabt and Date both start at today's date. Get_Date_Run_Program therefore sees no
        ' date change on the first day and leaves Counterd at 0.
        Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Date_Sabt, Fun_Hashing(Hash_Value(f_date(False, False, True), True), 0, False), _Path, True)
        Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Date, Fun_Hashing(Hash_Value(f_date(False, False, True), True), 0, False), _Path, True)

        CheckSumIni(True)

    End Function

    ''' <summary>
    ''' Each program maps to one key pair, and a match against any of the three digests counts as
    ''' present. Because PInDB is reset to False on entry, each branch compares the keyNi field. An
    ''' unlisted program, or no match, returns False.
    ''' </summary>
    Public Shared Function ExistProgram(ByVal PNoe As Noe_Program, Optional ByVal PInDB As Boolean = True) As Boolean
        PInDB = False
        Select Case PNoe
            Case Noe_Program.MSA
                ' Or (not OrElse) evaluates all three GenerateKey calls, and each one reads the
                ' drive and disk serials again.
                If _
                IIf(PInDB, REC_LOCK.key1, REC_LOCK.key1i) = GenerateKey(PNoe, Noe_HashMethod.MD5) Or _
                IIf(PInDB, REC_LOCK.key1, REC_LOCK.key1i) = GenerateKey(PNoe, Noe_HashMethod.SHA1) Or _
                IIf(PInDB, REC_LOCK.key1, REC_LOCK.key1i) = GenerateKey(PNoe, Noe_HashMethod.SHA384) Then
                    ExistProgram = True
                    Exit Function
                End If
            Case Noe_Program.SPC
                If IIf(PInDB, REC_LOCK.key2, REC_LOCK.key2i) = GenerateKey(PNoe, Noe_HashMethod.MD5) Or _
               IIf(PInDB, REC_LOCK.key2, REC_LOCK.key2i) = GenerateKey(PNoe, Noe_HashMethod.SHA1) Or _
               IIf(PInDB, REC_LOCK.key2, REC_LOCK.key2i) = GenerateKey(PNoe, Noe_HashMethod.SHA384) Then
                    ExistProgram = True
                    Exit Function
                End If
            Case Noe_Program.SQFE
                If IIf(PInDB, REC_LOCK.key3, REC_LOCK.key3i) = GenerateKey(PNoe, Noe_HashMethod.MD5) Or _
               IIf(PInDB, REC_LOCK.key3, REC_LOCK.key3i) = GenerateKey(PNoe, Noe_HashMethod.SHA1) Or _
               IIf(PInDB, REC_LOCK.key3, REC_LOCK.key3i) = GenerateKey(PNoe, Noe_HashMethod.SHA384) Then
                    ExistProgram = True
                    Exit Function
                End If
            Case Noe_Program.SQA
                If IIf(PInDB, REC_LOCK.key4, REC_LOCK.key4i) = GenerateKey(PNoe, Noe_HashMethod.MD5) Or _
               IIf(PInDB, REC_LOCK.key4, REC_LOCK.key4i) = GenerateKey(PNoe, Noe_HashMethod.SHA1) Or _
               IIf(PInDB, REC_LOCK.key4, REC_LOCK.key4i) = GenerateKey(PNoe, Noe_HashMethod.SHA384) Then
                    ExistProgram = True
                    Exit Function
                End If
            Case Noe_Program.UNC
                If IIf(PInDB, REC_LOCK.key5, REC_LOCK.key5i) = GenerateKey(PNoe, Noe_HashMethod.MD5) Or _
               IIf(PInDB, REC_LOCK.key5, REC_LOCK.key5i) = GenerateKey(PNoe, Noe_HashMethod.SHA1) Or _
               IIf(PInDB, REC_LOCK.key5, REC_LOCK.key5i) = GenerateKey(PNoe, Noe_HashMethod.SHA384) Then
                    ExistProgram = True
                    Exit Function
                End If
            Case Noe_Program.COQ
                If IIf(PInDB, REC_LOCK.key6, REC_LOCK.key6i) = GenerateKey(PNoe, Noe_HashMethod.MD5) Or _
               IIf(PInDB, REC_LOCK.key6, REC_LOCK.key6i) = GenerateKey(PNoe, Noe_HashMethod.SHA1) Or _
               IIf(PInDB, REC_LOCK.key6, REC_LOCK.key6i) = GenerateKey(PNoe, Noe_HashMethod.SHA384) Then
                    ExistProgram = True
                    Exit Function
                End If
            Case Else
                Return False
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Key starts at "-099" and is returned as is when PNoeHash is none of the three listed
    ''' methods. The volume serial is taken from Ini_Path's drive, so it matches CreateINI only when
    ''' both refer to the same drive.
    ''' </summary>
    Public Shared Function GenerateKey(Optional ByVal PNoe As Noe_Program = Noe_Program.MSA, Optional ByVal PNoeHash As Noe_HashMethod = Noe_HashMethod.MD5) As String
        Dim Key As String = "-099"
        Dim KeyVal As String = "-099"
        KeyVal = Hash_Value(Get_Volume_Drive(Ini_Path, Noe_Drive.سريال_درايو).Trim, True) _
                                & Hash_Value(GET_SERIAL_HARD(0).Trim, True)

        ' Every listed program appends the same MREG_MSA, so for a given machine the keys differ
        ' only by hash method. An unlisted program hashes the machine part alone.
        Select Case PNoe
            Case Noe_Program.MSA
                KeyVal = KeyVal & MREG_MSA
            Case Noe_Program.COQ
                KeyVal = KeyVal & MREG_MSA
            Case Noe_Program.SPC
                KeyVal = KeyVal & MREG_MSA
            Case Noe_Program.SQA
                KeyVal = KeyVal & MREG_MSA
            Case Noe_Program.SQFE
                KeyVal = KeyVal & MREG_MSA
            Case Noe_Program.UNC
                KeyVal = KeyVal & MREG_MSA
        End Select

        Select Case PNoeHash
            Case Noe_HashMethod.MD5
                Key = Fun_GenerateHashDigest(KeyVal, Noe_HashMethod.MD5)
            Case Noe_HashMethod.SHA1
                Key = Fun_GenerateHashDigest(KeyVal, Noe_HashMethod.SHA1)
            Case Noe_HashMethod.SHA384
                Key = Fun_GenerateHashDigest(KeyVal, Noe_HashMethod.SHA384)
        End Select

        Return Key
    End Function

    ''' <summary>
    ''' Reads Count and Counter from the INI file, decodes both with Hash_Value(..., False), and
    ''' returns their difference as a string. For example, Count decoding to 30 and Counter to 5
    ''' gives "25". Any exception yields "0".
    ''' </summary>
    Public Shared Function Get_Ted_Run_Program(ByVal F As String) As String
        Try
            Dim Count_Run_Program As String = ""
            Dim Count_Run_Program_Main As String = ""
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Noe, Count_Run_Program_Main, F, "", 512, True)
            Count_Run_Program_Main = Val(Fun_Hashing(Count_Run_Program_Main.Trim, 0, True))
            Dim Count_Run_Program_D As String = ""
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Counter, Count_Run_Program_D, F, "", 512, True)
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Count, Count_Run_Program, F, "", 512, True)
            Count_Run_Program_D = Hash_Value(Trim(Count_Run_Program_D), False)
            Count_Run_Program = Hash_Value(Trim(Count_Run_Program), False)
            Return Val(Count_Run_Program) - Val(Count_Run_Program_D)
        Catch ex As Exception
            Return "0"
        End Try

    End Function
    ''' <summary>
    ''' The same WHERE condition is used by UpdateCounter and UpdateCounter2, so all readers and
    ''' writers target one registration row.
    ''' </summary>
    Public Shared Function GetSqlDb() As String
        Return "select top 1 * from T_CODING where noe='" & -5 & "' and code_d=1 "
    End Function
    ''' <summary>
    ''' Unlike the INI overload, this subtracts the decoded name13 from the decoded name12. When no
    ''' row exists it returns the decoded _COUNT, and on any exception it returns "0".
    ''' </summary>
    Public Shared Function Get_Ted_Run_Program(ByVal DB1 As String, ByVal DB2 As String) As String
        Try
            Dim Count_Run_Program As String = ""
            Dim Count_Run_Program_D As String = ""
            Dim Count_Run_Program_Main As String = ""

            Dim Rec As Object = Run_Sql_Reader(GetSqlDb(), True)
            If Rec.HasRows = True Then
                Rec.Read()
                Count_Run_Program = Hash_Value(CStr(Rec.Item("name13")), False)
                Count_Run_Program_D = Hash_Value(CStr(Rec.Item("name12")), False)
            Else
                Return Val(Hash_Value(_COUNT, False))
            End If
            Return Val(Count_Run_Program_D) - Val(Count_Run_Program)
        Catch ex As Exception
            Return "0"
        End Try

    End Function
    ''' <summary>
    ''' The hashed value is passed as a parameter, and the command runs on the shared
    ''' SQL_CONNECTION, which must already be open.
    ''' </summary>
    Private Shared Sub UpdateCounter(ByVal PValue As String)
        Dim cmd As New SqlCommand("update T_CODING set name13=@p1 where noe='" & -5 & "' and code_d=1 ", SQL_CONNECTION)
        cmd.Parameters.Add(New SqlParameter("@p1", PValue))
        cmd.ExecuteNonQuery()
    End Sub
    ''' <summary>
    ''' Also writes name16, which Save_Counter fills with the encoded date.
    ''' </summary>
    Private Shared Sub UpdateCounter2(ByVal PValue As String, ByVal Pvalue2 As String)
        Dim cmd As New SqlCommand("update T_CODING set name13=@p1, name16=@p2 where noe='" & -5 & "' and code_d=1 ", SQL_CONNECTION)
        cmd.Parameters.Add(New SqlParameter("@p1", PValue))
        cmd.Parameters.Add(New SqlParameter("@p2", Pvalue2))
        cmd.ExecuteNonQuery()
    End Sub
    ''' <summary>
    ''' Has two modes. Without Set_Date, it decodes name13, adds 1, stores the re-encoded value and
    ''' returns the plain count: stored 4 becomes an encoded 5 and returns "5". With no row it
    ''' returns "". With Set_Date, it overwrites name13 with encoded C and name16 with encoded D, or
    ''' inserts a seeded row when none exists. That mode returns C. On an exception it shows the
    ''' message and returns the decoded _COUNT.
    ''' </summary>
    Public Shared Function Save_Counter(Optional ByVal D As String = "", Optional ByVal C As String = "0", Optional ByVal Set_Date As Boolean = False) As String
        Try
            Dim Value1 As String = ""
            Dim Value2 As String = ""
            If Set_Date = False Then
                Dim Rec As Object = Run_Sql_Reader3(GetSqlDb(), True)
                If Rec.HasRows = True Then
                    Rec.Read()
                    Value1 = Hash_Value(CStr(Rec.Item("name13")), False)
                    ' Val turns a non-numeric decoded value into 0, so the counter then becomes 1.
                    Value1 = Val(Value1) + 1
                    Value2 = Value1
                    Value1 = Hash_Value(Value1, True)
                    UpdateCounter(Value1)
                End If
                Return Value2
            Else
                Dim Rec As Object = Run_Sql_Reader3(GetSqlDb(), True)

                If Rec.HasRows = True Then
                    Rec.Read()
                    Value1 = Hash_Value(C, True)
                    Value2 = Fun_Hashing(Hash_Value(D, True), 0, False)
                    UpdateCounter2(Value1, Value2)
                Else
                    Dim aa0 As String = Fun_Hashing(_COUNTDATE, 0, False)
                    Dim aa1 As String = Hash_Value("0", True)
                    Dim aa3 As String = Fun_Hashing(Hash_Value(f_date(False, False, True), True), 0, False)
                    Dim aa5 As String = ""
                    Randomize()
                    Dim aa5c As String = ""
                    For i As Integer = 0 To 50
                        aa5c = aa5c & Chr(CInt(Rnd(10) * 10 + 65))
                        aa5 = aa5 & Chr(CInt(Rnd(10) * 10 + 65))
                    Next

                    ' The parameter list is cleared first so fields from an earlier call are not
                    ' sent with this insert. name11 uses the same machine-key formula as
                    ' CreateINI, but with the volume of the application directory.
                    Clear_Field_And_Value_Store_Procedure()
                    Fill_Store_Procedure(0, "action", "insert")
                    Fill_Store_Procedure(0, "name11", Hash_Value(Get_Volume_Drive(My.Application.Info.DirectoryPath & "\", Noe_Drive.سريال_درايو).Trim, True) _
                                  & Hash_Value(GET_SERIAL_HARD(0).Trim, True))
                    Fill_Store_Procedure(0, "name12", _COUNTDATE)
                    ' name13 starts at the encoded "0", so the first increment in Save_Counter
                    ' yields 1.
                    Fill_Store_Procedure(0, "name13", Hash_Value("0", True))
                    Fill_Store_Procedure(0, "name14", Left(Ini_Path, 3))
                    Fill_Store_Procedure(0, "name16", Get_Date(False, False, True))
                    Fill_Store_Procedure(0, "noe", Noe_Record.اطلاعات_ثبت_برنامه)
                    Fill_Store_Procedure(0, "code_d", 1)
                    ' Fill_Store_Procedure_Auto takes a TextBox argument, so a temporary one is
                    ' created and disposed after the call.
                    Dim Txt As New TextBox
                    Fill_Store_Procedure_Auto(Txt, "T_CODING", "SP_T_CODING", True, False, Nothing)
                    Txt.Dispose()
                End If
            End If
            Return C
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error - SC")
            Return Val(Hash_Value(_COUNT, False))
        End Try

    End Function
    ''' <summary>
    ''' Loads REC_LOCK, decodes the INI date and day counter, and derives a state code Chk from
    ''' checksum comparisons. On a new date it writes the date, increments Counterd and rewrites the
    ''' checksum. It returns _COUNT minus days used: with _COUNT decoding to 30 and Counterd at 4 on
    ''' a new day, it writes 5 and returns "25".
    ''' </summary>
    Public Shared Function Get_Date_Run_Program(ByVal F As String) As String
        Try
            Dim Date_Main_INI As String = f_date(False, False, True)

            FillRecLock()


            Dim chek_sum_main As String = Nothing

            Dim Count_Run_ProgramID As String = ""
            ' For a String, "= Nothing" is also true for "", so both cases are normalised to ""
            ' before decoding. counterid is decoded in two stages, while counterd is decoded only
            ' through Hash_Value.
            If REC_LOCK.counterid = Nothing Then REC_LOCK.counterid = ""
            REC_LOCK.counterid = Hash_Value(Fun_Hashing(REC_LOCK.counterid, 0, True), False)
            If REC_LOCK.counterd = Nothing Then REC_LOCK.counterd = ""
            REC_LOCK.counterd = Hash_Value(REC_LOCK.counterd, False)


            Dim Count_Run_ProgramDB As String = ""
            Dim Count_Run_ProgramD As String = ""
            Dim chek_sum_main_string As String = ""
            Dim chek_sum_ini As String = ""
            Dim Count_Run_ProgramDBI As String = ""
            Dim Count_Run_ProgramDCopy As String = ""
            Dim Count_Run_ProgramDateSabt As String = ""


            ' The decoded Noe value is passed as a number to Get_Chek_Sum_INI for both checking
            ' and rewriting.
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Noe, Count_Run_ProgramDBI, F, "", 512, True)
            Count_Run_ProgramDBI = Fun_Hashing(Count_Run_ProgramDBI, 0, True)

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Date, Count_Run_ProgramDateSabt, F, "", 512, True)

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Date_Sabt, Count_Run_ProgramDB, F, "", 512, True)
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Counterd, Count_Run_ProgramD, F, "", 512, True)
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Chek_Sum, chek_sum_ini, F, "", 512, True)

            ' Date_Sabt and Counterd are written as Fun_Hashing(Hash_Value(x, True)), so reading
            ' reverses the two steps in the opposite order.
            Count_Run_ProgramDB = Fun_Hashing(Count_Run_ProgramDB.Trim, 0, True)
            Count_Run_ProgramDB = Hash_Value(Count_Run_ProgramDB, False)

            Count_Run_ProgramD = Fun_Hashing(Count_Run_ProgramD.Trim, 0, True)
            Count_Run_ProgramD = Hash_Value(Count_Run_ProgramD, False)
            ' The copy keeps the INI value for the comparison below, because Count_Run_ProgramD
            ' may be replaced with the database value.
            Count_Run_ProgramDCopy = Count_Run_ProgramD
            chek_sum_main_string = Get_Chek_Sum_INI(F, Val(Count_Run_ProgramDBI), Noe_ChekSum.هيچكدام)
            Dim Chk As String = "-1"
            ' The checks run in sequence and each can overwrite Chk, so a failed CheckSumIni (2)
            ' takes precedence over the others.
            If chek_sum_main_string <> chek_sum_ini Then Chk = 0
            If REC_LOCK.ch_sum <> chek_sum_main Then Chk = 1
            If (CheckSumIni(False)) = False Then Chk = 2
            ' When the database and INI day counters differ, the greater of the two is used from
            ' here on.
            If REC_LOCK.counterid <> (Count_Run_ProgramDCopy) Then Count_Run_ProgramD = IIf(REC_LOCK.counterid > (Count_Run_ProgramDCopy), REC_LOCK.counterid, (Count_Run_ProgramDCopy))

            Dim df As String = f_date(False, False, True)
            ' Cases -1 and 1 advance the counter only when today differs from the stored date, so
            ' repeated runs on one day count once. Case 0 writes nothing, and case 2 or any other
            ' value ends the application.
            Select Case Chk
                Case -1
                    If df <> Count_Run_ProgramDB Then
                        Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Date_Sabt, Fun_Hashing(Hash_Value(df, True), 0, False), F, True)
                        Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Counterd, Fun_Hashing(Hash_Value(Val(Count_Run_ProgramD) + 1, True), 0, False), F, True)
                        Count_Run_ProgramD = Val(Count_Run_ProgramD) + 1
                    End If
                    ' The checksum is rewritten after the date and counter writes, so it reflects
                    ' the updated values.
                    Get_Chek_Sum_INI(F, Val(Count_Run_ProgramDBI), Noe_ChekSum.نوشتن)
                Case 0
                    Dim Result As String = ""
                Case 1
                    If df <> Count_Run_ProgramDB Then
                        Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Date_Sabt, Fun_Hashing(Hash_Value(df, True), 0, False), F, True)
                        Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Counterd, Fun_Hashing(Hash_Value(Val(Count_Run_ProgramD) + 1, True), 0, False), F, True)
                        Count_Run_ProgramD = Val(Count_Run_ProgramD) + 1
                    End If
                    chek_sum_main_string = Get_Chek_Sum_INI(F, Val(Count_Run_ProgramDBI), Noe_ChekSum.نوشتن)
                Case 2
                    MsgBox("فايل ها دستكاري شده اند", MsgBoxStyle.Critical, "CHS - 2")
                    Application.Exit()
                Case Else
                    MsgBox("خطاي ناشناخته لطفا با مركز پشتيباني تماس بگيريد", MsgBoxStyle.Critical, "Error U")
                    Application.Exit()
            End Select
            ' On any exception the result is "Error", and Val of that string is 0.
            Return Val(Hash_Value(_COUNT, False)) - Val(Count_Run_ProgramD)
        Catch ex As Exception
            MsgBox(ex.Message & vbCr & ex.StackTrace, MsgBoxStyle.Critical, "Date")
            Return "Error"
        End Try
    End Function

End Class
End Class
