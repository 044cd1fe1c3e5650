' Filters keystrokes for numeric entry in text boxes and grid cells, regroups whole numbers with
' thousands separators, and blanks the controls of a form. The key filters look at the current
' text, caret, selection and pressed key, and return the key to accept it or an empty or zero
' result to drop it, keeping limits on integer and decimal digits. The formatting overloads insert
' commas once the text is longer than three characters and queue an End keystroke. Reset_Control
' walks the control tree depth-first and hands each control to Clear_Control, which clears it
' according to its type.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports ComponentFactory.Krypton.Toolkit
Imports GALVANIX
Partial Public Class CLS_Main

    ''' <summary>
    ''' Returns the key as a string to let it through, or "" to drop it. Tol_adad caps integer
    ''' digits and Tedad_Ashar caps decimal digits. The checks run in order, and the first one that
    ''' matches decides.
    ''' </summary>
    Public Shared Function Is_numberMask(ByRef Text_Box As KryptonDataGridViewMaskedTextBoxEditingControl, ByVal Tol_adad As Integer, ByRef Tedad_Ashar As Integer, ByRef Key As Char, Optional ByVal ShowError As Boolean = True) As String
        Dim res As String
        Try
            Dim txt As String = Text_Box.Text
            txt = Replace(txt, ",", "")
            res = ""
            Dim Pos_nokte As Integer, L_Ashar As Integer
            Dim i As Integer, Ashar As String = "", Sah As Object = "", j As Integer
            Dim Left_Right As Integer
            If Key = vbBack Then  'اگر کلید بک بود آنرا چاپ کن
                res = Key
                Return res
            End If
            ' A decimal point is refused when no decimals are allowed.
            If Key = "." And Tedad_Ashar = 0 Then Return res
            ' A digit typed over a selection is accepted, because it replaces the selected text.
            If Char.IsNumber(Key) And Text_Box.SelectionLength > 0 Then  'اگر یکی از کارکترهای متن انتخاب شده بود
                res = Key : Return res
            ElseIf Not Char.IsNumber(Key) And Key <> "." And Key <> vbBack Then
                res = "" : Return res
            ElseIf Key = "." And Tedad_Ashar > 0 And InStr(txt, ".") = 0 Then
                If Text_Box.Text = "" Then
                    Text_Box.Text = ("0.")
                    Text_Box.SelectionStart = 2
                    res = ""
                    Return res
                End If
                If Text_Box.SelectionStart = Text_Box.Text.Length Then
                    res = Key
                    Return res
                End If
            End If
            ' When the whole text is selected, a dot replaces it with "0." and a digit simply
            ' replaces it.
            If Key = "." And Text_Box.SelectionLength = Text_Box.TextLength And Tedad_Ashar > 0 Then
                Text_Box.Text = "0."
                Text_Box.SelectionStart = 2
                res = ""
                Return res
            ElseIf Char.IsNumber(Key) And Text_Box.SelectionLength = Text_Box.TextLength Then
                res = Key
                Return res
            End If
            ' Integers only and no dot yet: accept while the comma-free length is below Tol_adad.
            ' With Tol_adad 5, "1234" accepts another digit but "12345" does not.
            If Tedad_Ashar <= 0 And InStr(txt, ".") <= 0 Then
                If Len(txt) < Tol_adad Or Key = vbBack Then GoTo Tedad_Rou_Out
                res = "" : GoTo Skip_Addrrr
            End If
            ' Splits the text at the dot into the integer part Sah and the decimal part Ashar.
            ' With no dot, Pos_nokte is 0 and Ashar is the whole text.
            Pos_nokte = InStr(1, Text_Box.Text, ".")
            Left_Right = Text_Box.SelectionStart
            If Pos_nokte > 0 Then
                Sah = Replace(Left(Text_Box.Text, Pos_nokte - 1), ",", "")
            End If
            Ashar = Replace(Right(Text_Box.Text, Text_Box.Text.Length - Pos_nokte), ",", "")
            ' With no dot, Pos_nokte - 1 is -1, so this branch always runs and Tol_adad bounds the
            ' whole text. The ElseIf is reached only when the caret sits before an existing dot.
            If Left_Right > Pos_nokte - 1 Then
                If Ashar.Length < If(Pos_nokte > 0, Tedad_Ashar, Tol_adad) Then GoTo Tedad_Rou_Out
                res = "" : GoTo Skip_Addrrr
            ElseIf Sah.Length >= Tol_adad Then
                res = "" : GoTo Skip_Addrrr
            End If
Tedad_Rou_Out:
            If Char.IsNumber(Key) Or Key = "." Or Key = vbBack Then
SENDkey:
                ' Counts the dots already present into i.
                For j = 1 To Len(Text_Box.Text)
                    If Mid(Text_Box.Text, j, 1) = "." Then
                        i += 1
                    End If
                Next
                Pos_nokte = InStr(1, Text_Box.Text, ".")
                If Pos_nokte > 0 And Text_Box.SelectionStart >= Pos_nokte Then
                    ' L_Ashar counts the dot as well. For "1.25" with the caret at 4 it is 3,
                    ' which exceeds Tedad_Ashar 2, so a third decimal is refused.
                    L_Ashar = Len(Mid(Text_Box.Text, Pos_nokte, Len(Text_Box.Text)))
                End If
                res = Key
                ' And binds tighter than Or, so this refuses a second dot, any text starting with
                ' a dot, or a full decimal part.
                If Key = "." And i = 1 Or Left(Text_Box.Text, 1) = "." Or L_Ashar > Tedad_Ashar Then
                    res = ""
                    GoTo Skip_Addrrr
                End If
            Else
                res = ""
            End If
Skip_Addrrr:
        Catch ex As Exception
            ' Any exception is reported and the key is dropped.
            ShowError_Handle(ex, ShowError)
            res = ""
        End Try
        Return res
    End Function
    ''' <summary>
    ''' Works on key codes: 46 is the dot, 48–57 are digits, and 8, 13 and 27 are passed through. It
    ''' returns the code to accept or 0 to drop. mted caps the decimal digits.
    ''' </summary>
    Public Overloads Shared Function Is_number(ByRef t As RALDATEC_TextBox, ByRef mted As Object, ByRef key As Object, Optional ByVal ShowError As Boolean = True) As Short
        Dim Pos_nokte As Integer, Len_Ashar As Integer

        If key = 8 Then
            Select_txt(t)
        End If
        ' A dot with mted 0 assigns nothing, so the function returns 0.
        If (key = 46 And mted = 0) Then
            'nothing
        ElseIf key = 46 Or key = 48 Or key = 49 Or key = 50 Or key = 51 Or key = 52 Or key = 53 Or key = 54 _
           Or key = 55 Or key = 56 Or key = 57 Or key = 13 Or key = 8 Or key = 27 Then
            Dim n As Integer, j As Integer
            For n = 1 To Len(t.Text)
                If Mid(t.Text, n, 1) = "." Then j += 1
            Next
            Pos_nokte = InStr(1, t.Text, ".")
            If Pos_nokte > 0 Then
                Len_Ashar = Len(Mid(t.Text, Pos_nokte, Len(t.Text)))
            End If
            Is_number = key
            ' Refuses a second dot, a leading dot, or a digit typed after the dot once Len_Ashar
            ' (dot included) exceeds mted. For "3.14" with mted 2, Len_Ashar is 3 and a digit at
            ' caret 4 returns 0.
            If Not ((key = 46 And j = 1) Or Left(t.Text, 1) = "." Or (Len_Ashar > mted And key >= 48 And key <= 57 And t.SelectionStart >= Pos_nokte)) Then
            Else : Is_number = 0
            End If
        Else : Is_number = 0
        End If
    End Function

    Public Overloads Shared Function Is_number(ByVal T As System.Windows.Forms.TextBox, ByVal Tol As Integer)
        Dim Tededoo As String
        ' Adds room for one comma per three digits, so Tol 9 becomes 12. Longer text is returned
        ' unchanged.
        Tol = Tol + Tol \ 3
        If T.Text.Length <= Tol Then
            If T.Text.Length > 3 Then
                ' Queues End so the caret returns to the end after the text is rewritten.
                SendKeys.Send("{END}")
                Tededoo = Format(T.Text.Replace(",", ""), "")
                ' "###,###,###" regroups the number, so "1234" becomes "1,234". Val drops any
                ' decimal part.
                T.Text = Format(Val(Tededoo), "###,###,###")
            End If
        End If
        Return T.Text
    End Function

    Public Overloads Shared Function Is_number(ByVal T As KryptonDataGridViewMaskedTextBoxCell, ByVal Tol As Integer)
        Dim Tededoo As String
        Tol = Tol + Tol \ 3
        ' A Nothing or DBNull value is returned untouched.
        If T.Value Is Nothing OrElse IsDBNull(T.Value) Then Return T.Value
        If T.Value.Length <= Tol Then
            If T.Value.Length > 3 Then
                SendKeys.Send("{END}")
                Tededoo = Format(T.Value.Replace(",", ""), "")
                T.Value = Format(Val(Tededoo), "###,###,###")
            End If
        End If
        Return T.Value
    End Function

    Public Overloads Shared Function Is_number(ByVal T As RALDATEC_TextBox, ByVal Tol As Integer)
        Dim Tededoo As String
        Tol = Tol + Tol \ 3
        If T.Text.Length <= Tol Then
            If T.Text.Length > 3 Then
                SendKeys.Send("{END}")
                Tededoo = Format(T.Text.Replace(",", ""), "")
                T.Text = Format(Val(Tededoo), "###,###,###")
            End If
        End If
        Return T.Text
    End Function

    Public Overloads Shared Function Is_number(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Marks any key other than a digit or backspace as handled so the box ignores it, and
        ' returns that flag.
        If Not (e.KeyChar >= "0" And e.KeyChar <= "9" Or e.KeyChar = vbBack) Then
            e.Handled = True
        End If
        Return e.Handled
    End Function

    ''' <summary>
    ''' With With_Cmbs False, combo boxes keep their selection but their children are still visited.
    ''' A MyDataGrid is cleared itself, but its children are not walked.
    ''' </summary>
    Public Shared Sub Reset_Control(ByVal Ctrl As System.Windows.Forms.Control, Optional ByVal With_Cmbs As Boolean = True, Optional ByVal ShowError As Boolean = True)

        If With_Cmbs = True Then
            Clear_Control(Ctrl)
        ElseIf TypeOf Ctrl Is ComboBox = False Then
            Clear_Control(Ctrl)
        End If
        If TypeOf Ctrl Is MyDataGrid Then Exit Sub
        If Ctrl.Controls.Count > 0 Then
            For i As Integer = 1 To Ctrl.Controls.Count
                Reset_Control(Ctrl.Controls(i - 1), With_Cmbs, ShowError)
            Next
        End If
    End Sub

    Private Shared Sub Clear_Control(ByVal Ctrl_To_Clear As System.Windows.Forms.Control)
        ' A Tag containing "skip" in any case exempts this control, but Reset_Control still visits
        ' its children.
        If InStr(Ctrl_To_Clear.Tag, "skip", CompareMethod.Text) = 0 Then
            If TypeOf Ctrl_To_Clear Is System.Windows.Forms.TextBox Then
                Ctrl_To_Clear.Text = ""
            ElseIf TypeOf Ctrl_To_Clear Is System.Windows.Forms.CheckBox Then
                Dim c As CheckBox = Ctrl_To_Clear
                c.Checked = False
            ElseIf TypeOf Ctrl_To_Clear Is ComponentFactory.Krypton.Toolkit.KryptonCheckBox Then
                Dim c As ComponentFactory.Krypton.Toolkit.KryptonCheckBox = Ctrl_To_Clear
                c.Checked = False
            ElseIf TypeOf Ctrl_To_Clear Is System.Windows.Forms.ComboBox Then
                Dim c As ComboBox = Ctrl_To_Clear
                c.SelectedIndex = -1
            ElseIf TypeOf Ctrl_To_Clear Is GALVANIX.RALDATEC_TextBox Then
                Dim c As GALVANIX.RALDATEC_TextBox = Ctrl_To_Clear
                c.Text = ""
                ' U_Insert_Default is set to False and then back to True, so its setter runs again
                ' after the text is blanked.
                If c.U_Insert_Default = True Then c.U_Insert_Default = False : c.U_Insert_Default = True
            ElseIf TypeOf Ctrl_To_Clear Is RALDATEC_PictureBox Then
                Dim c As RALDATEC_PictureBox = Ctrl_To_Clear
                c.DeletePicture()
            ElseIf TypeOf Ctrl_To_Clear Is System.Windows.Forms.MaskedTextBox Then
                Dim c As MaskedTextBox = Ctrl_To_Clear
                ' A masked box gets the placeholder pattern rather than an empty string.
                c.Text = "__/__/__"
            End If
        End If
    End Sub

End Class
