' A dialog that creates or edits the report entry for one grid. The constructor loads the row for
' dcId into the code, name and description boxes, and Save writes them back under the grid name it
' was given. A dcId of zero or less means a new entry. Callers can check DialogResult to tell
' whether Save or Close ended the dialog.
Imports Common
Public Class FrmFastReportAdd
    Dim dcId As Integer
    Dim vcFullGridName As String
    Public Sub New(ByVal dcId As Integer, ByVal vcFullGridName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.dcId = dcId
        Me.vcFullGridName = vcFullGridName
        Dim atr As New ClsTbSyFastReportsGrid
        atr.dcId = dcId
        ' For a new entry no row matches, so the boxes start empty.
        atr.FillMyselfFromDB()
        Me.txtvcCode.Text = atr.vcCode
        Me.txtvcName.Text = atr.vcName
        Me.txtvcDesc.Text = atr.vcDesc
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Save.Click
        ' Code and name are required; the description may be left empty.
        If txtvcCode.Text = "" Or txtvcName.Text = "" Then
            MessageBox.Show("ابتدا مشخصات گزارش را وارد نمائید", "")
            Exit Sub
        End If

        Dim j As New ClsTbSyFastReportsGrid
        ' A dcId of zero or less inserts a new row; a positive dcId updates that row.
        If dcId <= 0 Then
            j.Action = GALVANIX.Action.Insert
        Else
            j.dcId = dcId
            j.Action = GALVANIX.Action.Update
        End If
        ' vcKey is always set from the grid name, so an update also binds the entry to this grid.
        j.vcKey = vcFullGridName
        j.vcCode = txtvcCode.Text
        j.vcName = txtvcName.Text
        j.vcDesc = txtvcDesc.Text
        j.WriteMeToDb()


        ' OK is set after every save, whatever WriteMeToDb returned.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Close.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
