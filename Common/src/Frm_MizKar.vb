' Keeps a per-user list of shortcuts and remembers where its window sits. Tree nodes dragged onto
' the list view become items, and the item's tag is later passed to the main menu's click handler
' when the item is double-clicked. The list is saved to four semicolon-joined columns (f7 to f10)
' of the current user's T_USERS row after each drop or delete, and it is rebuilt from that row on
' load. Window bounds are written to per-application registry settings on every move or resize
' end, and they are read back on load and when shown.
Imports ComponentFactory.Krypton.Toolkit

Public Class Frm_MizKar
    Private Sub listView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragEnter
        If e.Data.GetDataPresent(GetType(TreeNode)) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub listView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragDrop
        If e.Data.GetDataPresent(GetType(TreeNode)) Then
            Dim collect As System.Windows.Forms.ListViewItem
            ' The four node properties copied below are the same four that SaveItems stores and
            ' RestoreItems rebuilds, so a dropped shortcut survives a reload.
            Dim tmp_node As TreeNode = e.Data.GetData(GetType(TreeNode))
            collect = New System.Windows.Forms.ListViewItem
            collect.Text = tmp_node.Text
            collect.Tag = tmp_node.Tag
            collect.Name = tmp_node.Name
            collect.ImageKey = tmp_node.ImageKey

            ListView1.Items.Add(collect)
            ' The sender is ListView1, the only control this handler is attached to, so the whole
            ' list, including the new item, is written back.
            SaveItems(sender)
        End If
    End Sub


    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        CLS_Main.Menu.Menu_Click(ListView1.SelectedItems(0).Tag, CLS_Main.Menu.PListMenuItem)
    End Sub

    Sub RestoreItems(ByVal PListView As ListView)
        Dim f7, f8, f9, f10 As String
        Dim R As Object
        Dim str_Sql As String = ""

        str_Sql &= "select * from T_USERS "
        ' Doubling single quotes keeps a user code that contains a quote inside the SQL literal.
        str_Sql &= " where code='" & Replace(CLS_Main.REC_USER.User_Code, "'", "''") & "'"
        R = Run_Sql_Reader3(str_Sql, True)
        If R.HasRows = True Then
            PListView.Items.Clear()
            R.Read()
            f7 = Get_Value_Reader(R.Item("f7"))
            f8 = Get_Value_Reader(R.Item("f8"))
            f9 = Get_Value_Reader(R.Item("f9"))
            f10 = Get_Value_Reader(R.Item("f10"))

            Dim mn As Integer = 0
            ' Only f7 sets the item count, and f8 to f10 are read at the same positions, so the
            ' four columns must stay in step.
            Dim Tedad As Integer = Fun_Get_Tedad_Level2(f7, ";", True) - 1
            For i As Integer = 0 To Tedad - 1
                ' If reading an item's parts throws, that item is skipped and the remaining items
                ' still load.
                Try
                    Dim mItem As New ListViewItem
                    mItem.Text = Fun_Get_Key(i, f7, ";", True)
                    mItem.Tag = Fun_Get_Key(i, f8, ";", True)
                    mItem.Name = Fun_Get_Key(i, f9, ";", True)
                    mItem.ImageKey = Fun_Get_Key(i, f10, ";", True)
                    PListView.Items.Add(mItem)
                Catch ex As Exception

                End Try
            Next

        End If
        ' The reader is closed whether or not a row was found.
        R.Close()
    End Sub


    Sub SaveItems(ByVal PListView As ListView)
        Dim f7, f8, f9, f10 As String
        f7 = ""
        f8 = ""
        f9 = ""
        f10 = ""
        ' Each value is followed by a semicolon, so items A and B give f7 = "A;B;". An empty list
        ' gives four empty strings, which clears the columns.
        For Each T As ListViewItem In PListView.Items
            f7 &= T.Text & ";"
            f8 += T.Tag + ";"
            f9 &= T.Name & ";"
            f10 &= T.ImageKey & ";"

        Next

        Dim str_Sql As String = ""


        ' Every field is quote-escaped, and all four columns are replaced at once, so their item
        ' positions stay matched.
        str_Sql += "update T_USERS set f7='" & Replace(f7, "'", "''") & "' , f8='" & Replace(f8, "'", "''") & "' , f9='" & Replace(f9, "'", "''") & "', f10='" & Replace(f10, "'", "''") & "' "
        str_Sql += " where code='" & Replace(CLS_Main.REC_USER.User_Code, "'", "''") & "' "
        str_Sql &= ""
        Run_Sql(str_Sql, True, False)
    End Sub


    Private Sub ListView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyDown
        If e.KeyCode = Keys.Delete Then
            ItemDelete()
        End If
    End Sub
    Private Sub خذفآيتمToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles خذفآيتمToolStripMenuItem.Click
        ItemDelete()
    End Sub
    Sub ItemDelete()
        If Me.ListView1.SelectedItems.Count = 0 Then Exit Sub
        ' Only the first selected item is removed, and the list is then saved again at once.
        Me.ListView1.SelectedItems(0).Remove()
        SaveItems(ListView1)
    End Sub

    Private Sub Frm_MizKar_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A user close only hides the window, so this instance, its items and its bounds are reused
        ' when it is shown again.
        If e.CloseReason = CloseReason.UserClosing Then
            Me.Visible = False
            e.Cancel = True
        End If
    End Sub

    Private Sub Frm_MizKar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RestoreItems(ListView1)
        LoadSettingMIZ()
    End Sub

    Private Sub ListView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseClick
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' The menu opens at the click point inside the list view.
            menu.Show(sender, e.Location.X, e.Location.Y)
        End If
    End Sub

    Sub LoadSettingMIZ()
        Dim LLeft, LTop, LWidth, LHeight As String
        ' The current bounds are the defaults, so the form keeps its position when nothing has
        ' been saved yet.
        LLeft = GetSetting(My.Application.Info.AssemblyName, "MIZAKR", "Left", Me.Left)
        LTop = GetSetting(My.Application.Info.AssemblyName, "MIZAKR", "Top", Me.Top)
        LWidth = GetSetting(My.Application.Info.AssemblyName, "MIZAKR", "Width", Me.Width)
        LHeight = GetSetting(My.Application.Info.AssemblyName, "MIZAKR", "Height", Me.Height)
        Try
            ' The size is set before the position. Any failure while applying these values is
            ' ignored, and the form keeps its current bounds.
            Me.Width = Val(LWidth)
            Me.Height = Val(LHeight)
            Me.Left = Val(LLeft)
            Me.Top = Val(LTop)
        Catch ex As Exception

        End Try
    End Sub

    Sub SaveSettingMIZ()
        SaveSetting(My.Application.Info.AssemblyName, "MIZAKR", "Left", Me.Left)
        SaveSetting(My.Application.Info.AssemblyName, "MIZAKR", "Top", Me.Top)
        SaveSetting(My.Application.Info.AssemblyName, "MIZAKR", "Width", Me.Width)
        SaveSetting(My.Application.Info.AssemblyName, "MIZAKR", "Height", Me.Height)
    End Sub
    Private Sub Frm_MizKar_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        ' The assignments to Left and Top in LoadSettingMIZ also raise this event, which rewrites
        ' the settings with the values just applied.
        SaveSettingMIZ()
    End Sub

    Private Sub Frm_MizKar_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        SaveSettingMIZ()
    End Sub

    Private Sub Frm_MizKar_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The saved bounds are applied a second time after Load. This happens once, because a user
        ' close only hides this instance.
        LoadSettingMIZ()
    End Sub

    
End Class
