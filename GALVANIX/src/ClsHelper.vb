' Copies a grid wrapper's column layout into ADO.NET tables. One method lists each grid column's
' name and header text as rows. The other copies the grid's current view and turns header texts
' into column captions.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms

Public Class ClsHelper

    Public Shared Function GetGridColumnsTable(ByVal dgrMaster As MyDataGrid)
        Dim dstDataSource As DataSet
        Dim dtbDataTable As New DataTable
        Dim cCol As DataGridViewColumn
        Dim drNewRow As DataRow

        With dtbDataTable
            .Columns.Add("vcColName")
            .Columns.Add("vcColCaption")
        End With

        ' Adds one row per grid column in collection order, hidden columns included.
        For Each cCol In dgrMaster.Dgv.Columns
            drNewRow = dtbDataTable.NewRow
            drNewRow("vcColName") = cCol.Name
            drNewRow("vcColCaption") = cCol.HeaderText
            dtbDataTable.Rows.Add(drNewRow)
        Next
        dtbDataTable.AcceptChanges()

        dstDataSource = New DataSet()
        dstDataSource.Tables.Add(dtbDataTable)

        Return dtbDataTable
    End Function

    Public Shared Function GetGridDatatableWithePersianCaption(ByVal dgrMaster As MyDataGrid) As DataTable
        Dim dtb As DataTable
        Dim counter As Integer
        ' ToTable returns a new table, so edits to the result never reach the grid.
        dtb = dgrMaster.CurrentDataView.ToTable
        For counter = 0 To dgrMaster.Dgv.ColumnCount - 1
            ' Grid columns with no same-named data column are skipped, and data columns absent
            ' from the grid keep their caption.
            If dtb.Columns.Contains(dgrMaster.Dgv.Columns(counter).Name) Then
                dtb.Columns(dgrMaster.Dgv.Columns(counter).Name).Caption = dgrMaster.Dgv.Columns(counter).HeaderText
            End If
        Next
        Return dtb
    End Function

End Class
