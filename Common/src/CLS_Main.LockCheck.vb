' Performs required-field checks on custom text boxes, plus tamper and run-limit checks on lock
' data kept in a Lock section of an INI file and in a syslock database table. For the INI file,
' Get_Chek_Sum_INI hashes the raw lock values in a fixed order. Chek_Lock_3 compares that digest
' with the stored Chek_Sum and tests the serial, counter, volume and disk values, and
' Add_Couner_InI_Lock raises the counter and rewrites the digest. For the table, column x holds a
' database CHECKSUM over columns r, l, cn, cntr and p1. Is_Run checks it, raises cntr and
' refreshes x through Save_Chek_Sum, and any change to these values must be followed by a checksum
' refresh or the next check reports tampering.
Imports System.IO
Imports System.Threading

Partial Public Class CLS_Main

    ''' <summary>
    ''' Controls that are not RALDATEC_TextBox are never checked and always yield True. Separators "/",
    ''' ":" and "," are stripped before the minimum length is tested, so "12:30" counts as 4
    ''' characters and passes the noeModat check.
    ''' </summary>
    Public Shared Function Chek_Ejbari_TextBox(ByVal pControl As Object) As Boolean
        ' OK starts True and only a failing branch clears it, so a control whose U_Ejbari is False
        ' passes whatever its length.
        Dim OK As Boolean = True
        If TypeOf pControl Is GALVANIX.RALDATEC_TextBox Then
            Dim v As String = pControl.Text.Replace("/", "").Replace(":", "").Replace(",", "")
            ' pControl is typed Object, so U_Type_Text, U_Ejbari and Text are resolved late-bound
            ' at run time.
            Select Case pControl.U_Type_Text
                Case GALVANIX.Get_Noe.noeCode_Modiriat_Aghsat_var '4
                    ' Example: stripped text "12345" has length 5, which is below 6, so a required
                    ' field of this type fails.
                    If (Len(v) < 6) And pControl.U_Ejbari = True Then
                        MSGEjbari2(pControl)
                        OK = False
                    End If

                Case GALVANIX.Get_Noe.noeJari '5
                    If (Len(v) < 8) And pControl.U_Ejbari = True Then
                        MSGEjbari2(pControl)
                        OK = False
                    End If
                Case GALVANIX.Get_Noe.noeModat '8
                    If (Len(v) < 4) And pControl.U_Ejbari = True Then
                        MSGEjbari2(pControl)
                        OK = False
                    End If

                Case GALVANIX.Get_Noe.noeMobile '7
                    ' A required mobile field needs at least 12 characters after stripping, so an
                    ' 11-character entry fails.
                    If (Len(v) < 12) And pControl.U_Ejbari = True Then
                        MSGEjbari2(pControl)
                        OK = False
                    End If
                Case GALVANIX.Get_Noe.noeTarikh_NoDot '6
                    If (Len(v) < 10) And pControl.U_Ejbari = True Then
                        MSGEjbari2(pControl)
                        OK = False
                    End If
                Case GALVANIX.Get_Noe.noeTracking_Code '10
                    ' For this type and the call number type below, any single character is
                    ' enough.
                    If (Len(v) < 1) And pControl.U_Ejbari = True Then
                        MSGEjbari2(pControl)
                        OK = False
                    End If
                Case GALVANIX.Get_Noe.noeCallNo '3
                    If (Len(v) < 1) And pControl.U_Ejbari = True Then
                        MSGEjbari2(pControl)
                        OK = False
                    End If
                Case GALVANIX.Get_Noe.noeNoEntekhab '13
                    If (Len(v) < 10) And pControl.U_Ejbari = True Then
                        MSGEjbari2(pControl)
                        OK = False
                    End If
                Case Else
                    ' Unlisted types test the original trimmed Text, not the stripped value, so a
                    ' lone "/" counts as filled here.
                    If pControl.Text.Trim = "" And pControl.U_Ejbari = True Then
                        MSGEjbari2(pControl)
                        OK = False
                    End If
            End Select
        End If
        Return OK
    End Function
    Public Shared Sub MSGEjbari2(ByVal pControl As Object)
        ' The same fixed warning is shown whichever control or type failed.
        MessageBox.Show("مقدار نمی تواند خالی باشد", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Public Shared Function Get_Chek_Sum_INI(ByVal F As String, Optional ByVal Noe As Noe_HashMethod = Noe_HashMethod.MD5, Optional ByVal Action As Noe_ChekSum = Noe_ChekSum.هيچكدام) As String
        Dim k As String = ""

        ' An empty path or a missing file returns "" before anything is read.
        If F = "" Then
            Return ""
        End If
        If Not File.Exists(F) Then
            Return ""
        End If
        Dim st_st As String = ""
        Dim Chek_Sum As String
        Dim V_Noe_INI As String = NOE_SANAD_EKHTETAMI
        Try


            ' Each value is read raw, without Hash_Value, and appended in this fixed order, so
            ' reordering or adding keys changes every digest already stored in existing files.
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Drive, k, F, "", 512, True)
            st_st = k

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key, k, F, "", 512, True)
            st_st = st_st & k

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key1, k, F, "", 512, True)
            st_st = st_st & k

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key2, k, F, "", 512, True)
            st_st = st_st & k

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key3, k, F, "", 512, True)
            st_st = st_st & k

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key4, k, F, "", 512, True)
            st_st = st_st & k

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key5, k, F, "", 512, True)
            st_st = st_st & k

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key6, k, F, "", 512, True)
            st_st = st_st & k

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key7, k, F, "", 512, True)
            st_st = st_st & k

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key9, k, F, "", 512, True)
            st_st = st_st & k

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key10, k, F, "", 512, True)
            st_st = st_st & k

            '11
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Noe, k, F, "", 512, True)
            V_Noe_INI = Val(k)
            st_st = st_st & k

            '12
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Count, k, F, "", 512, True)
            st_st = st_st & k
            '4
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Counter, k, F, "", 512, True)
            st_st = st_st & k
            '5
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Counterd, k, F, "", 512, True)
            st_st = st_st & k

            '6


            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Serial, k, F, "", 512, True)
            st_st = st_st & k

            '6

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Serial1, k, F, "", 512, True)
            st_st = st_st & k

            '6

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Serial2, k, F, "", 512, True)
            st_st = st_st & k

            '6

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Serial3, k, F, "", 512, True)
            st_st = st_st & k


            '6

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Serial4, k, F, "", 512, True)
            st_st = st_st & k

            '6

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Serial5, k, F, "", 512, True)
            st_st = st_st & k

            '6

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Serial6, k, F, "", 512, True)
            st_st = st_st & k

            '6

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Serial7, k, F, "", 512, True)
            st_st = st_st & k
            '6

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Serial8, k, F, "", 512, True)
            st_st = st_st & k
            '6

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Serial9, k, F, "", 512, True)
            st_st = st_st & k
            '6

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Serial10, k, F, "", 512, True)
            st_st = st_st & k

            '13


            Select Case Action
                ' The read case returns the stored Chek_Sum unchanged, the write case stores a
                ' fresh digest and returns "", and the other cases return the fresh digest without
                ' writing it.
                Case Noe_ChekSum.خواندن
                    Dim x As String = ""
                    Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Chek_Sum, x, F, "", 512, True)
                    Chek_Sum = x
                Case Noe_ChekSum.نوشتن
                    Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Chek_Sum, Fun_GenerateHashDigest(st_st, Noe), F, True)
                    Chek_Sum = ""
                Case Noe_ChekSum.هيچكدام
                    Chek_Sum = Fun_GenerateHashDigest(st_st, Noe)
                Case Else
                    Chek_Sum = Fun_GenerateHashDigest(st_st, Noe)
            End Select

        Catch ex As Exception
            ' Any exception is reported and turned into "", which differs from any non-empty
            ' stored checksum in Chek_Lock_3.
            ShowError_Handle(ex, True)
            Chek_Sum = ""
        End Try
        Return Chek_Sum
    End Function
    Public Shared Function Chek_Lock_3(ByVal F As String, ByVal Noe As Noe_HashMethod) As Boolean
        Dim k As String = ""
        Dim Chek_Sum As String = ""
        Dim Chek_Sum_file As String = ""
        Dim Eslah As String = ""
        Dim Serial As String
        Dim Serial_file As String = ""
        Dim Count As String
        Dim CountD As String
        Dim key As String
        Dim Hashdrive As String
        Dim V_Noe_INI As String = ""
        Dim Error_Code As String = ""
        Try
            If F = "" Then
                Return False
            End If
            If Not File.Exists(F) Then
                Return False
            End If

            '1
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key, k, F, "", 512, True)
            ' Key is split in two: characters 1 to 9 go to the volume comparison and characters 10
            ' onward go to the disk serial comparison. For example, a 20-character value gives 9
            ' and 11 characters, and each part passes through Hash_Value with False.
            Hashdrive = Hash_Value(Mid(Trim(k), 1, 9), False)
            key = Hash_Value(Mid(Trim(k), 10, Len(k)), False)

            '2
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Drive, k, F, "", 512, True)
            Serial = Trim(Hash_Value(k, False))

            '11
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Noe, V_Noe_INI, F, "", 512, True)
            ' The Noe value, after Fun_Hashing with True, selects the hash method for both the
            ' checksum and the serial digest below, so it must match the method used when the file
            ' was written.
            V_Noe_INI = Val(Fun_Hashing(V_Noe_INI.Trim, 0, True))

            '12
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Count, k, F, "", 512, True)
            Count = Val(Hash_Value(Trim(k), False))

            '4

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Counter, k, F, "", 512, True)
            CountD = Val(Hash_Value(Trim(k), False))

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key, k, F, "", 512, True)
            Eslah = k

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Serial, k, F, "", 512, True)
            Serial_file = k

            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Chek_Sum, Chek_Sum_file, F, "", 512, True)


            ' Recomputes the digest over the file as it is now, for comparison with Chek_Sum_file
            ' read above.
            Chek_Sum = Get_Chek_Sum_INI(F, Val(V_Noe_INI), Noe_ChekSum.هيچكدام)

            ' The checks run in this order and stop at the first failure, so Error_Code holds at
            ' most one letter: S for serial, T for counter, V for volume, H for disk.
            If Serial_file.Trim <> Fun_GenerateHashDigest(Eslah, Val(V_Noe_INI)) Then
                Error_Code = "S"
            Else
                ' Example: Counter 6 with Count 5 gives T, while equal values pass, so Count is
                ' the last allowed value.
                If Val(CountD) > Val(Count) Then
                    Error_Code = "T"
                Else
                    ' Taking the first 3 characters of the application folder path gives a drive
                    ' root such as "C:\". That volume's serial must match the first nine
                    ' characters of Key.
                    If Hashdrive <> Get_Volume_Drive(Left(My.Application.Info.DirectoryPath, 3), Noe_Drive.سريال_درايو) Then
                        Error_Code = "V"
                    Else
                        Dim SerHard As String
                        SerHard = GET_SERIAL_HARD(0).Trim
                        If key <> SerHard Then
                            Error_Code = "H"

                        End If
                    End If
                End If
            End If
            ' Both a matching digest and an empty Error_Code are needed to pass. The error letter
            ' becomes the message box title, so the failed check can be told apart.
            If Chek_Sum = Chek_Sum_file And Error_Code = "" Then
                Chek_Lock_3 = True
            Else
                MsgBox("فايل ها دستكاري شده اند", MsgBoxStyle.Information, Error_Code)
                Chek_Lock_3 = False
            End If
        Catch ex As Exception
            ShowError_Handle(ex, True)
            Chek_Lock_3 = False
        End Try

    End Function


    Public Shared Function Add_Couner_InI_Lock(ByVal F As String, ByVal Noe As Noe_HashMethod) As Boolean
        Try
            Dim Chek_sum As String
            Dim V_Noe_ini As String = ""
            '11
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Noe, V_Noe_ini, F, "", 512, True)
            ' The hash method comes from the file itself, so the rewritten digest matches what
            ' Chek_Lock_3 recomputes.
            V_Noe_ini = Val(Fun_Hashing(V_Noe_ini.Trim, 0, True))

            Dim CountD As String = ""
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Counter, CountD, F, "", 512, True)
            ' Counter is read through Hash_Value with False, raised as a number, and written back
            ' through Hash_Value with True. A missing or non-numeric value counts as 0 and is
            ' written as 1.
            CountD = Hash_Value(Trim(CountD), False)
            CountD = Val(CountD) + 1
            Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Counter, Hash_Value(Trim(CountD), True), F, True)

            Chek_sum = ""
            ' The digest must be rebuilt after the counter write, because Get_Chek_Sum_INI rereads
            ' the file including the new Counter; without this, the next Chek_Lock_3 reports
            ' tampering.
            Chek_sum = Get_Chek_Sum_INI(F, Val(V_Noe_ini), Noe_ChekSum.هيچكدام)
            Write_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Chek_Sum, Chek_sum, F, True)
            Return True
        Catch ex As Exception
            ShowError_Handle(ex, True)
            Add_Couner_InI_Lock = False
        End Try
    End Function
    Public Shared Function Save_Chek_Sum(ByVal Noe As String) As Boolean
        Dim Str_Chek As String = ""
        ' Only the first row of syslock is used; with no rows nothing is written, yet True is
        ' still returned.
        Dim Rs = Run_Sql_Reader("select * from syslock ", True)

        If Rs.HasRows = True Then
            Rs.Read()
            Select Case Noe
                Case "0"
                Case "1"
                Case "2"
            End Select
            ' Raw column values are joined in the order r, l, cn, cntr, p1, the same order Is_Run
            ' uses, and the database CHECKSUM of that string is stored in x. Quotes are doubled so
            ' the string embeds as a literal.
            Str_Chek = Rs.Item("r") + Rs.Item("l") + Rs.Item("cn") + Rs.Item("cntr") + Rs.Item("p1")
            Run_Sql("update syslock set x=checksum('" & Str_Chek.Replace("'", "''") & "') ", True, True)
        End If
        Return True
    End Function
    Public Shared Function Chek_Is_Lock() As Boolean
        ' An empty table makes the count 0, which shows a message and returns False.
        If Val(Get_return_Sql("select count(*) from syslock ", True, True)) = 0 Then
            MsgBox("قفل موجود نمي باشد ", MsgBoxStyle.OkOnly, "")
            Return False
        End If
        Return True
    End Function

    Public Shared Function Save_Counter() As String
        Dim Count As String = ""
        Dim Rs = Run_Sql_Reader("select * from syslock ", True)


        If Rs.HasRows = True Then
            Rs.Read()
            ' cntr is decoded with Fun_Hashing True, raised by one and re-encoded with False. For
            ' example, a decoded 3 is stored encoded as 4, and "4" is returned; with no rows "" is
            ' returned.
            Count = Fun_Hashing(Rs.Item("cntr"), 0, True)
            Count = Val(Count) + 1
            ' x is not refreshed here, and Is_Run compares x with a checksum of the current
            ' columns, so Save_Chek_Sum has to follow this update.
            Run_Sql("update syslock set cntr='" & Fun_Hashing(Count, 0, False).Replace("'", "''") & "'", True, True)
        End If
        Return Count
    End Function
    Public Shared Function Is_Run() As Boolean
        Dim Count As String = ""
        Dim Counter As String = ""
        Dim Str_Chek As String = ""
        Dim Rs = Run_Sql_Reader("select * from syslock ", True)
        If Rs.HasRows = True Then
            Dim Chek_Sum As String
            Dim Str_All As String
            Dim Chek_Sum_New As String

            Rs.Read()
            Count = Fun_Hashing(Rs.Item("cn"), 0, True)
            Counter = Fun_Hashing(Rs.Item("cntr"), 0, True)
            Str_Chek = Fun_Hashing(Rs.Item("p1"), 0, True)

            ' The stored checksum is compared with one the server computes over the same raw
            ' concatenation as Save_Chek_Sum, so they match only if no column changed outside
            ' these methods.
            Chek_Sum = Get_return_Sql("select max(x) from syslock ", True, True)

            Str_All = Rs.Item("r") + Rs.Item("l") + Rs.Item("cn") + Rs.Item("cntr") + Rs.Item("p1")
            Chek_Sum_New = Get_return_Sql("select checksum('" & Str_All.Replace("'", "''") & "')", True, True)

            If Chek_Sum <> Chek_Sum_New Then
                MsgBox("فايل ها دستكاري شده اند طراح سيستم را مطلع نماييد", MsgBoxStyle.Information, "")
                Return False
            Else
                ' The counter is written before Save_Chek_Sum, which rereads the row, so the
                ' refreshed x covers the new cntr value.
                Counter = Val(Counter) + 1
                Run_Sql("update syslock set cntr='" & Fun_Hashing(Counter, 0, False).Replace("'", "''") & "'", True, True)

                Save_Chek_Sum(Str_Chek)
                ' A cn of 0 or a non-numeric cn means no run limit. Otherwise, cn 10 with cntr now
                ' 11 returns False, while 10 returns True; the raised counter is saved in both
                ' cases.
                If Val(Count) > 0 Then
                    If Val(Counter) > Val(Count) Then

                        Return False
                    Else

                        Return True
                    End If
                Else

                    Return True
                End If
            End If

        End If
        ' An empty syslock table also yields False.
        Return False
    End Function

End Class
