' Adds zoom, per-user persisted layout, repeated-value grouping and a strip of per-column search
' boxes to the grid control. Every setting is stored under a section built by GetAppName, so each
' grid instance on each form keeps its own font, zoom offset, splitter distance and row-header
' width. On Load the saved font is applied first, then the zoom offset is replayed on top of an 8
' pt reset, and then the splitter and row-header widths are restored. _t1 is shared by RowsAdded,
' CellValueChanged and DataBindingComplete: it marks a bulk load so that totals are not recomputed
' during it. The search panel is built by RebuildTextSearchs, resized when column widths change,
' and repositioned on horizontal scroll and resize.
Imports Common.CLS_Main
Imports ComponentFactory.Krypton.Toolkit
Imports GALVANIX.ListColumn

Partial Public Class MyDataGrid
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Checks typed text against the current column's input type. Percent must be 0–100 and _Nomreh
    ''' must be 0–20; out-of-range text is cleared with a message. Clearing raises TextChanged again
    ''' with "", which reads as 0 and so shows no second message.
    ''' </summary>
    Private Sub Dgv_TextMSK_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dgv_TextMSK.TextChanged
        Dim pos As Integer
        ' Every column index must have a RALDATECTextBoxColumn entry in COLS_TYPE, or the cast
        ' fails. Val reads only a leading number, so non-numeric text counts as 0 and passes the
        ' range checks.
        Select Case CType(COLS_TYPE(Dgv.CurrentCell.ColumnIndex), RALDATECTextBoxColumn).__InputType
            ' Date input is accepted as typed, with no check.
            Case Get_Noe._Date
            Case Get_Noe._Percent
                ' Example: "150" gives 150 > 100, so the message shows and the box is emptied;
                ' "45.5" passes.
                If Val(sender.Text) > 100 Or Val(sender.Text) < 0 Then
                    MessageBox.Show("درصد غیر مجاز", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    sender.text = ""
                End If
            Case Get_Noe._Nomreh
                If Val(sender.Text) > 20 Or Val(sender.Text) < 0 Then
                    MessageBox.Show("نمره غیر مجاز...", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    sender.text = ""
                End If
            Case Get_Noe._None, Get_Noe._String
                ' Assigning Text moves the caret, so its position is saved and restored around the
                ' OKSTR rewrite.
                pos = sender.SelectionStart
                sender.Text = OKSTR(sender.Text)
                sender.SelectionStart = pos
        End Select
    End Sub

    ''' <summary>
    ''' Reads one field of bs's current row. Any failure, such as no current row, an unknown field
    ''' or a current item that is not a DataRowView, returns "" instead of throwing.
    ''' </summary>
    Public Function U_GetItem(ByVal Field As String) As Object
        Dim obj As New Object
        Try
            Dim dr As DataRowView = bs.Current
            obj = dr(Field)
        Catch ex As Exception
            obj = ""
            Return obj
        End Try
        Return obj
    End Function
    ''' <summary>
    ''' Moves bs.Position to Prow before reading. The move stays in effect after return, so the
    ''' bound grid's current row changes too.
    ''' </summary>
    Public Function U_GetItem(ByVal Field As String, ByVal Prow As Integer) As Object
        Dim obj As New Object
        Try
            bs.Position = Prow
            Dim dr As DataRowView = bs.Current
            obj = dr(Field)
        Catch ex As Exception
            obj = ""
            Return obj
        End Try
        Return obj
    End Function

    ''' <summary>
    ''' The getter always re-reads bs.DataSource and stores it in _dtMain. A value assigned through
    ''' the setter is only held until the next get, and the cast fails if the source is not a
    ''' DataTable.
    ''' </summary>
    Public Property dtMain() As Data.DataTable
        Get
            _dtMain = CType(bs.DataSource, Data.DataTable)
            Return _dtMain
        End Get
        Set(ByVal Value As Data.DataTable)
            _dtMain = Value
        End Set
    End Property

    ''' <summary>
    ''' ShowDialog does not dispose the form, so it is disposed explicitly after the modal export
    ''' dialog closes.
    ''' </summary>
    Private Sub menu_excel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Export.Click
        Dim frm As New Frm_Export(Me)
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Private Sub ToolStripComboBox1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripComboBox1.Click

    End Sub

    ''' <summary>
    ''' Holds the last Ctrl+wheel delta; ZoomByWheel reads it.
    ''' </summary>
    Private _zoomWheelDelta As Integer = 2
    ''' <summary>
    ''' Scales per 120-unit wheel notch: row height ±2 px, column width ±40 px and font ±1, each
    ''' clamped at the row's or column's minimum. Example: delta 120 gives +2, +40, +1, and delta
    ''' −240 gives −4, −80, −2. "/" is floating division, so the Double results are rounded when
    ''' stored as Integer.
    ''' </summary>
    Sub ZoomByWheel()
        Dim n As Integer = _zoomWheelDelta
        Dim size As Integer = Math.Max(Dgv.RowTemplate.MinimumHeight, Dgv.RowTemplate.Height + (n / 120) * 2)
        Dgv.RowTemplate.Height = size
        For Each row As DataGridViewRow In Dgv.Rows
            row.Height = size
        Next
        For Each col As DataGridViewColumn In Dgv.Columns
            col.Width = Math.Max(col.MinimumWidth, col.Width + (n / 120) * 40)
        Next
        Dim fnt As Font
        Try
            ' A shrink that would take the font size to zero or below makes the Font constructor
            ' throw, so the current font is kept.
            fnt = New Drawing.Font(Dgv.Font.FontFamily, _
                                Dgv.Font.Size + (n / 120) * 1, Dgv.Font.Style, _
                                Dgv.Font.Unit)
        Catch ex As Exception
            fnt = Dgv.Font
        End Try
        Dgv.Font = fnt
    End Sub
    ''' <summary>
    ''' Only Ctrl+wheel zooms; a plain wheel scrolls as usual.
    ''' </summary>
    Private Sub DataGridView1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dgv.MouseWheel
        If My.Computer.Keyboard.CtrlKeyDown Then
            _zoomWheelDelta = e.Delta
            ZoomByWheel()
        End If

    End Sub
    ''' <summary>
    ''' Steps the row-template font 1 pt up; the next handler steps it 1 pt down.
    ''' </summary>
    Private Sub czoomin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_zoomin.Click
        SetZoom(True, 1)
    End Sub

    Private Sub c_zoomout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_zoomout.Click
        SetZoom(False, 1)
    End Sub

    ''' <summary>
    ''' pSize 100 is a special value meaning "reset to 8 pt", whatever pPlus is.
    ''' </summary>
    Private Sub c_zoom100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom1001.Click
        SetZoom(False, 100)
    End Sub

    ''' <summary>
    ''' Resets to 8 pt without saving, then adds 12, giving 20 pt. This saves ZoomSize 12 and
    ''' ZoomPlus 1.
    ''' </summary>
    Private Sub Zoom200_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2001.Click
        SetZoom(False, 100, False)
        SetZoom(True, 12)
    End Sub
    ''' <summary>
    ''' Same pattern: 8 + 10 = 18 pt, saved as ZoomSize 10.
    ''' </summary>
    Private Sub Zoom150_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom1501.Click
        SetZoom(False, 100, False)
        SetZoom(True, 10)
    End Sub

    ''' <summary>
    ''' sw stops a second print dialog from opening while one is already showing.
    ''' </summary>
    Public Sub U_Print()
        If sw = False Then
            sw = True
            Dim frm As New Frm_Print(Me)
            frm.ShowDialog(Me)
            frm.Dispose()
        End If
        sw = False
    End Sub

    Private Sub چاپلیستجاریToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Print.Click
        U_Print()
    End Sub

    ''' <summary>
    ''' Produces "context_yyyyMMddHHmmssfff_guid". The new GUID keeps names distinct even when two
    ''' calls share a millisecond.
    ''' </summary>
    Public Function GenerateGridName(ByVal context As String) As String
        Return context & "_" + Date.Now.ToString("yyyyMMddHHmmssfff") + "_" + Guid.NewGuid.ToString
    End Function

    ''' <summary>
    ''' _t1 other than -1 means a bulk load is running, so GetSumIn runs only for changes made after
    ''' binding completes.
    ''' </summary>
    Private Sub Dgv_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dgv.CellValueChanged
        If _t1 <> -1 Then Exit Sub
        GetSumIn()
    End Sub

    Private Sub Dgv_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles Dgv.RowsAdded
        ' Only the first RowsAdded of a load records the start tick and shows the busy cursor;
        ' later ones see _t1 already set.
        If _t1 = -1 Then _t1 = Environment.TickCount : Cursor.Current = CreateCursor(__CursorName)
    End Sub

    ''' <summary>
    ''' Shows the load time in seconds; for example, _t1 1000 and _t2 3500 display "2.5". It then
    ''' renumbers rows and resets _t1 so that sums resume. If no RowsAdded fired, _t1 is -1 and the
    ''' time is left unchanged.
    ''' </summary>
    Private Sub Dgv_DataBindingComplete(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles Dgv.DataBindingComplete
        Cursor.Current = Cursors.Default
        If _t1 <> -1 Then _t2 = Environment.TickCount : tool_time.Text = CStr((_t2 - _t1) / 1000)
        SetRowNumber()
        _t1 = -1
        SetHeaderHeigth()
    End Sub

    Private Sub Dgv_DataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dgv.DataSourceChanged
    End Sub
    ''' <summary>
    ''' Header height follows the first row, for example a 22 px row gives a 27 px header, on both
    ''' grids. An empty grid keeps its current header height.
    ''' </summary>
    Sub SetHeaderHeigth()
        If Dgv.Rows.Count > 0 Then
            Dgv.ColumnHeadersHeight = Dgv.Rows(0).Height + 5
            dgv_sum.ColumnHeadersHeight = Dgv.Rows(0).Height + 5
        End If
    End Sub
    ''' <summary>
    ''' Builds the new font from the row-template font: 8 pt when pSize is 100, otherwise the
    ''' current size plus or minus pSize. Family, style, unit and charset are kept.
    ''' </summary>
    Sub SetZoom(ByVal pPlus As Boolean, Optional ByVal pSize As Integer = 1, Optional ByVal pApplyChange As Boolean = True)

        Dim fntDefault As Drawing.Font = Dgv.RowTemplate.DefaultCellStyle.Font
        Try

            Dim newStyle As DataGridViewCellStyle = Dgv.RowTemplate.DefaultCellStyle

            If pSize = 100 Then
                newStyle.Font = New Drawing.Font(fntDefault.FontFamily, 8, fntDefault.Style, fntDefault.Unit, fntDefault.GdiCharSet)
            ElseIf pPlus Then
                newStyle.Font = New Drawing.Font(fntDefault.FontFamily, fntDefault.Size + pSize, fntDefault.Style, fntDefault.Unit, fntDefault.GdiCharSet)
            Else
                ' Example: 8 pt minus 8 gives 0, the Font constructor throws, and the catch
                ' reports it through ShowError_Handle with nothing saved.
                newStyle.Font = New Drawing.Font(fntDefault.FontFamily, fntDefault.Size - pSize, fntDefault.Style, fntDefault.Unit, fntDefault.GdiCharSet)
            End If

            Dgv.RowTemplate.DefaultCellStyle.ApplyStyle(newStyle)
            dgv_sum.RowTemplate.DefaultCellStyle.ApplyStyle(newStyle)

            ' Header text uses the same font, so headers scale with the rows.
            Dgv.StateCommon.HeaderColumn.Content.Font = newStyle.Font
            dgv_sum.StateCommon.HeaderColumn.Content.Font = newStyle.Font


            ' pApplyChange False is used for the 8 pt reset before a second step. This skips the
            ' refresh and the save, so only the final size is persisted.
            If pApplyChange = True Then
                Dim txt As String = t_search.Text
                ' Sets t_search to a different text and back, so its TextChanged handlers run
                ' twice and end with the original text. This is skipped when the grid has no rows.
                If Dgv.Rows.Count > 0 Then
                    t_search.Text = txt & "1"
                    t_search.Text = txt
                End If

                ' Rows of dgv_sum are recreated as two new rows so they are built from the updated
                ' row template.
                If dgv_sum.Rows.Count > 0 Then
                    dgv_sum.Rows.Clear()
                    dgv_sum.Rows.Add(2)
                End If


                ' The resulting offset from 8 pt is stored. On load it is replayed once on top of
                ' the 8 pt reset, so the stored values must describe one step from 8 pt.
                SaveSetting(My.Application.Info.AssemblyName.ToLower, GetAppName, "ZoomSize", _
CStr(CInt(Math.Abs(newStyle.Font.Size - 8))))
                ' ZoomPlus is "1" at or above 8 pt. Example: 11 pt stores ZoomSize 3, ZoomPlus 1;
                ' 6 pt stores 2, 0. Fractional sizes are rounded by CInt.
                SaveSetting(My.Application.Info.AssemblyName.ToLower, GetAppName, "ZoomPlus", _
                CStr(IIf(newStyle.Font.Size >= 8, "1", "0")))

                SetHeaderHeigth()
            End If
        Catch ex As Exception
            ShowError_Handle(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the settings section "assembly:parentform:control:" in lower case. With no parent
    ''' form, ParentForm is Nothing, the access throws, and "tmp" is used instead. Two grids with
    ''' the same Name on the same form share one section.
    ''' </summary>
    Function GetAppName() As String
        Dim str As String = ""
        str = My.Application.Info.AssemblyName.ToLower & ":"
        Try
            str = str & Me.ParentForm.Name.ToLower & ":"
        Catch ex As Exception
            str = str & "tmp:"
        End Try
        str = str & Me.Name.ToLower & ":"
        Return str
    End Function

    ''' <summary>
    ''' Order matters: LoadFont sets the family and style, and the 8 pt reset then discards the
    ''' loaded size but keeps family, style, unit and charset. Example: stored ZoomSize 3, ZoomPlus
    ''' 1 gives 8 pt, then 11 pt, and the second call saves the same values again.
    ''' </summary>
    Private Sub MyDataGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim zoomPlus As String = ""
        Try
            LoadFont()

            ' A non-numeric stored ZoomSize makes CInt throw. The empty catch then skips the zoom,
            ' but the splitter and row-header widths below are still restored.
            Dim zoomSize As Integer = CInt(GetSetting(My.Application.Info.AssemblyName.ToLower, GetAppName, "ZoomSize", "0"))
            zoomPlus = GetSetting(My.Application.Info.AssemblyName.ToLower, GetAppName, "ZoomPlus", "-1")
            If zoomPlus <> "-1" Then
                Dim bZoomPlus As Boolean
                If zoomPlus = "1" Then
                    bZoomPlus = True
                Else
                    bZoomPlus = False
                End If

                SetZoom(bZoomPlus, 100, False)
                SetZoom(bZoomPlus, zoomSize)
            End If

        Catch ex As Exception

        End Try
        LoadDistance()
        LoadRowHeaderWidth()

    End Sub

    ''' <summary>
    ''' The default is the current distance, so a missing key leaves the splitter unchanged.
    ''' Non-numeric stored text reads as 0 through Val.
    ''' </summary>
    Sub LoadDistance()
        Dim scoutDistance As String = ""
        scoutDistance = CStr(GetSetting(My.Application.Info.AssemblyName.ToLower, GetAppName, "DistanceY", _
                                CStr(a.SplitterDistance)))
        a.SplitterDistance = CInt(Val(scoutDistance))
    End Sub
    ''' <summary>
    ''' Same pattern for row-header width, applied to both grids. If the width changes,
    ''' RowHeadersWidthChanged fires and writes the value back.
    ''' </summary>
    Sub LoadRowHeaderWidth()
        Dim scout As String = CStr(GetSetting(My.Application.Info.AssemblyName.ToLower, GetAppName, "RowHeadersWidth", _
                                CStr(Dgv.RowHeadersWidth)))
        Dgv.RowHeadersWidth = CInt(Val(scout))
        dgv_sum.RowHeadersWidth = CInt(Val(scout))
    End Sub
    ''' <summary>
    ''' Parses a stored Font.ToString() text, of the form "[Font: Name=…, Size=…, Units=…,
    ''' GdiCharSet=…, …]". It takes each comma-separated field by position and keeps the part after
    ''' "=". The fourth field, GdiCharSet, is passed as the charset argument. Style is stored under
    ''' its own key because that text omits it.
    ''' </summary>
    Sub LoadFont()
        Dim _sFonts As String
        Dim _sBold As String
        Dim _sSize As String
        Dim _sGraphicUnit As String

        Dim sFonts As String = Dgv.RowTemplate.DefaultCellStyle.Font.ToString
        Dim sStyle As String = CStr(Dgv.RowTemplate.DefaultCellStyle.Font.Style)

        sFonts = GetSetting(My.Application.Info.AssemblyName.ToLower, GetAppName, "FontRows", sFonts)
        sStyle = GetSetting(My.Application.Info.AssemblyName.ToLower, GetAppName, "FontRowsStyle", sStyle)
        _sFonts = Fun_Get_Key(0, sFonts, ",") : _sFonts = Fun_Get_Key(1, _sFonts, "=")
        _sSize = Fun_Get_Key(1, sFonts, ",") : _sSize = Fun_Get_Key(1, _sSize, "=")
        _sGraphicUnit = Fun_Get_Key(2, sFonts, ",") : _sGraphicUnit = Fun_Get_Key(1, _sGraphicUnit, "=")
        _sBold = Fun_Get_Key(3, sFonts, ",") : _sBold = Fun_Get_Key(1, _sBold, "=")
        Try
            ' Val always reads "." as the decimal point, so "8.25" parses on any culture. Any bad
            ' value makes the constructor throw, the catch swallows it, and the designer font
            ' stays.
            Dim fnt As New Font(_sFonts, Val(_sSize), CInt(sStyle), CInt(Val(_sGraphicUnit)), Val(_sBold))
            Dgv.RowTemplate.DefaultCellStyle.Font = fnt
            Dgv.StateCommon.HeaderColumn.Content.Font = fnt
            dgv_sum.RowTemplate.DefaultCellStyle.Font = fnt
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Only saves the choice; the font is applied by LoadFont on the next Load. Cancel leaves the
    ''' settings untouched.
    ''' </summary>
    Private Sub cmd_font_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_font1.Click
        Dim _FDialog As New FontDialog()
        If Windows.Forms.DialogResult.OK <> _FDialog.ShowDialog(Me) Then Exit Sub
        SaveSetting(My.Application.Info.AssemblyName.ToLower, GetAppName, "FontRows", _FDialog.Font.ToString())
        SaveSetting(My.Application.Info.AssemblyName.ToLower, GetAppName, "FontRowsStyle", CStr(_FDialog.Font.Style))
    End Sub

    ''' <summary>
    ''' DistanceY is read back by LoadDistance; DistanceX is written here but not read anywhere in
    ''' this code.
    ''' </summary>
    Private Sub a_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles a.SplitterMoved
        SaveSetting(My.Application.Info.AssemblyName.ToLower, GetAppName, "DistanceY", CStr(a.SplitterDistance))
        SaveSetting(My.Application.Info.AssemblyName.ToLower, GetAppName, "DistanceX", CStr(e.X))
    End Sub
    ''' <summary>
    ''' Keeps the totals grid's row header aligned with the main grid and persists the width for
    ''' LoadRowHeaderWidth.
    ''' </summary>
    Private Sub Dgv_RowHeadersWidthChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Dgv.RowHeadersWidthChanged
        dgv_sum.RowHeadersWidth = Dgv.RowHeadersWidth
        SaveSetting(My.Application.Info.AssemblyName.ToLower, GetAppName, "RowHeadersWidth", CStr(Dgv.RowHeadersWidth))
    End Sub

    Public Property U_ColumnForGroupingNoRepeat As Boolean
        Get
            Return m_ColumnForGroupingNorepeat
        End Get
        Set(ByVal value As Boolean)
            m_ColumnForGroupingNorepeat = value
        End Set
    End Property
    ''' <summary>
    ''' Comma-separated column indexes to group on, for example "0,2".
    ''' </summary>
    Public Property U_ColumnForGroupingIndex As String
        Get
            Return m_ColumnForGroupingIndex
        End Get
        Set(ByVal value As String)
            m_ColumnForGroupingIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Compares a cell with the same column in the row above, by string value, and only for columns
    ''' listed by Equal. rowIndex must be at least 1; callers exit for row 0 and below.
    ''' </summary>
    Private Function IsRepeatedCellValue(ByVal rowIndex As Integer, ByVal colIndex As Integer, ByVal colToGroup As String) As Boolean
        Dim CurrentCell As DataGridViewCell = Dgv.Rows(rowIndex).Cells(colIndex)
        Dim PreviousCell As DataGridViewCell = Dgv.Rows(rowIndex - 1).Cells(colIndex)
        If CurrentCell.Value IsNot Nothing _
        AndAlso PreviousCell.Value IsNot Nothing _
        AndAlso CurrentCell.Value.ToString() = PreviousCell.Value.ToString() _
        AndAlso colIndex = Equal(colIndex) Then Return True
        Return False
    End Function



    ''' <summary>
    ''' Returns Col when it is listed, otherwise -1. Example with "0,2": Col 2 gives 2 and Col 1
    ''' gives -1. A non-numeric entry ends the scan and returns -1, even if Col appears later in the
    ''' list.
    ''' </summary>
    Function Equal(ByVal Col As Integer) As Integer
        Dim ArrayIndexGrouping As String() = U_ColumnForGroupingIndex.Split(",")
        For i As Integer = LBound(ArrayIndexGrouping) To UBound(ArrayIndexGrouping)
            If IsNumeric(ArrayIndexGrouping(i), "1234567890-. ") = False Then Return -1
            If CInt(ArrayIndexGrouping(i)) = Col Then Return Col
        Next
        Return -1

    End Function

    ''' <summary>
    ''' With grouping on, a repeated value shows blank. For example, column 0 values A, A, B display
    ''' as A, "", B. FormattingApplied stops further formatting of the blanked cell.
    ''' </summary>
    Private Sub Dgv_CellFormatting(ByVal sender As Object, _
        ByVal args As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles Dgv.CellFormatting
        If args.RowIndex <= 0 Then Exit Sub
        If args.ColumnIndex < 0 Then Exit Sub
        ' Comparing Nothing to "" is True in VB, so an unset index list also exits here.
        If U_ColumnForGroupingIndex = "" Then Exit Sub
        If U_ColumnForGroupingNoRepeat = False Then Exit Sub


        If IsRepeatedCellValue(args.RowIndex, args.ColumnIndex, U_ColumnForGroupingIndex) Then
            args.Value = String.Empty
            args.FormattingApplied = True
        End If
    End Sub

    Private Sub Dgv_CellPainting(ByVal sender As System.Object, ByVal args As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles Dgv.CellPainting
        If U_ColumnForGroupingIndex = "" Then Exit Sub
        ' Runs before the row checks, so while a grouping list is set every cell, headers
        ' included, loses its bottom border, even when NoRepeat is off.
        args.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None

        If args.RowIndex <= 0 Then Exit Sub
        If args.ColumnIndex < 0 Then Exit Sub


        ' A repeated cell also drops its top border, so its block merges with the cell above;
        ' other cells get the grid's normal top border.
        If IsRepeatedCellValue(args.RowIndex, args.ColumnIndex, U_ColumnForGroupingIndex) Then
            args.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
        Else
            args.AdvancedBorderStyle.Top = Dgv.AdvancedCellBorderStyle.Top
        End If
    End Sub

    ''' <summary>
    ''' Opens Frm_AmarNameh modally for this grid, owned by the containing form, and disposes it on
    ''' close.
    ''' </summary>
    Private Sub cmd_amar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_amar.Click
        Dim frmCalcul As Frm_AmarNameh = New Frm_AmarNameh(Me)
        frmCalcul.ShowDialog(Me.FindForm())
        frmCalcul.Dispose()
    End Sub

    ''' <summary>
    ''' Attached at runtime to the label panel built in RebuildTextSearchs, so clicking that panel
    ''' rebuilds the boxes.
    ''' </summary>
    Private Sub btnRebuildSearchTexts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RebuildTextSearchs()
    End Sub

#Region " Search Texts "

    ''' <summary>
    ''' Kept so each rebuild can dispose the label font it created last time.
    ''' </summary>
    Private _searchLabelFont As Drawing.Font
    Public Sub RebuildTextSearchs()
        pnlSearchTexts.Visible = False
        ' Old controls are copied out before Clear so they can still be disposed after removal. A
        ' count of 0 gives an empty array.
        Dim oldCtrls(pnlSearchTexts.Controls.Count - 1) As Windows.Forms.Control
        pnlSearchTexts.Controls.CopyTo(oldCtrls, 0)
        Me.pnlSearchTexts.Controls.Clear()
        For Each oldCtrl As Windows.Forms.Control In oldCtrls
            oldCtrl.Dispose()
        Next
        If _searchLabelFont IsNot Nothing Then _searchLabelFont.Dispose()
        pnlSearchTexts.Width = 0
        Dim totalWidth As Integer = 0

        'Add the Row Headers Search TextBox
        Dim pn As New Panel
        Dim la As New Label
        la.Text = "جستجو"
        la.TextAlign = ContentAlignment.MiddleCenter
        la.Dock = DockStyle.Fill
        la.AutoSize = False
        Dim FontLabel As New Drawing.Font("Tahoma", 7, FontStyle.Regular, GraphicsUnit.Point)
        la.Font = FontLabel
        _searchLabelFont = FontLabel
        pn.Controls.Add(la)
        pn.Width = Dgv.RowHeadersWidth
        pnlSearchTexts.Controls.Add(pn)
        ' Docking follows z-order: this panel docks first at the far right. Each BringToFront box
        ' docks later, so each next visible column's box sits left of the previous one.
        pn.Dock = DockStyle.Right
        pn.BackColor = Color.LightGreen
        AddHandler pn.Click, AddressOf btnRebuildSearchTexts_Click
        totalWidth += pn.Width

        For Each col As DataGridViewColumn In Dgv.Columns
            If col.Visible = True Then
                Dim tbx As New TextBox
                AddHandler tbx.TextChanged, AddressOf _txtSeraches_TextChanged
                AddHandler tbx.KeyDown, AddressOf _txtSeraches_KeyDown
                tbx.Name = "_txt" & col.Name
                tbx.Width = col.Width
                pnlSearchTexts.Controls.Add(tbx)
                tbx.Visible = True
                tbx.Dock = DockStyle.Right
                tbx.BringToFront()
                totalWidth += tbx.Width
            End If
        Next
        pnlSearchTexts.Width = totalWidth

        ' Right-aligns the strip within pnlSearchTexts_Base, shifted by the horizontal scroll.
        ' Example: base 800, strip 600, offset 50 gives Left 250.
        pnlSearchTexts.Left = pnlSearchTexts_Base.Width - pnlSearchTexts.Width + Dgv.HorizontalScrollingOffset
        pnlSearchTexts.Visible = True
    End Sub

    ''' <summary>
    ''' Resize the search textboxes to match the widths of the visible columns
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshSearchTextSize()

        ' Hiding the panel takes focus from a search box being typed in; the saved control gets
        ' focus back at the end.
        Dim JustFocuedCTRL As Windows.Forms.Control = Me.ActiveControl

        pnlSearchTexts.Visible = False
        Dim totalWidth As Integer = 0
        totalWidth += Dgv.RowHeadersWidth
        For Each col As DataGridViewColumn In Dgv.Columns
            If col.Visible = True Then
                ' Columns without a box, such as those added since the last rebuild, are skipped
                ' and do not count toward the width.
                Dim FindingCTRL As Windows.Forms.Control() = pnlSearchTexts.Controls.Find("_txt" & col.Name, True)
                If FindingCTRL.Length > 0 Then
                    FindingCTRL(0).Width = col.Width
                    totalWidth += col.Width
                End If
            End If
        Next
        pnlSearchTexts.Width = totalWidth
        SetPnlSearchTextLocation()
        pnlSearchTexts.Visible = True

        If JustFocuedCTRL IsNot Nothing Then JustFocuedCTRL.Focus()

    End Sub

    ''' <summary>
    ''' Only horizontal scrolling moves the strip; vertical scrolling does not affect column
    ''' positions.
    ''' </summary>
    Private Sub Dgv_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Dgv.Scroll
        If e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then
            SetPnlSearchTextLocation()
        End If
    End Sub
    Private Sub SetPnlSearchTextLocation()
        pnlSearchTexts.Left = pnlSearchTexts_Base.Width - pnlSearchTexts.Width + Dgv.HorizontalScrollingOffset
    End Sub
    Private Sub Dgv_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Dgv.SizeChanged
        SetPnlSearchTextLocation()
    End Sub
    ''' <summary>
    ''' Does nothing while _bFiltering is set. Otherwise it mirrors the width into the totals grid
    ''' when that grid has the column index, and resizes the search boxes in every case.
    ''' </summary>
    Private Sub Dgv_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Dgv.ColumnWidthChanged
        If _bFiltering = True Then Exit Sub
        If dgv_sum.ColumnCount <= 0 Then RefreshSearchTextSize() : Exit Sub
        If dgv_sum.Columns.Count <= e.Column.Index Then RefreshSearchTextSize() : Exit Sub
        dgv_sum.Columns(e.Column.Index).Width = e.Column.Width
        RefreshSearchTextSize()
    End Sub


#End Region


End Class
