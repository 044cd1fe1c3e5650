''' <summary>
''' Prints a DataGridView as a paginated table, with header, footer and last-page text blocks, an
''' optional row-number column, running column sums and page numbers. Callers first call
''' First_Setting_for_Dg_Printer, which fixes margins, layout rectangles, fonts and options and
''' clears the block lists. They then add blocks through Add_To_HF_Ar and call MAIN_CREATE_PRINT_DOC
''' with the grid, passing the returned PrintDocument to a preview or print dialog. On BeginPrint,
''' column widths are scaled to the body width and the number of rows per page is derived. Each
''' PrintPage event draws the captions, as many rows as fit (ending early when a group column
''' changes value), the sum and last-value row, then the blocks, and sets HasMorePages. Row, page
''' and sum counters persist between PrintPage calls and are reset at BeginPrint.
''' </summary>
Public Class CLS_PRINT_DATAGRID
    'Main Vars
    Public WithEvents P_SetupDialog As New PageSetupDialog
    Public WithEvents Ppd As New PrintPreviewDialog
    ''' <summary>
    ''' Created by Set_DGP_Fonts; _FntLabels is used for column captions and _FntMatnha for cell
    ''' text, row numbers, sums and the page number.
    ''' </summary>
    Public _FntOnvanGozaresh, _Onvan2Font, _FntLabels, _FntMatnha As Font
    ''' <summary>
    ''' The single document handed out by MAIN_CREATE_PRINT_DOC; its BeginPrint and PrintPage events
    ''' drive all drawing.
    ''' </summary>
    Dim WithEvents _PrintDocument As New System.Drawing.Printing.PrintDocument

    ''' <summary>
    ''' Decide on which pages the header and footer block lists are drawn; see Draw_Header_Content
    ''' and Draw_Footer_Content.
    ''' </summary>
    Public Type_h_Print, Type_F_Print As Enu_Type_HF_Print
    ''' <summary>
    ''' Chooses where inside RECT_FOOTER the page number box is placed, or suppresses it.
    ''' </summary>
    Public Type_PN_Print As Enu_Goshehaye_Safhe
    ''' <summary>
    ''' Ar_Header, Ar_Footer and Ar_Under_Page hold Sttr_Cell_Setting values built by Add_To_HF_Ar;
    ''' Ar_Under_Page is drawn only on the last page.
    ''' </summary>
    Public Ar_Header As New ArrayList
    Public Ar_Footer As New ArrayList
    Private Ar_Under_Page As New ArrayList
    ''' <summary>
    ''' Computed by Set_Rects in page units: a header band at the top, the body RECT_PAGE that holds
    ''' the table, and a footer band below it.
    ''' </summary>
    Public RECT_HEADER, RECT_FOOTER, RECT_PAGE As System.Drawing.Rectangle
    ''' <summary>
    ''' S_Sums lists column indexes separated by commas or semicolons; the align strings list
    ''' indexes wrapped in single quotes, such as "'2''5'", matched with InStr.
    ''' </summary>
    Public S_Sums, S_Align_Center, S_Align_Left, S_Align_Right As String
    Public Draw_Radif As Boolean = False
    ''' <summary>
    ''' W_Radif is the width of the row-number column, which is taken from the right edge of the
    ''' body.
    ''' </summary>
    Public W_Radif As Long = 50, H_Radif As Long = 22
    Public Draw_Rect_Header, Draw_Rect_Detail, Draw_Rect_Footer As Boolean
    ''' <summary>
    ''' Holds at most 21 sum columns (indexes 0 to 20); slot i belongs to the i-th column listed in
    ''' S_Sums.
    ''' </summary>
    Private AR_Sums(20) As STT_Sums
    ''' <summary>
    ''' Set near the end of each PrintPage, before the header and footer are drawn, so last-page
    ''' options apply to the page being printed.
    ''' </summary>
    Private Is_Last_Page As Boolean

    Public Structure STT_Sums
        Public ColIndex As Integer
        Public Sum As Double
        Public ColName As String
        Public Font As Font
    End Structure
    'Class Vars
    Private Ted_Sums As Integer = 0

    ''' <summary>
    ''' Rows per page, including the caption row; the starting value of 5 is replaced by Defin_Fit
    ''' at BeginPrint.
    ''' </summary>
    Private TEDAD_DAR_SAFHE As Integer = 5
    ''' <summary>
    ''' CURRENT_PAGE is 1-based once PrintPage increments it; CURRENT_ROW_DGV is the next grid row
    ''' to print and carries over between pages; Current_Page_Row is the vertical slot on the
    ''' current page, where slot 0 is the caption row.
    ''' </summary>
    Private CURRENT_PAGE As Integer = 0
    Private CURRENT_ROW_DGV As Integer = 0
    Private Current_Page_Row As Integer = 0
    ''' <summary>
    ''' DGV_ARZ times FIT_DGV_ARZ is the base row height; FIT_DGV_ARZ2 is the extra height per row
    ''' that spreads leftover body space; FIT_DGV_TOOL scales column widths horizontally.
    ''' </summary>
    Private DGV_ARZ As Double = 20
    Private FIT_DGV_TOOL As Double = 1
    Private FIT_DGV_ARZ As Double = 1.2, FIT_DGV_ARZ2 As Double = 0
    ''' <summary>
    ''' Size of the image that Draw_Arm places in the header's top-right corner.
    ''' </summary>
    Private Const W_Arm As Integer = 75, H_Arm As Integer = 65
    Private _CellGutter As Integer = 5
    ''' <summary>
    ''' A single StringFormat shared by all drawing; DrawCellString overwrites its alignment on
    ''' every call.
    ''' </summary>
    Private _Textlayout As New StringFormat
    Private _GridPen As New Pen(Color.Black)
    Private RECT1, RECT2 As System.Drawing.Rectangle
    Private S_Last_Radif As String
    Private _PrintFont As New Font(FontFamily.GenericSansSerif, 9)
    Private _HeaderFont As New Font(FontFamily.GenericSansSerif, 12)
    Private _DGHeaderFont As New Font(FontFamily.GenericSansSerif, 12, FontStyle.Bold)
    Private _FooterFont As New Font(FontFamily.GenericSansSerif, 10)
    ''' <summary>
    ''' DGV is the grid actually printed; DGV_TMP holds the caller's grid when hidden and deleted
    ''' columns are stripped into a copy.
    ''' </summary>
    Private DGV As New DataGridView
    Private DGV_TMP As New DataGridView
    Private Reset_Radif_at_new_Page As Boolean
    ''' <summary>
    ''' A column index, despite the name: when that column's value changes between rows, a new page
    ''' starts. The value -1 disables this.
    ''' </summary>
    Private Row_AtChange_Insert_Page As Integer
    ''' <summary>
    ''' Running row number shown in the row-number column, displayed as _Radif + 1.
    ''' </summary>
    Private _Radif As Long = 0
    Private Reset_Sum_At_New_Page As Boolean
    Private Have_Dgv As Boolean = False
    ''' <summary>
    ''' Source-grid column indexes in single quotes to leave out of the copy made by Set_Dgv_To_Dgv.
    ''' </summary>
    Private Deleted_Cols As String = ""
    Private Delete_UnVisizble As Boolean
    ''' <summary>
    ''' A value of zero or less means the grid fonts use the default size 8.
    ''' </summary>
    Private Size_FontMatnha As Integer = -1
    ''' <summary>
    ''' When True, numeric text in sum and last-value columns is passed through
    ''' CLS_Main.Add_Simicolon_to_Num before drawing.
    ''' </summary>
    Private Do_Joda_Adad As Boolean
    Private Arm_Path As String

    'Class Vars
#Region "region for paaging"

    ''' <summary>
    ''' The title fonts are fixed; only the caption and cell fonts follow Size_FontMatnha, so that
    ''' field must be set before this is called, as First_Setting_for_Dg_Printer does.
    ''' </summary>
    Public Sub Set_DGP_Fonts()
        If Size_FontMatnha <= 0 Then
            _FntOnvanGozaresh = New System.Drawing.Font("tahoma", 10, FontStyle.Bold)
            _Onvan2Font = New System.Drawing.Font("tahoma", 8, FontStyle.Regular)
            _FntLabels = New System.Drawing.Font("tahoma", 8, FontStyle.Bold)
            _FntMatnha = New System.Drawing.Font("tahoma", 8, FontStyle.Regular)
        Else
            _FntOnvanGozaresh = New System.Drawing.Font("tahoma", 10, FontStyle.Bold)
            _Onvan2Font = New System.Drawing.Font("tahoma", 8, FontStyle.Regular)
            _FntLabels = New System.Drawing.Font("tahoma", Size_FontMatnha, FontStyle.Bold)
            _FntMatnha = New System.Drawing.Font("tahoma", Size_FontMatnha, FontStyle.Regular)
        End If
    End Sub

    ''' <summary>
    ''' The X and Y values are absolute page coordinates in the same units as the margins, not
    ''' offsets within the header band. Is_Under_Page takes precedence over Is_Header. Call this
    ''' after First_Setting_for_Dg_Printer, which clears all three lists.
    ''' </summary>
    Public Sub Add_To_HF_Ar(ByVal Is_Header As Boolean, ByVal TXT As String, ByVal X As Long, ByVal Y As Long, ByVal BColor As Brush, ByVal Fnt As Font, Optional ByVal Width As Long = 100, Optional ByVal Height As Long = 22, Optional ByVal Draw_Rect As Boolean = False, Optional ByVal Fill_Rect As Boolean = False, Optional ByVal HAlign As CellTextHorizontalAlignment = CellTextHorizontalAlignment.LeftAlign, Optional ByVal VAlign As CellTextVerticalAlignment = CellTextVerticalAlignment.MiddleAlign, Optional ByVal Is_Under_Page As Boolean = False)
        Dim V_Set As Sttr_Cell_Setting
        V_Set.Txt = TXT
        V_Set.BColor = BColor
        V_Set.Draw_Rect = Draw_Rect
        V_Set.Fill_Rect = Fill_Rect
        V_Set.Fnt = Fnt
        V_Set.HAlign = HAlign
        V_Set.VAlign = VAlign
        V_Set.Rect.X = X
        V_Set.Rect.Y = Y
        V_Set.Rect.Width = Width
        V_Set.Rect.Height = Height
        If Not Is_Under_Page Then
            If Is_Header Then Ar_Header.Add(V_Set) Else Ar_Footer.Add(V_Set)
        Else
            Ar_Under_Page.Add(V_Set)
        End If
    End Sub
    ''' <summary>
    ''' Stacks the three bands inside the margins. Example: page bounds 850x1100 with all margins
    ''' 117, a header and footer of 150, and gaps of 10 give header (117,117,616,150), body Y 277
    ''' with height 1100-150-150-10-10-117-117=546, and footer Y 833, ending at 983 = 1100-117.
    ''' </summary>
    Private Sub Set_Rects(ByVal Arz_Header As Long, ByVal Arz_footer As Long, ByVal fasele_header As Long, ByVal Fasele_Footer As Long)
        ' Attaching a document gives the dialog page settings to read. The empty local grid only
        ' satisfies the call and is replaced when MAIN_CREATE_PRINT_DOC runs with the real grid.
        Dim DGV_TMP As New DataGridView
        If P_SetupDialog.Document Is Nothing Then
            P_SetupDialog.Document = MAIN_CREATE_PRINT_DOC(DGV_TMP)
        End If
        Dim Lm, Rm, Tm, Bm As Long
        With P_SetupDialog.PageSettings
            Lm = .Margins.Left
            Rm = .Margins.Right
            Tm = .Margins.Top
            Bm = .Margins.Bottom
            RECT_HEADER.X = .Bounds.X + Lm
            RECT_HEADER.Y = .Bounds.Y + Tm
            RECT_HEADER.Width = .Bounds.Width - (Lm + Rm)
            RECT_HEADER.Height = Arz_Header

            RECT_PAGE.X = .Bounds.X + Lm
            RECT_PAGE.Y = RECT_HEADER.Y + Arz_Header + fasele_header
            RECT_PAGE.Width = .Bounds.Width - (Lm + Rm)
            RECT_PAGE.Height = .Bounds.Height - Arz_Header - Arz_footer - fasele_header - Fasele_Footer - Bm - Tm

            RECT_FOOTER.X = .Bounds.X + Lm
            RECT_FOOTER.Y = RECT_PAGE.Y + RECT_PAGE.Height + Fasele_Footer
            RECT_FOOTER.Width = .Bounds.Width - (Lm + Rm)
            RECT_FOOTER.Height = Arz_footer
        End With
    End Sub

    ''' <summary>
    ''' Returns False when no printer is installed or the setup dialog is cancelled; otherwise it
    ''' stores every option and returns True. Margins are in millimetres when the dialog is not
    ''' shown.
    ''' </summary>
    Public Function First_Setting_for_Dg_Printer(Optional ByVal Show_Page_Setting As Boolean = False, Optional ByVal L_Margin As Integer = 30, Optional ByVal T_Margin As Integer = 30, Optional ByVal R_Margin As Integer = 30, Optional ByVal B_Margin As Integer = 30, Optional ByVal TType_H_Print As Enu_Type_HF_Print = Enu_Type_HF_Print.تمامي_صفحات, Optional ByVal TType_F_Print As Enu_Type_HF_Print = Enu_Type_HF_Print.تمامي_صفحات, Optional ByVal TType_Pn_Print As Enu_Goshehaye_Safhe = Enu_Goshehaye_Safhe.پايين_وسط, Optional ByVal Arz_headar As Integer = 150, Optional ByVal Arz_Footer As Integer = 150, Optional ByVal Fasele_Header As Integer = 10, Optional ByVal Fasele_Footer As Integer = 10, Optional ByVal Str_Sum As String = "", Optional ByVal DDraw_Radif As Boolean = False, Optional ByVal Draw_R_H As Boolean = False, Optional ByVal Draw_R_D As Boolean = False, Optional ByVal Draw_R_F As Boolean = False, Optional ByVal _Row_AtChange_insert_page As Integer = -1, Optional ByVal _Reset_Radif_At_New_Page As Boolean = False, Optional ByVal _Reset_Sum_At_New_Page As Boolean = False, Optional ByVal IS_Landscape As Boolean = False, Optional ByVal _Have_Dgv As Boolean = True, Optional ByVal _Deleted_Cols As String = "", Optional ByVal _Delete_UnVisizble As Boolean = False, Optional ByVal _Size_FontMatnha As Integer = -1, Optional ByVal Left_Aign_Cols As String = "", Optional ByVal Center_Alig_Cols As String = "", Optional ByVal Right_Align_Cols As String = "", Optional ByVal S_Col_Show_Last As String = "", Optional ByVal _Do_Joda_Adad As Boolean = False, Optional ByVal Arze_Har_Radif As Integer = 20, Optional ByVal Pic_Path As String = Nothing) As Boolean

        ' With no printers, it offers to open the Windows add-printer UI through rundll32; either
        ' way it returns False, so the caller has to try again after installing.
        If System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count <= 0 Then
            If MsgBox("هیچ چاپگری روی سیستم نصب نشده است" & vbCr & vbCr & "آیا مایلید هم اکنون یک چاپگر نصب نمائید؟", MsgBoxStyle.Question + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.YesNo, "") = MsgBoxResult.No Then
                Return False
            Else
                Try
                    Shell("rundll32 printui.dll,PrintUIEntry /il", AppWinStyle.NormalFocus, False)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error in Install Printer")
                End Try
            End If
            Return False
        End If
        Arm_Path = Pic_Path
        Me.Size_FontMatnha = _Size_FontMatnha
        Set_DGP_Fonts()
        ' Same step as in Set_Rects: a document must be attached before PageSettings is changed
        ' below.
        Dim DGV_TMP As New DataGridView
        If P_SetupDialog.Document Is Nothing Then
            P_SetupDialog.Document = MAIN_CREATE_PRINT_DOC(DGV_TMP)
        End If
        P_SetupDialog.EnableMetric = False
        P_SetupDialog.PageSettings.Landscape = IS_Landscape
        ' When the dialog is shown, margins are preset to the argument times 10 and the user may
        ' edit them. Otherwise millimetres become hundredths of an inch through Get_Inch: 30 mm
        ' gives 1.17, stored as 117.
        If Show_Page_Setting Then
            P_SetupDialog.PageSettings.Margins.Left = L_Margin * 10
            P_SetupDialog.PageSettings.Margins.Top = T_Margin * 10
            P_SetupDialog.PageSettings.Margins.Right = R_Margin * 10
            P_SetupDialog.PageSettings.Margins.Bottom = B_Margin * 10
            If P_SetupDialog.ShowDialog = DialogResult.Cancel Then Return False
        Else
            P_SetupDialog.PageSettings.Margins.Left = Get_Inch(L_Margin) * 100
            P_SetupDialog.PageSettings.Margins.Top = Get_Inch(T_Margin) * 100
            P_SetupDialog.PageSettings.Margins.Right = Get_Inch(R_Margin) * 100
            P_SetupDialog.PageSettings.Margins.Bottom = Get_Inch(B_Margin) * 100
        End If
        Type_h_Print = TType_H_Print
        Type_F_Print = TType_F_Print
        Type_PN_Print = TType_Pn_Print
        ' Must run after the margin and orientation changes above, because it reads the final
        ' PageSettings.
        Set_Rects(Arz_headar, Arz_Footer, Fasele_Header, Fasele_Footer)
        S_Sums = Str_Sum
        S_Last_Radif = S_Col_Show_Last
        S_Align_Right = Right_Align_Cols
        S_Align_Center = Center_Alig_Cols
        S_Align_Left = Left_Aign_Cols
        Draw_Radif = DDraw_Radif
        Draw_Rect_Header = Draw_R_H
        Draw_Rect_Detail = Draw_R_D
        Draw_Rect_Footer = Draw_R_F
        Reset_Radif_at_new_Page = _Reset_Radif_At_New_Page
        Row_AtChange_Insert_Page = _Row_AtChange_insert_page
        Reset_Sum_At_New_Page = _Reset_Sum_At_New_Page
        ' Any Add_To_HF_Ar calls made before this point are discarded.
        Ar_Header.Clear()
        Ar_Footer.Clear()
        Ar_Under_Page.Clear()
        Have_Dgv = _Have_Dgv
        Deleted_Cols = _Deleted_Cols
        Delete_UnVisizble = _Delete_UnVisizble
        Me.Do_Joda_Adad = _Do_Joda_Adad
        Me.DGV_ARZ = Arze_Har_Radif
        Return True
    End Function

    ''' <summary>
    ''' Resets the counters and selects the grid to print. Delete_UnVisizble comes from
    ''' First_Setting_for_Dg_Printer, so that call must come first. The same PrintDocument instance
    ''' is returned every time.
    ''' </summary>
    Public Function MAIN_CREATE_PRINT_DOC(ByRef DGview As DataGridView) As System.Drawing.Printing.PrintDocument
        CURRENT_PAGE = 1
        CURRENT_ROW_DGV = 0
        _Radif = 0
        If Me.Delete_UnVisizble Then
            DGV_TMP = DGview
            Set_Dgv_To_Dgv()
        Else
            DGV = DGview
        End If
        Return Me._PrintDocument
    End Function

    ''' <summary>
    ''' Is_Last_Page has already been updated for this page when this runs. With چاپ_نشود nothing is
    ''' drawn, with صفحه_اول only page 1 is drawn, and with صفحه_آخر only the last page. The header
    ''' image is drawn only when the header is.
    ''' </summary>
    Private Sub Draw_Header_Content(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        If Type_h_Print = Enu_Type_HF_Print.چاپ_نشود Then Exit Sub
        If Type_h_Print = Enu_Type_HF_Print.صفحه_اول And CURRENT_PAGE > 1 Then Exit Sub
        If Type_h_Print = Enu_Type_HF_Print.صفحه_آخر And Not Is_Last_Page Then Exit Sub
        Dim Ii, Ll As Integer
        For Ii = 0 To Me.Ar_Header.Count - 1
            With CType(Me.Ar_Header.Item(Ii), Sttr_Cell_Setting)
                DrawCellString(.Txt, .HAlign, .VAlign, .Rect, .Draw_Rect, .Fill_Rect, .BColor, e.Graphics, .Fnt)
            End With
        Next
        Draw_Arm(e.Graphics)
    End Sub
    ''' <summary>
    ''' Same page selection as the header, driven by Type_F_Print.
    ''' </summary>
    Private Sub Draw_Footer_Content(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        If Type_F_Print = Enu_Type_HF_Print.چاپ_نشود Then Exit Sub
        If Type_F_Print = Enu_Type_HF_Print.صفحه_اول And CURRENT_PAGE > 1 Then Exit Sub
        If Type_F_Print = Enu_Type_HF_Print.صفحه_آخر And Not Is_Last_Page Then Exit Sub
        Dim Ii, Ll As Integer
        For Ii = 0 To Me.Ar_Footer.Count - 1
            With CType(Me.Ar_Footer.Item(Ii), Sttr_Cell_Setting)
                DrawCellString(.Txt, .HAlign, .VAlign, .Rect, .Draw_Rect, .Fill_Rect, .BColor, e.Graphics, .Fnt)
            End With
        Next
    End Sub
    ''' <summary>
    ''' Drawn only on the last page, and suppressed when the footer type is چاپ_نشود.
    ''' </summary>
    Private Sub Draw_UnderPage_Content(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        If Type_F_Print = Enu_Type_HF_Print.چاپ_نشود Then Exit Sub
        If Not Is_Last_Page Then Exit Sub
        Dim Ii, Ll As Integer
        For Ii = 0 To Me.Ar_Under_Page.Count - 1
            With CType(Me.Ar_Under_Page.Item(Ii), Sttr_Cell_Setting)
                DrawCellString(.Txt, .HAlign, .VAlign, .Rect, .Draw_Rect, .Fill_Rect, .BColor, e.Graphics, .Fnt)
            End With
        Next
    End Sub
    ''' <summary>
    ''' Fills the box, then outlines it, then draws text inset by _CellGutter on each side. Example:
    ''' box (100,200,80,22) gives a text area of (105,205,70,12). Returns 0.
    ''' </summary>
    Public Function DrawCellString(ByVal s As String, ByVal HorizontalAlignment As CellTextHorizontalAlignment, ByVal VerticalAlignment As CellTextVerticalAlignment, ByVal BoundingRect As System.Drawing.Rectangle, ByVal DrawRectangle As Boolean, ByVal FillRectangle As Boolean, ByVal FillColor As Brush, ByVal Target As Graphics, ByVal PrintFont As Font) As Object
        If FillRectangle Then Target.FillRectangle(FillColor, BoundingRect)
        If DrawRectangle Then Target.DrawRectangle(_GridPen, BoundingRect)

        If HorizontalAlignment = CellTextHorizontalAlignment.LeftAlign Then
            _Textlayout.Alignment = StringAlignment.Near
        ElseIf HorizontalAlignment = CellTextHorizontalAlignment.RightAlign Then
            _Textlayout.Alignment = StringAlignment.Far
        Else
            _Textlayout.Alignment = StringAlignment.Center
        End If
        If VerticalAlignment = CellTextVerticalAlignment.TopAlign Then
            _Textlayout.LineAlignment = StringAlignment.Near
        ElseIf VerticalAlignment = CellTextVerticalAlignment.MiddleAlign Then
            _Textlayout.LineAlignment = StringAlignment.Center
        Else
            _Textlayout.LineAlignment = StringAlignment.Far
        End If
        ' Right-to-left layout mirrors Near and Far, so LeftAlign (Near) puts text against the
        ' right edge of the box.
        _Textlayout.FormatFlags = StringFormatFlags.DirectionRightToLeft

        Dim my_rect As RectangleF = New RectangleF( _
            CSng(BoundingRect.X + _CellGutter), _
            CSng(BoundingRect.Y + _CellGutter), _
            CSng(BoundingRect.Width - 2 * _CellGutter), _
            CSng(BoundingRect.Height - 2 * _CellGutter))

        ' Draw the string to the target.
        Target.DrawString(s, PrintFont, System.Drawing.Brushes.Black, _
            my_rect, _Textlayout)

        Return 0

    End Function

    ''' <summary>
    ''' CURRENT_PAGE starts at 0 because PrintPage increments it before drawing. BeginPrint runs
    ''' again for each preview or print pass, so every pass restarts from the first row.
    ''' </summary>
    Private Sub _PrintDocument_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _PrintDocument.BeginPrint
        CURRENT_PAGE = 0
        Current_Page_Row = 0
        _Radif = 0
        CURRENT_ROW_DGV = 0
        If Not Have_Dgv Then Exit Sub
        ' Fitting needs the column widths and RECT_PAGE, so it happens here rather than when the
        ' grid is supplied.
        Defin_Fit()
        Reset_Ar_Sums()
    End Sub
    ''' <summary>
    ''' Clears only the totals; ColIndex and Ted_Sums are rebuilt by the next Do_Sums call.
    ''' </summary>
    Private Sub Reset_Ar_Sums()
        Dim Ii As Integer
        For Ii = 0 To 20
            AR_Sums(Ii).Sum = 0
        Next
    End Sub
    Private Function Get_font_dg(ByVal Is_Head As Boolean) As Font
        If Is_Head Then Return Me._FntLabels Else Return Me._FntMatnha
    End Function
    ''' <summary>
    ''' Draws the cell at column index -1 in the current page slot: the caption text on the caption
    ''' row, and _Radif + 1 on data rows, so numbering starts at 1.
    ''' </summary>
    Private Sub Sub_Draw_Radif(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal Is_Head As Boolean)
        If Not Draw_Radif Then Exit Sub
        RECT1 = GET_RECT_DGV(-1, CURRENT_ROW_DGV)
        If Is_Head Then
            DrawCellString("رديف", CellTextHorizontalAlignment.CentreAlign, CellTextVerticalAlignment.MiddleAlign, RECT1, True, True, Brushes.Silver, e.Graphics, Get_font_dg(False))
        Else
            DrawCellString((_Radif + 1).ToString, CellTextHorizontalAlignment.CentreAlign, CellTextVerticalAlignment.MiddleAlign, RECT1, True, True, Brushes.Silver, e.Graphics, Get_font_dg(False))
        End If
    End Sub
    Private Sub _PrintDocument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles _PrintDocument.PrintPage
        Dim Col_Start, Col_end As Integer
        Dim Col_Align As CellTextHorizontalAlignment
        Dim Col_inc As Integer
        Dim Current_Value As String = "XXX"
        Dim Reset_Sums_At_New_Page As Boolean = False
        Dim Value_Change_At_New_Page As String = ""
        ' For a right-to-left grid, columns are visited from the last to the first. Positions come
        ' from GET_RECT_DGV either way, so only the drawing order changes.
        If Me.DGV.RightToLeft = RightToLeft.Yes Then
            Col_Start = DGV.Columns.Count - 1 : Col_end = 0 : Col_inc = -1
        Else
            Col_Start = 0 : Col_end = DGV.Columns.Count - 1 : Col_inc = 1
        End If
        Dim Current_Row_CNT As Integer = 1, _String As String = ""
        ' Slot 0 of each page is the caption row; data rows start at slot 1.
        CURRENT_PAGE += 1 : Me.Current_Page_Row = 0
        Tmp_draw_Mahdodeha(e)
        For IiColumn As Integer = Col_Start To Col_end Step Col_inc
            RECT1 = GET_RECT_DGV(IiColumn, CURRENT_ROW_DGV)
            _String = DGV.Columns.Item(IiColumn).HeaderText
            DrawCellString(_String, CellTextHorizontalAlignment.CentreAlign, CellTextVerticalAlignment.MiddleAlign, RECT1, True, True, Brushes.Silver, e.Graphics, Get_font_dg(True))
        Next
        Sub_Draw_Radif(e, True)
        Current_Page_Row += 1
        ' Each pass draws one grid row and advances CURRENT_ROW_DGV, which the next page continues
        ' from.
        While CURRENT_ROW_DGV <= DGV.RowCount - 1
            'چک کنیم که آیا باید صفحه جدید شود یا خیر
            If Me.Row_AtChange_Insert_Page <> -1 Then Value_Change_At_New_Page = CStr(IIf(IsDBNull(DGV.Item(Me.Row_AtChange_Insert_Page, CURRENT_ROW_DGV).Value), "", DGV.Item(Me.Row_AtChange_Insert_Page, CURRENT_ROW_DGV).Value))

            ' "XXX" marks that no row has been drawn yet on this page, so the first row never
            ' forces a break. On a change, the loop exits without advancing, and that row opens
            ' the next page. For values A, A, B, the page ends after the two A rows.
            If Me.Row_AtChange_Insert_Page <> -1 And Current_Value <> "XXX" Then
                If Current_Value <> Value_Change_At_New_Page Then
                    If Me.Reset_Radif_at_new_Page Then _Radif = 0
                    Reset_Sums_At_New_Page = True
                    Exit While
                End If
            End If

            Current_Value = Value_Change_At_New_Page
            'رسم ردیف
            Sub_Draw_Radif(e, False)
            'بازه سطر

            For IiColumn As Integer = Col_Start To Col_end Step Col_inc
                RECT1 = GET_RECT_DGV(IiColumn, CURRENT_ROW_DGV)
                _String = CStr(IIf(IsDBNull(Me.DGV.Item(IiColumn, CURRENT_ROW_DGV).Value), "", Me.DGV.Item(IiColumn, CURRENT_ROW_DGV).Value))
                ' The grid column's default alignment is the start value; the quoted index lists
                ' then override it in order, so a column in several lists ends up right-aligned
                ' before centred before left-aligned.
                Col_Align = CType(Me.DGV.Columns.Item(IiColumn).DefaultCellStyle.Alignment, CellTextHorizontalAlignment)
                If Col_Align = CType(System.Drawing.StringAlignment.Near, CellTextHorizontalAlignment) Then
                    Col_Align = CellTextHorizontalAlignment.LeftAlign
                End If

                If InStr(Me.S_Align_Left, "'" & IiColumn.ToString & "'") > 0 Then Col_Align = CellTextHorizontalAlignment.LeftAlign
                If InStr(Me.S_Align_Center, "'" & IiColumn.ToString & "'") > 0 Then Col_Align = CellTextHorizontalAlignment.CentreAlign
                If InStr(Me.S_Align_Right, "'" & IiColumn.ToString & "'") > 0 Then Col_Align = CellTextHorizontalAlignment.RightAlign
                ' Formatting applies only to columns named in the sum or last-value lists, and
                ' only when the value read after removing commas is positive.
                If Me.Is_This_Col_Number(IiColumn) And Do_Joda_Adad Then
                    If _String <> Nothing Then If Val(_String.Replace(",", "")) > 0 Then _String = CLS_Main.Add_Simicolon_to_Num(Val(_String.Replace(",", "")))
                End If
                DrawCellString(_String, Col_Align, CellTextVerticalAlignment.MiddleAlign, RECT1, True, False, Brushes.White, e.Graphics, Get_font_dg(False))

            Next
            ' Adds the row just drawn into the running totals.
            Do_Sums()
            Current_Row_CNT += 1 : CURRENT_ROW_DGV += 1
            _Radif += 1 : Current_Page_Row += 1
            ' Current_Row_CNT starts at 1 for the caption row. With 24 rows per page, 23 data rows
            ' fit; when sums are shown, the second test stops one row earlier, at 22, leaving a
            ' slot for the sum row.
            If Current_Row_CNT >= Me.TEDAD_DAR_SAFHE Then Exit While
            If Me.S_Sums <> "" And Current_Row_CNT + 1 >= Me.TEDAD_DAR_SAFHE Then
                Exit While
            End If
        End While
        ' The sum and last-value cells both go in the slot after the last drawn row, since
        ' positions depend on Current_Page_Row.
        Draw_Sums(e)
        Draw_Last_Radif(e)
        ' Totals are cleared only at a group break with the option on; otherwise they keep running
        ' across pages.
        If Reset_Sum_At_New_Page And Reset_Sums_At_New_Page Then Reset_Ar_Sums()
        ' Decided before the header and footer are drawn, so their last-page choices see this
        ' page's status.
        If CURRENT_ROW_DGV <= DGV.RowCount - 1 Then
            Is_Last_Page = False
        Else
            Is_Last_Page = True
        End If


        Draw_Header_Content(e)
        Draw_Footer_Content(e)
        Draw_UnderPage_Content(e)
        Draw_Page_Number(CURRENT_PAGE, e, Type_PN_Print, True)
        e.HasMorePages = Not (Is_Last_Page)
    End Sub
    ''' <summary>
    ''' Uses the columns and totals left by the most recent Do_Sums call, drawing each total in its
    ''' column on the slot below the data.
    ''' </summary>
    Private Sub Draw_Sums(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        If DGV.Rows.Count = 0 Then Exit Sub
        Dim Ii As Integer
        For Ii = 0 To Ted_Sums - 1
            Dim R As Rectangle = GET_RECT_DGV(AR_Sums(Ii).ColIndex, CURRENT_ROW_DGV)
            Dim s As String = AR_Sums(Ii).Sum

            If Me.Do_Joda_Adad Then s = CLS_Main.Add_Simicolon_to_Num(s)
            DrawCellString(s, CellTextHorizontalAlignment.CentreAlign, CellTextVerticalAlignment.MiddleAlign, R, True, True, Brushes.Silver, e.Graphics, AR_Sums(Ii).Font)
        Next
    End Sub
    ''' <summary>
    ''' For each column index quoted in S_Last_Radif, repeats the value of the last row printed
    ''' (CURRENT_ROW_DGV - 1) in the slot below the data.
    ''' </summary>
    Private Sub Draw_Last_Radif(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        If DGV.Rows.Count = 0 Then Exit Sub
        Dim Ii As Integer
        For Ii = 0 To DGV.ColumnCount - 1
            If InStr(S_Last_Radif, "'" & Ii.ToString & "'") > 0 Then
                Dim R As Rectangle = GET_RECT_DGV(Ii, CURRENT_ROW_DGV)
                Dim s As String = CStr(IIf(IsDBNull(DGV.Item(Ii, CURRENT_ROW_DGV - 1).Value), "", DGV.Item(Ii, CURRENT_ROW_DGV - 1).Value))
                If Do_Joda_Adad And CLS_Main.IsNumeric(s, "1234567890-. ") Then s = CLS_Main.Add_Simicolon_to_Num(s)
                DrawCellString(s, CellTextHorizontalAlignment.CentreAlign, CellTextVerticalAlignment.MiddleAlign, R, True, True, Brushes.Silver, e.Graphics, Get_font_dg(False))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Merges both lists into one semicolon-delimited string. Example: S_Sums "3,5" and
    ''' S_Last_Radif "'7'" give ";3;5;7;;", so a search for ";5;" finds column 5.
    ''' </summary>
    Private Function Is_This_Col_Number(ByVal Col As Integer) As Boolean
        Dim TMP As String = S_Sums.Replace(",", ";")
        TMP = ";" & TMP & S_Last_Radif.Replace("'", ";") & ";"
        If InStr(TMP, ";" & Col.ToString & ";") > 0 Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Re-parses S_Sums on every row and rebuilds the slot list from scratch. Example: "2;4" adds
    ''' column 2 into slot 0 and column 4 into slot 1. Commas in S_Sums are rewritten as semicolons
    ''' in place.
    ''' </summary>
    Private Sub Do_Sums()
        S_Sums = S_Sums.Replace(",", ";")
        Me.Ted_Sums = 0
        Dim ISum As Integer
        Dim S_T As String = S_Sums
        Dim Inc_Ted_Sum As Integer = 0
        Dim S_ShomaredasPara As Integer
        While S_T <> ""
            S_ShomaredasPara = InStr(S_T, ";")
            If S_ShomaredasPara = 0 Then
                ' CInt raises an error if an entry is not a number, and that error stops the page.
                ISum = CInt(S_T) : S_T = ""
            Else
                ISum = CInt(Left(S_T, S_ShomaredasPara - 1))
            End If
            S_T = Right(S_T, Len(S_T) - S_ShomaredasPara)
            'شماره ستون پا گرفت
            Dim V_val As Object = DGV.Item(ISum, CURRENT_ROW_DGV).Value
            ' Empty cells add 0. Commas are removed from string cells so that Val can read the
            ' whole number, and Val keeps only the leading numeric part.
            If V_val Is DBNull.Value Then V_val = 0
            Try
                If TypeOf V_val Is String Then V_val = CStr(V_val).Replace(",", "")
            Catch ex As Exception
                V_val = 0
            End Try

            AR_Sums(Inc_Ted_Sum).Sum = AR_Sums(Inc_Ted_Sum).Sum + Val(V_val)
            AR_Sums(Inc_Ted_Sum).ColIndex = ISum
            AR_Sums(Inc_Ted_Sum).Font = Get_font_dg(False)
            Inc_Ted_Sum += 1 : Me.Ted_Sums += 1
        End While
    End Sub
    ''' <summary>
    ''' Outlines the three bands when the matching flags are set, to help check the layout; the
    ''' brushes have no effect because fill is off.
    ''' </summary>
    Private Sub Tmp_draw_Mahdodeha(ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        If Me.Draw_Rect_Header Then DrawCellString("", CellTextHorizontalAlignment.CentreAlign, CellTextVerticalAlignment.MiddleAlign, RECT_HEADER, True, False, Brushes.Green, e.Graphics, _PrintFont)
        If Me.Draw_Rect_Detail Then DrawCellString("", CellTextHorizontalAlignment.CentreAlign, CellTextVerticalAlignment.MiddleAlign, RECT_PAGE, True, False, Brushes.Yellow, e.Graphics, _PrintFont)
        If Me.Draw_Rect_Footer Then DrawCellString("", CellTextHorizontalAlignment.CentreAlign, CellTextVerticalAlignment.MiddleAlign, RECT_FOOTER, True, False, Brushes.Red, e.Graphics, _PrintFont)

    End Sub

    ''' <summary>
    ''' Example: column widths 100+200+100=400, a body of 616 and a row-number column give
    ''' (616-50)/400 = 1.415. Rows: 20*1.2 = 24; 546\24 = 22, minus 1 gives 21 rows. The leftover
    ''' 546-21*24 = 42, divided by 21, adds 2 per row, so rows are 26 high and 21*26 = 546 fills the
    ''' body.
    ''' </summary>
    Private Sub Defin_Fit()
        Dim Ii As Integer
        Dim Sum1 As Object = 0
        Dim Sum2 As Long = RECT_PAGE.Width
        For Ii = 0 To Me.DGV.Columns.Count - 1
            Sum1 += (Me.DGV.Columns.Item(Ii).Width)
        Next
        If Me.Draw_Radif Then
            FIT_DGV_TOOL = (Sum2 - W_Radif) / Sum1
        Else
            FIT_DGV_TOOL = Sum2 / Sum1
        End If

        TEDAD_DAR_SAFHE = CInt((RECT_PAGE.Height) \ CLng(DGV_ARZ * FIT_DGV_ARZ)) - 1
        FIT_DGV_ARZ2 = RECT_PAGE.Height - (TEDAD_DAR_SAFHE * (DGV_ARZ * FIT_DGV_ARZ))
        FIT_DGV_ARZ2 = Math.Round(FIT_DGV_ARZ2 / CDbl(TEDAD_DAR_SAFHE))
    End Sub
    ''' <summary>
    ''' RowIndex is not used; the vertical position comes from Current_Page_Row. Column -1 is the
    ''' row-number cell at the body's right edge. Other columns accumulate scaled widths from the
    ''' left, and the last column stretches to the edge so rounding never leaves a gap. Example:
    ''' with rows 26 high, slot 3 starts at RECT_PAGE.Y + 78.
    ''' </summary>
    Private Function GET_RECT_DGV(ByVal CellIndex As Integer, ByVal RowIndex As Integer) As System.Drawing.Rectangle
        'نحوه قرار گرفتن جدول پارامتری شده است که برای هر 
        'سطر و ستون که باشد به درستی اندازه و موفقیت خواهد آمد
        If Me.DGV.RightToLeft = RightToLeft.Yes Then Return GET_RECT_DGV_RToL(CellIndex, RowIndex)
        Dim RReturn As System.Drawing.Rectangle
        Dim Ii As Integer
        Dim Cur_Page_Row As Integer = Me.Current_Page_Row
        If CellIndex = -1 Then
            RReturn.X = RECT_PAGE.X + RECT_PAGE.Width - W_Radif
            RReturn.Y = RECT_PAGE.Y
            For Ii = 0 To Cur_Page_Row - 1
                RReturn.Y += DGV_ARZ * FIT_DGV_ARZ + FIT_DGV_ARZ2
            Next
            RReturn.Width = RECT_PAGE.Width + RECT_PAGE.Left - RReturn.X
            RReturn.Height = CInt(DGV_ARZ * FIT_DGV_ARZ + FIT_DGV_ARZ2)
        Else
            RReturn.X = RECT_PAGE.X
            RReturn.Y = RECT_PAGE.Y
            For Ii = 0 To CellIndex - 1
                RReturn.X += DGV.Columns.Item(Ii).Width * FIT_DGV_TOOL
            Next
            For Ii = 0 To Cur_Page_Row - 1
                RReturn.Y += DGV_ARZ * FIT_DGV_ARZ + FIT_DGV_ARZ2
            Next
            If DGV.Columns.Count = CellIndex + 1 Then
                If Draw_Radif = False Then
                    RReturn.Width = RECT_PAGE.Width + RECT_PAGE.Left - RReturn.X
                Else
                    RReturn.Width = RECT_PAGE.Width + RECT_PAGE.Left - RReturn.X - W_Radif
                End If
            Else
                RReturn.Width = CInt(Me.DGV.Columns.Item(CellIndex).Width * FIT_DGV_TOOL)
            End If

            RReturn.Height = CInt(DGV_ARZ * FIT_DGV_ARZ + FIT_DGV_ARZ2)
        End If
        Return RReturn
    End Function
    ''' <summary>
    ''' Mirror of GET_RECT_DGV. X starts at the right edge, or left of the row-number column when it
    ''' is shown, and moves left by each earlier scaled width. The last column extends to
    ''' RECT_PAGE.Left. The final line turns the right edge into the box's left X.
    ''' </summary>
    Private Function GET_RECT_DGV_RToL(ByVal CellIndex As Integer, ByVal RowIndex As Integer) As System.Drawing.Rectangle
        Dim RReturn As System.Drawing.Rectangle
        Dim Ii As Integer
        Dim Cur_Page_Row As Integer = Me.Current_Page_Row
        If CellIndex = -1 Then
            RReturn.X = RECT_PAGE.X + RECT_PAGE.Width - W_Radif
            RReturn.Y = RECT_PAGE.Y
            For Ii = 0 To Cur_Page_Row - 1
                RReturn.Y += DGV_ARZ * FIT_DGV_ARZ + FIT_DGV_ARZ2
            Next
            RReturn.Width = RECT_PAGE.Width + RECT_PAGE.Left - RReturn.X
            RReturn.Height = CInt(DGV_ARZ * FIT_DGV_ARZ + FIT_DGV_ARZ2)
        Else
            RReturn.X = CInt(IIf(Draw_Radif, RECT_PAGE.X + RECT_PAGE.Width - W_Radif, RECT_PAGE.X + RECT_PAGE.Width))
            RReturn.Y = RECT_PAGE.Y
            For Ii = 0 To CellIndex - 1
                RReturn.X -= DGV.Columns.Item(Ii).Width * FIT_DGV_TOOL
            Next
            For Ii = 0 To Cur_Page_Row - 1
                RReturn.Y += DGV_ARZ * FIT_DGV_ARZ + FIT_DGV_ARZ2
            Next
            If DGV.Columns.Count = CellIndex + 1 Then
                If Draw_Radif = False Then
                    RReturn.Width = RReturn.X - RECT_PAGE.Left
                Else
                    RReturn.Width = RReturn.X - RECT_PAGE.Left
                End If
            Else
                RReturn.Width = CInt(Me.DGV.Columns.Item(CellIndex).Width * FIT_DGV_TOOL)
            End If
            RReturn.Height = CInt(DGV_ARZ * FIT_DGV_ARZ + FIT_DGV_ARZ2)
            RReturn.X = RReturn.X - RReturn.Width
        End If

        Return RReturn
    End Function
    ''' <summary>
    ''' An 80x22 box inside the footer band. The top variants sit 5 below the footer top, and the
    ''' bottom variants 32 above its bottom. The centre X is (2X+W)\2-40; with X=117 and W=616 this
    ''' gives 425-40 = 385.
    ''' </summary>
    Private Sub Draw_Page_Number(ByVal Page_Number As Long, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal Makan As Enu_Goshehaye_Safhe, ByVal Draw_rect As Boolean)
        If Makan = Enu_Goshehaye_Safhe.چاپ_نشود Then Exit Sub
        Dim Number_Rect As Rectangle
        Number_Rect.Width = 80 : Number_Rect.Height = 22
        Select Case Makan
            Case Enu_Goshehaye_Safhe.بالا_راست

                Number_Rect.X = RECT_FOOTER.X + RECT_FOOTER.Width - 85
                Number_Rect.Y = RECT_FOOTER.Y + 5
            Case Enu_Goshehaye_Safhe.بالا_وسط
                Number_Rect.X = ((RECT_FOOTER.X * 2) + RECT_FOOTER.Width) \ 2 - 40
                Number_Rect.Y = RECT_FOOTER.Y + 5
            Case Enu_Goshehaye_Safhe.بالا_چپ
                Number_Rect.X = RECT_FOOTER.X + 5
                Number_Rect.Y = RECT_FOOTER.Y + 5
            Case Enu_Goshehaye_Safhe.پايين_راست
                Number_Rect.X = RECT_FOOTER.X + RECT_FOOTER.Width - 85
                Number_Rect.Y = RECT_FOOTER.Y + RECT_FOOTER.Height - 32
            Case Enu_Goshehaye_Safhe.پايين_وسط
                Number_Rect.X = ((RECT_FOOTER.X * 2) + RECT_FOOTER.Width) \ 2 - 40
                Number_Rect.Y = RECT_FOOTER.Y + RECT_FOOTER.Height - 32
            Case Enu_Goshehaye_Safhe.پايين_چپ
                Number_Rect.X = RECT_FOOTER.X + 5
                Number_Rect.Y = RECT_FOOTER.Y + RECT_FOOTER.Height - 32
        End Select
        DrawCellString("صفحه : " & Page_Number.ToString, CellTextHorizontalAlignment.CentreAlign, CellTextVerticalAlignment.MiddleAlign, Number_Rect, Draw_rect, True, Brushes.LightGray, e.Graphics, Get_font_dg(False))
    End Sub
    ''' <summary>
    ''' Uses 0.039 per millimetre, rounded to 3 decimals: 30 mm gives 1.17.
    ''' </summary>
    Public Function Get_Inch(ByVal Milimeter As Long) As Double
        Return Math.Round(Milimeter * 0.039, 3)
    End Function
    Public Function Get_Milimeter(ByVal Inch As Long) As Double
        Return Math.Round(Inch * 25.4, 3)
    End Function

#End Region

    ''' <summary>
    ''' Lets Escape close the preview window.
    ''' </summary>
    Private Sub Ppd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Ppd.KeyDown
        If e.KeyCode = Keys.Escape Then Ppd.Close()
    End Sub

    Private Sub Ppd_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ppd.Load
        Ppd.Document.DocumentName = "SHB Document"
    End Sub

    ''' <summary>
    ''' Counts columns whose Visible flag equals Viz, so the default counts hidden columns.
    ''' </summary>
    Private Function Get_Num_Visible_DGV(ByVal DG As DataGridView, Optional ByVal Viz As Boolean = False) As Integer
        'شمارش ستون های وزیبل و یا مخفی را انجام میدهد 
        Dim N As Integer = 0
        For Ii As Integer = 0 To DG.ColumnCount - 1
            If DG.Columns.Item(Ii).Visible = Viz Then N += 1
        Next
        Return N
    End Function
    ''' <summary>
    ''' Builds a right-to-left copy holding only the visible columns that are not listed in
    ''' Deleted_Cols, copying each column's name, caption, width and cell values. When the source
    ''' has no rows or no visible columns, the source grid is printed as it is. Column indexes used
    ''' by other options then refer to the copy's positions.
    ''' </summary>
    Private Sub Set_Dgv_To_Dgv()
        'تمام ستون های حذفی را از دیتا گرید حذف مینماید

        DGV = New DataGridView With {.AllowUserToAddRows = False}
        If DGV_TMP.RowCount = 0 Or DGV_TMP.ColumnCount - Get_Num_Visible_DGV(DGV_TMP, False) = 0 Then
            DGV = DGV_TMP : Exit Sub
        End If
        Dim Iiinc As Integer = 0
        DGV.Columns.Clear() : DGV.RightToLeft = RightToLeft.Yes
        For Ii As Integer = 0 To DGV_TMP.ColumnCount - 1
            If DGV_TMP.Columns.Item(Ii).Visible And (InStr(Deleted_Cols, "'" & Ii.ToString & "'") = 0) Then
                DGV.Columns.Add(DGV_TMP.Columns.Item(Ii).Name, DGV_TMP.Columns.Item(Ii).HeaderText)
                DGV.Columns.Item(DGV.ColumnCount - 1).Width = DGV_TMP.Columns.Item(Ii).Width
            End If
        Next
        DGV.Rows.Clear()
        If DGV.ColumnCount > 0 Then
            ' Rows are created up front so the loop below can write by index. If the grid already
            ' holds one row, one fewer is added, so the total matches the source row count.
            If DGV.RowCount = 1 Then
                If DGV_TMP.RowCount > 1 Then DGV.Rows.Add(DGV_TMP.RowCount - 1)
            Else
                DGV.Rows.Add(DGV_TMP.RowCount)
            End If
            For IiRow As Integer = 0 To DGV_TMP.RowCount - 1
                Iiinc = 0
                For IiColumn As Integer = 0 To DGV_TMP.ColumnCount - 1
                    If DGV_TMP.Columns.Item(IiColumn).Visible And (InStr(Deleted_Cols, "'" & IiColumn.ToString & "'") = 0) Then
                        DGV.Item(Iiinc, IiRow).Value = DGV_TMP.Item(IiColumn, IiRow).Value
                        Iiinc += 1
                    End If
                Next
            Next
        End If


    End Sub
    ''' <summary>
    ''' Places the image in the header's top-right corner, inset by 5. A missing path or file skips
    ''' it, and load or draw errors are ignored. Using disposes the image after drawing, which
    ''' releases the file.
    ''' </summary>
    Private Sub Draw_Arm(ByVal e As System.Drawing.Graphics)
        Dim Img As System.Drawing.Image
        Dim R As Rectangle
        R.X = Me.RECT_HEADER.X + Me.RECT_HEADER.Width - W_Arm - 5
        R.Y = Me.RECT_HEADER.Y + 5
        R.Width = W_Arm : R.Height = H_Arm

        If Arm_Path = "" Or Arm_Path = Nothing Then Exit Sub
        If Not System.IO.File.Exists(Arm_Path) Then Exit Sub
        Try
            Img = System.Drawing.Image.FromFile(Arm_Path)
            Using Img
                e.DrawImage(Img, R)
            End Using
        Catch ex As Exception

        End Try
    End Sub


    Private Sub _PrintDocument_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles _PrintDocument.QueryPageSettings

    End Sub

End Class
