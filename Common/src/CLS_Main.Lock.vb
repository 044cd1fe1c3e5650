Partial Public Class CLS_Main
    Partial Public Class Lock

        ''' <summary>
        ''' The settings file the licence pieces read and write; CreateINI writes this same file.
        ''' </summary>
        Public Shared Ini_Path As String = My.Application.Info.DirectoryPath & "\Setting.ini"

        ''' <summary>
        ''' Loads REC_LOCK afresh from where the code keeps each part: the module keys key1i..key6i
        ''' from the [Lock] section of Ini_Path (Key1..Key6), the counters from the registration
        ''' row of T_CODING (GetSqlDb): counterd = name13 (runs), counterid = name16 (days). A
        ''' missing file or row leaves those fields Nothing.
        ''' </summary>
        Public Shared Sub FillRecLock()
            REC_LOCK = New STRU_LOCK
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key1, REC_LOCK.key1i, Ini_Path, "", 512, False)
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key2, REC_LOCK.key2i, Ini_Path, "", 512, False)
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key3, REC_LOCK.key3i, Ini_Path, "", 512, False)
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key4, REC_LOCK.key4i, Ini_Path, "", 512, False)
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key5, REC_LOCK.key5i, Ini_Path, "", 512, False)
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Key6, REC_LOCK.key6i, Ini_Path, "", 512, False)
            Dim Dt As DataTable = Get_DataTable(GetSqlDb(), False, Nothing, False)
            If Dt IsNot Nothing AndAlso Dt.Rows.Count > 0 Then
                REC_LOCK.counterd = Dt.Rows(0).Item("name13") & ""
                REC_LOCK.counterid = Dt.Rows(0).Item("name16") & ""
            End If
        End Sub

        ''' <summary>
        ''' PWrite True stores the checksum of Ini_Path's [Lock] values (Get_Chek_Sum_INI) and
        ''' returns True. PWrite False returns True only when a stored checksum exists and equals
        ''' the one computed now. The hash method is the file's own Noe key, as Chek_Lock_3 reads it.
        ''' </summary>
        Public Shared Function CheckSumIni(ByVal PWrite As Boolean) As Boolean
            Dim V_Noe As String = ""
            Read_INI_File(Noe_Part_INI.Lock, Noe_Key_INI.Noe, V_Noe, Ini_Path, "", 512, False)
            Dim Noe As Noe_HashMethod = Val(Fun_Hashing(V_Noe.Trim, 0, True))
            If PWrite Then
                Get_Chek_Sum_INI(Ini_Path, Noe, Noe_ChekSum.نوشتن)
                Return True
            End If
            Dim Stored As String = Get_Chek_Sum_INI(Ini_Path, Noe, Noe_ChekSum.خواندن)
            Return Stored <> "" AndAlso Stored = Get_Chek_Sum_INI(Ini_Path, Noe, Noe_ChekSum.هيچكدام)
        End Function

    End Class
End Class
