' Exports the rows of the wrapped MyDataGrid in the form picked in cmb_noe: through ExportToExcel,
' as an XML file with schema, as delimited text with or without Win2Dos conversion, or as a bitmap
' of the grid. c_ok_Click dispatches on that choice, and Export2File reads the encoding and
' delimiter combos and writes one line per grid row. The bitmap path stores the chosen file in
' sFilePath before printing, and the PrintPage handler reads it from there. The selection-change
' handler enables the delimiter and encoding controls only for the text and bitmap choices.
Imports Common
Imports Common.CLS_Main
Imports Common.CLS_Win2Dos

Public Class Frm_Export
    ''' <summary>
    ''' Grid to export, set once by the constructor and read by every export path.
    ''' </summary>
    Dim _dg As MyDataGrid
    Public Sub New(ByVal Dg As MyDataGrid)
        _dg = Dg
        InitializeComponent()
    End Sub

    Private Sub c_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_exit.Click
        Me.Close()
    End Sub
    Private Sub c_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ok.Click

        ' Index 0 is Excel, 1 XML, 2 plain text, 3 text passed through Win2Dos and 4 bitmap.
        Select Case cmb_noe.SelectedIndex
            Case 0
                Call ExportToExcel(_dg.Dgv, True)
            Case 1
                Dim sv As New SaveFileDialog
                sv.Filter = "*.xml|*.xml"
                If sv.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Try
                        ' Rows come from the binding source's DefaultView, so that view's sort and
                        ' filter decide what is written. ToTable builds a separate table, so
                        ' renaming it leaves the bound table untouched.
                        Dim datasourc As DataTable = _dg.bs.DataSource.DefaultView.ToTable()
                        ' DataTable.WriteXml needs a non-empty table name, and this name becomes
                        ' the row element in the file.
                        datasourc.TableName = "mytable"

                        datasourc.WriteXml(sv.FileName, XmlWriteMode.WriteSchema)

                    Catch ex As Exception
                        CLS_Main.ShowError_Handle(ex, True)
                    End Try

                End If
            Case 2
                Call Export2File(False)
            Case 3

                Call Export2File(True)
            Case 4

                Dim dlglist = New SaveFileDialog
                Try
                    dlglist.Title = "Save As BMP File"
                    dlglist.Filter = "Bitmap File (*.bmp)|*.bmp"

                    If dlglist.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    End If
                Catch ex As Exception
                    Exit Sub
                End Try
                ' Must be set before Print, because the PrintPage handler saves the bitmap to this
                ' path.
                sFilePath = dlglist.FileName
                If sFilePath = "" Then Exit Sub
                PrintDocument1.Print()
        End Select
    End Sub
    Public Function Export2File(ByVal pConvert2Dos As Boolean) As Boolean
        Dim save As New SaveFileDialog
        save.Filter = "*.txt|*.txt|*.CSV|*.CSV|All Files|*.*"


        ' Cancelling returns without touching the status label, progress bar or any file.
        If save.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Function

        Dim w As IO.StreamWriter = Nothing
        Try
            tool_lbl.Text = "در حال پردازش..."
            Call FILL_AR_CHARS()

            Dim myencod As System.Text.Encoding
            ' Index 2 and any unexpected index both use the system default code page.
            Select Case cmb_noe_file.SelectedIndex
                Case 0
                    myencod = System.Text.Encoding.Unicode
                Case 1
                    myencod = System.Text.Encoding.UTF8
                Case 2
                    myencod = System.Text.Encoding.Default
                Case Else
                    myencod = System.Text.Encoding.Default
            End Select
            w = New IO.StreamWriter(save.FileName, False, myencod)
            Dim deli As String
            Select Case cmb_noe_dele.SelectedIndex
                Case 0
                    deli = ","
                Case 1
                    deli = vbTab
                Case Else
                    deli = ","

            End Select


            Dim sLine As String = ""
            p1.Maximum = _dg.Dgv.Rows.Count
            p1.Value = 0
            For R As Integer = 0 To _dg.Dgv.Rows.Count - 1
                ' The new-row placeholder holds no data and is not written.
                If _dg.Dgv.Rows(R).IsNewRow Then Continue For
                sLine = ""
                For C As Integer = 0 To _dg.Dgv.Columns.Count - 1
                    ' A cell whose Value is Nothing is written as an empty field.
                    sLine = sLine & Convert.ToString(_dg.Dgv.Item(C, R).Value) & deli
                Next
                ' Strips the trailing delimiter, so cells "a" and "b" with "," give "a,b," and
                ' then "a,b". A grid with no columns leaves the line empty.
                If sLine <> "" Then sLine = Mid(sLine, 1, Len(sLine) - 1)

                If pConvert2Dos = True Then
                    ' Conversion runs on the whole joined line, so the delimiters pass through it
                    ' as well.
                    sLine = Win2Dos(sLine)
                End If

                w.WriteLine(sLine)
                p1.Value += 1
            Next
            w.Close()
            w.Dispose()
            tool_lbl.Text = "اتمام عملیات"
            If ch_open.Checked Then

                ' The path is quoted so that a file name containing spaces reaches notepad as a
                ' single argument.
                Shell("notepad """ & save.FileName & """", AppWinStyle.NormalFocus)
            End If
        Catch ex As Exception
            ShowError_Handle(ex, True)

        Finally
            ' Releases the file if an exception stops the loop partway. After a normal run, this
            ' repeated Dispose has no further effect.
            If w IsNot Nothing Then w.Dispose()
        End Try

    End Function

    Private Sub Frm_Export_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmb_noe.SelectedIndex = 0
        cmb_noe_dele.SelectedIndex = 0
        cmb_noe_file.SelectedIndex = 0
    End Sub

    Private Sub cmb_noe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_noe.SelectedIndexChanged
        ' Choosing the Win2Dos export preselects the system default encoding, which the user can
        ' still change.
        If cmb_noe.SelectedIndex = 3 Then
            cmb_noe_file.SelectedIndex = 2
        End If
        ' Excel and XML ignore the delimiter and encoding settings, so those controls are disabled
        ' for them.
        Select Case cmb_noe.SelectedIndex
            Case 0, 1
                cmb_noe_dele.Enabled = False
                cmb_noe_file.Enabled = False
                Label2.Enabled = False
                Label3.Enabled = False
            Case Else
                cmb_noe_dele.Enabled = True
                cmb_noe_file.Enabled = True
                Label2.Enabled = True
                Label3.Enabled = True
        End Select
    End Sub


    Dim sFilePath As String
    Private Sub PrintDocument1_EndPrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint

    End Sub


    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' The bitmap matches the grid control's current size, so only what fits in that area is
        ' captured. It is drawn at the page origin and then written to sFilePath.
        Dim theBitMap As New Bitmap(_dg.Dgv.Width, _dg.Dgv.Height)
        _dg.Dgv.DrawToBitmap(theBitMap, New Rectangle(0, 0, _dg.Dgv.Width, _dg.Dgv.Height))
        e.Graphics.DrawImage(theBitMap, 0, 0)
        theBitMap.Save(sFilePath, System.Drawing.Imaging.ImageFormat.Bmp)
        theBitMap.Dispose()
    End Sub

End Class
