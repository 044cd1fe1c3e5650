' Searches a TreeView passed to the constructor and paints matching nodes pink. The Find button
' first clears old highlights through the nested Tree class, which paints every node white. It
' then walks each root and, through FindSubNode, every descendant, so all matches at any depth are
' marked. The Match case box chooses substring or exact matching, and the open box decides whether
' matches are scrolled into view.
Imports GALVANIX
Public Class Frm_Find
    Private mTree As TreeView
    Private sw As Boolean
    Public Sub New(Optional ByRef pTree As TreeView = Nothing)
        InitializeComponent()
        ' اضافه کردن هرگونه کد دیگر مقدماتی
        If Not pTree Is Nothing Then
            mTree = pTree
            ' sw records whether a tree was supplied; both button handlers return at once when it
            ' is False.
            sw = True
        Else
            sw = False
        End If
    End Sub
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        If sw = False Then Exit Sub
        ' Resets all node colors before marking; the key text passed here plays no part in the
        ' reset.
        Tree.FindNode(mTree, "631321adsd")
        FindNode(mTree, txtSearchTerm.Text)
    End Sub

    ''' <summary>
    ''' Compares the root-level nodes here and their children, at every depth, in FindSubNode.
    ''' </summary>
    Sub FindNode(ByRef pTree As TreeView, ByVal pKeyFind As String)
        Dim i As Integer

        For i = 0 To pTree.Nodes.Count - 1
            ' Unchecked means containment, so the term ab matches a node named cab; checked
            ' requires the whole text to equal the term, so only ab matches.
            If Not chkMatchCase.Checked Then
                If InStr(pTree.Nodes(i).Text, pKeyFind) > 0 Then
                    pTree.Nodes(i).BackColor = System.Drawing.Color.Pink
                    ' EnsureVisible expands collapsed parents and scrolls so the hit can be seen.
                    If chk_open.Checked Then pTree.Nodes(i).EnsureVisible()
                End If
            Else
                If pTree.Nodes(i).Text = pKeyFind Then
                    pTree.Nodes(i).BackColor = System.Drawing.Color.Pink
                    If chk_open.Checked Then pTree.Nodes(i).EnsureVisible()
                End If
            End If
            ' Descendants go through the recursive FindSubNode, which applies the same test at
            ' every depth.
            For Each Sub_Node As TreeNode In pTree.Nodes(i).Nodes
                FindSubNode(Sub_Node, pKeyFind)
            Next
        Next

    End Sub
    Function FindSubNode(ByVal pNodeFind As TreeNode, ByVal pKeyfind As String) As TreeNode
        Dim i As Integer

        If Not chkMatchCase.Checked Then
            If InStr(pNodeFind.Text, pKeyfind) > 0 Then
                pNodeFind.BackColor = System.Drawing.Color.Pink
                If chk_open.Checked Then pNodeFind.EnsureVisible()
            End If
        Else
            If pNodeFind.Text = pKeyfind Then
                pNodeFind.BackColor = System.Drawing.Color.Pink
                If chk_open.Checked Then pNodeFind.EnsureVisible()
            End If
        End If
        For i = 0 To pNodeFind.Nodes.Count - 1
            FindSubNode(pNodeFind.Nodes(i), pKeyfind)
        Next
    End Function
    Private Sub btnFindNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If sw = False Then Exit Sub

    End Sub

    Public Class Tree
        Public Shared Sub FindNode(ByRef pTree As TreeView, ByVal pKeyFind As String)
            Dim i As Integer
            For i = 0 To pTree.Nodes.Count - 1
                If FindSubNode(pTree.Nodes(i), pKeyFind) Then
                    Exit For
                End If
            Next
        End Sub
        Public Shared Function FindSubNode(ByVal pNodeFind As TreeNode, ByVal pKeyfind As String) As Boolean
            Dim i As Integer
            ' Paints this node white, then recurses, so the whole subtree loses earlier pink
            ' marks.
            pNodeFind.BackColor = System.Drawing.Color.White

            For i = 0 To pNodeFind.Nodes.Count - 1
                FindSubNode(pNodeFind.Nodes(i), pKeyfind)
            Next
        End Function

    End Class

End Class
