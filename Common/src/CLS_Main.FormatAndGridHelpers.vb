' Provides shared helpers for a Windows Forms program. It spells whole numbers as Persian words
' and adds or strips thousands separators. It shows a modal message box and a splash screen,
' empties grids, and applies a shared font and colour set to whole control trees. It attaches
' focus and right-click handlers and paints row numbers or labels into grid row headers.
' REC_SETING_FORM is the shared state: Fill_Seting_Forms copies it from a Frm_Setting instance,
' and Apply_Seting_To_Form reads it, so it must be filled before settings are applied. Most
' methods catch their own exceptions and pass them to ShowError_Handle with the caller's ShowError
' flag.
Imports System.Management
Imports System.Data.SqlClient
Imports System.Security.Cryptography


Partial Public Class CLS_Main

    ''' <summary>
    ''' Builds the words recursively. Each digit-count case splits off the leading group, spells it
    ''' by calling FZS again, and appends the group word. If the remainder is not zero, it is
    ''' spelled after the joining word " و ". Empty or non-numeric input gives the zero word.
    ''' Add_Riyal appends the currency word at the end.
    ''' </summary>
    Public Shared Function FZS(ByVal x As String, Optional ByVal Add_Riyal As Boolean = False, Optional ByVal ShowError As Boolean = True) As String
        Dim adad_Record As String = ""
        Try
            ' Val reads only the leading numeric part, so "1,234" becomes 1 and non-numeric text
            ' becomes zero. Abs discards the sign, so negative amounts are spelled as positive, and
            ' Int drops a fraction, so 1.5 is spelled as 1.
            x = Int(Math.Abs(Val(x))).ToString()
            ' yek is indexed by a single digit 0 to 9. dah is indexed by the ones digit of 10 to
            ' 19. sali is indexed by a tens digit from 2 up, and sed by a hundreds digit from 1
            ' up. The unset slots are never reached by the cases below.
            Dim yek(10) As String
            Dim dah(10) As String
            Dim sali(10) As String
            Dim sed(10) As String
            Dim har As String
            Dim w, s, m, P, d, h As String
            Dim MT As String
            yek(0) = "صفر"
            yek(1) = "يک"
            yek(2) = "دو"
            yek(3) = "سه"
            yek(4) = "چهار"
            yek(5) = "پنج"
            yek(6) = "شش"
            yek(7) = "هفت"
            yek(8) = "هشت"
            yek(9) = "نه"
            dah(0) = "ده"
            dah(1) = "يازده"
            dah(2) = "دوازده"
            dah(3) = "سيزده"
            dah(4) = "چهارده"
            dah(5) = "پانزده"
            dah(6) = "شانزده"
            dah(7) = "هفده"
            dah(8) = "هيجده"
            dah(9) = "نوزده"
            sali(2) = "بيست"
            sali(3) = "سي"
            sali(4) = "چهل"
            sali(5) = "پنجاه"
            sali(6) = "شصت"
            sali(7) = "هفتاد"
            sali(8) = "هشتاد"
            sali(9) = "نود"
            sed(1) = "يکصد"
            sed(2) = "دويست"
            sed(3) = "سيصد"
            sed(4) = "چهارصد"
            sed(5) = "پانصد"
            sed(6) = "ششصد"
            sed(7) = "هفتصد"
            sed(8) = "هشتصد"
            sed(9) = "نه صد"
            ' w and s join the thousands group (s carries a leading space), m the millions group,
            ' P the 10–12 digit group and d the 13–15 digit group.
            w = "هزار"
            s = " هزار"
            m = " ميليون"
            P = "ميليارد"
            d = "تریلیون"
            h = "تریلیارد!"
            MT = ""
            har = CStr(Val(x))
            ' A digit count outside 1 to 15 matches no case, so MT stays empty and only padding is
            ' returned.
            Select Case Len(har)
                Case 1
                    If x <> "" Then MT = yek(CInt(x))
                Case 2
                    ' For 25, the ones digit 5 is non-zero and the tens digit 2 is above 1, so MT
                    ' becomes the joiner plus the word for 5, then sali(2) is put in front. For 13
                    ' the tens digit is 1, so dah(3) replaces MT outright. For 20 only sali(2)
                    ' remains.
                    If Int(CDbl(Right(har, 1))) > 0 And Left(har, 1) > 1 Then
                        MT = " و " & FZS(CStr(Int(CDbl(Right(har, 1)))))
                    End If
                    If Left(har, 1) > 1 Then MT = sali(CInt(Left(har, 1))) & MT
                    If Left(har, 1) = 1 Then MT = dah(CInt(Right(har, 1)))
                Case 3
                    ' For 305, Right gives "05", which is 5 and non-zero, so the joiner and the
                    ' word for 5 follow sed(3). For 300 the remainder is zero and only sed(3) is
                    ' used.
                    If Int(CDbl(Right(har, 2))) > 0 Then MT = " و " & FZS(CStr(Int(CDbl(Right(har, 2)))))
                    MT = sed(CInt(Int(CDbl(Left(har, 1))))) & MT
                Case 4
                    ' For 1200 the last three digits, 200, are spelled after the joiner, and
                    ' FZS("1") plus w is put in front.
                    If Int(CDbl(Right(har, 3))) > 0 Then MT = " و " & FZS(CStr(Int(CDbl(Right(har, 3)))))
                    MT = FZS(CStr(Int(CDbl(Left(har, 1))))) & w & MT
                Case 5
                    If Int(CDbl(Right(har, 3))) > 0 Then MT = " و " & FZS(CStr(Int(CDbl(Right(har, 3)))))
                    MT = FZS(CStr(Int(CDbl(Left(har, 2))))) & w & MT
                Case 6
                    ' A six-digit number whose last five digits are zero, such as 300000, is
                    ' spelled directly as a hundreds word plus s. Otherwise, as for 250000, the
                    ' first three digits are spelled as a whole ("250") before s, and any non-zero
                    ' last three digits follow.
                    If CInt(Right(har, 5)) = 0 Then
                        MT = sed(CInt(Int(CDbl(Left(har, 1))))) & s
                    Else
                        If CInt(Right(har, 3)) > 0 Then
                            MT = " و " & FZS(CStr(CInt(Right(har, 3))))
                        End If
                        MT = FZS(CStr(Int(CDbl(Left(har, 3))))) & s & MT
                    End If
                Case 7
                    ' The 7–9 digit cases split at six digits, so 2,000,005 becomes the word for
                    ' 2, m, the joiner and the word for 5.
                    If CInt(Right(har, 6)) > 0 Then MT = " و " & FZS(CStr(CInt(Right(har, 6))))
                    MT = FZS(CStr(Int(CDbl(Left(har, 1))))) & m & MT
                Case 8
                    If CInt(Right(har, 6)) > 0 Then MT = " و " & FZS(CStr(CInt(Right(har, 6))))
                    MT = FZS(CStr(Int(CDbl(Left(har, 2))))) & m & MT
                Case 9
                    If CInt(Right(har, 6)) > 0 Then MT = " و " & FZS(CStr(CInt(Right(har, 6))))
                    MT = FZS(CStr(Int(CDbl(Left(har, 3))))) & m & MT
                Case 10
                    If CInt(Right(har, 9)) > 0 Then MT = " و " & FZS(CStr(CInt(Right(har, 9))))
                    MT = FZS(CStr(Int(CDbl(Left(har, 1))))) & P & MT
                Case 11
                    If CInt(Right(har, 9)) > 0 Then MT = " و " & FZS(CStr(CInt(Right(har, 9))))
                    MT = FZS(CStr(Int(CDbl(Left(har, 2))))) & P & MT
                Case 12
                    ' From twelve digits on, the remainder text is passed straight to FZS. The
                    ' leading-zero check uses Val, and FZS's own Val call strips those zeros.
                    If Val(Right(har, 9)) > 0 Then MT = " و " & FZS(Right(har, 9))
                    MT = FZS(CStr(Int(CDbl(Left(har, 3))))) & P & MT
                Case 13
                    If Val(Right(har, 12)) > 0 Then MT = " و " & FZS(Right(har, 12))
                    MT = FZS(CStr(Int(CDbl(Left(har, 1))))) & d & MT
                Case 14
                    If Val(Right(har, 12)) > 0 Then MT = " و " & FZS(Right(har, 12))
                    MT = FZS(CStr(Int(CDbl(Left(har, 2))))) & d & MT
                Case 15
                    If Val(Right(har, 12)) > 0 Then MT = " و " & FZS(Right(har, 12))
                    MT = FZS(CStr(Int(CDbl(Left(har, 3))))) & d & MT
            End Select
            ' Nested calls return words already padded with spaces. Wrapping and then replacing
            ' double spaces removes most of the doubled gaps where the pieces meet.
            adad_Record = " " & MT & " "
            adad_Record = Replace(adad_Record, "  ", " ")
            If Add_Riyal = True Then adad_Record = adad_Record & " ريال"
            FZS = adad_Record
        Catch ex As Exception
            ' Any conversion or indexing error ends the spelling with an empty result instead of a
            ' partial one.
            ShowError_Handle(ex, ShowError)
            FZS = ""
        End Try
    End Function

    ''' <summary>
    ''' Only commas are removed, so "1,234,567" becomes "1234567". Other characters are kept.
    ''' </summary>
    Public Shared Function MyVal(ByVal Adad As String, Optional ByVal ShowError As Boolean = True) As String
        Return Replace(Adad, ",", "")
    End Function

    ''' <summary>
    ''' Commas are removed so that Val reads the whole number, then it is regrouped in threes.
    ''' "1234567" gives "1,234,567", and a fraction is rounded, so 1234.56 gives "1,235". The #
    ''' placeholders print nothing for zero, so zero or non-numeric text returns an empty string.
    ''' </summary>
    Public Shared Function MyFormat(ByVal Adad As String, Optional ByVal ShowError As Boolean = True) As String
        Adad = Format(Adad.Replace(",", ""), "")
        Return Format(Val(Adad), "###,###,###")
    End Function

    ''' <summary>
    ''' The shared answer is cleared before the modal dialog opens, so an answer left over from an
    ''' earlier box is never returned. Whatever MY_MSG_BOX_YES_NO holds once ShowDialog returns is
    ''' the result. noe "1" shows a single confirm button; any other value also shows c_no and
    ''' Button1.
    ''' </summary>
    Public Shared Function My_MsgBox(ByVal Mstr As String, ByVal noe As String, Optional ByVal ShowError As Boolean = True) As String
        'براي پيغام نوع يک گزينه نو را استفاده کنید
        MY_MSG_BOX_YES_NO = ""
        Dim MSG_BOX As New Msg_Box()
        With MSG_BOX
            .Label1.Text = Mstr
            If noe = "1" Then
                .c_yes.Text = "تاييد"
                .c_no.Visible = False
                .Button1.Visible = False
            Else
                .c_yes.Text = "بلـي"
                .c_no.Visible = True
                .Button1.Visible = True
            End If
            Beep()
            .ShowDialog()
        End With
        MSG_BOX.Dispose()
        Return (MY_MSG_BOX_YES_NO)
    End Function

    Public Shared Sub MWait(ByVal Show_Splash_Screen As Boolean, Optional ByVal TimeToWait As Integer = 100, Optional ByVal ShowError As Boolean = True)
        ' Static keeps the last splash form between calls, so a call with False can close the one
        ' a previous call with True opened.
        Static sp As SplashScreen1
        If Show_Splash_Screen = True Then
            sp = New SplashScreen1()
            sp.Show()
        ElseIf sp IsNot Nothing Then
            sp.Close()
            sp.Dispose()
        End If
    End Sub

    Public Shared SELECT_COL_1 As String
    Public Shared SELECT_COL_2 As String
    Public Shared SELECT_COL_3 As String
    Public Shared SELECT_COL_4 As String
    Public Shared SELECT_COL_5 As String

    ''' <summary>
    ''' Resets the five shared SELECT_COL values to empty strings.
    ''' </summary>
    Public Shared Sub Clear_Select_Col()
        SELECT_COL_1 = ""
        SELECT_COL_2 = ""
        SELECT_COL_3 = ""
        SELECT_COL_4 = ""
        SELECT_COL_5 = ""

    End Sub

    Public Shared Sub Remove_All_Row_From_DataGridView(ByVal DGV1 As DataGridView, Optional ByVal Remove_Col As Boolean = True, Optional ByVal ShowError As Boolean = True)
        Try
            ' A data-bound DataGridView does not allow Rows.Clear, so the binding is removed
            ' first.
            DGV1.DataSource = Nothing
            DGV1.DataMember = Nothing
            DGV1.Rows.Clear()
            If Remove_Col = True Then Remove_All_Col_From_DataGridView(DGV1, ShowError)
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
        End Try

    End Sub

    Public Shared Sub Remove_All_Col_From_DataGridView(ByVal DGV1 As DataGridView, Optional ByVal ShowError As Boolean = True)
        Try
            DGV1.DataSource = Nothing
            DGV1.DataMember = Nothing
            DGV1.Columns.Clear()
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
        End Try

    End Sub


    ''' <summary>
    ''' Filled by Fill_Seting_Forms and read by Apply_Seting_To_Form for every styled control.
    ''' </summary>
    Public Shared REC_SETING_FORM As STRU_SETTING_FORMS

    Public Shared Sub MaskedTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(sender, MaskedTextBox).BackColor = TEXTBOX_COLOR_LEAVE
    End Sub

    Public Shared Sub MaskedTextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Selecting all text on entry means typing replaces the old value instead of appending to
        ' it.
        CType(sender, MaskedTextBox).SelectAll()
        CType(sender, MaskedTextBox).BackColor = TEXTBOX_COLOR_ENTER
    End Sub

    Public Shared Sub TextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(sender, TextBox).SelectAll()
        CType(sender, TextBox).BackColor = TEXTBOX_COLOR_ENTER
    End Sub

    Public Shared Sub TextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(sender, TextBox).BackColor = TEXTBOX_COLOR_LEAVE
    End Sub

    ''' <summary>
    ''' Borrows the designer fonts and colours of a fresh Frm_Setting. The two grid fonts both come
    ''' from ms_1.
    ''' </summary>
    Private Function Fill_Seting_Forms(Optional ByVal ShowError As Boolean = True) As Boolean
        Try
            Dim FS As New Frm_Setting
            REC_SETING_FORM.Font_Button = FS.cmd_1.Font
            REC_SETING_FORM.Font_Form = FS.Font
            REC_SETING_FORM.Font_Label = FS.l_1.Font
            REC_SETING_FORM.Font_MaskedTextBox = FS.ms_1.Font
            REC_SETING_FORM.Font_Radif_Dgv = FS.ms_1.Font
            REC_SETING_FORM.Font_Row_Dgv = FS.ms_1.Font
            REC_SETING_FORM.Font_TextBox = FS.t_1.Font
            REC_SETING_FORM.RightToLeft_Masked = FS.ms_1.RightToLeft
            REC_SETING_FORM.Scale_Moode_Form = FS.AutoScaleMode
            REC_SETING_FORM.TextAlign = FS.ms_1.TextAlign
            REC_SETING_FORM.Color_BK_Form = FS.BackColor
            Return True
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Styles the control itself first and then each child, depth first. A child's own setting
    ''' therefore overrides anything inherited from a form-level font change.
    ''' </summary>
    Public Shared Sub Set_Seting_Forms(ByVal Ctrl As System.Windows.Forms.Control, Optional ByVal ShowError As Boolean = True)
        Try
            Apply_Seting_To_Form(Ctrl, ShowError)
            If Ctrl.Controls.Count > 0 Then
                For I As Integer = 1 To Ctrl.Controls.Count
                    Set_Seting_Forms(Ctrl.Controls.Item(I - 1), ShowError)
                Next
            End If
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
        End Try
    End Sub

    Public Shared Sub Apply_Seting_To_Form(ByVal C As System.Windows.Forms.Control, Optional ByVal ShowError As Boolean = True)
        Try
            ' A control can match more than one check only in the sense that each block tests a
            ' different type. Form, MaskedTextBox, Button and DataGridView each get their own
            ' fields, and the listed common controls share Font_TextBox.
            If TypeOf C Is System.Windows.Forms.Form Then
                CType(C, System.Windows.Forms.Form).AutoScaleMode = REC_SETING_FORM.Scale_Moode_Form
                CType(C, System.Windows.Forms.Form).Font = REC_SETING_FORM.Font_Form
                CType(C, System.Windows.Forms.Form).BackColor = REC_SETING_FORM.Color_BK_Form
            End If
            If (TypeOf C Is System.Windows.Forms.TextBox) Or (TypeOf C Is System.Windows.Forms.Label) Or (TypeOf C Is System.Windows.Forms.ComboBox) Or (TypeOf C Is System.Windows.Forms.CheckBox) Or (TypeOf C Is System.Windows.Forms.GroupBox) Or (TypeOf C Is System.Windows.Forms.Panel) Or (TypeOf C Is System.Windows.Forms.TreeView) Then
                C.Font = REC_SETING_FORM.Font_TextBox
            End If
            If TypeOf C Is System.Windows.Forms.MaskedTextBox Then
                CType(C, System.Windows.Forms.MaskedTextBox).Font = REC_SETING_FORM.Font_MaskedTextBox
                CType(C, System.Windows.Forms.MaskedTextBox).TextAlign = REC_SETING_FORM.TextAlign
                CType(C, System.Windows.Forms.MaskedTextBox).RightToLeft = REC_SETING_FORM.RightToLeft_Masked
            End If
            If TypeOf C Is System.Windows.Forms.Button Then
                C.Font = REC_SETING_FORM.Font_Button
            End If
            If TypeOf C Is System.Windows.Forms.DataGridView Then
                ' RowTemplate affects rows the grid creates afterwards, so rows already present
                ' keep their font.
                CType(C, System.Windows.Forms.DataGridView).RowTemplate.DefaultCellStyle.Font = REC_SETING_FORM.Font_TextBox
            End If
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
        End Try
    End Sub

    Public Sub Add_Handler_Show_Radif_Dgv(ByVal Ctrl As DataGridView)
        If InStr(Ctrl.Tag, "skip", CompareMethod.Text) = 0 Then
        End If
    End Sub


    ''' <summary>
    ''' Draws the 1-based row number in a right-to-left format. The x position is measured from the
    ''' grid's right edge: with Width 400 and X 55 it is the row's left plus 345. Fnt must be
    ''' supplied; otherwise DrawString throws and the error goes to ShowError_Handle.
    ''' </summary>
    Public Shared Sub DataGrid_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs, Optional ByVal X As Integer = 55, Optional ByVal Fnt As Font = Nothing, Optional ByVal ShowError As Boolean = True)
        Try
            ' Create a drawing format.
            Dim sf As New System.Drawing.StringFormat()
            sf.Alignment = System.Drawing.StringAlignment.Far
            sf.FormatFlags = System.Drawing.StringFormatFlags.DirectionRightToLeft
            Using aFont As New System.Drawing.SolidBrush(CType(sender, DataGridView).RowHeadersDefaultCellStyle.ForeColor)
                '// Draw the row index with the specified drawing font.
                e.Graphics.DrawString((e.RowIndex + 1), Fnt, aFont, e.RowBounds.Location.X + CType(sender, DataGridView).Width - X, e.RowBounds.Location.Y, sf)
            End Using
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
        End Try
    End Sub

    ''' <summary>
    ''' Same as DataGrid_RowPostPaint, except that X is an absolute position from the grid's left
    ''' edge rather than an offset from its right edge.
    ''' </summary>
    Public Shared Sub DataGrid_RowPostPaintEx(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs, Optional ByVal X As Integer = 55, Optional ByVal Fnt As Font = Nothing, Optional ByVal ShowError As Boolean = True)
        Try
            ' Create a drawing format.
            Dim sf As New System.Drawing.StringFormat()
            sf.Alignment = System.Drawing.StringAlignment.Far
            sf.FormatFlags = System.Drawing.StringFormatFlags.DirectionRightToLeft
            Using aFont As New System.Drawing.SolidBrush(CType(sender, DataGridView).RowHeadersDefaultCellStyle.ForeColor)
                '// Draw the row index with the specified drawing font.
                e.Graphics.DrawString((e.RowIndex + 1), Fnt, aFont, X, e.RowBounds.Location.Y, sf)
            End Using
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
        End Try
    End Sub

    ''' <summary>
    ''' PStrings is split on commas, pipes or semicolons, and row i draws item i. "A,B|C" labels
    ''' rows 0 to 2 as A, B and C. Rows past the list, such as row 3, hit the inner Catch and draw
    ''' an empty label. A Nothing PStrings fails at Replace, so nothing is drawn.
    ''' </summary>
    Public Shared Sub DataGrid_RowPostPaintExc(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs, Optional ByVal X As Integer = 55, Optional ByVal Fnt As Font = Nothing, Optional ByVal ShowError As Boolean = True, Optional ByVal PStrings As String = Nothing)
        Try
            Dim Row_Labels As New ArrayList
            PStrings = PStrings.Replace(",", ";").Replace("|", ";")
            Row_Labels.AddRange(PStrings.Split(";"c))
            Dim sf As New System.Drawing.StringFormat()
            sf.Alignment = System.Drawing.StringAlignment.Far
            sf.FormatFlags = System.Drawing.StringFormatFlags.DirectionRightToLeft
            Dim NOE_VAZN As String = ""
            Using aFont As New System.Drawing.SolidBrush(CType(sender, DataGridView).RowHeadersDefaultCellStyle.ForeColor)
                Try
                    NOE_VAZN = Row_Labels.Item(e.RowIndex)
                Catch ex As Exception
                    NOE_VAZN = ""
                End Try
                '// Draw the row index with the specified drawing font.
                e.Graphics.DrawString(NOE_VAZN, Fnt, aFont, X, e.RowBounds.Location.Y, sf)
            End Using
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
        End Try
    End Sub

    ''' <summary>
    ''' Draws S in black at a fixed point during a Paint event. sender must be a DataGridView, and a
    ''' failed cast is not caught here.
    ''' </summary>
    Public Shared Sub WriteTextToDGV(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs, ByVal S As String, ByVal Fonts As Drawing.Font, _
                               ByVal Locations As Drawing.Point)
        Dim sf As New System.Drawing.StringFormat()
        sf.Alignment = System.Drawing.StringAlignment.Far
        sf.FormatFlags = System.Drawing.StringFormatFlags.DirectionRightToLeft
        Using aFont As New System.Drawing.SolidBrush(CType(sender, DataGridView).RowHeadersDefaultCellStyle.ForeColor)
            e.Graphics.DrawString(S, Fonts, System.Drawing.Brushes.Black, Locations, sf)
        End Using
    End Sub

    ''' <summary>
    ''' Overload for RowPostPaint events. It draws the same way, at the given point, for every row
    ''' painted.
    ''' </summary>
    Public Shared Sub WriteTextToDGV(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs, ByVal S As String, ByVal Fonts As Drawing.Font, _
                          ByVal Locations As Drawing.Point)
        Dim sf As New System.Drawing.StringFormat()
        sf.Alignment = System.Drawing.StringAlignment.Far
        sf.FormatFlags = System.Drawing.StringFormatFlags.DirectionRightToLeft
        Using aFont As New System.Drawing.SolidBrush(CType(sender, DataGridView).RowHeadersDefaultCellStyle.ForeColor)
            e.Graphics.DrawString(S, Fonts, System.Drawing.Brushes.Black, Locations, sf)
        End Using
    End Sub

    ''' <summary>
    ''' Creates a Frm_Setting on each call only to borrow ms_1's font. It draws the row number 55
    ''' pixels in from the grid's right edge and disposes the form on both the success and the error
    ''' path.
    ''' </summary>
    Public Shared Function Fun_Set_Radif_Dgv(ByVal Dgv As DataGridView, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) As Boolean
        Dim MFR As New Frm_Setting
        Try
            Using aFont As New System.Drawing.SolidBrush(Dgv.RowHeadersDefaultCellStyle.ForeColor)
                e.Graphics.DrawString((e.RowIndex + 1), MFR.ms_1.Font, aFont, e.RowBounds.Location.X + Dgv.Width - 55, e.RowBounds.Location.Y)
            End Using
            MFR.Dispose()
        Catch ex As Exception
            ShowError_Handle(ex, True)
            MFR.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Handlers are added and never removed, so running this twice on the same tree makes each
    ''' Enter and Leave handler run twice.
    ''' </summary>
    Public Shared Sub Add_Event_TextBox_Enter_And_Leave(ByVal Ctrl As System.Windows.Forms.Control, Optional ByVal Set_Form_Stting As Boolean = True)
        If Set_Form_Stting Then Set_Seting_Forms(Ctrl)
        Add_Handler(Ctrl)
        If Ctrl.Controls.Count > 0 Then
            For I As Integer = 1 To Ctrl.Controls.Count
                Add_Event_TextBox_Enter_And_Leave(Ctrl.Controls.Item(I - 1), Set_Form_Stting)
            Next
        End If
    End Sub

    Private Shared Sub Add_Handler(ByVal Ctrl_To_Clear As Control)
        ' A Tag containing "skip" anywhere, in any letter case, excludes the control. A missing
        ' Tag reads as empty text and is processed. MaskedTextBox does not derive from TextBox, so
        ' only one of the first two branches can match.
        If InStr(Ctrl_To_Clear.Tag, "skip", CompareMethod.Text) = 0 Then
            If TypeOf Ctrl_To_Clear Is TextBox Then
                AddHandler Ctrl_To_Clear.Enter, AddressOf TextBox_Enter
                AddHandler Ctrl_To_Clear.Leave, AddressOf TextBox_Leave
            End If
            If TypeOf Ctrl_To_Clear Is MaskedTextBox Then
                AddHandler Ctrl_To_Clear.Enter, AddressOf MaskedTextBox_Enter
                AddHandler Ctrl_To_Clear.Leave, AddressOf MaskedTextBox_Leave
            End If
            If TypeOf Ctrl_To_Clear Is DataGridView Then
                AddHandler Ctrl_To_Clear.MouseUp, AddressOf DGV_MouseUp
            End If
        End If
    End Sub

    Public Shared Sub DGV_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Only the right button opens the grid menu; left and middle clicks are ignored.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ShowDgMenu(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Converts a 1-based column number to spreadsheet letters in bijective base 26. For 28, (27
    ''' Mod 26) = 1 gives "B", then (28 − 1) \ 26 = 1 gives "A", so the result is "AB". For 26,
    ''' modulo 25 gives "Z" and the dividend drops to 0. Zero or negative input returns an empty
    ''' string.
    ''' </summary>
    Public Shared Function GetExcelColumnName(columnNumber As Integer) As String
        Dim dividend As Integer = columnNumber
        Dim columnName As String = String.Empty
        Dim modulo As Integer

        While (dividend > 0)
            modulo = (dividend - 1) Mod 26
            columnName = System.Convert.ToChar(65 + modulo).ToString() & columnName
            dividend = (dividend - modulo) \ 26
        End While

        Return columnName
    End Function

End Class
