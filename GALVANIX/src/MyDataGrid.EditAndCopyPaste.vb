' Adds editing, clipboard and layout behaviour to the MyDataGrid control's inner grid Dgv.
' Keystrokes in cell editors are filtered according to each cell's Tag and the column's entry in
' COLS_TYPE. Copy and cut store cell references in MCopy and set LastOpr; paste reads MCopy,
' writes values, styles and tags at an offset, and clears cut sources. Mheader records whether the
' copy was made in column-header selection, which changes where paste writes. Menu handlers,
' header clicks and key handling set the selection mode and keep row counts and right-to-left
' settings in step.
Imports ComponentFactory.Krypton.Toolkit
Imports Common

Partial Public Class MyDataGrid
    Inherits System.Windows.Forms.UserControl

#Region "Public Property"
    ''' <summary>
    ''' Stores the masked editor in Dgv_TextMSK so its KeyPress and Leave handlers below are
    ''' attached to it. For other column types the field keeps the previous editor.
    ''' </summary>
    Private Sub dgv_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles Dgv.EditingControlShowing
        Try

            If (TypeOf Dgv.Columns(Dgv.CurrentCell.ColumnIndex) Is KryptonDataGridViewMaskedTextBoxColumn) Then
                ' The grid reuses editing controls, so this assignment picks up whichever masked
                ' editor is currently being shown.
                Dgv_TextMSK = CType(e.Control, KryptonDataGridViewMaskedTextBoxEditingControl)

            End If

        Catch ex As Exception
            CLS_Main.ShowError_Handle(ex, True)
        End Try


    End Sub
#End Region

    ''' <summary>
    ''' Runs two filters in sequence, and the second one receives the key already changed by the
    ''' first. The first filter is driven by the cell's Tag and the second by the column's input
    ''' type.
    ''' </summary>
    Private Sub dgv_textMSK_keypress(ByVal s As Object, ByVal e As KeyPressEventArgs) Handles Dgv_TextMSK.KeyPress

        Dim _pervios As String
        ' A Tag of Nothing converts to a Nothing string, which VB compares equal to "", so cells
        ' without a Tag skip the first filter.
        _pervios = Dgv(Dgv.CurrentCell.ColumnIndex, Dgv.CurrentCell.RowIndex).Tag
        Dim _Max As Integer = 0
        If _pervios <> "" Then
            ' The Tag is a format string written by m2_format_cells_Click. For "N2", Mid gives "2"
            ' and Val gives 2, which becomes the third argument.
            _Max = Val(Mid(_pervios, 2))
            e.KeyChar = CLS_Main.Is_numberMask(CType(s, KryptonDataGridViewMaskedTextBoxEditingControl), 15, _Max, e.KeyChar, True)
        End If
        Dim Mytype As RALDATECTextBoxColumn
        ' COLS_TYPE must hold one RALDATECTextBoxColumn per grid column, in column-index order.
        Mytype = COLS_TYPE(Dgv.CurrentCell.ColumnIndex)

        ' Only these four input types are filtered here; date columns are checked when the editor
        ' loses focus, in Dgv_TextMSK_Leave.
        Select Case Mytype.__InputType
            Case Get_Noe._Number
                e.KeyChar = CLS_Main.Is_numberMask(CType(s, KryptonDataGridViewMaskedTextBoxEditingControl), 15, 0, e.KeyChar, True)
            Case Get_Noe._Number_Float
                e.KeyChar = CLS_Main.Is_numberMask(CType(s, KryptonDataGridViewMaskedTextBoxEditingControl), 15, 3, e.KeyChar, True)
            Case Get_Noe._Currency
                e.KeyChar = CLS_Main.Is_numberMask(CType(s, KryptonDataGridViewMaskedTextBoxEditingControl), 15, 0, e.KeyChar, True)
            Case Get_Noe._Nomreh

                e.KeyChar = CLS_Main.Is_numberMask(CType(s, KryptonDataGridViewMaskedTextBoxEditingControl), 4, 2, e.KeyChar, True)
        End Select
    End Sub

    ''' <summary>
    ''' Plain text editors get only the Tag-driven filter, through CLS_FUNCTIONS.Is_number rather
    ''' than the masked variant.
    ''' </summary>
    Private Sub dgv_text_keypress(ByVal s As Object, ByVal e As KeyPressEventArgs) Handles Dgv_Text.KeyPress
        Dim _pervios As String
        _pervios = Dgv(Dgv.CurrentCell.ColumnIndex, Dgv.CurrentCell.RowIndex).Tag
        Dim _Max As Integer = 0
        If _pervios <> "" Then
            _Max = Val(Mid(_pervios, 2))
            e.KeyChar = CLS_FUNCTIONS.Is_number(CType(s, TextBox), 15, _Max, e.KeyChar)
        End If

    End Sub

    ''' <summary>
    ''' After raising _CellEndEdit to the host, a synthetic Enter is passed to Dgv_KeyDown, so the
    ''' Enter navigation also runs after every finished edit.
    ''' </summary>
    Public Sub Dgv_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dgv.CellEndEdit
        Dim _pervios As String
        _pervios = Dgv(Dgv.CurrentCell.ColumnIndex, Dgv.CurrentCell.RowIndex).Tag
        Dim _Max As Integer = 0
        If _pervios <> "" Then
            _Max = Val(Mid(_pervios, 2))
        End If


        RaiseEvent _CellEndEdit(sender, e)
        Dgv_KeyDown(sender, New KeyEventArgs(Keys.Enter))

    End Sub

#Region "Copy Cut Paste"


    ''' <summary>
    ''' Returns True on every path, including errors, which are shown in a message box. LastOpr is 1
    ''' after copy, 2 after cut and 3 after paste, and MCopy holds live cell references, not values.
    ''' </summary>
    Private Function CopyCutPaste(ByVal Noe As String) As Boolean
        If Dgv.RowCount <= 0 Then Return True
        Try
            Select Case Noe.ToLower
                Case "copy"
                    ' MCopy is resized to the selection size on each copy or cut, replacing the
                    ' previous buffer.
                    ReDim MCopy(Dgv.SelectedCells.Count - 1)
                    Array.Clear(MCopy, 0, UBound(MCopy))

                    Dgv.SelectedCells.CopyTo(MCopy, 0)
                    LastOpr = 1
                    Clipboard.Clear()
                    Dim Clip_Text As String = ""
                    ' SelectedCells order follows how the selection was made. If it lists rows 5,
                    ' 4, 3, then _lastrow 3 is less than _Firstrow 5, so the reverse loop writes
                    ' rows 3, 4, 5 from top to bottom.
                    Dim _lastrow As Integer = Dgv.SelectedCells(Dgv.SelectedCells.Count - 1).RowIndex
                    Dim _Firstrow As Integer = Dgv.SelectedCells(0).RowIndex
                    If _lastrow >= _Firstrow Then
                        For i As Integer = 0 To Dgv.SelectedCells.Count - 1
                            ' Each value is followed by a carriage return, so the clipboard holds
                            ' one value per line and no column layout.
                            Clip_Text = Clip_Text & Dgv.SelectedCells(i).Value & ChrW(13)
                        Next
                    Else
                        For i As Integer = Dgv.SelectedCells.Count - 1 To 0 Step -1
                            Clip_Text = Clip_Text & Dgv.SelectedCells(i).Value & ChrW(13)

                        Next

                    End If

                    Clipboard.SetText(Clip_Text)


                    ' A copy taken while whole columns are selected is marked with Mheader, so
                    ' paste stacks the cells down a single column. Selection then returns to
                    ' single cells so the paste target can be picked.
                    If Dgv.SelectionMode = DataGridViewSelectionMode.ColumnHeaderSelect Then
                        Mheader = True
                        Dgv.SelectionMode = DataGridViewSelectionMode.CellSelect

                    Else
                        Mheader = False
                    End If
                ' Cut neither touches the clipboard nor resets Mheader. The sources are cleared
                ' only when paste runs, because MCopy still reads their current contents.
                Case "cut"
                    ReDim MCopy(Dgv.SelectedCells.Count - 1)
                    Array.Clear(MCopy, 0, UBound(MCopy))
                    Dgv.SelectedCells.CopyTo(MCopy, 0)
                    LastOpr = 2

                Case "paste"
                    Dim RowIndex As Integer
                    Dim ColIndex As Integer

                    Dim Rowno As Integer
                    Dim Colno As Integer

                    ' RowIndex and Rowno hold column indexes, and ColIndex and Colno hold row
                    ' indexes; the dgv(column, row) calls below rely on this.
                    RowIndex = Dgv.CurrentCell.ColumnIndex
                    ColIndex = Dgv.CurrentCell.RowIndex
                    Rowno = Dgv.CurrentCell.ColumnIndex
                    Colno = Dgv.CurrentCell.RowIndex
                    Dim iErr As Integer = 0
                    Dim iErr1 As Integer = 0
                    If MCopy.Length <= 0 Then Return True

                    ' The last cell in MCopy is the anchor that lands on the current cell. If the
                    ' anchor is at column 1, row 2 and the current cell is at column 3, row 5,
                    ' then DRow is 2 and DCol is 3, so the source at column 1, row 0 lands at
                    ' column 3, row 3.
                    Dim DRow As Integer = Dgv.CurrentCell.ColumnIndex - MCopy(UBound(MCopy)).ColumnIndex
                    Dim DCol As Integer = Dgv.CurrentCell.RowIndex - MCopy(UBound(MCopy)).RowIndex
                    ' Source contents are taken before any target is written.
                    Dim SVal(UBound(MCopy)) As Object
                    Dim SStyle(UBound(MCopy)) As DataGridViewCellStyle
                    Dim STag(UBound(MCopy)) As Object
                    ' Without this snapshot, a paste whose target overlaps the source would read
                    ' cells already overwritten earlier in the loop.
                    For i As Integer = 0 To MCopy.Length - 1
                        If Not MCopy(i) Is Nothing Then
                            SVal(i) = MCopy(i).Value
                            SStyle(i) = MCopy(i).Style
                            STag(i) = MCopy(i).Tag
                        End If
                    Next
                    For i As Integer = 0 To MCopy.Length - 1
                        If Not MCopy(i) Is Nothing Then
                            RowIndex = MCopy(i).ColumnIndex + DRow
                            ColIndex = MCopy(i).RowIndex + DCol
                            Try
                                ' In header mode the i-th buffered cell goes to row i of the
                                ' current column, whatever its source row.
                                If Mheader Then
                                    Dgv(Rowno, i).Value = SVal(i)
                                    Dgv(Rowno, i).Style = SStyle(i)
                                    Dgv(Rowno, i).Tag = STag(i)
                                Else
                                    Dgv(RowIndex, ColIndex).Value = SVal(i)
                                    Dgv(RowIndex, ColIndex).Style = SStyle(i)
                                    Dgv(RowIndex, ColIndex).Tag = STag(i)
                                End If



                            Catch ex As Exception
                                ' A target outside the grid throws here. Only the first failure is
                                ' shown, with title "1", and later ones are only counted.
                                iErr = iErr + 1
                                If iErr = 1 Then
                                    MsgBox(ex.Message, MsgBoxStyle.OkCancel, "1")
                                End If
                            End Try
                            Try
                                ' For a cut, a source that is also a paste target is left alone so
                                ' the pasted value survives. Only Value is cleared; Style and Tag
                                ' stay on the source.
                                If LastOpr = 2 AndAlso Not IsPasteTarget(MCopy(i).ColumnIndex, MCopy(i).RowIndex, DRow, DCol, Rowno) Then
                                    Dgv(MCopy(i).ColumnIndex, MCopy(i).RowIndex).Value = ""
                                End If
                            Catch ex As Exception
                                iErr1 = iErr1 + 1
                                If iErr1 = 1 Then
                                    MsgBox(ex.Message, MsgBoxStyle.OkCancel, "2")
                                End If
                            End Try
                        End If
                    Next
                    ' Setting LastOpr to 3 stops a second paste of the same cut from clearing the
                    ' sources again.
                    LastOpr = 3
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message & ChrW(13) & ex.StackTrace, "Error In CopyCutPaste", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Recomputes every buffered cell's destination with the same offsets as the paste loop, or
    ''' (Rowno, j) in header mode. It returns True if any destination equals (Col, Row).
    ''' </summary>
    Private Function IsPasteTarget(ByVal Col As Integer, ByVal Row As Integer, ByVal DRow As Integer, ByVal DCol As Integer, ByVal Rowno As Integer) As Boolean
        For j As Integer = 0 To MCopy.Length - 1
            If Not MCopy(j) Is Nothing Then
                If Mheader Then
                    If Col = Rowno AndAlso Row = j Then Return True
                ElseIf Col = MCopy(j).ColumnIndex + DRow AndAlso Row = MCopy(j).RowIndex + DCol Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Each menu item passes a lowercase word; CopyCutPaste lowercases its argument, so the match
    ''' does not depend on case.
    ''' </summary>
    Private Sub m2_copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2_copy.Click
        CopyCutPaste("copy")
    End Sub

    Private Sub m2_cut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2_cut.Click
        CopyCutPaste("cut")
    End Sub

    Private Sub m2_paste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2_paste.Click
        CopyCutPaste("paste")
    End Sub
#End Region

    Private Sub m2_format_cells_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2_format_cells.Click
        Dim frm As New Frm_FormatCell

        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            For i As Integer = 0 To Dgv.SelectedCells.Count - 1

                ' The same format string goes into the Tag, where the keypress handlers read the
                ' digits after the first character.
                Dgv.SelectedCells(i).Style.Format = frm.MFormatString
                Dgv.SelectedCells(i).Tag = frm.MFormatString
                ' Removing "N" from a string such as "N3" leaves "3", so MFloatNumber is 3. Empty
                ' cells keep their Tag and style but are not reformatted.
                Dim MFloatNumber As Integer = Val(frm.MFormatString.Replace("N", ""))
                Dim _value As String = Dgv.SelectedCells(i).Value
                If _value <> "" Then
                    Dgv.SelectedCells(i).Value = CLS_FUNCTIONS.MyFormat_Ashar(Val(Dgv.SelectedCells(i).Value), 10, MFloatNumber)
                End If
            Next
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        frm.Dispose()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        For i As Integer = 0 To Dgv.Columns.Count - 1
            ' Shows one message box per column with its collection index and its display position,
            ' which differ after columns are reordered.
            MsgBox("Index: " & Dgv.Columns.Item(i).Index & " Display: " & Dgv.Columns.Item(i).DisplayIndex)

        Next
    End Sub

#Region "Function"

    ''' <summary>
    ''' Walks from the bottom up so each row is read before it is overwritten. The last row's values
    ''' are dropped and row PFrom is left holding "". With rows 0 to 4 and PFrom 2, row 4 takes row
    ''' 3, row 3 takes row 2, and row 2 is blanked. Only values move; styles and tags stay in place.
    ''' </summary>
    Private Sub ShiftRowsToDown(ByVal PFrom As Integer)
        For Rows As Integer = Dgv.RowCount - 1 To PFrom + 1 Step -1
            For Cols As Integer = 0 To Dgv.ColumnCount - 1
                Dgv(Cols, Rows).Value = Dgv(Cols, Rows - 1).Value
            Next
        Next

        For c As Integer = 0 To Dgv.ColumnCount - 1
            Dgv(c, PFrom).Value = ""
        Next

    End Sub

    ''' <summary>
    ''' Walks from the top down, so row PFrom is overwritten by the row below it, and the last row
    ''' ends up blank.
    ''' </summary>
    Private Sub ShiftRowsToUp(ByVal PFrom As Integer)
        For Rows As Integer = PFrom + 1 To Dgv.RowCount - 1
            For Cols As Integer = 0 To Dgv.ColumnCount - 1
                Dgv(Cols, Rows - 1).Value = Dgv(Cols, Rows).Value
            Next
        Next

        For c As Integer = 0 To Dgv.ColumnCount - 1
            Dgv(c, Dgv.RowCount - 1).Value = ""
        Next
    End Sub

#End Region


    Private Sub m2_insert_row_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2_insert_row.Click
        Try
            ' Removing the last row after inserting keeps the row count unchanged. Any exception,
            ' for example with no current cell, is ignored.
            Dgv.Rows.Insert(Dgv.CurrentCell.RowIndex, 1)

            Dgv.Rows.RemoveAt(Dgv.Rows.Count - 1)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub m2_insert_col_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2_insert_col.Click
    End Sub

    Private Sub m2_delete_row_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2_delete_row.Click

        Try
            ' Adding one row after the removal keeps the total row count fixed.
            Dgv.Rows.RemoveAt(Dgv.CurrentCell.RowIndex)

            Dgv.Rows.Add(1)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Also called directly from Dgv_CellEndEdit with a synthetic Enter.
    ''' </summary>
    Private Sub Dgv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dgv.KeyDown
        If U_SimulateSheetExcel Then
            If e.KeyCode = Keys.Delete Then
                For i As Integer = 0 To Dgv.SelectedCells.Count - 1
                    ' In sheet mode Delete blanks every selected cell's Value, but leaves styles
                    ' and tags.
                    Dgv.SelectedCells(i).Value = ""
                Next
            End If
        End If
        If U_MoveLeftWithEnter Then

            If e.KeyCode = Keys.Enter Then
                ' SendKeys only queues the keystrokes, so Tab and Up are processed after this
                ' handler returns. Up is skipped on the last row.
                SendKeys.Send("{TAB}")
                If Dgv.CurrentCell.RowIndex <> Dgv.Rows.Count - 1 Then
                    SendKeys.Send("{UP}")
                End If
            End If
        End If


    End Sub



    'Out Events


    Private Sub Dgv_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles Dgv.ColumnHeaderMouseClick
        ' Column-header selection mode is what later makes a copy set Mheader. The host event is
        ' raised whether or not the mode changed.
        If e.Button = Windows.Forms.MouseButtons.Left And U_SimulateSheetExcel Then
            Dgv.SelectionMode = DataGridViewSelectionMode.ColumnHeaderSelect

            Dgv.Columns(e.ColumnIndex).Selected = True

        End If
        RaiseEvent _ColumnHeaderMouseClick(sender, e)
    End Sub

    Private Sub Dgv_ColumnHeaderMouseDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles Dgv.ColumnHeaderMouseDoubleClick
        If Not U_SimulateSheetExcel Then Exit Sub
        Try
            ' InputBox returns "" when cancelled, so the header is changed only when non-empty
            ' text comes back.
            Dim Str_Onvan_col As Object = InputBox("نام جديد ستون را وارد نماييد", "تغيير نام ستون", Dgv.Columns(e.ColumnIndex).HeaderText)
            If Str_Onvan_col <> "" Then Dgv.Columns(e.ColumnIndex).HeaderText = Str_Onvan_col
        Catch ex As Exception

        End Try


    End Sub
    Private Sub Dgv_RowHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles Dgv.RowHeaderMouseClick
        If e.Button = Windows.Forms.MouseButtons.Left And U_SimulateSheetExcel Then
            ' Row-header selection does not set Mheader on copy, so whole-row copies paste with
            ' ordinary offsets.
            Dgv.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            Dgv.Rows(e.RowIndex).Selected = True

        End If
    End Sub

    Private Sub SetDefaultCellToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetDefaultCellToolStripMenuItem.Click
        Try
            Dim _indexcol As Integer = 0

            _indexcol = Dgv.CurrentCell.ColumnIndex
            Dgv.Columns(_indexcol).ReadOnly = False
            ' The current column becomes editable and takes its back colour from the last column's
            ' default style.
            Dgv.Columns(_indexcol).DefaultCellStyle.BackColor = Dgv.Columns(Dgv.ColumnCount - 1).DefaultCellStyle.BackColor


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Dgv_RightToLeftChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dgv.RightToLeftChanged
        ' Completes a chain: the control's setting is copied to Dgv, whose own change event then
        ' copies it to dgv_sum.
        dgv_sum.RightToLeft = Dgv.RightToLeft

    End Sub
    Private Sub MyDataGrid_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleCreated

    End Sub
    Private Sub MyDataGrid_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub

    Private Sub MyDataGrid_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown


    End Sub

    Private Sub MyDataGrid_RightToLeftChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.RightToLeftChanged
        Dgv.RightToLeft = Me.RightToLeft
    End Sub

    Private Sub Dgv_TextMSK_Leave(sender As Object, e As EventArgs) Handles Dgv_TextMSK.Leave

        Select Case CType(COLS_TYPE(Dgv.CurrentCell.ColumnIndex), RALDATECTextBoxColumn).__InputType

            Case Get_Noe._Date

                ' For date columns, text that Chek_Date rejects is cleared when the editor loses
                ' focus. The setter is called late-bound on sender.
                If CLS_FUNCTIONS.Chek_Date(sender, False) = False Then sender.text = ""
        End Select
    End Sub

End Class
