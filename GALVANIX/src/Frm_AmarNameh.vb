Imports Common.CLS_Main
Public Class Frm_AmarNameh
    Dim _grid As MyDataGrid
    Sub New(ByVal grid As MyDataGrid)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _grid = grid
        ' The scratch table name joins the user id, the form names and the current time with
        ' colons removed, so separate users and openings get separate tables.
        mTableName = "TempTbGrid_" & REC_USER.USER_ID & "_" & Me.FindForm().Name & "_" & Me.Name & "_" & [Date].Gettime(True, False).Replace(":", "")
    End Sub

    Private mTableName As String

    Private Sub Frm_AmarNameh_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The scratch table is dropped when the form closes, and any closing bracket is doubled so
        ' the name stays a single identifier.
        Common.CLS_Main.Run_Sql("drop table [" & mTableName.Replace("]", "]]") & "]", True, False)
    End Sub

    Private Sub Frm_AmarNameh_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim dt As New DataTable
        Dim ss As String
        Try
            ' DataSource may be a DataTable or a BindingSource; if the direct cast fails, the next
            ' attempt reads the table inside the BindingSource.
            dt = _grid.Dgv.DataSource
        Catch ex As Exception
            Try
                Dim bs As BindingSource = _grid.Dgv.DataSource
                dt = bs.DataSource
            Catch ex2 As Exception
                ShowError_Handle(ex2, True)
            End Try
        End Try

        If dt Is Nothing Then Exit Sub
        If dt.Rows.Count = 0 Then Exit Sub

        ss = Table2Sql.CreateCopyTableDataSQLServer(dt, mTableName, Common.CLS_Main.CONNECTION_STRING)
        ' Any non-empty text returned by the copy is treated as failure, and the form closes
        ' without grouping.
        If ss <> "" Then
            Close()
            Exit Sub
        End If

        ' Grouping queries the copied server table rather than the grid's in-memory rows.
        RaldatecGrouping1.Init(_grid, dgv1, "select * from [" & mTableName.Replace("]", "]]") & "]", Chart1)

    End Sub
End Class
