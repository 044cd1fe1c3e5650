Imports System.Security.Cryptography
Imports System.IO
Imports System.Drawing.Text
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Common.CLS_Main

Partial Public Class CLS_Main


    ''' <summary>
    ''' Adds a new node under the node found by KeyFind. Fun_Is_In_This_Tree gives that node's
    ''' position as "-"-separated child indexes, and Fun_Get_Tedad_Level gives how many indexes
    ''' there are. Each case walks that many Nodes levels down from the tree root, so at most ten
    ''' levels can be reached.
    ''' </summary>
    Public Shared Function Fun_Add_New_Node(ByVal Tree As TreeView, ByVal KeyFind As String, ByVal KeyAdd As String, ByVal TextAdd As String, Optional ByVal PFont As Font = Nothing, Optional ByVal TagAdd As String = "", Optional ByVal ImageIndex As Integer = 1, Optional ByVal ShowError As Boolean = True) As Boolean
        ' A text of "-" (after trimming) leaves at once with the default False, so separator rows
        ' are never added here.
        If TextAdd.Trim = "-" Then
            Exit Function
        End If
        Try
            ' The default font matches the regular Tahoma 8 font that Load_Menu2Tree uses for menu
            ' items.
            If PFont Is Nothing Then PFont = New Font("Tahoma", 8, FontStyle.Regular, GraphicsUnit.Point, 178)
            Dim Nod As New TreeNode
            Nod.Name = KeyAdd
            Nod.Text = TextAdd
            Nod.NodeFont = PFont
            Nod.Tag = TagAdd
            Nod.ImageIndex = ImageIndex
            Dim strKey As String = ""
            strKey = Fun_Is_In_This_Tree(Tree, KeyFind, False, False)
            Dim Tedad As Integer = Fun_Get_Tedad_Level(strKey, True)
            ' A count of 0 adds the node at the top level. For example, a key path of 2 then 0
            ' gives two levels, and the node goes under Tree.Nodes(2).Nodes(0).
            Select Case Tedad
                Case 0
                    Tree.Nodes.Add(Nod)
                Case 1
                    Tree.Nodes(CInt(Fun_Get_Key(0, strKey, "-", True))).Nodes.Add(Nod)
                Case 2
                    Tree.Nodes(CInt(Fun_Get_Key(0, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(1, strKey, "-", True))).Nodes.Add(Nod)
                Case 3
                    Tree.Nodes(CInt(Fun_Get_Key(0, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(1, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(2, strKey, "-", True))).Nodes.Add(Nod)
                Case 4
                    Tree.Nodes(CInt(Fun_Get_Key(0, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(1, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(2, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(3, strKey, "-", True))).Nodes.Add(Nod)
                Case 5
                    Tree.Nodes(CInt(Fun_Get_Key(0, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(1, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(2, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(3, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(4, strKey, "-", True))).Nodes.Add(Nod)
                Case 6
                    Tree.Nodes(CInt(Fun_Get_Key(0, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(1, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(2, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(3, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(4, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(5, strKey, "-", True))).Nodes.Add(Nod)
                Case 7
                    Tree.Nodes(CInt(Fun_Get_Key(0, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(1, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(2, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(3, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(4, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(5, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(6, strKey, "-", True))).Nodes.Add(Nod)
                Case 8
                    Tree.Nodes(CInt(Fun_Get_Key(0, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(1, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(2, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(3, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(4, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(5, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(6, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(7, strKey, "-", True))).Nodes.Add(Nod)
                Case 9
                    Tree.Nodes(CInt(Fun_Get_Key(0, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(1, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(2, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(3, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(4, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(5, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(6, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(7, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(8, strKey, "-", True))).Nodes.Add(Nod)
                Case 10
                    Tree.Nodes(CInt(Fun_Get_Key(0, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(1, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(2, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(3, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(4, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(5, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(6, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(7, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(8, strKey, "-", True))).Nodes(CInt(Fun_Get_Key(9, strKey, "-", True))).Nodes.Add(Nod)
                ' Deeper paths show a message and return False without adding the node.
                Case Else
                    MsgBox("مقدار غير مجاز")
                    Return False
            End Select
            Return True
        Catch ex As Exception
            ' After the error is reported, the function falls through and returns the default
            ' False.
            ShowError_Handle(ex, ShowError)
        End Try
    End Function
    ''' <summary>
    ''' Adds PAddNode under the node whose Name equals KeyFind, testing PStartNode first and then
    ''' its children depth first. Load_Menu2Tree passes the parent id and T.Nodes(0), so a row's
    ''' parent must already be in the tree. When no name matches, nothing is added and the result is
    ''' still True.
    ''' </summary>
    Public Shared Function Fun_Add_New_Node(ByVal KeyFind As String, ByVal PStartNode As TreeNode, ByVal PAddNode As TreeNode, Optional ByVal ShowError As Boolean = True) As Boolean
        ' Separator rows "-" count as done without being added, unlike the other overload, which
        ' returns False for them.
        If PAddNode.Text.Trim = "-" Then
            Return True
        End If

        Try
            Dim NodRoot As TreeNode
            NodRoot = PStartNode
            ' A match stops the descent below this node, but the caller's loop still goes on to
            ' the remaining siblings.
            If KeyFind = NodRoot.Name Then
                PStartNode.Nodes.Add(PAddNode)
                Return True
            End If
            If PStartNode.Nodes.Count > 0 Then
                For SCAN = 0 To PStartNode.Nodes.Count - 1
                    ' The result of each nested call is ignored; only an error at this level
                    ' returns False.
                    Fun_Add_New_Node(KeyFind, PStartNode.Nodes(SCAN), PAddNode, ShowError)
                Next
            End If
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' After Enter, moves the current cell of DG to the next cell that is not read-only by queuing
    ''' keystrokes with SendKeys for the active window. Right_To_Left makes LEFT the forward step.
    ''' When e is given, any other key returns True at once; e set to Nothing acts as if Enter was
    ''' pressed.
    ''' </summary>
    Public Shared Function MSend_Key_ReadOnly(ByVal DG As DataGridView, Optional ByVal Right_To_Left As Boolean = True, Optional ByVal e As KeyEventArgs = Nothing) As Boolean
        Try
            If e IsNot Nothing AndAlso e.KeyCode <> Keys.Enter Then
                Return True
            End If
            Dim Input_Cell_count As Integer = 0
            ' Reading CurrentCell throws when the grid has no current cell, and the Catch turns
            ' that into False.
            Dim ROWIND As Integer = DG.CurrentCell.RowIndex
            Dim COLIND As Integer = DG.CurrentCell.ColumnIndex

            If DG.Focused Then
                ' On every row but the last, {UP} goes first. Together with the row move that
                ' Enter makes in the grid, this makes the following keys act on the row where
                ' Enter was pressed.
                If ROWIND = DG.Rows.Count - 1 Then
                ElseIf ROWIND <> DG.Rows.Count - 1 Then
                    SendKeys.Send("{UP}")
                End If

                ' This first step moves one column forward, to COLIND + 1.
                If Right_To_Left Then
                    SendKeys.Send("{LEFT}")
                Else
                    SendKeys.Send("{RIGHT}")
                End If


                ' Counts the consecutive read-only cells after the current one, stopping at the
                ' first editable cell.
                For I = COLIND + 1 To DG.Columns.Count - 1
                    If DG.Item(I, ROWIND).ReadOnly = False Then

                        Exit For
                    End If
                    Input_Cell_count = Input_Cell_count + 1
                Next

                ' Example with 5 columns and COLIND 1: if columns 2 and 3 are read-only and 4 is
                ' editable, the count is 2. Since 2 + 1 is not 4, two more steps follow the first
                ' and the cell lands on column 4. If column 4 were read-only too, 3 + 1 = 4, and
                ' {DOWN}{HOME} go to the first cell of the next row.
                If Input_Cell_count + COLIND = DG.Columns.Count - 1 Then
                    SendKeys.Send("{DOWN}")
                    SendKeys.Send("{HOME}")
                Else
                    For K = 1 To Input_Cell_count
                        If Right_To_Left Then
                            SendKeys.Send("{LEFT}")
                        Else
                            SendKeys.Send("{RIGHT}")
                        End If
                    Next
                End If

                ' On the last column the loop runs zero times and 0 + COLIND equals the last
                ' index, so {DOWN}{HOME} are sent and then {TAB} as well.
                If COLIND = DG.ColumnCount - 1 Then
                    SendKeys.Send("{TAB}")
                End If
            End If
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Does the same cell walk as MSend_Key_ReadOnly but takes the key itself. Keys.None and
    ''' Keys.Enter act; every other key returns True without sending anything.
    ''' </summary>
    Public Shared Function MSend_Key_ReadOnlyEx(ByVal DG As DataGridView, Optional ByVal Right_To_Left As Boolean = True, Optional ByVal Key As Keys = Keys.None) As Boolean

        Try
            Select Case Key
                Case Keys.None, Keys.Enter
                    Dim Input_Cell_count As Integer = 0
                    Dim ROWIND As Integer = DG.CurrentCell.RowIndex
                    Dim COLIND As Integer = DG.CurrentCell.ColumnIndex

                    If DG.Focused Then
                        If ROWIND = DG.Rows.Count - 1 Then
                        ElseIf ROWIND <> DG.Rows.Count - 1 Then
                            SendKeys.Send("{UP}")
                        End If

                        If Right_To_Left Then
                            SendKeys.Send("{LEFT}")
                        Else
                            SendKeys.Send("{RIGHT}")
                        End If

                        For I = COLIND + 1 To DG.Columns.Count - 1
                            If DG.Item(I, ROWIND).ReadOnly = False Then Exit For
                            Input_Cell_count = Input_Cell_count + 1
                        Next

                        If Input_Cell_count + COLIND = DG.Columns.Count - 1 Then
                            SendKeys.Send("{DOWN}")
                            SendKeys.Send("{HOME}")
                        Else
                            For K = 1 To Input_Cell_count
                                If Right_To_Left Then
                                    SendKeys.Send("{LEFT}")
                                Else
                                    SendKeys.Send("{RIGHT}")
                                End If
                            Next
                        End If

                        If COLIND = DG.ColumnCount - 1 Then
                            SendKeys.Send("{TAB}")
                        End If
                    End If

            End Select

            Return True

        Catch ex As Exception
            Return False
        End Try


    End Function
    ''' <summary>
    ''' With Hash True, each character whose code is 32 to 108 is moved up by 20; with Hash False,
    ''' each code from 52 to 128 is moved down by 20. For example, A (65) becomes U (85) and back
    ''' again. Other characters pass through unchanged.
    ''' </summary>
    Public Shared Function Hash_Value(ByVal S As String, Optional ByVal Hash As Boolean = True) As String
        Dim STR As String = ""
        Dim S2 As String = ""
        Dim K As Integer
        If Hash Then
            For K = 1 To Len(S)
                S2 = Mid(S, K, 1)
                If Asc(S2) >= 32 And Asc(S2) <= 108 Then S2 = Chr(Asc(Mid(S, K, 1)) + 20)
                STR = STR & S2
            Next
            Hash_Value = STR
            Exit Function
        End If
        For K = 1 To Len(S)
            S2 = Mid(S, K, 1)
            If Asc(S2) >= 52 And Asc(S2) <= 128 Then S2 = Chr(Asc(Mid(S, K, 1)) - 20)
            STR = STR & S2
        Next
        Hash_Value = STR
    End Function
    ''' <summary>
    ''' Writes the character codes of S one after another as decimal digits and returns the sum of
    ''' those digits as a string. For example, "AB" gives "6566", so the result is "23". An empty S
    ''' gives "0".
    ''' </summary>
    Public Shared Function Val_Str(ByVal S As String) As String
        Dim Res As String = ""
        Dim sum As Integer = 0
        For I = 1 To Len(S)
            Res = Res & Asc(Mid(S, I, 1))
        Next
        For I = 1 To Len(Res)
            sum = sum + Val(Mid(Res, I, 1))
        Next
        Val_Str = sum
    End Function
    ''' <summary>
    ''' With DII_Hash False, every character is wrapped between two random letters from
    ''' Get_Random_Char, so "ab" becomes six characters such as XaYZbW. With True, only positions 2,
    ''' 5, 8 and so on are kept, the middle of each group of three, which gives back the original
    ''' text. Empty input gives "".
    ''' </summary>
    Function Hash_PWD(ByVal S As String, ByVal DII_Hash As Boolean) As String
        If S.Length = 0 Then
            Return ""
        End If
        Dim Res As String = ""
        If Not DII_Hash Then
            For I = 1 To S.Length
                Res = Res & Get_Random_Char() & Mid(S, I, 1) & Get_Random_Char()
            Next
        Else
            Dim idx As Integer = 2
            For I = 1 To S.Length
                If I = idx Then
                    Res = Res & Mid(S, I, 1)
                    idx = idx + 3
                End If
            Next
        End If
        Return Res
    End Function
    Public Shared Function Get_Random_Char() As Char
        ' Int(Rnd() * 32) is 0 to 31, so the codes run from 65 to 96: the capital letters and the
        ' six characters after Z.
        Return Chr(Int(Rnd() * 32) + 65)
    End Function

    ''' <summary>
    ''' Hashes source plus a fixed suffix as UTF-8 bytes and returns the digest in Base64: 24
    ''' characters for MD5, 28 for SHA1 and 64 for SHA384. The same input always gives the same
    ''' text, so stored digests can be compared. Only these three methods set ph, so the caller must
    ''' pass one of them.
    ''' </summary>
    Public Shared Function Fun_GenerateHashDigest(ByVal source As String, ByVal algorithm As Noe_HashMethod) As String
        Dim ph As HashAlgorithm = Nothing
        Select Case algorithm
            Case Noe_HashMethod.MD5
                ph = New MD5CryptoServiceProvider()
            Case Noe_HashMethod.SHA1
                ph = New SHA1CryptoServiceProvider()
            Case Noe_HashMethod.SHA384
                ph = New SHA384Managed()
        End Select
        Dim byteSource() As Byte = System.Text.Encoding.UTF8.GetBytes(source & "<HASH_SALT_PLACEHOLDER>")
        Dim byteHash() As Byte = ph.ComputeHash(byteSource)
        Return Convert.ToBase64String(byteHash).Trim()
    End Function
    ''' <summary>
    ''' Encodes when DE_HASH is False and decodes when True; N_XOR is replaced by 255 in every case.
    ''' Encoding first interleaves random filler characters. It then writes the first character XOR
    ''' 255, and every later character as the XOR of it with the one before it in the padded text.
    ''' </summary>
    Public Shared Function Fun_Hashing(ByVal S As String, ByVal N_XOR As Byte, ByVal DE_HASH As Boolean) As String
        N_XOR = 255
        If S = "" Then
            Return ""
        End If

        Dim s1, S2, Char_Sh As Integer
        Dim STR As String = ""
        Dim S3 As String
        If Not DE_HASH Then
            S = Fun_Add_Remov_One_Char(S, True)
            STR = Chr(Asc(Mid(S, 1, 1)) Xor N_XOR)
            For I = 2 To Len(S)
                s1 = Asc(Mid(S, I - 1, 1))
                S2 = Asc(Mid(S, I, 1))
                Char_Sh = s1 Xor S2
                S3 = Chr(Char_Sh)
                STR = STR & S3
            Next
            Fun_Hashing = STR
        Else
            ' Decoding undoes the chain: each character is the input XOR the previously decoded
            ' character, since (a XOR b) XOR a gives b. Every second character, the filler, is
            ' then dropped. Because the filler is random, the same text encodes differently each
            ' time, so encoded values must be decoded before they are compared.
            STR = Chr(Asc(Mid(S, 1, 1)) Xor N_XOR)
            For I = 2 To Len(S)
                s1 = Asc(Mid(STR, I - 1, 1))
                S2 = Asc(Mid(S, I, 1))
                Char_Sh = s1 Xor S2
                STR = STR & Chr(Char_Sh)
            Next
            STR = Fun_Add_Remov_One_Char(STR, False)
            Fun_Hashing = STR
        End If
    End Function
    ''' <summary>
    ''' With ADD True, each character is followed by a filler from FUN_GET_DEFERENT_CHAR, chosen
    ''' unlike both that character and the next one ("?" after the last), which doubles the length.
    ''' With ADD False, characters 1, 3, 5 and so on are kept, which reverses that. Since no two
    ''' neighbours in the padded text are equal, the XOR chain in Fun_Hashing yields no zero
    ''' character after the first.
    ''' </summary>
    Private Shared Function Fun_Add_Remov_One_Char(ByVal S As String, ByVal ADD As Boolean) As String
        Dim Char_Add As Char = "?"
        Dim Char1, Char2 As Char
        Dim I As Integer
        Dim STR As String = ""
        If ADD Then
            For I = 1 To Len(S)
                Char1 = Mid(S, I, 1)
                If I < Len(S) Then
                    Char2 = Mid(S, I + 1, 1)
                Else
                    Char2 = "?"
                End If
                Char_Add = FUN_GET_DEFERENT_CHAR(Char1, Char2)
                STR = STR & Char1 & Char_Add
            Next
        Else
            Dim Char_ As Char
            For I = 1 To Len(S) Step 2
                Char_ = Mid(S, I, 1)
                STR = STR & Char_
            Next
        End If
        Fun_Add_Remov_One_Char = STR
    End Function
    Private Shared Function FUN_GET_DEFERENT_CHAR(ByVal C1 As Char, ByVal c2 As Char) As Char
        Dim Char_Ret As Char
        Dim byte_ As Byte
        ' Draws codes from 60 to 159 until one differs from both C1 and C2; with only two values
        ' out of 100 excluded, the loop ends quickly.
        Do
            byte_ = Int(Rnd() * 100) + 60
            If byte_ <> Asc(C1) And byte_ <> Asc(c2) Then
                Char_Ret = Chr(byte_)
                Exit Do
            End If
        Loop
        Return Char_Ret
    End Function
    ''' <summary>
    ''' Writes Value under the section and key named by the enum members' names through
    ''' WritePrivateProfileString, and returns True when that call reports success. An empty or not
    ''' yet existing File_Name falls back to Setting.ini beside the program, so a new file path is
    ''' never created here.
    ''' </summary>
    Public Shared Function Write_INI_File(ByVal Part_Name As Noe_Part_INI, ByVal Key As Noe_Key_INI, ByVal Value As String, Optional ByVal File_Name As String = "", Optional ByVal ShowError As Boolean = True) As Boolean
        Dim INI_NAME As String = ""
        INI_NAME = My.Application.Info.DirectoryPath & "\Setting.ini"
        If File_Name = "" Or (Not File.Exists(File_Name)) Then File_Name = INI_NAME
        Try
            Dim outt As Long
            outt = WritePrivateProfileString(Part_Name.ToString, Key.ToString, Value, File_Name)
            Return outt <> 0

        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Reads through GetPrivateProfileString into a buffer of Size spaces, then copies characters
    ''' up to the first Chr(0), which ends the text. A missing key gives Default_Value and still
    ''' returns True. Value is cleared first, so after an error it is "". Unlike Write_INI_File, a
    ''' File_Name that does not exist is passed on as it is.
    ''' </summary>
    Public Shared Function Read_INI_File(ByVal Part_Name As Noe_Part_INI, ByVal Key As Noe_Key_INI, ByRef Value As String, Optional ByVal File_Name As String = "", Optional ByVal Default_Value As String = "", Optional ByVal Size As Integer = 512, Optional ByVal ShowError As Boolean = True) As Boolean
        Value = ""

        Dim Temp_Value As String = Space(Size)
        Dim INI_NAME As String = ""
        INI_NAME = My.Application.Info.DirectoryPath & "\Setting.ini"

        If File_Name = "" Then File_Name = INI_NAME


        Try

            Dim str2 As Integer
            Dim str As Byte
            str2 = GetPrivateProfileString(Part_Name.ToString, Key.ToString, Default_Value, Temp_Value, Size, File_Name)

            For Index = 1 To Size
                str = Asc(Mid(Temp_Value, Index, 1))
                If str > 0 Then
                    Value = Value & Mid(Temp_Value, Index, 1)
                Else
                    Return True
                End If
            Next
            Return True

        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return False
        End Try

    End Function
    Public Shared Function Save_Setting(ByVal Server As String, ByVal DataBase As String) As Boolean
        Dim INI_NAME As String = ""
        INI_NAME = My.Application.Info.DirectoryPath & "\Setting.ini"

    End Function
    ''' <summary>
    ''' Points every table of Report at Server and DataBase, where "." means this computer's name
    ''' and REC_USER.DataBase. User and password are set only when Set_User_Pass is True, and
    ''' integrated security is only switched on, never off. Returns the same report, or Nothing
    ''' after reporting an error.
    ''' </summary>
    Public Shared Function Set_Report_Connection_OLD(ByVal Report As ReportDocument, Optional ByVal Server As String = ".", Optional ByVal DataBase As String = ".", Optional ByVal User As String = "sa", Optional ByVal PassWord As String = "", Optional ByVal IntegratedSecurity As Boolean = True, Optional ByVal Set_User_Pass As Boolean = False, Optional ByVal ShowError As Boolean = True) As Object
        Try
            If Server = "." Then Server = My.Computer.Name
            If DataBase = "." Then DataBase = REC_USER.DataBase

            Dim MyTableLogOnInfo As New TableLogOnInfo
            With MyTableLogOnInfo
                .ConnectionInfo.ServerName = Server
                .ConnectionInfo.DatabaseName = DataBase
                If Set_User_Pass Then
                    .ConnectionInfo.UserID = User
                    .ConnectionInfo.Password = PassWord
                End If
                If IntegratedSecurity Then .ConnectionInfo.IntegratedSecurity = True
            End With

            For index As Integer = 0 To Report.Database.Tables.Count - 1
                Report.Database.Tables(index).ApplyLogOnInfo(MyTableLogOnInfo)
            Next
            Return Report
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Works like Set_Report_Connection_OLD, but "." takes the server and database from
    ''' REC_CONNECTION. Credentials are set only when IntegratedSecurity is False, and
    ''' IntegratedSecurity is always written, so it can also be turned off. Errors are always shown.
    ''' </summary>
    Public Shared Function Set_Report_Connection(ByVal Report_ As ReportDocument, Optional ByVal Server_ As String = ".", Optional ByVal DataBase_ As String = ".", Optional ByVal User As String = "sa", Optional ByVal PassWord As String = "", Optional ByVal IntegratedSecurity As Boolean = True) As Object
        Try
            If Server_ = "." Then Server_ = REC_CONNECTION.server
            If DataBase_ = "." Then DataBase_ = REC_CONNECTION.database
            Dim MyTableLogOnInfo As New TableLogOnInfo
            With MyTableLogOnInfo
                .ConnectionInfo.ServerName = Server_
                .ConnectionInfo.DatabaseName = DataBase_
                If Not IntegratedSecurity Then
                    .ConnectionInfo.UserID = User
                    .ConnectionInfo.Password = PassWord
                End If
                .ConnectionInfo.IntegratedSecurity = IntegratedSecurity
            End With

            For index As Integer = 0 To Report_.Database.Tables.Count - 1
                Report_.Database.Tables(index).ApplyLogOnInfo(MyTableLogOnInfo)
            Next
            Return Report_
        Catch ex As Exception
            ShowError_Handle(ex, True)
            Return Nothing
        End Try

    End Function

End Class
