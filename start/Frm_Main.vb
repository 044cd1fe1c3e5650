Imports Common

''' <summary>
''' The main window: the menu strip and the menu tree CLS_Main.Menu loads from T_MENUS (their items
''' open Common's forms through AccessMenu.FGetMenu), a MyDataGrid showing the menu table through
''' the grid's own data call (CLS_Main's in web-service mode), and the user's desk Frm_MizKar
''' beside it. Tree nodes are dragged onto the desk; Ctrl+F finds in the tree (Frm_Find).
''' </summary>
Public Class Frm_Main
    Inherits Form

    Public WithEvents Tree As New TreeView With {.Dock = DockStyle.Right, .Width = 260, .RightToLeftLayout = True}
    Public ReadOnly Menu As New MenuStrip
    Public ReadOnly Grid As New GALVANIX.MyDataGrid With {.Dock = DockStyle.Fill}
    Public ReadOnly Desk As New Frm_MizKar

    Public Sub New()
        ' Grid settings and prints (GALVANIX's Frm_Print) are kept under the grid's form name.
        Name = "Frm_Main"
        Text = CLS_Main.REC_USER.User_Name_App & " - " & CLS_Main.REC_USER.Date_App
        RightToLeft = RightToLeft.Yes
        Size = New Size(900, 600)
        KeyPreview = True
        Controls.Add(Grid)
        Controls.Add(Tree)
        Controls.Add(Menu)
        MainMenuStrip = Menu
        CLS_Main.Menu.Load_Menu2Tree(Me, Tree, Menu, "منو", True, CLS_Main.REC_USER.UserNamayeshMenu)
        CLS_Main.Menu.Add_Event_Click_Menu(Menu)
        If Tree.Nodes.Count > 0 Then Tree.Nodes(0).Expand()
        Dim Sql = "select id, id_parent, name, tag, p1 from T_MENUS where noe = 0 order by id_parent, sort"
        ' In web-service mode there is no SQL connection: the rows come through the service.
        Grid.U_SetDataSource(If(CLS_Main.__WebService_Enable, CLS_Main.Get_DataTable(Sql), Grid.Get_DataTable(Sql, False, CLS_Main.SQL_CONNECTION)))
        AddHandler Application.Idle, AddressOf Close_If_Asked
    End Sub

    ' A form opened from the menu asks the program to end (Frm_End, a queued restore) by
    ' REC_USER.RESTORE_Should_Exit_Program; the main window closes once it is set.
    Private Sub Close_If_Asked(sender As Object, e As EventArgs)
        If CLS_Main.REC_USER.RESTORE_Should_Exit_Program Then Close()
    End Sub

    Private Sub Tree_NodeMouseDoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles Tree.NodeMouseDoubleClick
        CLS_Main.Menu.Menu_Click(e.Node.Tag & "", CLS_Main.Menu.PListMenuItem)
    End Sub

    Private Sub Tree_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles Tree.ItemDrag
        Tree.DoDragDrop(e.Item, DragDropEffects.Copy)
    End Sub

    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        Desk.Show()
    End Sub

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If e.Control AndAlso e.KeyCode = Keys.F Then Call New Frm_Find(Tree).Show(Me)
    End Sub

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        ' The desk only hides when closed; it ends with the main window.
        Desk.Dispose()
        RemoveHandler Application.Idle, AddressOf Close_If_Asked
        MyBase.OnFormClosed(e)
    End Sub

End Class
