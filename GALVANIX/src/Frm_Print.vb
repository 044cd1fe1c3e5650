' Shows a print-options dialog for a MyDataGrid, prints the grid through CLS_PRINT_DATAGRID with a
' preview, and keeps named print setups in table T_GRID_SETTING. Each setup row is keyed by the
' assembly name, the grid's parent form name, the grid name and noe='1'. The three checked lists
' hold one item per grid column, so item i in each list is grid column i. Chap reads the form's
' fields to build the print job. SaveSettingGrid and cmb_tanzimat_SelectedIndexChanged write and
' read the same comma-separated column flags, and the Add_record flag they share decides between
' insert and update.
Imports Common
Public Class Frm_Print
    ''' <summary>
    ''' True until a saved setup is loaded. Saving then inserts a new row, and the Delete key in the
    ''' setup list does nothing.
    ''' </summary>
    Dim Add_record As Boolean = True

    Private Sub btn_default_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_default.Click
        txt_bala.Text = 7
        txt_paeen.Text = 7
        txt_chap.Text = 5
        txt_rast.Text = 5
    End Sub

    Private Sub Frm_Print_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+P saves the default-setup index and prints, the same as clicking OK.
        If e.Control And e.KeyCode = Keys.P Then c_ok_Click(sender, New EventArgs())
    End Sub

    Private Sub FrmPrint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The column lists must be filled before a saved setup is selected, because selecting one
        ' sets check states by column index.
        GetPrinter()
        GetColumns()
        cmb_paper.SelectedIndex = 0
        GetSaveSetting()
    End Sub
    Public Sub GetSaveSetting()
        ' Fills the setup list with every saved print setup (noe='1') for this program, form and
        ' grid, with id and noe kept per item.
        cmb_tanzimat._Excute_Sql1("select * from T_GRID_SETTING where name_p='" & My.Application.Info.AssemblyName.ToLower.Replace("'", "''") & "' and name_f='" & _Grid.ParentForm.Name.ToLower.Replace("'", "''") & "' and name_g='" & _Grid.Name.ToLower.Replace("'", "''") & "' and noe='1' ", "name_s", "id,noe", " ", True, "", Common.CLS_Main.SQL_CONNECTION1)
        ' Reads the default setup index from VB's registry-backed settings, keyed per program,
        ' form and grid, falling back to "1". The OK button writes this value back.
        t_pishfarz.Text = GetSetting(My.Application.Info.AssemblyName.ToLower, _Grid.ParentForm.Name.ToLower, _Grid.Name.ToLower, "1")
        ' Selects the stored index only if the list has that many items. A stale index is left
        ' unselected.
        If Me.cmb_tanzimat.Items.Count > Val(t_pishfarz.Text) Then
            cmb_tanzimat.SelectedIndex = Val(t_pishfarz.Text)
        End If
    End Sub

    ''' <summary>
    ''' Lists the header text of every grid column in order, so a list position matches the grid's
    ''' column index.
    ''' </summary>
    Public Sub GetColumns()
        chl_delete.Items.Clear()
        chl_sum.Items.Clear()
        For i As Integer = 0 To Me._Grid.Dgv.ColumnCount - 1
            Me.chl_delete.Items.Add(Me._Grid.Dgv.Columns(i).HeaderText)
            Me.chl_sum.Items.Add(Me._Grid.Dgv.Columns(i).HeaderText)
            Me.chl_last_row.Items.Add(Me._Grid.Dgv.Columns(i).HeaderText)
        Next
    End Sub
    Public Sub GetPrinter()
        Me.cmb_printer.Items.Clear()
        ' Puts an empty entry first, so index 0 is always valid even when no printer is installed.
        Me.cmb_printer.Items.Add("")
        For Each i As String In Drawing.Printing.PrinterSettings.InstalledPrinters()
            Me.cmb_printer.Items.Add(i)
        Next
        If Me.cmb_printer.Items.Count > 0 Then Me.cmb_printer.SelectedIndex = 0
    End Sub
    Private Sub btn_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    ''' <summary>
    ''' The grid being printed. Only the constructor with a grid parameter sets it, and nearly every
    ''' other method reads it.
    ''' </summary>
    Dim _Grid As MyDataGrid
    Private Sub c_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ok.Click
        SaveSetting(My.Application.Info.AssemblyName.ToLower, Me._Grid.ParentForm.Name.ToLower, Me._Grid.Name.ToLower, Me.t_pishfarz.Text)
        Chap()
    End Sub
    Dim mStrSum As String
    Dim mStrDel As String
    Dim mStrLastRow As String

    ''' <summary>
    ''' Lowers each sum-column index by the count GetItemsDelete returns for it, then rebuilds
    ''' mStrSum as "index;" pairs from the lowered values. This replaces the string Chap built
    ''' before the call. Example: deleted {1,3} and sum {4} gives 4-2=2, so mStrSum becomes "2;".
    ''' </summary>
    Public Sub SetStrDelete(ByRef pStrSum As ArrayList, ByRef mStrDelete As ArrayList)
        Dim mCounter As Integer
        For i As Integer = 0 To pStrSum.Count - 1
            mCounter = GetItemsDelete(mStrDelete, pStrSum.Item(i))
            Dim j As Integer = pStrSum.Item(i)
            Dim k As Integer = j - mCounter
            pStrSum.Item(i) = j - mCounter
        Next
        mStrSum = ""
        For i As Integer = 0 To pStrSum.Count - 1
            mStrSum = mStrSum & pStrSum.Item(i) & ";"
        Next
    End Sub
    ''' <summary>
    ''' Counts the entries of the delete list whose position and value are both at most pRow.
    ''' SetStrDelete uses the count as the shift for one sum index.
    ''' </summary>
    Public Function GetItemsDelete(ByVal mStrDelete As ArrayList, ByVal pRow As Integer) As Integer
        Dim mCounter As Integer = 0
        For i As Integer = 0 To mStrDelete.Count - 1
            If ((i <= pRow) And mStrDelete.Item(i) <= pRow) Then
                mCounter = mCounter + 1
            End If
        Next
        Return mCounter
    End Function
    ''' <summary>
    ''' Builds and previews the print job. It clamps the numeric inputs, resolves conflicting column
    ''' checks, converts checks to index strings, and sizes the header and footer from the lines
    ''' that are filled in. It then configures CLS_PRINT_DATAGRID, places the title lines, and shows
    ''' the preview dialog.
    ''' </summary>
    Public Sub Chap()
        Dim mPrint As CLS_PRINT_DATAGRID
        Dim Y_F As Integer
        Dim Y_H As Integer
        Dim H_F_Counter As Integer = 0
        Dim pHeight As Integer = 40
        Dim F As Enu_Type_HF_Print = 1
        Dim Type_Header_Footer_Print As Enu_Type_HF_Print = 1
        Dim GHaye As Enu_Goshehaye_Safhe
        Dim Landscape As Boolean
        Dim mStr_Visible As String
        Dim mGroupPage As Integer = Val(txt_reset_page.Text)
        Dim font_size As Integer = Val(txt_size_font.Text)
        ' Blank or zero font size becomes 9, and other values are clamped to 4..15. For example, 2
        ' becomes 4 and 20 becomes 15.
        If font_size = 0 Then font_size = 9
        If font_size < 4 Then font_size = 4
        If font_size > 15 Then font_size = 15
        ' A group-page column past the last grid column, or below -1, becomes -1.
        If mGroupPage > _Grid.Dgv.ColumnCount - 1 Then mGroupPage = -1
        If mGroupPage < -1 Then mGroupPage = -1

        ' A column checked as deleted is unchecked when it is also a sum or last-row column. The
        ' last-row check is tested after that. Example: delete plus last-row on one column clears
        ' delete, and then last-row stays.
        For i As Integer = 0 To chl_delete.Items.Count - 1
            If chl_delete.GetItemChecked(i) And (chl_sum.GetItemChecked(i) Or chl_last_row.GetItemChecked(i)) Then
                chl_delete.SetItemChecked(i, False)
            End If
            If chl_last_row.GetItemChecked(i) And (chl_sum.GetItemChecked(i) Or chl_delete.GetItemChecked(i)) Then
                chl_last_row.SetItemChecked(i, False)
            End If
        Next

        Dim arStrDelete As New ArrayList
        Dim arStrSum As New ArrayList
        Dim arStrLastRow As New ArrayList
        mStrSum = ""
        mStrDel = ""
        mStrLastRow = ""

        ' Sum indices go into mStrSum as "i;" and into arStrSum. Delete and last-row indices go
        ' into quoted strings that are passed on to the printer class.
        For i = 0 To chl_sum.Items.Count - 1
            If chl_sum.GetItemChecked(i) Then
                mStrSum = mStrSum & i & ";"
                arStrSum.Add(i)
            End If
            If chl_delete.GetItemChecked(i) Then
                arStrDelete.Add(i)
                mStrDel = "'" & mStrDel & i & "'"
            End If
            If chl_last_row.GetItemChecked(i) Then
                arStrLastRow.Add(i)
                mStrLastRow = "'" & mStrLastRow & i & "'"
            End If
        Next
        SetStrDelete(arStrSum, arStrDelete)
        'not header
        If txt_header_1.Text.Trim = "" And txt_header_2.Text.Trim = "" And txt_header_3.Text.Trim = "" Then
            Type_Header_Footer_Print = Enu_Type_HF_Print._None
        End If
        'Header
        If txt_header_1.Text.Trim <> "" Then
            Y_H = pHeight
        End If
        If txt_header_2.Text.Trim <> "" Then
            Y_H = Y_H + (pHeight - 10)
        End If
        If txt_header_3.Text.Trim <> "" Then
            Y_H = Y_H + (pHeight - 10)
        End If
        'Footer
        If txt_footer_1.Text.Trim = "" And txt_footer_2.Text.Trim = "" And txt_footer_3.Text.Trim = "" Then
            F = Enu_Type_HF_Print._None
        End If
        ' Each filled footer line adds a full 40. With no footer line, Y_F stays 0, which is below
        ' pHeight, so the _0 corner setting is chosen.
        If txt_footer_1.Text.Trim <> "" Then
            Y_F = pHeight
        End If
        If txt_footer_2.Text.Trim <> "" Then
            Y_F = Y_F + pHeight
        End If
        If txt_footer_3.Text.Trim <> "" Then
            Y_F = Y_F + pHeight
        End If
        'Page Setting
        GHaye = Enu_Goshehaye_Safhe.Goshehaye_Safhe_5
        If Y_F < pHeight Then
            GHaye = Enu_Goshehaye_Safhe.Goshehaye_Safhe_0
        End If
        ' The landscape flag follows rdo_amoodi, and the same radio button is saved as the
        ' landscape column.
        If rdo_amoodi.Checked Then
            Landscape = True
        Else
            Landscape = False
        End If
        mPrint = New CLS_PRINT_DATAGRID()
        ' Margins come from the four margin boxes, and Val turns blank text into 0. The header and
        ' footer rectangles used below are read from mPrint after this call.
        mPrint.First_Setting_for_Dg_Printer(False, Val(txt_chap.Text), Val(txt_bala.Text), Val(txt_rast.Text), Val(txt_paeen.Text), Type_Header_Footer_Print, F, GHaye, Y_H, Y_F, 10, 10, mStrSum, ch_radif.Checked, True, True, False, mGroupPage, ch_reset_number_in_new_page.Checked, ch_reset_sum_in_new_page.Checked, Landscape, True, mStrDel, True, font_size, "", "", "", mStrLastRow, True, 20, pic_1.U_GetPathPicture)

        'Title
        Dim y As Integer = 0
        ' The first header line sits 10 below the header rectangle's top. Each later line goes 20
        ' below the previous one, or 15 below the top if no earlier line was drawn.
        If txt_header_1.Text.Trim <> "" Then
            y = mPrint.RECT_HEADER.Y + 10
            mPrint.Add_To_HF_Ar(True, txt_header_1.Text, mPrint.RECT_HEADER.X, y, System.Drawing.Brushes.Blue, mPrint._FntOnvanGozaresh, mPrint.RECT_HEADER.Width, 30, False, False, CellTextHorizontalAlignment.Center, CellTextVerticalAlignment.Middle, False)
        End If
        If txt_header_2.Text.Trim <> "" Then
            If y > 0 Then
                y = y + 20
            Else
                y = mPrint.RECT_HEADER.Y + 15
            End If
            mPrint.Add_To_HF_Ar(True, txt_header_2.Text, mPrint.RECT_HEADER.X, y, System.Drawing.Brushes.Blue, mPrint._FntOnvanGozaresh, mPrint.RECT_HEADER.Width, 30, False, False, CellTextHorizontalAlignment.Center, CellTextVerticalAlignment.Middle, False)
        End If
        If txt_header_3.Text.Trim <> "" Then
            If y > 0 Then
                y = y + 20
            Else
                y = mPrint.RECT_HEADER.Y + 15
            End If
            mPrint.Add_To_HF_Ar(True, txt_header_3.Text, mPrint.RECT_HEADER.X, y, System.Drawing.Brushes.Blue, mPrint._FntOnvanGozaresh, mPrint.RECT_HEADER.Width, 30, False, False, CellTextHorizontalAlignment.Center, CellTextVerticalAlignment.Middle, False)
        End If
        'footer
        y = 0
        ' Footer lines are laid out with the same spacing rules as the header, relative to the
        ' footer rectangle.
        If txt_footer_1.Text.Trim <> "" Then
            y = mPrint.RECT_FOOTER.Y + 10
            mPrint.Add_To_HF_Ar(False, txt_footer_1.Text, mPrint.RECT_FOOTER.X, y, System.Drawing.Brushes.Blue, mPrint._FntOnvanGozaresh, mPrint.RECT_FOOTER.Width, 30, False, False, CellTextHorizontalAlignment.Center, CellTextVerticalAlignment.Middle, False)
        End If
        If txt_footer_2.Text.Trim <> "" Then
            If y > 0 Then
                y = y + 20
            Else
                y = mPrint.RECT_FOOTER.Y + 15
            End If
            mPrint.Add_To_HF_Ar(False, txt_footer_2.Text, mPrint.RECT_FOOTER.X, y, System.Drawing.Brushes.Blue, mPrint._FntOnvanGozaresh, mPrint.RECT_FOOTER.Width, 30, False, False, CellTextHorizontalAlignment.Center, CellTextVerticalAlignment.Middle, False)
        End If
        If txt_footer_3.Text.Trim <> "" Then
            If y > 0 Then
                y = y + 20
            Else
                y = mPrint.RECT_FOOTER.Y + 15
            End If
            mPrint.Add_To_HF_Ar(False, txt_footer_3.Text, mPrint.RECT_FOOTER.X, y, System.Drawing.Brushes.Blue, mPrint._FntOnvanGozaresh, mPrint.RECT_FOOTER.Width, 30, False, False, CellTextHorizontalAlignment.Center, CellTextVerticalAlignment.Middle, False)
        End If

        'chap
        mPrint.Ppd.Document = mPrint.MAIN_CREATE_PRINT_DOC(Me._Grid.Dgv)
        ' Page range and copies come from Val of the text boxes, so blank boxes give 0.
        mPrint.P_SetupDialog.PrinterSettings.FromPage = CInt(Val(Me.txt_az.Text))
        mPrint.P_SetupDialog.PrinterSettings.ToPage = CInt(Val(Me.txt_ta.Text))
        mPrint.P_SetupDialog.PrinterSettings.Copies = CShort(Val(Me.txt_tedad_print.Text))

        ' The preview window is sized to the primary screen.
        mPrint.Ppd.Width = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        mPrint.Ppd.Height = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
        mPrint.Ppd.PrintPreviewControl.AutoZoom = True
        mPrint.Ppd.PrintPreviewControl.Zoom = 1
        mPrint.Ppd.ShowDialog()
    End Sub

    Public Sub New()
        InitializeComponent()
        ' The settings table must exist before any setup is read, saved or deleted.
        Me.CreateDB()
    End Sub

    Public Sub New(ByVal pGrid As MyDataGrid)
        InitializeComponent()
        Me.CreateDB()
        Me._Grid = pGrid
    End Sub
    Sub CreateDB()
        ' Creates T_GRID_SETTING from the embedded SQL resource only when the table is missing.
        If Not CLS_Main.ChangeDB.Exist_Table("T_GRID_SETTING", False, True) Then
            CLS_Main.Run_Sql(My.Resources.T_GRID_SETTING, True, True)
        End If
    End Sub
    Private Sub c_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_save.Click
        SaveSettingGrid()
    End Sub
    Public Sub SaveSettingGrid()
        ' Generates the insert/update procedure for the table, matching rows on id and noe.
        CLS_Main.Create_Store_Procedure("T_GRID_SETTING", "SP_T_GRID_SETTING", " where id=@id and noe=@noe", " where id=@id and noe=@noe", False, "id", True)

        Dim mName As String = ""
        ' With no setup selected, or the first item selected, the user must give a new name. An
        ' empty name, or a cancelled input box, aborts the save.
        If Me.cmb_tanzimat.SelectedIndex <= 0 Then
            mName = InputBox("نام برای این تنظیمات وارد کنید", "ذخیره تنظیمات")
            If mName = "" Then
                MessageBox.Show("تنظیمات ذخیره نشد", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        Else
            mName = Me.cmb_tanzimat.Text
        End If
        CLS_Main.Clear_Field_And_Value_Store_Procedure()
        ' Add_record comes from the last selection. An update passes the selected item's id so
        ' that the same row is rewritten.
        CLS_Main.Fill_Store_Procedure(0, "action", IIf(Add_record, "insert", "update"))
        If Not Add_record Then
            CLS_Main.Fill_Store_Procedure(0, "id", Me.cmb_tanzimat.U_GetItem("id", False))
        End If
        CLS_Main.Fill_Store_Procedure(0, "noe", "1")
        CLS_Main.Fill_Store_Procedure(0, "name_s", mName)
        CLS_Main.Fill_Store_Procedure(0, "name_g", Me._Grid.Name.ToLower)
        CLS_Main.Fill_Store_Procedure(0, "name_f", Me._Grid.ParentForm.Name.ToLower)
        CLS_Main.Fill_Store_Procedure(0, "name_p", My.Application.Info.AssemblyName.ToLower)
        CLS_Main.Fill_Store_Procedure(0, "landscape", IIf(Me.rdo_amoodi.Checked, "1", "0"))
        Dim Pic_Path As String = ""
        Pic_Path = Me.pic_1.U_PathPicture
        If Pic_Path = Nothing Then Pic_Path = ""
        CLS_Main.Fill_Store_Procedure(0, "pic_path", Pic_Path)
        Dim mDelete As String = ""
        Dim mLast_row As String = ""
        Dim mCol As String = ""

        ' Each checked list is saved as one flag per column with a trailing comma. Example: three
        ' columns with only the second checked gives "0,1,0,".
        For i As Integer = 0 To chl_sum.Items.Count - 1
            If chl_sum.GetItemChecked(i) Then
                mCol = mCol & "1,"
            Else
                mCol = mCol & "0,"
            End If
            If chl_delete.GetItemChecked(i) Then
                mDelete = mDelete & "1,"
            Else
                mDelete = mDelete & "0,"
            End If
            If chl_last_row.GetItemChecked(i) Then
                mLast_row = mLast_row & "1,"
            Else
                mLast_row = mLast_row & "0,"
            End If

        Next
        CLS_Main.Fill_Store_Procedure(0, "col_sum", mCol)
        CLS_Main.Fill_Store_Procedure(0, "col_del", mDelete)
        CLS_Main.Fill_Store_Procedure(0, "col_last", mLast_row)

        CLS_Main.Fill_Store_Procedure_Auto(Me, "T_GRID_SETTING", "SP_T_GRID_SETTING", True, False, Nothing)
        ' Reloads the list so that a newly inserted setup appears.
        GetSaveSetting()
    End Sub
    Private Sub cmb_tanzimat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmb_tanzimat.KeyDown
        ' Works only after a saved setup has been loaded. It asks for confirmation, with No as the
        ' default, before deleting that id.
        If e.KeyCode = Keys.Delete And Me.Add_record = False Then
            If MessageBox.Show("آیا برای حذف تنظیم # مطمئن هستید؟".Replace("#", Me.cmb_tanzimat.Text), "حذف تنظیمات", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2, MessageBoxOptions.RtlReading) = Windows.Forms.DialogResult.No Then Exit Sub
            CLS_Main.Run_Sql("delete T_GRID_SETTING where id='" & Replace(Convert.ToString(Me.cmb_tanzimat.U_GetItem("id", False)), "'", "''") & "' and noe='1'", True, True)
            GetSaveSetting()
        End If
    End Sub
    Private Sub cmb_tanzimat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_tanzimat.SelectedIndexChanged
        Dim id As String = Me.cmb_tanzimat.U_GetItem("id", False)
        ' Loads the selected setup by id. When a row is found, later saves update that row instead
        ' of inserting.
        Dim mSql As Object = CLS_Main.Run_Sql_Reader("select * from T_GRID_SETTING where id='" & Replace(id, "'", "''") & "'", True)
        If mSql.HasRows = True Then
            Add_record = False
            CLS_Main.Get_Value_From_Sql_Data_Reader(Me, mSql, True, True)
            rdo_amoodi.Checked = IIf(mSql.Item("landscape"), True, False)
            ' The trailing comma leaves one empty element, which the loops below skip by stopping
            ' at UBound-1. Example: "0,1,0," splits into 4 parts and the loop sets items 0..2.
            Dim mSum() As String = mSql.Item("col_sum").ToString.Split(",")
            Dim mDelete() As String = mSql.Item("col_del").ToString.Split(",")
            Dim mLastRow() As String = mSql.Item("col_last").ToString.Split(",")
            Try
                For i As Integer = 0 To UBound(mSum) - 1
                    ' Val gives 1 or 0, which map to CheckState.Checked and Unchecked. A saved
                    ' setup with more columns than the grid has throws here and is shown in the
                    ' message box.
                    Me.chl_sum.SetItemCheckState(i, Val(mSum(i)))
                Next
                For i As Integer = 0 To UBound(mDelete) - 1
                    Me.chl_delete.SetItemCheckState(i, Val(mDelete(i)))
                Next
                For i As Integer = 0 To UBound(mLastRow) - 1
                    Me.chl_last_row.SetItemCheckState(i, Val(mLastRow(i)))
                Next

                Common.CLS_Main.Load_Pic_To_PictureBox(mSql.Item("pic_path").ToString, Me.pic_1.U_Picture)
                Me.pic_1.U_PathPicture = mSql.Item("pic_path").ToString
            Catch ex As Exception
                MessageBox.Show(ex.Message, "")
            End Try
        Else
            Add_record = True
        End If
        ' The reader is closed whether or not a row was found.
        mSql.Close()
    End Sub

    Private Sub chl_delete_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles chl_delete.LostFocus
        For i As Integer = 0 To chl_delete.Items.Count - 1
            ' Leaving the delete list unchecks any column that is also a sum column.
            If chl_delete.GetItemChecked(i) And chl_sum.GetItemChecked(i) Then
                chl_delete.SetItemChecked(i, False)
            End If
        Next
    End Sub

    Private Sub chl_last_row_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles chl_last_row.LostFocus
        For i As Integer = 0 To chl_last_row.Items.Count - 1
            ' Leaving the last-row list unchecks any column that is also marked as deleted.
            If chl_last_row.GetItemChecked(i) And chl_delete.GetItemChecked(i) Then
                chl_last_row.SetItemChecked(i, False)
            End If
        Next
    End Sub

End Class
