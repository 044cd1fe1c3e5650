' Checks date strings and filters keystrokes for numeric text boxes. Each numeric checker takes
' the pending key plus the control's current text, caret and selection, and returns the key to
' accept it or an empty or zero value to refuse it. The string overloads limit digits before and
' after the decimal point separately and ignore comma separators. The Short overloads work on
' character codes and limit only the decimal digits. Select_txt highlights a control and selects
' all its text, and the code-based checkers call it on backspace.
Imports GALVANIX
Imports ComponentFactory.Krypton.Toolkit
Partial Public Class CLS_Main
#Region "Input Validation"

    ''' <summary>
    ''' Reads fixed positions 1-2, 4-5 and 7-8 of a slash-separated value with Val. It starts from
    ''' True and returns False only when one of the checks below fails.
    ''' </summary>
    Public Shared Function is_date(ByRef mdate As String, Optional ByVal ShowError As Boolean = True) As Boolean
        is_date = True

        ' An empty mask, with or without its last field, counts as valid and returns True with no
        ' further checks.
        If (mdate = "  /  /  " Or mdate = "  /  /" Or mdate = "/  /  ") Then
            Exit Function
        End If

        ' Sets False without returning, so the later checks still run. None of them sets True
        ' again, so a zero or blank first field always fails.
        If Val(Left(mdate, 2)) <= 0.0# Then is_date = False
        If Val(Mid(mdate, 4, 2)) > 12 Or Val(Mid(mdate, 4, 2)) < 1 Then
            Return False
        End If
        ' The third field must fall in 1 to 31, whatever the month.
        If Val(Mid(mdate, 7, 2)) > 31 Or Val(Mid(mdate, 7, 2)) < 1 Then
            Return False
        End If
        ' For an eight-character value, Right(mdate, 2) is the same field as Mid(mdate, 7, 2).
        ' Months above 6 cap it at 30, so "99/07/31" fails and "99/06/31" passes.
        If Val(Mid(mdate, 4, 2)) > 6 And Val(Right(mdate, 2)) > 30 Then
            Return False
        End If
    End Function


    ''' <summary>
    ''' t1 is late bound, so it must expose SelectionStart, SelectionLength and BackColor.
    ''' </summary>
    Public Shared Sub Select_txt(ByVal t1 As Object)
        ' Selecting the whole text lets the next typed key replace the entire value. The tint
        ' stays until DeSelect_txt restores white.
        t1.SelectionStart = 0
        t1.SelectionLength = Len(t1.Text)
        t1.BackColor = ColorTranslator.FromOle(&HC0FFC0)
    End Sub
    Public Shared Sub DeSelect_txt(ByVal t1 As Object)
        t1.BackColor = Color.White
    End Sub


    ''' <summary>
    ''' Returns Key as a string to accept it, or "" to refuse it. Tol_adad bounds the digits before
    ''' the point and Tedad_Ashar bounds the digits after it. The tests run in order, and the first
    ''' one that exits decides the result.
    ''' </summary>
    Public Overloads Shared Function Is_number(ByRef Text_Box As RALDATEC_TextBox, ByVal Tol_adad As Integer, ByRef Tedad_Ashar As Integer, ByRef Key As Char, Optional ByVal ShowError As Boolean = True) As String
        ' Key = a Pressed char that we want to test that it is numeric or not
        ' Tol_adad = Righ Side
        ' Tedad_Ashar = Left Side

        Try
            Dim enter As String = Text_Box.Text
            ' Commas are removed so that group separators do not count toward the digit limits.
            enter = Replace(enter, ",", "")
            Is_number = ""
            Dim first_part As Object = ""
            Dim second_part As String = ""
            ' Backspace is accepted before any other test, so deleting is never blocked.
            If Key = Chr(8) Then
                Is_number = Key
                Exit Function
            End If

            If Key = "." And Tedad_Ashar = 0 Then
                ' AGAR tNOGHTE Ja nadashym
                Exit Function
            End If


            ' agar adad bud w ghabl az takmil n selection length dashym
            If Char.IsNumber(Key) And Text_Box.SelectionLength > 0 Then
                Is_number = Key
                Exit Function
            End If

            ' Past this point, Key is a digit or a point.
            If Not (Char.IsNumber(Key)) And Key <> "." And Key <> Chr(8) Then
                Is_number = ""
                Exit Function
            End If
            ' AGAR Noghte nadarad va do sme atashar ast
            If Key = "." And Tedad_Ashar > 0 And InStr(enter, ".") = 0 Then
                ' Bayad Avalin Kara0kter Dar Inja Die Shavad
                If Text_Box.Text = "" Then
                    ' A point typed into an empty box writes "0." itself and refuses the key, so
                    ' the value never starts with a bare point. The caret is placed after the
                    ' point.
                    Text_Box.Text = "0."
                    Text_Box.SelectionStart = 2
                    Is_number = ""
                    Exit Function
                End If

                ' A point typed at the end of the text is accepted. A point typed in the middle
                ' falls through to the limit checks below.
                If Text_Box.SelectionStart = Text_Box.Text.Length Then
                    Is_number = Key
                    Exit Function
                End If

            End If

            '    if selection the hame text ro select kardm
            If Key = "." And Text_Box.SelectionLength = Text_Box.TextLength And Tedad_Ashar > 0 Then

                ' A point typed over the fully selected text replaces everything with "0.".
                Text_Box.Text = "0."
                Text_Box.SelectionStart = 2
                Is_number = ""
                Exit Function
            End If
            ' With no selection this matches only an empty box (0 = 0). A non-empty, fully
            ' selected box already returned at the earlier selection check, so in practice this
            ' accepts the first digit typed into an empty box.
            If Char.IsNumber(Key) And Text_Box.SelectionLength = Text_Box.TextLength Then
                Is_number = Key
                Exit Function
            End If

            If Not (Tedad_Ashar > 0 Or InStr(enter, ".") > 0) Then
                ' Integer-only mode: with Tol_adad 5, "12,345" becomes "12345" of length 5, so a
                ' sixth digit is refused.
                If Len(enter) >= Tol_adad And Key <> Chr(8) Then
                    Exit Function
                End If
            Else
                Dim point_location As Integer = InStr(1, Text_Box.Text, ".")
                Dim cursor_location As Integer = Text_Box.SelectionStart
                If point_location > 0 Then
                    first_part = Replace(Left(Text_Box.Text, point_location - 1), ",", "")
                Else
                    first_part = enter
                End If
                ' With no point, point_location is 0 and second_part holds the whole text. It is
                ' then unused, because the caret test below needs a point.
                second_part = Replace(Right(Text_Box.Text, Text_Box.Text.Length - point_location), ",", "")

                ' SelectionStart is 0-based and InStr is 1-based. For "12.3" the point is at 3, so
                ' a caret at 3 or more checks second_part against Tedad_Ashar, and a caret at 2 or
                ' less (or any caret with no point) checks first_part against Tol_adad.
                If point_location > 0 And cursor_location > point_location - 1 Then
                    ' With Tedad_Ashar 2 and the caret after the point, "12.3" passes on to the
                    ' final check, while "12.34" is refused here.
                    If second_part.Length < Tedad_Ashar Then
                        ' Doros Hast
                    Else
                        Exit Function
                    End If

                Else
                    ' With Tol_adad 2, typing at caret 0 in "12.5" gives first_part "12" of length
                    ' 2, so the key is refused.
                    If first_part.Length >= Tol_adad Then Exit Function
                End If
            End If

            If Char.IsNumber(Key) Or Key = "." Or Key = Chr(8) Then
                ' duplicate noghte
                Dim noghte_number As Integer
                ' Counts the points already in the text, so a second point can be detected.
                For i As Integer = 1 To Len(Text_Box.Text)
                    If Mid(Text_Box.Text, i, 1) = "." Then noghte_number = noghte_number + 1
                Next i

                Dim asharProsakts As Integer
                Dim point_location As Integer
                point_location = InStr(1, Text_Box.Text, ".")
                ' Measures from the point to the end of the text, so the count includes the point
                ' itself.
                If point_location > 0 Then asharProsakts = Len(Mid(Text_Box.Text, point_location, Len(Text_Box.Text)))
                Is_number = Key

                ' And binds tighter than Or, so a second point is refused only for the "." key,
                ' while a leading point refuses any digit or point, and too many decimals refuses
                ' a key typed after the point.
                ' asharProsakts counts the point too: with Tedad_Ashar = 2, "1.23" gives 3 and is
                ' refused, while "1.2" gives 2 and passes.
                If Key = "." And noghte_number = 1 Or Left(Text_Box.Text, 1) = "." Or (asharProsakts > Tedad_Ashar And Text_Box.SelectionStart >= point_location) Then
                    Is_number = ""
                End If
            Else
                Is_number = ""
            End If
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Is_number = ""
        End Try
    End Function

    ''' <summary>
    ''' Same rules as the RALDATEC_TextBox overload, for a plain TextBox.
    ''' </summary>
    Public Overloads Shared Function Is_number(ByRef Text_Box As System.Windows.Forms.TextBox, ByVal Tol_adad As Integer, ByRef Tedad_Ashar As Integer, ByRef Key As Char, Optional ByVal ShowError As Boolean = True) As String
        ' Key = a Pressed char that we want to test that it is numeric or not
        ' Tol_adad = Righ Side
        ' Tedad_Ashar = Left Side

        Try
            Dim enter As String = Text_Box.Text
            enter = Replace(enter, ",", "")
            Is_number = ""
            Dim first_part As Object = ""
            Dim second_part As String = ""
            ' Follows the same ordered tests as the RALDATEC_TextBox overload, reading the same
            ' TextBox members.
            If Key = Chr(8) Then
                Is_number = Key
                Exit Function
            End If

            If Key = "." And Tedad_Ashar = 0 Then
                ' AGAR tNOGHTE Ja nadashym
                Exit Function
            End If


            ' agar adad bud w ghabl az takmil n selection length dashym
            If Char.IsNumber(Key) And Text_Box.SelectionLength > 0 Then
                Is_number = Key
                Exit Function
            End If

            If Not (Char.IsNumber(Key)) And Key <> "." And Key <> Chr(8) Then
                Is_number = ""
                Exit Function
            End If
            ' AGAR Noghte nadarad va do sme atashar ast
            If Key = "." And Tedad_Ashar > 0 And InStr(enter, ".") = 0 Then
                ' Bayad Avalin Kara0kter Dar Inja Die Shavad
                If Text_Box.Text = "" Then
                    ' As above, an empty box receives "0." and the typed point is swallowed.
                    Text_Box.Text = "0."
                    Text_Box.SelectionStart = 2
                    Is_number = ""
                    Exit Function
                End If

                If Text_Box.SelectionStart = Text_Box.Text.Length Then
                    Is_number = Key
                    Exit Function
                End If

            End If

            '    if selection the hame text ro select kardm
            If Key = "." And Text_Box.SelectionLength = Text_Box.TextLength And Tedad_Ashar > 0 Then

                Text_Box.Text = "0."
                Text_Box.SelectionStart = 2
                Is_number = ""
                Exit Function
            End If
            If Char.IsNumber(Key) And Text_Box.SelectionLength = Text_Box.TextLength Then
                Is_number = Key
                Exit Function
            End If

            If Not (Tedad_Ashar > 0 Or InStr(enter, ".") > 0) Then
                If Len(enter) >= Tol_adad And Key <> Chr(8) Then
                    Exit Function
                End If
            Else
                Dim point_location As Integer = InStr(1, Text_Box.Text, ".")
                Dim cursor_location As Integer = Text_Box.SelectionStart
                If point_location > 0 Then
                    first_part = Replace(Left(Text_Box.Text, point_location - 1), ",", "")
                Else
                    first_part = enter
                End If

                ' Commas are stripped from both halves, so separators in the integer part never
                ' count against Tol_adad.
                second_part = Replace(Right(Text_Box.Text, Text_Box.Text.Length - point_location), ",", "")

                If point_location > 0 And cursor_location > point_location - 1 Then
                    If second_part.Length < Tedad_Ashar Then
                        ' Doros Hast
                    Else
                        Exit Function
                    End If
                Else
                    If first_part.Length >= Tol_adad Then Exit Function
                End If
            End If

            If Char.IsNumber(Key) Or Key = "." Or Key = Chr(8) Then
                ' duplicate noghte
                Dim noghte_number As Integer
                For i As Integer = 1 To Len(Text_Box.Text)
                    If Mid(Text_Box.Text, i, 1) = "." Then noghte_number = noghte_number + 1
                Next i

                Dim asharProsakts As Integer
                Dim point_location As Integer
                point_location = InStr(1, Text_Box.Text, ".")
                If point_location > 0 Then asharProsakts = Len(Mid(Text_Box.Text, point_location, Len(Text_Box.Text)))
                Is_number = Key

                ' Final gate: a second point, a leading point, or a key past the decimal limit on
                ' the point's side of the caret turns the result into "".
                If Key = "." And noghte_number = 1 Or Left(Text_Box.Text, 1) = "." Or (asharProsakts > Tedad_Ashar And Text_Box.SelectionStart >= point_location) Then
                    Is_number = ""
                End If
            Else
                Is_number = ""
            End If
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Is_number = ""
        End Try
    End Function

    ''' <summary>
    ''' Works on numeric key codes and returns the code as Short to accept it, or 0 to refuse it.
    ''' mted is the allowed number of decimal characters, compared late-bound.
    ''' </summary>
    Public Overloads Shared Function Is_number(ByRef t As System.Windows.Forms.TextBox, ByRef mted As Object, ByRef key As Object, Optional ByVal ShowError As Boolean = True) As Short

        ' On backspace the whole text is selected and tinted first, so the delete that follows
        ' clears the entire value. The key is then accepted as code 8.
        If key = 8 Then Select_txt(t)
        ' A point (46) when mted is 0 skips the whole body, and the function returns Short's
        ' default of 0.
        If Not (key = 46 And mted = 0) Then
            ' Accepted codes: point 46, digits 48 to 57, Enter 13, backspace 8 and Escape 27.
            If (key = 46) Or (key = 48) Or (key = 49) Or (key = 50) Or (key = 51) Or (key = 52) Or (key = 53) Or (key = 54) Or (key = 55) Or (key = 56) Or (key = 57) _
                  Or key = 13 Or key = 8 Or key = 27 Then
                Dim noghte_number As Integer
                For i As Integer = 1 To Len(t.Text)
                    If Mid(t.Text, i, 1) = "." Then noghte_number = noghte_number + 1
                Next i
                Dim point_location As Integer = InStr(1, t.Text, ".")
                Dim asharProsakts As Integer
                If point_location > 0 Then asharProsakts = Len(Mid(t.Text, point_location, Len(t.Text)))
                Is_number = CShort(key)
                ' The decimal-limit clause applies only to digit codes. With mted 2 and "1.23", a
                ' digit at caret 4 gives asharProsakts 3 > 2 and is refused, while one at caret 1,
                ' before the point, is accepted.
                If key = 46 And noghte_number = 1 Or Left(t.Text, 1) = "." Or (asharProsakts > mted And key >= 48 And key <= 57 And t.SelectionStart >= point_location) Then
                    Is_number = 0
                End If
            Else
                Is_number = 0
            End If
        End If
    End Function

    ''' <summary>
    ''' Applies the same code-based rules to a Krypton grid masked editing control and returns 0 to
    ''' refuse a key.
    ''' </summary>
    Public Shared Function Is_numberMask(ByRef t As KryptonDataGridViewMaskedTextBoxEditingControl, ByRef mted As Object, ByRef key As Object, Optional ByVal ShowError As Boolean = True) As Short

        ' Select_txt is late bound, so it works on this control as it does on a TextBox.
        If key = 8 Then Select_txt(t)
        If Not (key = 46 And mted = 0) Then
            If (key = 46) Or (key = 48) Or (key = 49) Or (key = 50) Or (key = 51) Or (key = 52) Or (key = 53) Or (key = 54) Or (key = 55) Or (key = 56) Or (key = 57) _
                  Or key = 13 Or key = 8 Or key = 27 Then
                Dim noghte_number As Integer
                For i As Integer = 1 To Len(t.Text)
                    If Mid(t.Text, i, 1) = "." Then noghte_number = noghte_number + 1
                Next i
                Dim point_location As Integer = InStr(1, t.Text, ".")
                Dim asharProsakts As Integer
                If point_location > 0 Then asharProsakts = Len(Mid(t.Text, point_location, Len(t.Text)))
                Is_numberMask = CShort(key)
                ' A leading point refuses every code, including Enter and backspace, because that
                ' clause does not test the key.
                If key = 46 And noghte_number = 1 Or Left(t.Text, 1) = "." Or (asharProsakts > mted And key >= 48 And key <= 57 And t.SelectionStart >= point_location) Then
                    Is_numberMask = 0
                End If
            Else
                Is_numberMask = 0
            End If
        End If
    End Function
#End Region


End Class
