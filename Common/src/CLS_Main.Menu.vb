' Stores menu entries in the T_MENUS table and rebuilds them into a TreeView and/or a MenuStrip.
' Each entry carries a pipe-separated tag: CreateTag builds it, Add_Menu2Table stores it with the
' row id appended, and Load_Menu2Tree reads the rows back, filtered by user access and program
' numbers. Add_Event_Click_Menu then attaches Menu_Click to the items, and a click passes the
' item's tag and the shared PListMenuItem on to AccessMenu.FGetMenu. OnLeftRight collapses and
' expands header groups using shared _Suppress and _widthLeftRight state, and GetDllName turns the
' first two tag fields into a file name. Add_Counter is a separate check on six programs that can
' write the counter and run-date entries.
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.Management
Imports ComponentFactory.Krypton
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class CLS_Main


#Region "Class Lock"
    Partial Public Class Lock

        ''' <summary>
        ''' Returns True when at least one of the six programs is reported absent, after optionally
        ''' writing the counter and run-date entries, and returns False when none is absent.
        ''' </summary>
        Public Shared Function Add_Counter(Optional ByVal PWithDateCounter As Boolean = True) As Boolean
            Dim _Flag As Integer = 0
            If Not ExistProgram(Noe_Program.MSA, False) Then
                _Flag += 1
            End If

            If Not ExistProgram(Noe_Program.COQ, False) Then
                _Flag += 1
            End If

            If Not ExistProgram(Noe_Program.SPC, False) Then
                _Flag += 1
            End If

            If Not ExistProgram(Noe_Program.SQA, False) Then
                _Flag += 1
            End If

            If Not ExistProgram(Noe_Program.SQFE, False) Then
                _Flag += 1
            End If
            If Not ExistProgram(Noe_Program.UNC, False) Then
                _Flag += 1
            End If

            ' _Flag counts how many of the six ExistProgram checks return False, and VB treats any
            ' nonzero Integer as True. For example, if only SPC is absent, _Flag is 1, so the
            ' counter step runs and True is returned; if none is absent, _Flag is 0 and nothing is
            ' written.
            If _Flag Then
                ' The counter write depends on CheckSumIni succeeding, but the run-date step below
                ' runs whatever the checksum result is.
                If CheckSumIni(False) Then Add_Couner_InI_Lock(Ini_Path, Noe_HashMethod.MD5)
                If PWithDateCounter Then Get_Date_Run_Program(Ini_Path)
                Return True
            Else
                Return False
            End If
        End Function

    End Class
#End Region
#Region "Class Menu"

    Public Class Menu

        Public Shared NumberMainMenu As String = "1,2,3,4,5,6,7,8,9,10,11,12,13"
        Public Shared NumberMainMenu_Ar As New ArrayList

        ''' <summary>
        ''' Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. O'Neil
        ''' becomes O''Neil; every value in the insert statements below goes through it.
        ''' </summary>
        Private Shared Function SqlText(ByVal pValue As String) As String
            Return Replace(pValue, "'", "''")
        End Function

        ''' <summary>
        ''' Stores one row with noe '0', the only kind Load_Menu2Tree reads. The first three "|"
        ''' fields of pTag (file|ext|class, Noe_TreeTag) are split into their own columns. Returns
        ''' False only when Run_Sql throws.
        ''' </summary>
        Public Shared Function Add_Menu2TableNew(ByVal pId As String, ByVal pId_Parent As String, ByVal pName As String, Optional ByVal pTag As String = "", Optional ByVal pSort As String = "", Optional ByVal pP1 As String = "", Optional ByVal pP2 As String = "", Optional ByVal pP3 As String = "", Optional ByVal pP4 As String = "", Optional ByVal pP5 As String = "") As Boolean

            Try
                Dim FileName, ClassName, Ext As String

                FileName = Fun_Get_Key(Noe_TreeTag.FileName, pTag, "|", True)
                Ext = Fun_Get_Key(Noe_TreeTag.Ext, pTag, "|", True)
                ClassName = Fun_Get_Key(Noe_TreeTag.ClassName, pTag, "|", True)
                ' The code column is always written empty, and the tag is stored exactly as given,
                ' with no id appended, unlike Add_Menu2Table.
                Run_Sql("insert into T_MENUS (noe,id, id_parent,code,name,tag,filename, classname, ext,sort,p1,p2,p3,p4,p5) values ('0','" & SqlText(pId) & "','" & SqlText(pId_Parent) & "','','" & SqlText(pName) & "','" & SqlText(pTag) & "','" & SqlText(FileName) & "','" & SqlText(ClassName) & "','" & SqlText(Ext) & "','" & SqlText(pSort) & "','" & SqlText(pP1) & "','" & SqlText(pP2) & "','" & SqlText(pP3) & "','" & SqlText(pP4) & "','" & SqlText(pP5) & "' )", True, True)

            Catch ex As Exception
                Return False
            End Try

            Return True
        End Function

        Public Shared Function Add_Menu2Table(ByVal pId As String, ByVal pId_Parent As String, ByVal pName As String, Optional ByVal pTag As String = "", Optional ByVal pSort As String = "", Optional ByVal pP1 As String = "", Optional ByVal pP2 As String = "", Optional ByVal pP3 As String = "", Optional ByVal pP4 As String = "", Optional ByVal pP5 As String = "") As Boolean

            Try
                ' The tag is stored with "|" & pId appended, so a CreateTag result gains the row
                ' id as its last field. The filename, classname and ext columns are not filled
                ' here.
                Run_Sql("insert into T_MENUS (noe,id, id_parent,code,name,tag,sort,p1,p2,p3,p4,p5) values ('0','" & SqlText(pId) & "','" & SqlText(pId_Parent) & "','','" & SqlText(pName) & "','" & SqlText(pTag) & "|" & SqlText(pId) & "','" & SqlText(pSort) & "','" & SqlText(pP1) & "','" & SqlText(pP2) & "','" & SqlText(pP3) & "','" & SqlText(pP4) & "','" & SqlText(pP5) & "' )", True, True)

            Catch ex As Exception

                Return False
            End Try

            Return True
        End Function

        Public Shared Function CreateTag(ByVal Index As Integer, Optional ByVal Parent As Noe_Program = Noe_Program.None, Optional ByVal NoeFrm As Noe_Form = Noe_Form.Krypton, Optional ByVal SEP As String = "|", Optional ByVal PPath As String = vbNullString) As String
            Dim S As String = ""
            ' VB string comparison treats "" and vbNullString as equal, so passing an empty PPath
            ' also falls back to MyApp.
            If PPath = vbNullString Then PPath = MyApp
            ' The form enum concatenates as its number. With MyApp "Common|dll|" and Index 3 the
            ' result is "Common|dll|" & name & "|form|3|" & Parent.GetHashCode; Add_Menu2Table then
            ' adds the id as field 6, the layout FGetMenu reads (Noe_TreeTag).
            S = PPath & Ar_Menu(Index, 2) & SEP & NoeFrm & SEP & Index & SEP & Parent.GetHashCode
            Return S
        End Function

        Public Shared Sub DeleteAllMenuFromTable()
            ' Removes every row of T_MENUS, whatever its noe value, although Load_Menu2Tree reads
            ' only rows with noe '0'.
            Run_Sql("delete T_MENUS", True, True)
        End Sub


        ''' <summary>
        ''' Fills T, Mnu or both from the same rows; either one can be Nothing. It returns False
        ''' only when Fill_String_Mojavezha fails, before any row is read. Errors while reading are
        ''' shown through ShowError_Handle, and True is still returned.
        ''' </summary>
        Public Shared Function Load_Menu2Tree(ByVal pParentForm As Control, Optional ByVal T As TreeView = Nothing, Optional ByVal Mnu As MenuStrip = Nothing, Optional ByVal RootMenu As String = Nothing, Optional ByVal PSetAccessUser As Boolean = False, Optional ByVal PNamayeshMenu As Boolean = False, Optional ByVal PCheckSubProgrm As Boolean = True) As Boolean
            ' The same two Font objects are shared by every node and menu item created in this
            ' call.
            Dim _fontBold As New Font("Tahoma", 8, FontStyle.Bold, GraphicsUnit.Point, 178)
            Dim _fontRegular As New Font("Tahoma", 8, FontStyle.Regular, GraphicsUnit.Point, 178)

            Dim newNode As New TreeNode
            newNode.NodeFont = _fontBold
            newNode.Text = RootMenu
            newNode.Name = "0"
            ' The root's tag has "0" as field 4, matching the tag layout of the stored rows.
            newNode.Tag = "||||" & 0
            ' Every tree row is attached under T.Nodes(0), so when a tree is passed, either
            ' RootMenu must be set or T must already hold a first node.
            If RootMenu <> vbNullString Then T.Nodes.Add(newNode)

            Dim _NoePrograms As New ArrayList
            Dim _NoePrograms_Arr As New ArrayList
            Dim _NoeProgramItem As Noe_Program

            ' _NoePrograms holds the Noe_Program values as returned by GetEnumName. Every value
            ' except 100 is copied into _NoePrograms_Arr as an Integer, and this happens only when
            ' PCheckSubProgrm is True.
            _NoePrograms = GetEnumName(GetType(Noe_Program), Noe_GetEnumName.مقدار, "-")
            If PCheckSubProgrm Then
                For j = 0 To _NoePrograms.Count - 1
                    If _NoePrograms.Item(j) <> 100 Then 'Vlue item  
                        _NoePrograms_Arr.Add(CInt(_NoePrograms.Item(j)))
                    End If
                    _NoeProgramItem = _NoePrograms.Item(j)
                Next
            End If
            
            ' The access strings must be loaded first, because GetAccess below reads
            ' REC_USER.Mojavez_Forms.
            If AccessUser.Fill_String_Mojavezha = False Then Return False

            Try
                ' Rows arrive ordered by id_parent and then sort, so siblings are added in their
                ' sort order.
                Using myReader = Run_Sql_Reader("select * from T_MENUS where noe='0' order by id_parent, sort", True)
                Dim t1, t11, _ID, _IDParent, _Access As String
                Dim _NoeProgram As Noe_Program
                t1 = ""
                t11 = ""
                If myReader.HasRows = True Then
                    Do While myReader.Read
                        t1 = Get_Value_Reader(myReader.Item("tag"))
                        ' t11 keeps only fields 0 and 1. A full tag "Common|dll|Frm|form|3|0|17"
                        ' gives "Common|dll", which drops the class name and index from greyed
                        ' entries.
                        t11 = Fun_Get_Key(0, t1, "|", True) & "|" & Fun_Get_Key(1, t1, "|", True)
                        ' Field 4 is the Index written by CreateTag. Val turns a missing or
                        ' non-numeric field into 0.
                        Dim m_Find As Integer = Val(Fun_Get_Key(4, t1, "|", True))

                        _Access = AccessUser.GetAccess(REC_USER.Mojavez_Forms, m_Find)

                        _ID = myReader.Item("id")
                        _IDParent = myReader.Item("id_parent")
                        ' Field 5 is the Parent program number written by CreateTag; a missing
                        ' field gives 0.
                        _NoeProgram = Val(Fun_Get_Key(5, t1, "|", True))

                        If Not T Is Nothing Then

                            Dim iNode As New TreeNode
                            iNode.Name = Val(myReader.Item("id"))
                            iNode.Tag = t1
                            iNode.Text = myReader.Item("name")
                            iNode.ImageIndex = 1
                            ' A row with id "0" is never added to the tree. A row with parent 0 is
                            ' a top-level node and is shown in bold.
                            If _ID <> "0" Then
                                If Val(_IDParent) = 0 Then iNode.NodeFont = _fontBold
                                If PCheckSubProgrm Then
                                    ' A row is greyed (tag cut to t11) when its program number is
                                    ' in the Integer list but _NoePrograms.Contains fails for it.
                                    ' With PNamayeshMenu True, that row is left out instead.
                                    If _NoePrograms_Arr.Contains(CInt(_NoeProgram)) Then
                                        If _NoePrograms.Contains(CInt(_NoeProgram)) = False Then
                                            If PNamayeshMenu = False Then
                                                iNode.Tag = t11
                                                iNode.ForeColor = Color.Silver
                                                Fun_Add_New_Node(Val(_IDParent), T.Nodes(0), iNode, False)
                                            End If
                                        Else
                                            If PSetAccessUser = True Then
                                                ' With access checking on, an access value of 0 or
                                                ' less (Val gives 0 for an empty string) greys the
                                                ' node, or leaves it out entirely when PNamayeshMenu
                                                ' is True. A positive value adds it normally.
                                                If Val(_Access) <= (0) Then
                                                    If PNamayeshMenu = False Then
                                                        iNode.ForeColor = Color.Silver
                                                        iNode.Tag = t11
                                                        Fun_Add_New_Node(Val(_IDParent), T.Nodes(0), iNode, False)

                                                    End If
                                                Else

                                                    Fun_Add_New_Node(Val(_IDParent), T.Nodes(0), iNode, False)
                                                End If
                                            Else
                                                Fun_Add_New_Node(Val(_IDParent), T.Nodes(0), iNode, False)
                                            End If
                                        End If
                                    Else

                                        If PSetAccessUser = True Then
                                            If Val(_Access) <= (0) Then
                                                If PNamayeshMenu = False Then
                                                    iNode.ForeColor = Color.Silver
                                                    iNode.Tag = t11
                                                    Fun_Add_New_Node(Val(_IDParent), T.Nodes(0), iNode, False)

                                                End If
                                            Else

                                                Fun_Add_New_Node(Val(_IDParent), T.Nodes(0), iNode, False)
                                            End If
                                        Else
                                            Fun_Add_New_Node(Val(_IDParent), T.Nodes(0), iNode, False)
                                        End If
                                    End If
                                Else


                                    If PSetAccessUser = True Then
                                        If Val(_Access) <= (0) Then
                                            If PNamayeshMenu = False Then
                                                iNode.ForeColor = Color.Silver
                                                iNode.Tag = t11
                                                Fun_Add_New_Node(Val(_IDParent), T.Nodes(0), iNode, False)

                                            End If
                                        Else

                                            Fun_Add_New_Node(Val(_IDParent), T.Nodes(0), iNode, False)
                                        End If
                                    Else
                                        Fun_Add_New_Node(Val(_IDParent), T.Nodes(0), iNode, False)
                                    End If


                                End If

                            End If
                        End If

                        If Not Mnu Is Nothing Then

                            Dim Mnu1 As New ToolStripMenuItem
                            Mnu1.Name = _ID
                            Mnu1.Text = myReader.Item("name")
                            Mnu1.Tag = t1
                            Mnu1.Font = _fontRegular

                            ' The menu item keeps the full tag t1 even when it is disabled, so the
                            ' class-name test in Add_Handler_Menu still sees field 2.
                            If PCheckSubProgrm Then
                                If _NoePrograms_Arr.Contains(CInt(_NoeProgram)) Then
                                    If _NoePrograms.Contains(CInt(_NoeProgram)) = False Then
                                        Select Case _IDParent
                                            Case 0
                                                ' Setting _Access to 0 makes the general access
                                                ' check below also apply to this item. A top-level
                                                ' item is hidden only when both flags are set, while
                                                ' a child is disabled only when PNamayeshMenu is
                                                ' False.
                                                If PSetAccessUser And PNamayeshMenu Then Mnu1.Visible = False : _Access = 0

                                            Case Else
                                                If PSetAccessUser And PNamayeshMenu = False Then
                                                    Mnu1.Enabled = False : _Access = 0
                                                End If

                                        End Select

                                    End If
                                End If
                            End If

                            ' Items whose text is "-" skip the access check, so they stay visible
                            ' and enabled. When access is 0 or less, PNamayeshMenu chooses between
                            ' hiding the item and disabling it.
                            If PSetAccessUser And Mnu1.Text <> "-" Then
                                If Val(_Access) <= (0) Then
                                    If PNamayeshMenu = True Then
                                        Mnu1.Visible = False
                                    Else
                                        Mnu1.Enabled = False
                                    End If
                                End If
                            End If

                            ' Top-level items go straight into Mnu.Items, and children are passed
                            ' to Fun_Add_New_Menu with their parent id. A row with id 0 is never
                            ' added.
                            If _ID <> 0 Then
                                If _IDParent = "0" Then
                                    Mnu.Items.Add(Mnu1)
                                Else
                                    Fun_Add_New_Menu(Mnu, _IDParent, Mnu1)
                                End If
                            End If
                        End If
                    Loop
                End If
                End Using

            Catch ex As Exception
                ShowError_Handle(ex, True)
            End Try

            Return True
        End Function

        Public Shared Sub OnLeftRight(ByRef Header As KryptonHeaderGroup)


            ' _Suppress and _widthLeftRight are shared by all headers. One call collapses and the
            ' next expands, so calls must alternate on the same header, or one header is restored
            ' with another header's saved size.
            If _Suppress = Supppress.DontSupperess Then
                _Suppress = Supppress.Supperess
                Select Case Header.Dock
                    Case DockStyle.Left

                        _widthLeftRight = Header.Width
                        Header.HeaderPositionPrimary = VisualOrientation.Top
                        Header.ButtonSpecs(0).Edge = PaletteRelativeEdgeAlign.Far
                        ' Collapsing shrinks the docked side to 23 pixels and saves the old width
                        ' (for Left/Right) or height (otherwise) in _widthLeftRight. A
                        ' DockStyle.Fill header matches no case, so only the flag flips.
                        Header.Width = 23

                    Case DockStyle.Right
                        _widthLeftRight = Header.Width
                        Header.HeaderPositionPrimary = VisualOrientation.Top
                        Header.ButtonSpecs(0).Edge = PaletteRelativeEdgeAlign.Far
                        Header.Width = 23

                    Case DockStyle.None, DockStyle.Top
                        _widthLeftRight = Header.Height
                        Header.Height = 23

                    Case DockStyle.Bottom
                        _widthLeftRight = Header.Height
                        Header.Height = 23
                End Select
            Else

                ' Expanding restores the saved size. Only the Left case also resets the button to
                ' ArrowLeft.
                _Suppress = Supppress.DontSupperess
                Select Case Header.Dock
                    Case DockStyle.Left
                        Header.HeaderPositionPrimary = VisualOrientation.Left
                        Header.ButtonSpecs(0).Edge = PaletteRelativeEdgeAlign.Far
                        Header.ButtonSpecs(0).Type = PaletteButtonSpecStyle.ArrowLeft
                        Header.Width = _widthLeftRight

                    Case DockStyle.Right
                        Header.HeaderPositionPrimary = VisualOrientation.Left
                        Header.Width = _widthLeftRight

                    Case DockStyle.None, DockStyle.Top
                        Header.Height = _widthLeftRight

                    Case DockStyle.Bottom
                        Header.Height = _widthLeftRight
                End Select
            End If

        End Sub

        Public Shared PListMenuItem As ToolStripDropDownButton
        ''' <summary>
        ''' The item's tag goes to the tag-based overload. PListMenuItem is whatever was assigned to
        ''' the shared field before the click, or Nothing.
        ''' </summary>
        Public Shared Sub Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Dim _menu_Item As ToolStripMenuItem = sender
            Menu_Click(_menu_Item.Tag, PListMenuItem)
        End Sub

        ''' <summary>
        ''' Each top-level item is walked recursively by Add_Handler_Menu.
        ''' </summary>
        Public Shared Sub Add_Event_Click_Menu(ByRef Menu1 As MenuStrip)
            For i As Integer = 0 To Menu1.Items.Count - 1
                Dim MNU As ToolStripMenuItem = Menu1.Items.Item(i)
                Add_Handler_Menu(MNU, True)
            Next
        End Sub

        Public Shared Function Add_Handler_Menu(ByRef Mnu As ToolStripMenuItem, Optional ByVal ShowError As Boolean = True) As Boolean
            Try

                ' Only items with a non-empty tag field 2, the class name, get a click handler;
                ' their children are still walked.
                If Fun_Get_Key(2, Mnu.Tag, "|", True) <> "" Then
                    ' AddHandler adds the handler again on every call, so walking the same menu
                    ' twice makes one click run Menu_Click twice.
                    AddHandler Mnu.Click, AddressOf Menu_Click
                End If

                ' Children are walked whether or not this item got a handler. Non-menu entries
                ' such as separators are skipped.
                For i As Integer = 0 To Mnu.DropDownItems.Count - 1
                    Dim _item = Mnu.DropDownItems.Item(i)
                    If TypeOf (_item) Is ToolStripMenuItem Then
                        Dim _Dropitem As ToolStripMenuItem = _item
                        Add_Handler_Menu(_Dropitem, True)
                        _item = _Dropitem
                    End If
                Next


            Catch ex As Exception
                ' A failure anywhere returns False only from the level that caught it, because the
                ' recursive calls' results are not checked.
                Return False

            End Try
            Return True

        End Function

        Public Shared Sub Menu_Click(ByVal Tag As String, Optional ByVal PListMenuItem As ToolStripDropDownButton = Nothing)
            ' FrmMain is always the form passed to FGetMenu, together with the full tag of the
            ' clicked item.
            AccessMenu.FGetMenu(FrmMain, Tag, True, PListMenuItem)

        End Sub
    End Class

    Partial Public Class AccessMenu

        Public Shared Function GetDllName(ByVal PTag As String, Optional ByVal PWithVer As Boolean = True) As String

            Dim PathNameDLl As String = ""
            ' Fields 0 and 1 of the tag are joined with a dot, so a tag starting "Common|dll|"
            ' gives "Common.dll".
            Dim ClassName As String = Fun_Get_Key(0, PTag, "|", True)
            Dim ExtAssemble As String = Fun_Get_Key(1, PTag, "|", True)


            PathNameDLl = ClassName & "." & ExtAssemble
            ' The full path is built from the application's own directory.
            Dim PathNameDLlFU As String = My.Application.Info.DirectoryPath & "\" & PathNameDLl
            If My.Computer.FileSystem.FileExists(PathNameDLlFU) = False Then
                PathNameDLl &= ""
            Else
            End If
            Return PathNameDLl
        End Function

        
    End Class
#End Region

End Class
