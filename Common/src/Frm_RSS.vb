' Window for browsing RSS feeds: a combo box lists saved feed links read from the T_CODING table,
' the chosen link is copied into a location box, and Go loads that feed into the tree TR1.
' Double-clicking a tree node whose text starts with "http" opens it in the embedded browser.
' Window position, size and splitter distance are stored with GetSetting/SaveSetting under the
' "RSS" section, and a toolbar icon shows whether the network is available.
Imports System.Windows.Forms
Public Class Frm_RSS

    Private mRssUrl As String
    Private Sub tsCboFeeds_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tsCboFeeds.KeyDown
        ' Ctrl+Delete removes the link currently in the combo text, but only after a Yes; the
        ' dialog's default button is No. The "#" placeholder puts the link on its own line.
        If e.Control And e.KeyCode = Keys.Delete Then
            If MessageBox.Show("آیا برای حذف لینک # مطمئن هستید؟".Replace("#", vbCr & tsCboFeeds.Text & vbCr), "حذف لینک", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2, MessageBoxOptions.RtlReading) = Windows.Forms.DialogResult.No Then Exit Sub
            RSS.DeleteRss(tsCboFeeds.Text)
            Me.RestoreItems()
        End If
        If e.Control And e.KeyCode = Keys.N Then Me.InsertItem()
    End Sub

    Sub InsertItem()
        Dim Ret As String = ""
        Ret = InputBox("لینک مورد نظر را وارد کنید", "افزودن")
        ' Cancel in InputBox returns an empty string, so cancelling and blank input both stop
        ' here.
        If Ret.Trim.Trim = "" Then Exit Sub
        Dim V As String = T_CODING.Get_Max_Number_T_CODING(Noe_Record.RSS, "", Nothing, "")
        ' Single quotes in the link are doubled so the text stays inside the SQL literal; the
        ' combo is then reloaded so the new link appears.
        Run_Sql("insert into T_CODING (noe, code, name1) values('" & Noe_Record.RSS.GetHashCode & "','" & V & "','" & Ret.Replace("'", "''") & "')", True, True)
        Me.RestoreItems()
    End Sub

    Private Sub tsCboFeeds_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsCboFeeds.SelectedIndexChanged
        ' tsRssGo_Click reads the feed address from this box, not from the combo.
        tsRssLocation.Text = tsCboFeeds.SelectedItem.ToString
    End Sub


    Sub RestoreItems()
        Dim sSql As String = ""
        ' Declared without a type, so HasRows, Read and Item are resolved at run time.
        Dim reader
        sSql = RSS.GetSqlString("", "")
        reader = Run_Sql_Reader(sSql, True)
        ' Cleared before reading so repeated calls after insert or delete leave no duplicates.
        tsCboFeeds.Items.Clear()
        If reader.HasRows = True Then
            Do While reader.Read
                tsCboFeeds.Items.Add(reader.Item("name1").ToString)
            Loop
        End If
        reader.Close()
    End Sub

    ''' <summary>
    ''' When the user closes it, closing is cancelled and the window only hides, so the same instance with its tree and
    ''' browser page is reused the next time it is shown.
    ''' </summary>
    Private Sub Frm_MizKar_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closes for any other reason, such as application exit, go ahead normally.
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        Me.Visible = False
        e.Cancel = True
    End Sub
    Private Sub Frm_RSS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control And e.KeyCode = Keys.F Then btn_find_Click(sender, New EventArgs)
    End Sub

    Private Sub Frm_MizKar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        mRssUrl = String.Empty
        GetNetwork()
        RestoreItems()
        LoadSettingRSS()
    End Sub

    Sub LoadSettingRSS()
        ' The defaults are the current bounds, so a missing value leaves the form where it is.
        Dim L As String = GetSetting(My.Application.Info.AssemblyName, "RSS", "Left", Me.Left)
        Dim T As String = GetSetting(My.Application.Info.AssemblyName, "RSS", "Top", Me.Top)
        Dim W As String = GetSetting(My.Application.Info.AssemblyName, "RSS", "Width", Me.Width)
        Dim H As String = GetSetting(My.Application.Info.AssemblyName, "RSS", "Height", Me.Height)
        Dim SP As String = GetSetting(My.Application.Info.AssemblyName, "RSS", "Spliter", "253")
        Try
            ' Val turns a non-numeric value into 0. Setting Left raises LocationChanged, which
            ' saves all four values while Top is still old; Top is set right after and saved
            ' again, and T already holds the stored value, so nothing is lost.
            Me.Width = Val(W)
            Me.Height = Val(H)
            Me.Left = Val(L)
            Me.Top = Val(T)
            ' An out-of-range distance throws here and is reported rather than stopping the load.
            SpL_1.SplitterDistance = Val(SP)
        Catch ex As Exception
            ShowError_Handle(ex, True)
        End Try
        Debug.WriteLine(" L: " & L & " T: " & T & " W: " & W & " H: " & H)
    End Sub

    ''' <summary>
    ''' The splitter distance is not written here; SpL_1_SplitterMoved stores it separately.
    ''' </summary>
    Sub SaveSettingRSS()
        SaveSetting(My.Application.Info.AssemblyName, "RSS", "Left", Me.Left)
        SaveSetting(My.Application.Info.AssemblyName, "RSS", "Top", Me.Top)
        SaveSetting(My.Application.Info.AssemblyName, "RSS", "Width", Me.Width)
        SaveSetting(My.Application.Info.AssemblyName, "RSS", "Height", Me.Height)

    End Sub
    Private Sub Frm_MizKar_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        SaveSettingRSS()
    End Sub

    Private Sub Frm_MizKar_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        SaveSettingRSS()
    End Sub

    Private Sub TR1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TR1.MouseDoubleClick
        GetNetwork()
        Try
            ' A null SelectedNode or node text shorter than four characters throws, and the empty
            ' Catch ignores the double-click. The "http" check is case-sensitive.
            If TR1.SelectedNode.Text.Substring(0, 4) = "http" Then
                web.Navigate(TR1.SelectedNode.Text)
            End If
        Catch
        End Try


    End Sub

    Private Sub tsRssGo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsRssGo.Click
        ' The tree is cleared even when the network is down, so an offline Go leaves it empty.
        TR1.Nodes.Clear()
        If GetNetwork() = False Then Exit Sub
        RSS.ReadFromLink(tsRssLocation.Text, TR1, True)
    End Sub

    Function GetNetwork() As Boolean
        If My.Computer.Network.IsAvailable Then
            Tool_Internet.Image = My.Resources.Resources.Web
            Tool_Internet.ToolTipText = "اینترنت وصل می باشد"

        Else
            Tool_Internet.Image = My.Resources.Resources.delete
            Tool_Internet.ToolTipText = "اینترنت قطع می باشد"

        End If
        ' Availability is read again here, so the returned value can differ from the icon just
        ' set.
        Return My.Computer.Network.IsAvailable
    End Function

    Private Sub SpL_1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SpL_1.SplitterMoved
        SaveSetting(My.Application.Info.AssemblyName, "RSS", "Spliter", e.X)
    End Sub

    Private Sub btn_find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_find.Click
        ' Each click opens a new, modeless find window owned by this form and working on TR1.
        Dim Find_Form As New Frm_Find(TR1)
        Find_Form.Show(Me)
    End Sub

    Private Sub Frm_RSS_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        LoadSettingRSS()
    End Sub
End Class
