Partial Public Class CLS_Main
    Partial Public Class AccessMenu
        ''' <summary>
        ''' Builds a form from the PTag descriptor. It loads the assembly file from the application
        ''' folder, creates the named class with optional constructor arguments from T_MENUS,
        ''' applies the user's permission locks and shows the form with PParentForm as owner. It
        ''' returns False when the tag is incomplete, the file is missing, no instance is created or
        ''' an exception occurs before showing. An error raised while showing is reported, but the
        ''' function still returns True.
        ''' </summary>
        Public Shared Function FGetMenu(ByVal PParentForm As Form, ByVal PTag As String, Optional ByVal PSetAccessUser As Boolean = True, Optional ByVal PListMenu As ToolStripDropDownButton = Nothing) As Boolean
            Dim asm As System.Reflection.Assembly
            Dim dllName As String, className As String, ext As String
            Dim frm As Object
            Dim filePath As String, menuId As String
            Dim args() As Object
            Dim dirPath As String
            Dim noeForm As CLS_Main.Noe_Form
            Dim noeProgram As CLS_Main.Noe_Program
            Dim param As Object
            Dim hasArgs As Boolean, showMenu As Boolean
            Try
                ' PTag is split on "|": field 0 is the assembly file name, 1 its extension, 2 the
                ' class name, 3 the form kind, 5 the program kind and 6 the menu id. Field 4 is
                ' not read here, but it stays in the tag because AccessUser reads the permission
                ' key from it. For example, a tag starting "Sales|dll|FrmInvoice" loads Sales.dll
                ' and creates the type Sales.FrmInvoice.
                dllName = CLS_Main.Fun_Get_Key(0, PTag, "|", True)
                ext = CLS_Main.Fun_Get_Key(1, PTag, "|", True)
                className = CLS_Main.Fun_Get_Key(2, PTag, "|", True)
                noeForm = Val(CLS_Main.Fun_Get_Key(3, PTag, "|", True))
                noeProgram = Val(CLS_Main.Fun_Get_Key(5, PTag, "|", True))
                menuId = Val(CLS_Main.Fun_Get_Key(6, PTag, "|", True))
                ' Both checks happen before the loading screen appears, so these early exits leave
                ' no UI to close.
                If dllName = "" Then Return False
                If className = "" Then Return False

                filePath = My.Application.Info.DirectoryPath & "\" & dllName & "." & ext
                If Not My.Computer.FileSystem.FileExists(filePath) Then
                    MessageBox.Show("فایل زیر پیدا نشد" & vbCr & vbCr & filePath, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If

                args = Nothing
                hasArgs = False
                ' Column p1 may hold comma-separated constructor arguments, and each piece is
                ' passed as a String. menuId comes from Val, so a non-numeric field 6 becomes "0".
                param = CLS_Main.Get_return_Sql("select p1 from T_MENUS where id='" & menuId & "'", True, True)
                If param IsNot DBNull.Value AndAlso param IsNot Nothing AndAlso param.ToString.Length > 0 Then
                    args = param.Split(",")
                    hasArgs = True
                End If

                ' The loading screen is open from here on, and every later exit path calls
                ' CloseLoadingScreen.
                PleaseWait.ShowLoadingScreen(PParentForm)
                dirPath = My.Application.Info.DirectoryPath & "\"
                asm = System.Reflection.Assembly.LoadFrom(dirPath & dllName & "." & ext)
                frm = Nothing
                ' Only the two form kinds listed are handled. Any other kind leaves frm as
                ' Nothing, so the Else branch below closes the loading screen and returns False.
                Select Case noeForm
                    Case CLS_Main.Noe_Form.Form
                        ' The type name is matched ignoring case, and args select the constructor.
                        ' CreateInstance gives Nothing when no such type exists in the assembly.
                        frm = asm.CreateInstance(dllName & "." & className, True, System.Reflection.BindingFlags.OptionalParamBinding, Nothing, args, System.Globalization.CultureInfo.CurrentCulture, Nothing)
                        frm = CType(frm, Form)
                    Case CLS_Main.Noe_Form.Krypton
                        If hasArgs Then
                            frm = asm.CreateInstance(dllName & "." & className, True, System.Reflection.BindingFlags.OptionalParamBinding, Nothing, args, System.Globalization.CultureInfo.CurrentCulture, Nothing)
                        Else
                            frm = asm.CreateInstance(dllName & "." & className, True, System.Reflection.BindingFlags.OptionalParamBinding, Nothing, args, System.Globalization.CultureInfo.CurrentCulture, Nothing)
                        End If
                        frm = CType(frm, ComponentFactory.Krypton.Toolkit.KryptonForm)
                End Select

                If frm IsNot Nothing Then
                    CLS_Main.HelpCHM.Add_Event_HelpForm(frm)
                    ' The Tag must be set before LockAccessUser runs, because that method reads
                    ' the permission key from field 4 of the form's Tag.
                    frm.Tag = PTag
                    If PSetAccessUser Then
                        ' The user's setting decides whether denied items are hidden as well as
                        ' disabled (True) or only disabled (False).
                        showMenu = CLS_Main.REC_USER.UserNamayeshMenu
                        ' Each of these four calls reloads the user's permission strings from
                        ' T_USERS through Fill_String_Mojavezha.
                        CLS_Main.AccessUser.LockAccessUser(frm, CLS_Main.Noe_MSA_Mojavez.حذف_ركورد, showMenu)
                        CLS_Main.AccessUser.LockAccessUser(frm, CLS_Main.Noe_MSA_Mojavez.چاپ, showMenu)
                        CLS_Main.AccessUser.LockAccessUser(frm, CLS_Main.Noe_MSA_Mojavez.ذخيره, showMenu)
                        CLS_Main.AccessUser.LockAccessUser(frm, CLS_Main.Noe_MSA_Mojavez.نمايش_ركوردهاي_قبلي, showMenu)
                    End If
                    Try
                        PleaseWait.CloseLoadingScreen()
                        ' These are late-bound property sets on an Object. If they fail, the
                        ' failure is ignored and the form is still shown.
                        Try
                            frm.StartPosition = FormStartPosition.WindowsDefaultLocation
                            frm.MaximizeBox = False
                            frm.FormBorderStyle = FormBorderStyle.FixedDialog
                        Catch ex As Exception
                        End Try
                        ' Showing with an owner is modeless, so the function returns as soon as
                        ' the form is displayed.
                        frm.show(PParentForm)
                    Catch ex As Exception
                        PleaseWait.CloseLoadingScreen()
                        CLS_Main.ShowError_Handle(ex, True)
                    End Try
                Else
                    PleaseWait.CloseLoadingScreen()
                    Return False
                End If
            Catch ex As Exception
                PleaseWait.CloseLoadingScreen()
                CLS_Main.ShowError_Handle(ex, True)
                Return False
            End Try
            Return True
        End Function
    End Class
#Region "Access User"
    Public Class AccessUser
        ''' <summary>
        ''' This enum selects which text SetLockForm searches: the control's Tag, its Name, or Tag
        ''' followed by Name.
        ''' </summary>
        Enum Noe_MSA_CheckMojavez
            Tag
            Name
            Both
        End Enum

        ''' <summary>
        ''' Copies columns f1 and f2 of the current user's T_USERS row into REC_USER.Mojavez_Forms
        ''' and Mojavez_Edit. Single quotes in the code are doubled. When no row matches, the
        ''' earlier values stay, and False is returned only on an exception.
        ''' </summary>
        Public Shared Function Fill_String_Mojavezha() As Boolean
            Dim rec As Object
            Try
                rec = CLS_Main.Run_Sql_Reader2("select * from T_USERS where code='" & Replace(CLS_Main.REC_USER.User_Code, "'", "''") & "' ", True)
                If rec.HasRows = True Then
                    rec.Read()
                    CLS_Main.REC_USER.Mojavez_Forms = rec.Item("f1")
                    CLS_Main.REC_USER.Mojavez_Edit = rec.Item("f2")
                End If
            Catch ex As Exception
                Return False
            End Try
            Return True
        End Function
        ''' <summary>
        ''' PMainString is a "#"-separated list of "key-flags" entries. The flags of the first entry
        ''' whose key equals PKeyMenu are returned. For example, with "12-110000#15-100100" and key
        ''' 15, the loop returns "100100". A missing key gives "000000".
        ''' </summary>
        Public Shared Function GetAccess(ByVal PMainString As String, ByVal PKeyMenu As String) As String
            Dim Result As String = "000000", AllKey As Integer, MKey As String = ""
            Dim Fnd As Boolean, PKeyItem As String
                Try

                    ' An empty permission string means every flag is off.
                    If IsDBNull(PMainString) Or PMainString = "" Then
                        GetAccess = "000000"
                        Exit Function
                    End If
                    AllKey = CLS_Main.Fun_Get_Tedad_Level2(PMainString, "#", True)
                    MKey = "" : PKeyItem = ""
                    Fnd = False
                    For i As Integer = 0 To AllKey - 1
                        MKey = CLS_Main.Fun_Get_Key(i, PMainString, "#", True)
                        PKeyItem = CLS_Main.Fun_Get_Key(0, MKey, "-", True)
                        MKey = CLS_Main.Fun_Get_Key(1, MKey, "-", True)

                        If PKeyItem = PKeyMenu Then
                            Result = MKey
                            Exit For
                        End If
                    Next

                Catch ex As Exception
                    ShowError_Handle(ex, True)
                End Try
                Return Result
        End Function
        ''' <summary>
        ''' Reads one flag: character PNoe+1 of the access string, which is 1-based in Mid$. For
        ''' example, if PNoe has the value 2, the third character is read. A string too short for
        ''' that position yields "" and so False.
        ''' </summary>
        Public Shared Function GetAccessOne(ByVal PAccessStr As String, Optional ByVal PNoe As Noe_MSA_Mojavez = Noe_MSA_Mojavez.همه) As Boolean

            If Mid$(PAccessStr, PNoe + 1, 1) = "1" Then Return True Else Return False

        End Function
        ''' <summary>
        ''' Reloads the permissions and lets User_Id_App "-1" through unconditionally. Otherwise it
        ''' looks up the form's flags by field 4 of PForm.Tag. The plain form check passes when any
        ''' flag is set. Every other kind tests its single flag through GetAccessOne.
        ''' </summary>
        Public Shared Function CheckAccessUser(ByRef PForm As Windows.Forms.Control, Optional ByVal PNoeAccess As Noe_MSA_Mojavez = Noe_MSA_Mojavez.فرم, Optional ByVal ShowMessage As Boolean = True) As Boolean
            Dim PFormStr As String
            If Fill_String_Mojavezha() = False Then Return False
            If CLS_Main.REC_USER.User_Id_App = "-1" Then Return True
            Dim PKeyName As Integer

            PKeyName = Val(CLS_Main.Fun_Get_Key(4, PForm.Tag, "|", True))
            PFormStr = GetAccess(CLS_Main.REC_USER.Mojavez_Forms, PKeyName)
            Select Case PNoeAccess
                Case CLS_Main.Noe_MSA_Mojavez.فرم
                    ' Val reads the flag string as a number, so "000000" gives 0 (denied) and
                    ' "000100" gives 100 (allowed).
                    If Val(PFormStr) > 0 Then Return True Else Return False
                Case Else
                    If GetAccessOne(PFormStr, PNoeAccess) Then Return True Else Return False
            End Select
        End Function
        ''' <summary>
        ''' Disables, or also hides, the controls tied to one permission kind when the user lacks
        ''' it. It returns False only when the list, create or edit flag is denied. The delete,
        ''' print and save kinds lock controls and then still return True.
        ''' </summary>
        Public Shared Function LockAccessUser(ByRef PForm As Windows.Forms.Control, Optional ByVal PNoeAccess As Noe_MSA_Mojavez = Noe_MSA_Mojavez.حذف_ركورد, Optional ByVal PSetVisible As Boolean = True)
            Dim PFormStr As String
            ' If the permissions cannot be loaded, nothing is locked and True is returned.
            If Fill_String_Mojavezha() = False Then Return True
            If CLS_Main.REC_USER.User_Id_App = "-1" Then Return True

            Dim PKeyName As Integer

            PKeyName = Val(CLS_Main.Fun_Get_Key(4, PForm.Tag, "|", True))
            PFormStr = GetAccess(CLS_Main.REC_USER.Mojavez_Forms, PKeyName)

            Select Case PNoeAccess

                Case CLS_Main.Noe_MSA_Mojavez.حذف_ركورد
                    If GetAccessOne(PFormStr, Noe_MSA_Mojavez.حذف_ركورد) = False Then

                        ' Controls whose Tag or Name contains "delete" are locked.
                        SetLockForm(PForm, "delete", AccessUser.Noe_MSA_CheckMojavez.Both, PSetVisible)
                    End If

                Case CLS_Main.Noe_MSA_Mojavez.چاپ

                    If GetAccessOne(PFormStr, Noe_MSA_Mojavez.چاپ) = False Then

                        ' Both "print" and "chap" are searched, so either spelling in a control's
                        ' Tag or Name is locked.
                        SetLockForm(PForm, "print", AccessUser.Noe_MSA_CheckMojavez.Both, PSetVisible)
                        SetLockForm(PForm, "chap", AccessUser.Noe_MSA_CheckMojavez.Both, PSetVisible)

                    End If
                Case CLS_Main.Noe_MSA_Mojavez.ذخيره

                    ' Save controls are locked only when all three flags (create, list and edit)
                    ' are denied. Any one granted flag leaves them usable.
                    If GetAccessOne(PFormStr, Noe_MSA_Mojavez.ايجاد_ركورد_جديد) = False And GetAccessOne(PFormStr, Noe_MSA_Mojavez.نمايش_ركوردهاي_قبلي) = False And GetAccessOne(PFormStr, Noe_MSA_Mojavez.ويرايش_ركورد_قبلي) = False Then

                        SetLockForm(PForm, "save", AccessUser.Noe_MSA_CheckMojavez.Both, PSetVisible)

                    End If
                ' Besides locking the "list" controls, this case signals the denial to the caller
                ' by returning False.
                Case CLS_Main.Noe_MSA_Mojavez.نمايش_ركوردهاي_قبلي
                    If GetAccessOne(PFormStr, Noe_MSA_Mojavez.نمايش_ركوردهاي_قبلي) = False Then
                        SetLockForm(PForm, "list", AccessUser.Noe_MSA_CheckMojavez.Both, PSetVisible)
                        Return False
                    End If
                Case CLS_Main.Noe_MSA_Mojavez.ايجاد_ركورد_جديد
                    If GetAccessOne(PFormStr, Noe_MSA_Mojavez.ايجاد_ركورد_جديد) = False Then
                        Return False
                    End If
                Case CLS_Main.Noe_MSA_Mojavez.ويرايش_ركورد_قبلي
                    If GetAccessOne(PFormStr, Noe_MSA_Mojavez.ويرايش_ركورد_قبلي) = False Then
                        Return False
                    End If
            End Select
            Return True
        End Function
        ''' <summary>
        ''' Walks PForm and all its descendant controls. Any control, first-level menu drop-down
        ''' item or ToolStripButton whose chosen text contains PName, ignoring case, is disabled.
        ''' When PSetVisible is True it is also hidden.
        ''' </summary>
        Private Shared Function SetLockForm(ByRef PForm As Windows.Forms.Control, Optional ByVal PName As String = "delete", Optional ByVal PFindWith As Noe_MSA_CheckMojavez = Noe_MSA_CheckMojavez.Both, Optional ByVal PSetVisible As Boolean = True)
            Dim s As String = ""

            ' MenuStrip derives from ToolStrip, so a MenuStrip also goes through the ToolStrip
            ' block below. There, only its ToolStripButton items are checked.
            If TypeOf PForm Is Windows.Forms.MenuStrip Then
                For i As Integer = 0 To CType(PForm, Windows.Forms.MenuStrip).Items.Count - 1
                    Dim Menu_Item As Windows.Forms.ToolStripMenuItem = CType(PForm, Windows.Forms.MenuStrip).Items(i)
                    ' Only the direct drop-down items of each top-level menu item are examined,
                    ' not deeper submenus or the top-level items themselves.
                    For j As Integer = 0 To Menu_Item.DropDownItems.Count - 1
                        s = ""
                        Select Case PFindWith
                            Case Noe_MSA_CheckMojavez.Both
                                If Menu_Item.DropDownItems(j).Tag <> Nothing Then s = Menu_Item.DropDownItems(j).Tag.ToString.ToLower

                                s = s & Menu_Item.DropDownItems(j).Name.ToLower
                            Case Noe_MSA_CheckMojavez.Name
                                s = Menu_Item.DropDownItems(j).Name.ToLower
                            Case Noe_MSA_CheckMojavez.Tag
                                s = Menu_Item.DropDownItems(j).Tag.ToLower
                        End Select
                        ' This is a substring test. For example, PName "print" matches an item
                        ' named "btnPrint", because "btnprint" contains "print".
                        If InStr(s, PName.ToLower) > 0 Then
                            If PSetVisible = True Then
                                Menu_Item.DropDownItems(j).Enabled = False
                                Menu_Item.DropDownItems(j).Visible = False
                            Else
                                Menu_Item.DropDownItems(j).Enabled = False
                            End If

                        End If
                    Next
                Next
            End If

            If TypeOf PForm Is Windows.Forms.ToolStrip Then
                Dim Strip_Item As Object
                For i As Integer = 0 To CType(PForm, Windows.Forms.ToolStrip).Items.Count - 1
                    Strip_Item = CType(PForm, Windows.Forms.ToolStrip).Items(i)
                    If TypeOf Strip_Item Is Windows.Forms.ToolStripButton Then
                        Dim Strip_Button As Windows.Forms.ToolStripButton
                        Strip_Button = CType(PForm, Windows.Forms.ToolStrip).Items(i)

                        s = ""
                        Select Case PFindWith
                            Case Noe_MSA_CheckMojavez.Both
                                ' In Both mode the Tag text comes first, followed by the Name. For
                                ' example, Tag "chap" and Name "Button1" give "chapbutton1".
                                If Strip_Button.Tag <> Nothing Then s = Strip_Button.Tag.ToString.ToLower
                                s = s & Strip_Button.Name.ToLower
                            Case Noe_MSA_CheckMojavez.Name
                                s = Strip_Button.Name.ToLower
                            Case Noe_MSA_CheckMojavez.Tag
                                s = Strip_Button.Tag.ToLower
                        End Select
                        If InStr(s, PName.ToLower) > 0 Then
                            If PSetVisible = True Then
                                Strip_Button.Enabled = False
                                Strip_Button.Visible = False
                            Else
                                Strip_Button.Enabled = False
                            End If

                        End If
                    End If
                Next
            End If

            ' After its strip items, the control itself is matched by the same rule, so a whole
            ' panel named after the permission is locked along with everything in it.
            Select Case PFindWith
                Case Noe_MSA_CheckMojavez.Both
                    s = PForm.Tag & PForm.Name
                Case Noe_MSA_CheckMojavez.Name
                    s = PForm.Name
                Case Noe_MSA_CheckMojavez.Tag
                    s = PForm.Tag
            End Select
            If InStr(LCase(s), PName.ToLower) > 0 Then
                If PSetVisible = True Then
                    PForm.Enabled = False
                    PForm.Visible = False
                Else
                    PForm.Enabled = False
                End If

            End If

                ' The recursion covers every child control, whatever the parent's type. A nested
                ' MenuStrip or ToolStrip is therefore searched too.
                If PForm.Controls.Count > 0 Then
                    For k As Integer = 1 To PForm.Controls.Count
                        SetLockForm(PForm.Controls(k - 1), PName, PFindWith, PSetVisible)
                    Next
                End If
                Return True
        End Function
    End Class
#End Region
    Partial Public Class Common

        ''' <summary>
        ''' Registers the SQL fragments for one table in the first _WhereTables slot whose TableName
        ''' is empty. Delete, Get_Max_Number and IndexofTable later find the slot by the enum's
        ''' name. In WhereMax, "#" marks where the record value goes.
        ''' </summary>
        Public Shared Sub AddWhere4Tables(ByVal pTable As CLS_Main.Noe_NameTable, ByVal pWhereSelect As String, ByVal pWhereCode As String, ByVal pOrder As String, ByVal pMaxField As String, ByVal pWhereMax As String)
            Dim ii As Integer
            For i As Integer = 0 To UBound(CLS_Main._WhereTables)
                If CLS_Main._WhereTables(i).TableName = "" Or CLS_Main._WhereTables(i).TableName = Nothing Then
                    ii = i : Exit For
                End If
            Next
            CLS_Main._WhereTables(ii).TableName = pTable.ToString
            CLS_Main._WhereTables(ii).WhereSelect = pWhereSelect
            CLS_Main._WhereTables(ii).MaxField = pMaxField
            CLS_Main._WhereTables(ii).Order = pOrder
            CLS_Main._WhereTables(ii).WhereCode = pWhereCode
            CLS_Main._WhereTables(ii).WhereMax = pWhereMax
        End Sub
        ''' <summary>
        ''' Deletes the rows selected by the table's registered WhereMax, optionally narrowed by id
        ''' and ser, and returns the count from Run_Sql. When the table is not registered or an
        ''' exception occurs, it returns 0.
        ''' </summary>
        Public Shared Function Delete(ByVal pTable As CLS_Main.Noe_NameTable, ByVal pValueNoeRecord As String, Optional ByVal pId As String = "", Optional ByVal pSer As String = "", Optional ByVal ShowMsgQuestion As Boolean = True, Optional ByVal ShowMsgDeleted As Boolean = True, Optional ByVal MsgText As String = "آیا برای حذف مطمئن هستید؟", Optional ByVal MsgCaption As String = "حذف", Optional ByVal MsgDeleted As String = "رکورد حذف شد") As Integer
            Dim S As String, ii As Integer, ss As String = "0"

            If ShowMsgQuestion = True Then
                ' Declining either the question or GetSure exits with the Integer default 0, and
                ' nothing is deleted.
                If MessageBox.Show(MsgText, MsgCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Function
                If CLS_Main.GetSure(4, True) = False Then Exit Function
            End If

            Try

                ii = IndexofTable(pTable)
                If ii <> -1 Then

                    S = "delete " & pTable.ToString
                    ' WhereMax is appended right after the table name, so it must carry its own
                    ' where clause. For example, WhereMax "where noe='#'" with value 3 and pId 7
                    ' gives "delete T where noe='3' and id='7'", where T stands for the table
                    ' name.
                    S = S & " " & _WhereTables(ii).WhereMax.Replace("#", pValueNoeRecord.Replace("'", "''"))
                    If pId <> "" Then S = S & " and id='" & pId.Replace("'", "''") & "'"
                    If pSer <> "" Then S = S & " and ser='" & pSer.Replace("'", "''") & "'"
                    ss = CLS_Main.Run_Sql(S, True, True)

                End If

            Catch ex As Exception
                Return ss
            End Try
            ' The count is shown in front of the deleted message, for example "2 رکورد حذف شد".
            If ss > 0 Then
                If ShowMsgDeleted = True Then MessageBox.Show(ss & " " & MsgDeleted, MsgCaption, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
            Return ss
        End Function
        ''' <summary>
        ''' Returns the next number for the registered MaxField as text. It returns "0" when the
        ''' table is not registered or the query fails.
        ''' </summary>
        Public Shared Function Get_Max_Number(ByVal pTable As CLS_Main.Noe_NameTable, ByVal pValueNoeRecord As String) As String
            Dim S As String, ii As Integer, ss As String = "0"
                Try

                    ii = IndexofTable(pTable)
                    If ii <> -1 Then

                        ' The field is cast to bigint before max, so text numbers order
                        ' numerically. For example, if the largest value is 41 the result is 42,
                        ' and an empty selection gives isnull(…,0)+1 = 1.
                        S = "select isnull(max(cast(" & _WhereTables(ii).MaxField & " as bigint)),0)+1 from " & pTable.ToString
                        S = S & " " & _WhereTables(ii).WhereMax.Replace("#", pValueNoeRecord.Replace("'", "''"))

                        ss = CLS_Main.Get_return_Sql(S, True, True)

                    End If

                Catch ex As Exception
                    Return ss
                End Try
                Return ss
        End Function
        ''' <summary>
        ''' The lookup compares each slot's TableName with the enum's name, ignoring case, and
        ''' returns the first matching index, or -1 when none matches.
        ''' </summary>
        Public Shared Function IndexofTable(ByVal pTable As CLS_Main.Noe_NameTable) As Integer
            For i As Integer = LBound(_WhereTables) To UBound(_WhereTables)
                If _WhereTables(i).TableName.ToLower = pTable.ToString.ToLower Then
                    Return i
                End If
            Next
            Return -1
        End Function


    End Class

End Class
