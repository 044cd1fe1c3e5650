' Shared helpers for Windows Forms data entry: key filters that accept or refuse a typed character
' for numeric text boxes, thousands grouping of numbers, a two-digit-field date check, recursive
' clearing of a form's controls, and spelling an integer out in words. The character filters look
' at the box's current text, caret and selection and return the accepted key, or an empty or zero
' value to refuse it. MyVal and MyFormat convert between the comma-grouped display form and plain
' digits, and FZS expects the plain form. Reset_Control walks the control tree and hands each
' control to Clear_Control, which decides by type what cleared means.
Imports System.Windows.Forms
Public Class CLS_F1
    ''' <summary>
    ''' These are shared, so every form using these helpers sees the same values. TOL_ASHAR is read
    ''' by the string-returning Is_number: when it is zero or less and the text has no dot, only the
    ''' integer length limit applies.
    ''' </summary>
    Public Shared TOL_CODE_KOL, TOL_CODE_MOIN, TOL_CODE_TAFZ, TOL_ADAD, TOL_ASHAR As Integer
    ''' <summary>
    ''' Selects all text and sets a highlight back colour. t1 is untyped and late bound, so any
    ''' control with SelectionStart, SelectionLength, Text and BackColor works.
    ''' </summary>
    Public Shared Sub Select_txt(ByVal t1)
        t1.SelectionStart = 0
        t1.SelectionLength = Len(t1.Text)
        t1.BackColor = Drawing.ColorTranslator.FromOle(12648384)
    End Sub
    ''' <summary>
    ''' Only the white background is restored; the selection made by Select_txt stays.
    ''' </summary>
    Public Shared Sub DeSelect_txt(ByVal t1)
        t1.BackColor = Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Returns Key as a string to accept it, or an empty string to refuse it; any exception also
    ''' refuses. Tol_adad caps integer digits and Tedad_Ashar decimal digits. Commas are stripped
    ''' before lengths are measured. The checks below run in order, and each Exit Try ends the
    ''' decision with whatever str holds at that point.
    ''' </summary>
    Public Shared Function Is_number(ByRef Text_Box As TextBox, ByVal Tol_adad As Integer, ByRef Tedad_Ashar As Integer, ByRef Key As Char) As String
        Dim str As String
        Dim start, dot_place, ashar As Integer
        Dim New_txt As String

        Try
            New_txt = Text_Box.Text
            New_txt = Replace(New_txt, ",", "")
            str = ""
            Dim mtedad_asshar As String, left As Object
            mtedad_asshar = ""
            left = ""
            ' Backspace is accepted before any limit is checked.
            If Key = Chr(8) Then
                str = Key
                Exit Try
            End If
            If Key = "." And Tedad_Ashar = 0 Then
                Exit Try
            End If
            ' A digit that replaces a selection is accepted without length checks, since the
            ' selection shrinks the text first.
            If char.IsNumber(Key) And Text_Box.SelectionLength > 0 Then
                str = Key
                Exit Try
            End If
            If Not char.IsNumber(Key) And Key <> "." And Key <> Chr(8) Then
                str = ""
                Exit Try
            End If
            ' First dot where decimals are allowed: an empty box is filled with "0." and the caret
            ' placed after it, and the key itself is refused so no second dot is added. At the end
            ' of the text the dot is accepted; elsewhere it falls through to the later checks.
            If Key = "." And Tedad_Ashar > 0 And (InStr(New_txt, ".") = 0) Then
                If Text_Box.Text = "" Then
                    Text_Box.Text = "0."
                    Text_Box.SelectionStart() = 2
                    str = ""
                    Exit Try
                ElseIf Text_Box.SelectionStart = Text_Box.Text.Length Then
                    str = Key
                    Exit Try
                End If
            End If
            If Key = "." And Text_Box.SelectionLength = Text_Box.TextLength And Tedad_Ashar > 0 Then
                Text_Box.Text = "0."
                Text_Box.SelectionStart() = 2
                str = ""
                Exit Try
            End If
            ' With nothing selected this also matches an empty box, because both lengths are zero,
            ' so the first digit is accepted.
            If char.IsNumber(Key) And Text_Box.SelectionLength = Text_Box.TextLength Then
                str = Key
                Exit Try
            End If
            ' Integer-only case. With Tol_adad = 5, "12,345" becomes "12345" of length 5, so a
            ' sixth digit is refused, while "1234" goes on to the final check.
            If TOL_ASHAR <= 0 And InStr(New_txt, ".") <= 0 Then
                If Not (Len(New_txt) >= Tol_adad And Key <> Chr(8)) Then GoTo [continue]
                Exit Try
            Else

                ' start is the 1-based position of the dot, or 0 without one. With no dot, start -
                ' 1 is -1, so every caret position counts as past the dot and the whole comma-free
                ' text is measured against Tol_adad.
                start = InStr(1, Text_Box.Text, ".")

                ' If the caret is past the dot, the key goes into the decimal part. It moves on to
                ' the final check only while that part is shorter than Tedad_Ashar.
                Dim leng_ashar As Integer = Text_Box.SelectionStart
                If start > 0 Then
                    left = Replace(Microsoft.VisualBasic.Left(Text_Box.Text, start - 1), ",", "")
                End If
                mtedad_asshar = Replace(Microsoft.VisualBasic.Right(Text_Box.Text, (Text_Box.Text.Length - start)), ",", "")
                If leng_ashar > start - 1 Then
                    If mtedad_asshar.Length < If(start > 0, Tedad_Ashar, Tol_adad) Then GoTo [continue]
                    Exit Try
                End If

                ' Otherwise the key goes into the integer part, which is rejected once it reaches
                ' Tol_adad digits.
                If left.Length >= Tol_adad Then Exit Try
            End If
[continue]:
            If char.IsNumber(Key) Or (Key = ".") Or Key = Chr(8) Then
                ' dot_place counts the dots already present, so a second dot can be refused below.
                For b = 1 To Len(Text_Box.Text)
                    If Mid(Text_Box.Text, b, 1) = "." Then dot_place = dot_place + 1
                Next

                start = InStr(1, Text_Box.Text, ".")
                If start > 0 Then
                    ashar = Len(Mid(Text_Box.Text, start, Len(Text_Box.Text)))
                End If
                str = Key
                ' The limit is checked against the text before the key is added. With Tedad_Ashar
                ' = 2, typing into "1.2" passes (ashar 2) and typing after the dot of "1.23" is
                ' rejected (ashar 3). A second dot, or text that starts with a dot, is also refused.
                If (Key = "." And dot_place = 1) Or (Microsoft.VisualBasic.Left(Text_Box.Text, 1) = ".") Or (ashar > Tedad_Ashar And Text_Box.SelectionStart >= start) Then
                    str = ""
                    Exit Try
                End If

            Else
                str = ""
            End If
        Catch ex As Exception
            str = ""
        End Try
        Return str
    End Function
    ''' <summary>
    ''' Key-code variant: the result is the code to accept or 0 to refuse. Backspace first
    ''' highlights the whole text through Select_txt. A dot when mted is 0 takes the empty branch
    ''' and returns the default 0. Asc(0) to Asc(9) are the digit character codes, because each
    ''' number converts to a one-character string; 13, 8 and 27 (Enter, Backspace, Escape) also
    ''' pass.
    ''' </summary>
    Public Shared Function Is_number(ByRef t As TextBox, ByRef mted As Object, ByRef key As Object) As Short
        If key = 8 Then Select_txt(t)
        If key = Asc(".") And mted = 0 Then
        ElseIf key = Asc(".") Or key = Asc(0) Or key = Asc(1) Or key = Asc(2) Or key = Asc(3) Or key = Asc(4) Or _
        key = Asc(5) Or key = Asc(6) Or key = Asc(7) Or key = Asc(8) Or key = Asc(9) Or key = 13 Or key = 8 Or key = 27 Then
            Dim dot_place, i, ashar As Integer
            For i = 1 To Len(t.Text)
                If Mid(t.Text, i, 1) = "." Then dot_place = dot_place + 1
            Next
            Dim start As Integer = InStr(1, t.Text, ".")
            If start > 0 Then
                ashar = Len(Mid(t.Text, start, Len(t.Text)))
            End If
            Is_number = key
            ' A second dot, text starting with a dot, or a digit at or after the dot once ashar
            ' exceeds mted returns 0. With mted = 2, "4.56" gives ashar 3, so a digit typed after
            ' the dot is refused, but one typed before it is accepted.
            If (key = Asc(".") And dot_place = 1) Or (Microsoft.VisualBasic.Left(t.Text, 1) = ".") Or (ashar > mted And key >= Asc(0) And key <= Asc(9) And t.SelectionStart >= start) Then Is_number = 0
        Else : Is_number = 0
        End If

    End Function
    ''' <summary>
    ''' Reads two-digit fields at positions 1, 4 and 7, as in "03/07/15"; the empty masks count as
    ''' valid. Month must be 1 to 12 and day 1 to 31, and for months 7 to 12 the last two characters
    ''' may not exceed 30: "03/07/31" is False, "03/06/31" is True. A first field of zero or
    ''' non-numeric text also gives False.
    ''' </summary>
    Public Shared Function is_date(ByRef mdate As String) As Boolean
        Dim t As Boolean = True
        If mdate = "  /  /  " Or mdate = "  /  /" Or mdate = "/  /  " Then
        Else
            If Val(Microsoft.VisualBasic.Left(mdate, 2)) <= 0 Then t = False
            If Val(Mid(mdate, 4, 2)) > 12 Or Val(Mid(mdate, 4, 2)) < 1 Then Return False
            If Val(Mid(mdate, 7, 2)) > 31 Or Val(Mid(mdate, 7, 2)) < 1 Then Return False
            If Val(Mid(mdate, 4, 2)) > 6 And Val(Microsoft.VisualBasic.Right(mdate, 2)) > 30 Then Return False
        End If
        is_date = t
    End Function
    ''' <summary>
    ''' Tol is widened by a third to make room for separators, so Tol = 9 allows 12 characters. Only
    ''' texts of 4 to Tol characters are rewritten: "1234567" becomes "1,234,567", a fraction is
    ''' rounded away, and an END keystroke is queued for the focused control so the caret lands
    ''' after the rewrite. Shorter texts are returned unchanged.
    ''' </summary>
    Public Shared Function Is_number(ByVal T As RALDATEC_TextBox, ByVal Tol As Integer) As Object
        Tol = Tol + Tol \ 3

        If T.Text.Length <= Tol AndAlso T.Text.Length > 3 Then
            SendKeys.Send("{END}")
            Dim M As String = Format(T.Text.Replace(",", ""), "")
            T.Text = Format(Val(M), "###,###,###")
        End If

        Return T.Text
    End Function
    ''' <summary>
    ''' Anything other than a digit or Backspace is marked Handled, so the box ignores it; the flag
    ''' is returned to the caller.
    ''' </summary>
    Public Shared Function Is_number(ByVal e As KeyPressEventArgs)
        If Not ((e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = Chr(8)) Then
            e.Handled = True
        End If
        Return e.Handled
    End Function
    ''' <summary>
    ''' Only the form's direct children are visited, so text boxes inside panels or group boxes are
    ''' not reached, unlike with Reset_Control.
    ''' </summary>
    Public Shared Sub Clear_Text(ByVal me1 As Form)

        For Each ctrl As Control In me1.Controls
            If TypeOf ctrl Is RALDATEC_TextBox Then
                ctrl.text = ""
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clears Ctrl first and then, depth first, every control below it. Execept names one control,
    ''' compared without case, that is not cleared itself; its children are still visited and
    ''' cleared. With_Cmbs is passed on unchanged at every level.
    ''' </summary>
    Public Shared Sub Reset_Control(ByVal Ctrl As Control, Optional ByVal With_Cmbs As Boolean = True, Optional ByVal Execept As String = "")

        If (Execept.Trim <> "") Then
            If (Ctrl.Name.ToLower <> Execept.ToLower) Then Clear_Control(Ctrl, With_Cmbs)
        Else : Clear_Control(Ctrl, With_Cmbs)
        End If

        If Ctrl.Controls.Count > 0 Then
            For T_Postion As Integer = 1 To Ctrl.Controls.Count
                Reset_Control(Ctrl.Controls(T_Postion - 1),With_Cmbs, Execept)
            Next
        End If
    End Sub

    Public Shared Sub Clear_Control(ByVal Ctrl_To_Clear As Control, Optional ByVal Clear_Cmbo As Boolean = True)
        ' A Tag containing "skip" in any letter case leaves the control untouched. Only this
        ' control is handled; children are reached through Reset_Control.
        If InStr(Ctrl_To_Clear.Tag, "skip", vbTextCompare) = 0 Then
            ' Non-date text boxes are emptied here. Date-type text boxes fail this test and reach
            ' the final branch, where they get the "__/__/__" mask instead of an empty text.
            If TypeOf Ctrl_To_Clear Is RALDATEC_TextBox AndAlso CType(Ctrl_To_Clear, RALDATEC_TextBox).U_Type_Text <> GALVANIX.Get_Noe._Date AndAlso CType(Ctrl_To_Clear, RALDATEC_TextBox).U_Type_Text <> GALVANIX.Get_Noe._Date_Miladi Then
                Ctrl_To_Clear.Text = ""
            ElseIf TypeOf Ctrl_To_Clear Is CheckBox Then
                Dim Chk_Ctrl As CheckBox
                Chk_Ctrl = Ctrl_To_Clear
                Chk_Ctrl.Checked = False
            ElseIf TypeOf Ctrl_To_Clear Is RALDATEC_ComboBox Then
                If Clear_Cmbo Then
                    Dim Cmb_Ctrl As RALDATEC_ComboBox
                    Cmb_Ctrl = Ctrl_To_Clear
                End If
            ElseIf TypeOf Ctrl_To_Clear Is Label Then
                ' Labels are emptied only when their Tag is not empty, so caption labels keep
                ' their text.
                If CType(Ctrl_To_Clear, Label).Tag <> "" Then Ctrl_To_Clear.Text = ""
            Else
                If TypeOf Ctrl_To_Clear Is RALDATEC_TextBox Then
                    Select Case CType(Ctrl_To_Clear, RALDATEC_TextBox).U_Type_Text
                        Case GALVANIX.Get_Noe._Date
                            Ctrl_To_Clear.Text = "__/__/__"
                        Case GALVANIX.Get_Noe._Date_Miladi
                            Ctrl_To_Clear.Text = "__/__/__"
                        Case GALVANIX.Get_Noe._String
                            Ctrl_To_Clear.Text = ""   'string
                        Case GALVANIX.Get_Noe._Number
                            Ctrl_To_Clear.Text = ""   'Number
                        Case GALVANIX.Get_Noe._Currency
                            Ctrl_To_Clear.Text = ""   'Currency
                    End Select
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' x is ByRef and is overwritten with its Val form, without a fraction. Val stops at the first
    ''' comma, so "1,234" becomes "1". Pass digits without separators, for example via MyVal.
    ''' </summary>
    Public Shared Function FZS(ByRef x As String) As String
        ' The digit count of x, after Fix, picks the case below. Each case spells the leading
        ' group by calling FZS on it, appends a scale word, and joins any nonzero remainder with "
        ' و ", so words are built from the highest group down.
        x = Fix(Val(x)).ToString
        Dim tmp As String
        Dim milarbanj, milarbanm, hezarj, hezarm, basbanj As String
        Dim basbanm, Tabsad(10), Dahj(10), mytext, mtext As String
        Dim Yekanm(10), Dahm(10) As String
        ' Tables indexed by digit, as used below: Dahm for ten to nineteen, Yekanm for single
        ' digits, Dahj for the tens from twenty, Tabsad for the hundreds.
        Dahm(0) = "ده"
        Dahm(1) = "يازده"
        Dahm(2) = "دوازده"
        Dahm(3) = "سيزده"
        Dahm(4) = "چهارده"
        Dahm(5) = "پانزده"
        Dahm(6) = "شانزده"
        Dahm(7) = "هفده"
        Dahm(8) = "هيجده"
        Dahm(9) = "نوزده"
        Yekanm(0) = "صفر"
        Yekanm(1) = "يک"
        Yekanm(2) = "دو"
        Yekanm(3) = "سه"
        Yekanm(4) = "چهار"
        Yekanm(5) = "پنج"
        Yekanm(6) = "شش"
        Yekanm(7) = "هفت"
        Yekanm(8) = "هشت"
        Yekanm(9) = "نه"
        Dahj(2) = "بيست"
        Dahj(3) = "سي"
        Dahj(4) = "چهل"
        Dahj(5) = "پنجاه"
        Dahj(6) = "شصت"
        Dahj(7) = "هفتاد"
        Dahj(8) = "هشتاد"
        Dahj(9) = "نود"
        Tabsad(1) = "يکصد"
        Tabsad(2) = "دويست"
        Tabsad(3) = "سيصد"
        Tabsad(4) = "چهارصد"
        Tabsad(5) = "پانصد"
        Tabsad(6) = "ششصد"
        Tabsad(7) = "هفتصد"
        Tabsad(8) = "هشتصد"
        Tabsad(9) = "نه صد"
        ' Scale words placed after the leading group: hezarj and hezarm for 4 to 6 digits,
        ' milarbanj for 7 to 9, milarbanm for 10 and 11, basbanm for 12, basbanj for 13 to 15.
        hezarj = "هزار"
        hezarm = " هزار"
        milarbanj = " ميليون"
        milarbanm = "ميليارد"
        basbanm = "ميليارد"
        basbanj = "تريليون"
        tmp = ""
        mytext = Val(x)
        ' Example 25: the unit 5 is nonzero and the tens digit above 1, so tmp is the Dahj word
        ' for 2, then the joiner, then FZS("5"). For 10 to 19 the last line of the case replaces
        ' tmp with the Dahm entry.
        Select Case Len(mytext)
            Case 1
                If x <> "" Then tmp = Yekanm(CType(x, Integer))
            Case 2
                If Microsoft.VisualBasic.Int(Microsoft.VisualBasic.Right(mytext, 1)) > 0 And Microsoft.VisualBasic.Left(mytext, 1) > 1 Then
                    Dim mytextad As String = Microsoft.VisualBasic.Int(Microsoft.VisualBasic.Right(mytext, 1))
                   ' A fresh local is passed because x is ByRef and FZS overwrites it.
                   tmp = " و " & FZS(mytextad)
                End If
                If Microsoft.VisualBasic.Left(mytext, 1) > 1 Then tmp = Dahj(Microsoft.VisualBasic.Left(mytext, 1)) & tmp
                If Microsoft.VisualBasic.Left(mytext, 1) = 1 Then tmp = Dahm(Microsoft.VisualBasic.Right(mytext, 1))
            Case 3
                If Microsoft.VisualBasic.Int(Microsoft.VisualBasic.Right(mytext, 2)) > 0 Then
                    Dim mytextad As String = Microsoft.VisualBasic.Int(Microsoft.VisualBasic.Right(mytext, 2))
                    tmp = " و " & FZS(mytextad)
                End If
                tmp = Tabsad(Microsoft.VisualBasic.Int(Microsoft.VisualBasic.Left(mytext, 1))) & tmp
            ' Example 1005: the remainder 5 is nonzero, so tmp becomes the joiner and FZS("5"),
            ' and FZS("1") with hezarj goes in front.
            Case 4
                If Microsoft.VisualBasic.Int(Microsoft.VisualBasic.Right(mytext, 3)) > 0 Then
                    Dim mytextad As String = Microsoft.VisualBasic.Int(Microsoft.VisualBasic.Right(mytext, 3))
                    tmp = " و " & FZS(mytextad)
                End If
                Dim mytextad4 As String = Microsoft.VisualBasic.Int(Microsoft.VisualBasic.Left(mytext, 1))
                tmp = FZS(mytextad4) & hezarj & tmp
            Case 5
                If Microsoft.VisualBasic.Int(Microsoft.VisualBasic.Right(mytext, 3)) > 0 Then
                    Dim mytextad As String = Microsoft.VisualBasic.Int(Microsoft.VisualBasic.Right(mytext, 3))
                    tmp = " و " & FZS(mytextad)
                End If
                Dim mytextad5 As String = Microsoft.VisualBasic.Int(Microsoft.VisualBasic.Left(mytext, 2))
                tmp = FZS(mytextad5) & hezarj & tmp
            Case 6
                ' When the last five digits are zero, as in 300000, the hundreds word takes hezarm
                ' directly with no joiner.
                If CInt(Microsoft.VisualBasic.Right(mytext, 5)) = 0 Then
                    tmp = Tabsad(Microsoft.VisualBasic.Int(Microsoft.VisualBasic.Left(mytext, 1))) & hezarm
                Else
                    If CInt(Microsoft.VisualBasic.Right(mytext, 3)) > 0 Then
                        Dim mytextad As String = CInt(Microsoft.VisualBasic.Right(mytext, 3))
                        tmp = " و " & FZS(mytextad)
                    End If
                    Dim mytextad6 As String = Microsoft.VisualBasic.Int(Microsoft.VisualBasic.Left(mytext, 3))
                    tmp = FZS(mytextad6) & hezarm & tmp
                End If
            ' Seven to nine digits split into a leading group of 1 to 3 digits and a six-digit
            ' remainder: 2500000 gives FZS("2"), milarbanj, the joiner and FZS("500000").
            Case 7
                If CInt(Microsoft.VisualBasic.Right(mytext, 6)) > 0 Then
                    Dim mytextad6 As String = CInt(Microsoft.VisualBasic.Right(mytext, 6))
                    tmp = " و " & FZS(mytextad6)
                End If
                Dim mytextad7 As String = Microsoft.VisualBasic.Int(Microsoft.VisualBasic.Left(mytext, 1))
                tmp = FZS(mytextad7) & milarbanj & tmp
            Case 8
                If CInt(Microsoft.VisualBasic.Right(mytext, 6)) > 0 Then
                    Dim mytextad6 As String = CInt(Microsoft.VisualBasic.Right(mytext, 6))
                    tmp = " و " & FZS(mytextad6)
                End If
                Dim mytextad8 As String = Microsoft.VisualBasic.Int(Microsoft.VisualBasic.Left(mytext, 2))
                tmp = FZS(mytextad8) & milarbanj & tmp
            Case 9
                If CInt(Microsoft.VisualBasic.Right(mytext, 6)) > 0 Then
                    Dim mytextad6 As String = CInt(Microsoft.VisualBasic.Right(mytext, 6))
                    tmp = " و " & FZS(mytextad6)
                End If
                Dim mytextad9 As String = Microsoft.VisualBasic.Int(Microsoft.VisualBasic.Left(mytext, 3))
                tmp = FZS(mytextad9) & milarbanj & tmp
            Case 10
                If CInt(Microsoft.VisualBasic.Right(mytext, 9)) > 0 Then
                    Dim mytextad6 As String = CInt(Microsoft.VisualBasic.Right(mytext, 9))
                    tmp = " و " & FZS(mytextad6)
                End If
                Dim mytextad10 As String = Microsoft.VisualBasic.Int(Microsoft.VisualBasic.Left(mytext, 1))
                tmp = FZS(mytextad10) & milarbanm & tmp
            Case 11
                If CInt(Microsoft.VisualBasic.Right(mytext, 9)) > 0 Then
                    Dim mytextad6 As String = CInt(Microsoft.VisualBasic.Right(mytext, 9))
                    tmp = " و " & FZS(mytextad6)
                End If
                Dim mytextad11 As String = Microsoft.VisualBasic.Int(Microsoft.VisualBasic.Left(mytext, 2))
                tmp = FZS(mytextad11) & milarbanm & tmp
            Case 12
                If Val(Microsoft.VisualBasic.Right(mytext, 9)) > 0 Then
                    Dim mytextad6 As String = Microsoft.VisualBasic.Right(mytext, 9)
                    tmp = " و " & FZS(mytextad6)
                End If
                Dim mytextad12 As String = Microsoft.VisualBasic.Int(Microsoft.VisualBasic.Left(mytext, 3))
                tmp = FZS(mytextad12) & basbanm & tmp
            Case 13
                ' A 12-digit remainder can exceed the Integer range, so Val is used for the test
                ' and the raw digits, leading zeros included, are passed on; the callee's
                ' Fix(Val(x)) then drops those zeros.
                If Val(Microsoft.VisualBasic.Right(mytext, 12)) > 0 Then
                    Dim mytextad6 As String = Microsoft.VisualBasic.Right(mytext, 12)
                    tmp = " و " & FZS(mytextad6)
                End If
                Dim mytextad13 As String = Microsoft.VisualBasic.Int(Microsoft.VisualBasic.Left(mytext, 1))
                tmp = FZS(mytextad13) & basbanj & tmp
            Case 14
                If Val(Microsoft.VisualBasic.Right(mytext, 12)) > 0 Then
                    Dim mytextad6 As String = Microsoft.VisualBasic.Right(mytext, 12)
                    tmp = " و " & FZS(mytextad6)
                End If
                Dim mytextad14 As String = Microsoft.VisualBasic.Int(Microsoft.VisualBasic.Left(mytext, 2))
                tmp = FZS(mytextad14) & basbanj & tmp
            Case 15
                If Val(Microsoft.VisualBasic.Right(mytext, 12)) > 0 Then
                    Dim mytextad6 As String = Microsoft.VisualBasic.Right(mytext, 12)
                    tmp = " و " & FZS(mytextad6)
                End If
                Dim mytextad15 As String = Microsoft.VisualBasic.Int(Microsoft.VisualBasic.Left(mytext, 3))
                tmp = FZS(mytextad15) & basbanj & tmp
        End Select
        ' Padding with a space on each side and replacing each pair of spaces by one lets nested
        ' results join without doubled gaps. A digit count not listed above, such as more than 15,
        ' leaves tmp empty and gives a single space.
        mtext = " " & tmp & " "
        mtext = Replace(mtext, "  ", " ")
        FZS = mtext
    End Function

    ''' <summary>
    ''' True for RALDATEC_TextBox and RALDATEC_ComboBox, False for CheckBox and every other type,
    ''' and False for any control whose Tag contains "skip".
    ''' </summary>
    Public Shared Function Check_Control(ByVal Ctrl As Control) As Boolean

        Dim Is_Check_able As Boolean = False
        If InStr(Ctrl.Tag, "skip", vbTextCompare) = 0 Then
            If TypeOf Ctrl Is RALDATEC_TextBox Then
                Is_Check_able = True
            End If
            If TypeOf Ctrl Is CheckBox Then
                Is_Check_able = False
            End If
            If TypeOf Ctrl Is RALDATEC_ComboBox Then
                Is_Check_able = True
            End If
        End If
        Return Is_Check_able
  

    End Function
    ''' <summary>
    ''' Only commas are removed and the result stays text: "1,234.50" becomes "1234.50", ready for
    ''' Val or FZS.
    ''' </summary>
    Public Shared function MyVal(ByVal Adad As String) As String
        Dim M As String = Replace(Adad, ",", "")
        Return M
    End Function
    ''' <summary>
    ''' "1234567" and "1,234,567" both give "1,234,567". The pattern has no decimal places, so a
    ''' fraction is rounded away, and zero formats as an empty string because every digit
    ''' placeholder is optional.
    ''' </summary>
    Public Shared Function MyFormat(ByVal Adad As String) As String
        Adad = Format(Adad.Replace(",", ""), "")
        Return Format(Val(Adad), "###,###,###")
    End Function
End Class
