' Lists the saved FastReport layouts that belong to one host grid, which is keyed by product, form
' and grid name, and lets the user add, edit, delete, design or preview them. Construction
' prepares the report designer environment, hooks its custom save event, defines four list columns
' and then loads the rows for the grid key. Design and preview load the selected layout from the
' database into one reused Report object and bind the host grid's data to it. The selected row's
' id is kept in a field, so a save from the designer updates that same row through a direct SQL
' update.
Imports Common

Public Class FrmFastReportList


    ''' <summary>
    ''' The host grid whose data the reports display; its form and name also decide which reports
    ''' belong to this list.
    ''' </summary>
    Dim baseGrid As MyDataGrid

    Public ReadOnly Property GridName() As String
        Get
            ' A grid named G on form F in product P gives the key "P.F.G".
            Return baseGrid.FindForm.ProductName & "." & baseGrid.FindForm.Name & "." & baseGrid.Name
        End Get
    End Property

    Public Sub New(ByVal baseGrid As MyDataGrid)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.baseGrid = baseGrid
        ' InitDgv must define the columns before RefreshDgv supplies the rows.
        Me.InitForm()
        Me.InitDgv()
        Me.RefreshDgv()
    End Sub
    Private Sub InitForm()
        ' Called before ReplaceEvents hooks the save event on ClsReportDesigner's environment
        ' settings.
        Call ClsReportDesigner.InitEnviroment(Nothing)
        Me.ReplaceEvents()
    End Sub
    Private Sub InitDgv()

        ' Bounds 0 to 3 give four columns: row, code, title and description.
        Dim Columns(3) As DataGridViewColumn

        Columns(0) = New RALDATECTextBoxColumn("dcIdRow", "ردیف", Nothing, Get_Noe._None, 50, 100, 0, True, Noe_SearchMode._Like, DataGridViewContentAlignment.NotSet, DataGridViewTriState.True, True, False, DataGridViewColumnSortMode.Automatic, False, False, False, False, False, 5, Nothing, Nothing, Nothing, "", Nothing)
        Columns(1) = New RALDATECTextBoxColumn("vcCode", "کد", Nothing, Get_Noe._None, 80, 100, 0, True, Noe_SearchMode._Like, DataGridViewContentAlignment.NotSet, DataGridViewTriState.True, True, False, DataGridViewColumnSortMode.Automatic, False, False, False, False, False, 5, Nothing, Nothing, Nothing, "", Nothing)
        Columns(2) = New RALDATECTextBoxColumn("vcName", "عنوان", Nothing, Get_Noe._None, 100, 100, 0, True, Noe_SearchMode._Like, DataGridViewContentAlignment.NotSet, DataGridViewTriState.True, True, False, DataGridViewColumnSortMode.Automatic, False, False, False, False, False, 5, Nothing, Nothing, Nothing, "", Nothing)
        Columns(3) = New RALDATECTextBoxColumn("vcDesc", "توضیحات", Nothing, Get_Noe._None, 200, 100, 0, True, Noe_SearchMode._Like, DataGridViewContentAlignment.NotSet, DataGridViewTriState.True, True, False, DataGridViewColumnSortMode.Automatic, False, False, False, False, False, 5, Nothing, Nothing, Nothing, "", Nothing)

        ' No table is passed here, so this call only sets up the column layout.
        Me.dgrMaster.Dgv_SetData(Me.dgrMaster.Dgv, dt:=Nothing, Columns)
    End Sub
    Private Sub RefreshDgv()
        Dim dt As DataTable = ClsTbSyFastReportsGrid.GetReportList(Me.GridName)

        ' The columns argument is Nothing here, the reverse of the InitDgv call.
        Me.dgrMaster.Dgv_SetData(Me.dgrMaster.Dgv, dt, Nothing)
    End Sub
    Private Sub CmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_New.Click

        ' An id of -1 is passed for a new report, and the list reloads only when the dialog
        ' returns OK.
        Dim Frm As New FrmFastReportAdd(-1, Me.GridName)
        If Frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.RefreshDgv()
        End If
        Frm.Dispose()
    End Sub

    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Edit.Click
        If Me.dgrMaster.CurrentDataViewRow IsNot Nothing Then
            ' The selected row's dcId chooses the report that the dialog opens.
            Dim Frm As New FrmFastReportAdd(CInt(Me.dgrMaster.CurrentDataViewRow("dcId")), Me.GridName)
            If Frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Me.RefreshDgv()
            End If
            Frm.Dispose()
        End If
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Delete.Click
        If Me.dgrMaster.CurrentDataViewRow IsNot Nothing Then
            If MessageBox.Show("آیا برای حذف گزارش مطمئن هستید؟", "", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                Dim Obj As New ClsTbSyFastReportsGrid
                ' Only the id and the Delete action are set before writing, and then the list is
                ' reloaded.
                Obj.dcId = CLng(Me.dgrMaster.CurrentDataViewRow("dcId"))
                Obj.Action = Action.Delete
                Obj.WriteMeToDb()
                Me.RefreshDgv()
            End If
        End If
    End Sub

    Private _dtData As DataTable
    Public ReadOnly Property dtData() As DataTable
        Get
            ' The table is built once from the host grid and cached for the life of this form.
            If _dtData Is Nothing Then
                _dtData = ClsHelper.GetGridDatatableWithePersianCaption(Me.baseGrid)
                _dtData.TableName = "dtData"
                ' It is wrapped in a DataSet because RegisterData below takes a DataSet plus a
                ' table name.
                If _dtData.DataSet Is Nothing Then
                    Dim Ds As New DataSet
                    Ds.Tables.Add(_dtData)
                End If

            End If
            Return _dtData
        End Get
    End Property
    Dim fsReport As FastReport.Report
    Dim dcIdReport As Integer
    Private Sub CmdDesign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Design.Click

        If Me.dgrMaster.CurrentDataViewRow Is Nothing Then
            MessageBox.Show("هیچ گزارشی وجود ندارد", "")
            Exit Sub
        End If

        Dim Obj As New ClsTbSyFastReportsGrid()
        Obj.dcId = CLng(Me.dgrMaster.CurrentDataViewRow("dcId"))
        ' Remembered so that SaveReport_Saving knows which row to update when the designer saves.
        Me.dcIdReport = CInt(Obj.dcId)

        Obj.FillMyselfFromDB()

        ' This runs on every click over the cached table, so the column names are rewritten in
        ' place each time.
        For i As Integer = 0 To Me.dtData.Columns.Count - 1
            Me.dtData.Columns(i).ColumnName = CLS_Main.OKSTR(Me.dtData.Columns(i).ColumnName)
        Next

        ' The previous report is disposed before it is replaced, so only one instance is held.
        If Me.fsReport IsNot Nothing Then Me.fsReport.Dispose()
        Me.fsReport = New FastReport.Report
        Me.fsReport.LoadFromString(Obj.vcReport)
        Me.fsReport.FileName = Obj.vcName
        Me.fsReport.RegisterData(Me.dtData.DataSet, Me.dtData.TableName)
        ' The registered data source is switched on so that the layout can use it.
        Me.fsReport.GetDataSource(Me.dtData.TableName).Enabled = True
        ' Opens the designer; a save from it goes through SaveReport_Saving.
        Me.fsReport.Design(True)

    End Sub

    Private Sub CmdPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Preview.Click

        If Me.dgrMaster.CurrentDataViewRow Is Nothing Then
            MessageBox.Show("هیچ گزارشی وجود ندارد", "")
            Exit Sub
        End If

        Dim Obj As New ClsTbSyFastReportsGrid()
        Obj.dcId = CLng(Me.dgrMaster.CurrentDataViewRow("dcId"))
        ' Preview also sets dcIdReport, so a later designer save targets whichever report was
        ' opened last.
        Me.dcIdReport = CInt(Obj.dcId)

        Obj.FillMyselfFromDB()

        For i As Integer = 0 To Me.dtData.Columns.Count - 1
            Me.dtData.Columns(i).ColumnName = CLS_Main.OKSTR(Me.dtData.Columns(i).ColumnName)
        Next

        If Me.fsReport IsNot Nothing Then Me.fsReport.Dispose()
        Me.fsReport = New FastReport.Report
        Me.fsReport.LoadFromString(Obj.vcReport)
        Me.fsReport.FileName = Obj.vcName
        Me.fsReport.RegisterData(Me.dtData.DataSet, Me.dtData.TableName)
        Me.fsReport.GetDataSource(Me.dtData.TableName).Enabled = True
        ' Same loading steps as design, but this shows a preview instead of the designer.
        Me.fsReport.Show(True)

    End Sub

    Private Sub CmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Close.Click
        ' Cancel is set so that callers of ShowDialog see no OK result.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub ReplaceEvents()
        ' Removing the handler before adding it keeps this form's handler from being attached
        ' twice.
        RemoveHandler ClsReportDesigner.EnvironmentSettings1.CustomSaveReport, AddressOf SaveReport_Saving
        AddHandler ClsReportDesigner.EnvironmentSettings1.CustomSaveReport, AddressOf SaveReport_Saving

    End Sub
    ' The handler is shared by every list opened, so a closed list lets go of it.
    Private Sub FrmFastReportList_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        RemoveHandler ClsReportDesigner.EnvironmentSettings1.CustomSaveReport, AddressOf SaveReport_Saving
    End Sub
    Private Sub SaveReport_Saving(ByVal sender As Object, ByVal e As FastReport.Design.OpenSaveReportEventArgs)
        ' Serializes the layout that is being saved in the designer.
        Dim report As String = e.Report.SaveToString()
        ' Single quotes are doubled so the layout fits inside the SQL string literal, and the row
        ' is chosen by dcIdReport.
        CLS_Main.Run_Sql("update TbSyFastReportsGrid set vcReport='" & report.Replace("'", "''") & "' where dcId='" & CStr(Me.dcIdReport) & "'", True, True)
    End Sub

    Private Sub FrmFastReportList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs on each load and passes the reports table, the procedure name and dcId as the key.
        CLS_Main.Create_Store_Procedure("TbSyFastReportsGrid", "SP_TbSyFastReportsGrid", " where dcId=@dcId ", "where dcId=@dcId", False, "dcId", True)
    End Sub
End Class
