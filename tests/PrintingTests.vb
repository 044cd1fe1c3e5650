Imports System.Drawing.Printing
Imports System.IO
Imports Common

' Printing and export jobs: a grid through CLS_PRINT_DATAGRID (previewed, and printed on the CUPS PDF printer
' of cups-pdf, which writes ~/PDF), Crystal reports through Show_Report, Excel export, a Word template,
' Windows-to-DOS text. Needs cups, printer-driver-cups-pdf, poppler-utils and tesseract-ocr (.ci/run).
Public Class PrintingTests

    ''' <summary>Runs act while a timer hands each modal window that opens to onDialog, which must close or hide it.</summary>
    Private Shared Sub WithDialogs(ByVal onDialog As Action(Of Form), ByVal act As Action)
        Dim seen As New List(Of Form)
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                       If f.Modal AndAlso f.Visible AndAlso Not seen.Contains(f) Then seen.Add(f) : onDialog(f)
                                   Next
                               End Sub
            t.Start()
            act()
        End Using
    End Sub

    ''' <summary>The text of a message box (Mono draws it itself and keeps it in msgbox_text).</summary>
    Private Shared Function MessageText(ByVal f As Form) As String
        Dim fld = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(fld Is Nothing, f.Text, CStr(fld.GetValue(f)))
    End Function

    Private Shared Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    Private Shared Function Run(ByVal exe As String, ByVal args As String) As String
        Using p = Process.Start(New ProcessStartInfo(exe, args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            Dim text = p.StandardOutput.ReadToEnd
            p.WaitForExit()
            Return If(p.ExitCode = 0, text, Nothing)
        End Using
    End Function

    ''' <summary>Waits for the PDF that cups-pdf writes for the job print sends, and returns its path.</summary>
    Private Shared Function PrintedPdf(ByVal print As Action) As String
        Dim dir = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        Dim before = If(Directory.Exists(dir), Directory.GetFiles(dir, "*.pdf"), {})
        print()
        For i = 1 To 120
            Threading.Thread.Sleep(500)
            Dim made = If(Directory.Exists(dir), Directory.GetFiles(dir, "*.pdf").Except(before).FirstOrDefault, Nothing)
            If made IsNot Nothing AndAlso Run("pdfinfo", """" & made & """") IsNot Nothing Then Return made
        Next
        Throw New TimeoutException("No PDF came out of the printer.")
    End Function

    Private Shared Function Ocr(ByVal page As Image) As String
        Dim png = Path.GetTempFileName & ".png"
        page.Save(png, Imaging.ImageFormat.Png)
        Return Run("tesseract", png & " -")
    End Function

    Private Shared Function StockGrid(ByVal rows As Integer) As DataGridView
        Dim g As New DataGridView With {.AllowUserToAddRows = False}
        g.Columns.Add("item", "Item")
        g.Columns.Add("qty", "Qty")
        g.Columns.Add("price", "Price")
        For i = 1 To rows
            g.Rows.Add("Bolt" & i, i, 100 * i)
        Next
        Return g
    End Function

    ''' <summary>Sets up the grid print as GALVANIX's Frm_Print.Chap does: margins in mm, a header and a footer line,
    ''' totals of columns 1 and 2, row numbers, framed areas, the grid copied without unprinted columns.</summary>
    Private Shared Function StockPrint(ByVal rows As Integer, Optional ByVal grid As DataGridView = Nothing) As CLS_PRINT_DATAGRID
        Dim p As New CLS_PRINT_DATAGRID
        Assert.True(p.First_Setting_for_Dg_Printer(False, 5, 7, 5, 7, Enu_Type_HF_Print.تمامي_صفحات, Enu_Type_HF_Print.تمامي_صفحات, Enu_Goshehaye_Safhe.Goshehaye_Safhe_5, 40, 40, 10, 10, "1;2;", True, True, True, False, -1, False, False, False, True, "", True, 9, "", "", "", "", True, 20, Nothing))
        p.Add_To_HF_Ar(True, "Stock report", p.RECT_HEADER.X, p.RECT_HEADER.Y + 10, Brushes.Blue, p._FntOnvanGozaresh, p.RECT_HEADER.Width, 30, False, False, CellTextHorizontalAlignment.Center, CellTextVerticalAlignment.Middle, False)
        p.Add_To_HF_Ar(False, "Checked by stores", p.RECT_FOOTER.X, p.RECT_FOOTER.Y + 10, Brushes.Blue, p._FntOnvanGozaresh, 250, 30, False, False, CellTextHorizontalAlignment.Center, CellTextVerticalAlignment.Middle, False)
        p.Ppd.Document = p.MAIN_CREATE_PRINT_DOC(If(grid, StockGrid(rows)))
        Return p
    End Function

    <Fact>
    Public Sub Grid_preview_shows_header_footer_row_numbers_totals_and_page_numbers()
        Dim p = StockPrint(60)
        Dim pages As Integer
        AddHandler p.Ppd.Document.PrintPage, Sub() pages += 1
        p.Ppd.Show()
        For i = 1 To 50
            Application.DoEvents()
            If pages = 2 Then Exit For
            Threading.Thread.Sleep(50)
        Next
        p.Ppd.Close()
        Assert.Equal("SHB Document", p.Ppd.Document.DocumentName)
        Assert.Equal(2, pages)
        ' The pages the preview shows come from a PreviewPrintController; read them back by OCR.
        Dim c As New PreviewPrintController
        p.Ppd.Document.PrintController = c
        p.Ppd.Document.Print()
        Dim shown = c.GetPreviewPageInfo.Select(Function(pg) Ocr(pg.Image)).ToArray
        Assert.Equal(2, shown.Length)
        For Each s In {"Stock report", "Checked by stores", "Item", "Qty", "Price", "Bolt1", "100"}
            Assert.Contains(s, shown(0))
        Next
        ' The last row (row 60) and running totals 1..60 under Qty and Price, in thousands groups.
        For Each s In {"Stock report", "60", "6,000", "1,830", "183,000"}
            Assert.Contains(s, shown(1))
        Next
    End Sub

    <Fact>
    Public Sub Grid_print_totals_take_grouped_text_and_fractions_whole()
        ' Qty holds numbers with a fraction (the culture writes 2.5 as 2/5), Price text with thousands groups.
        Dim g = StockGrid(0)
        For i = 1 To 3
            g.Rows.Add("Bolt" & i, 2.5, "1,200")
        Next
        Dim p = StockPrint(0, g)
        p.Ppd.Document.PrintController = New PreviewPrintController
        p.Ppd.Document.Print()
        Dim sums = CType(GetType(CLS_PRINT_DATAGRID).GetField("AR_Sums", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(p), CLS_PRINT_DATAGRID.STT_Sums())
        Assert.Equal({7.5, 3600.0}, {sums(0).Sum, sums(1).Sum})
    End Sub

    <Fact>
    Public Sub Grid_prints_its_pages_on_the_PDF_printer_and_a_cancelled_page_setup_stops_it()
        Dim p = StockPrint(60)
        ' libgdiplus draws no text in a layout rectangle on its PostScript page (every string here is), so the
        ' PDF holds the ruled pages without their text; the preview test reads the text.
        Dim pdf = PrintedPdf(Sub() p.Ppd.Document.Print())
        Assert.Matches("Pages:\s+2\s", Run("pdfinfo", """" & pdf & """"))
        Dim closed As Integer
        WithDialogs(Sub(f)
                        closed += 1
                        f.Close()
                    End Sub, Sub() Assert.False(New CLS_PRINT_DATAGRID().First_Setting_for_Dg_Printer(True)))
        Assert.Equal(1, closed)
    End Sub

    Private Shared Function Invoice() As G_Factor
        Dim rpt = CType(New CachedG_Factor().CreateReport, G_Factor)
        Dim t As New DataTable("IREPORT")
        t.Columns.Add("mahsol")
        t.Columns.Add("ted", GetType(Integer))
        t.Rows.Add("Zinc plate", 12)
        t.Rows.Add("Nickel bar", 3)
        rpt.SetDataSource(t)
        rpt.SetParameterValue("name_sh", "Galvan Co")
        rpt.SetParameterValue("sh_fish", "F-7781")
        Return rpt
    End Function

    <Fact>
    Public Sub Report_prints_on_the_named_printer_previews_without_one_with_the_selected_rows_and_refuses_an_unknown_printer()
        Dim text = Run("pdftotext", """" & PrintedPdf(Sub() CLS_Main.Show_Report(Invoice, "{IREPORT.mahsol} = 'Nickel bar' or not ({IREPORT.ted} > 2 and {IREPORT.ted} < 20)", True, True, "PDF")) & """ -")
        For Each s In {"name_sh = Galvan Co", "sh_fish = F-7781", "Nickel bar | 3"}
            Assert.Contains(s, text)
        Next
        Assert.DoesNotContain("Zinc plate | 12", text)
        ' Without a printer the report shows in Frm_Chap_Gozaresh. Closing that form deletes the user's
        ' temporary report rows on SQL Server, so the dialog is only hidden here.
        Dim shown As String = Nothing
        WithDialogs(Sub(f)
                        shown = AllControls(CType(f, Frm_Chap_Gozaresh).CR_VIEWER).OfType(Of TextBox).Single.Text
                        f.Hide()
                    End Sub, Sub() CLS_Main.Show_Report(Invoice, "{IREPORT.ted} > 5"))
        Assert.Contains("Selection: {IREPORT.ted} > 5", shown)
        Assert.Contains("Zinc plate | 12", shown)
        Assert.DoesNotContain("Nickel bar", shown)
        Dim said As String = Nothing
        WithDialogs(Sub(f)
                        said = MessageText(f)
                        f.Close()
                    End Sub, Sub() CLS_Main.Show_Report(Invoice, "", True, True, "NoSuchPrinter"))
        Assert.Contains("پرینتر تعیین شده جهت چاپ معتبر نمی باشد", said)
        Assert.Contains("NoSuchPrinter", said)
    End Sub

    <Fact>
    Public Sub Grid_exports_to_the_Excel_file_chosen_in_the_save_dialog_and_a_cancel_writes_nothing()
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, "xl" & Guid.NewGuid.ToString("N"))).FullName
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Dim file = Path.Combine(dir, "stock.xls")
        WithDialogs(Sub(f)
                        AllControls(f).OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                        AllControls(f).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Save").PerformClick()
                    End Sub, Sub() CLS_Main.ExportToExcel(StockGrid(2)))
        Dim html = IO.File.ReadAllText(file)
        Assert.Contains("<tr><td>Item</td><td>Qty</td><td>Price</td></tr>", html)
        Assert.Contains("<tr><td>Bolt2</td><td>2</td><td>200</td></tr>", html)
        Assert.True(CLS_Main.Xport2XL(StockGrid(2), Path.Combine(dir, "direct.xls")))
        html = IO.File.ReadAllText(Path.Combine(dir, "direct.xls"))
        Assert.Contains(">Item</td>", html)
        Assert.Contains("<tr><td>Bolt2</td><td>2</td><td>200</td></tr>", html)
        WithDialogs(Sub(f) f.Close(), Sub() CLS_Main.ExportToExcel(StockGrid(2)))
        Assert.Equal(2, Directory.GetFiles(dir).Length)
        Assert.Same(culture, Threading.Thread.CurrentThread.CurrentCulture)
    End Sub

    <Fact>
    Public Sub Grid_with_reordered_columns_exports_each_value_under_its_header()
        Dim file = Path.Combine(Path.GetTempPath, "xl" & Guid.NewGuid.ToString("N") & ".xls")
        Dim g = StockGrid(2)
        g.Columns("price").DisplayIndex = 0
        WithDialogs(Sub(f)
                        AllControls(f).OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                        AllControls(f).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Save").PerformClick()
                    End Sub, Sub() CLS_Main.ExportToExcel(g))
        Dim html = IO.File.ReadAllText(file)
        IO.File.Delete(file)
        Assert.Contains("<tr><td>Item</td><td>Qty</td><td>Price</td></tr>", html)
        Assert.Contains("<tr><td>Bolt2</td><td>2</td><td>200</td></tr>", html)
    End Sub

    <Fact>
    Public Sub Word_template_gets_both_bookmarks_and_a_missing_template_is_refused()
        Dim tpl = Path.Combine(Path.GetTempPath, "letter" & Guid.NewGuid.ToString("N") & ".txt")
        File.WriteAllText(tpl, "Dear {Name}, order {Order} is ready.")
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Assert.False(CLS_Main.Word.WordOpenFile(tpl & ".missing"))
        Assert.True(CLS_Main.Word.WordOpenFile(tpl))
        Assert.True(CLS_Main.Word.WordInsertBookMark("Name", "Reza Karimi"))
        Assert.True(CLS_Main.Word.WordInsertBookMark("Order", "A-1402"))
        Assert.True(CLS_Main.Word.WordShowFile())
        Dim printed = Run("pdftotext", """" & PrintedPdf(Sub() Assert.True(CLS_Main.Word.PrintDoc())) & """ -")
        Assert.Contains("Dear Reza Karimi, order A-1402 is ready.", printed)
        Assert.True(CLS_Main.Word.CloseFile(tpl, True))
        Assert.Equal("Dear Reza Karimi, order A-1402 is ready.", File.ReadAllText(Path.ChangeExtension(tpl, Nothing) & "_1.txt"))
        Assert.Same(culture, Threading.Thread.CurrentThread.CurrentCulture)
    End Sub

    <Fact>
    Public Sub Win2Dos_shapes_a_Persian_sentence_by_its_table_in_display_order()
        ' The table is keyed by Asc, which reads the culture's ANSI code page: 1256 on a Persian system.
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fa-IR")
        Try
            CLS_Win2Dos.FILL_AR_CHARS()
            ' سلام بر شما by the table: س First 189, ل Midle 234, ا Midle 145, م Main 235, space "p", ب First 161,
            ' ر EEnd 184, space "p", ش First 193, م Midle 238, ا EEnd 145; written right to left.
            Dim dos = Chr(145) & Chr(238) & Chr(193) & "p" & Chr(184) & Chr(161) & "p" & Chr(235) & Chr(145) & Chr(234) & Chr(189)
            Assert.Equal(dos, CLS_Win2Dos.Win2Dos("سلام بر شما"))
            ' Line feeds are dropped, and the word before them ends as at the end of the text.
            Assert.Equal(dos, CLS_Win2Dos.Win2Dos("سلام بر شما" & vbLf))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

End Class
