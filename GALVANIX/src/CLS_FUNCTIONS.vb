Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Globalization

''' <summary>
''' Every member is Shared, so no instance is needed.
''' </summary>
Public Class CLS_FUNCTIONS

#Region "API"

    Public Declare Function ActivateKeyboardLayout Lib "user32" (ByVal HKL As Integer, ByVal flags As Integer) As Integer
    Public Declare Function GetKeyboardLayout Lib "user32" (ByVal dwLayout As Integer) As Integer
    Public Const KLF_REORDER As Short = &H8S

#End Region


    Public Shared Function Is_number(ByRef Text_Box As TextBox, ByVal Tol_adad As Integer, ByRef Tedad_Ashar As Integer, ByRef Key As Char) As String 'TOL VAGHFE ( | ) VAGHTI 18 AST KE METON VAGHTI BE SORTAI KE EGHAM OFOFAT ADAD PAS AZ TOL BASHAD BA PAK SHODAN KELID BACKSPACAE METON EGHAM BEYSHTAR AZ 18 RHAM VARED SHAVAD

        Dim AfterPoint As Integer
        Dim pospoint As Integer
        Dim Str As String = Text_Box.Text
        Str = Replace(Str, ",", "") 'HZF KAMAHA
        Is_number = ""
        'agVAR BE SAKHTE MOZE KALID ( " " ) BACKSPACE BAD SHI MIKONED
        If Key = Chr(8) Then
            Is_number = Key
            Exit Function
        End If
        'agVAR KALAID ( . ) BASHAD ASHAR NEDAREM DOBAR NMAYESH DE ( / ) REGHERMOMKEM HAST KE BAEZ KARF ( . ) NISH M1DD
        If Key = "." And Tedad_Ashar = 0 Then
            Exit Function
        End If
        'AGAR ADS ZADE BASHAD B ( KLICHERD ) ADAD MIZNIM SGKHE BA400 MORADEMAN(0)ESH FHMAND
        If Char.IsNumber(Key) And Text_Box.SelectionLength > 0 Then
            Return Key
        End If
        'AGAR VARED SHODE GHALEB ( 1 ) BASHD 0 HARTON ( VARED ) BASHD.
        If Key = "." And Text_Box.Text = "" And Tedad_Ashar > 0 Then
            ' The text is written directly and "" is returned, so the caller must drop the typed
            ' dot or the box ends up with "0..".
            Text_Box.Text = "0."
            Text_Box.SelectionStart = 2
            Exit Function
        End If
        'agAR HMAH TEXT ENTEKHAB BSHAD. 0 HARTON ( VARED ) BASHD.
        If Key = "." And Text_Box.SelectionLength = Text_Box.TextLength And Tedad_Ashar > 0 Then
            Text_Box.Text = "0."
            Text_Box.SelectionStart = 2
            Exit Function
        End If
        'BARASI BL4 AZ HADE GHAB MTON EGHAM VARED SHA HETA BACK SPACE BA ASHAR KAMETR AZ TOL
        If Len(Str) >= Tol_adad Then
            If Key <> Chr(8) Then
                Exit Function
            End If

        End If
        If Char.IsNumber(Key) Or Key = "." Or Key = Chr(8) Then 'VARED SHODAN NEGATIVE VAGHTI (-) KARID
            'AGAR NAGH ZDE BASHAD BESH3 BA400 MORADEMAN(0)ESH FHMAND
            Dim Point_Count As Integer = 0
            For i As Integer = 1 To Len(Text_Box.Text)
                If Mid(Text_Box.Text, i, 1) = "." Then
                    Point_Count = Point_Count + 1
                End If
            Next
            'AGAR FGT 1 CHER ( . ) NABASHD MEMKEN NIST VARED SHODE BASHD.
            pospoint = InStr(1, Text_Box.Text, ".")
            If pospoint > 0 Then
                ' AfterPoint counts the dot as well as the digits after it, and it is measured
                ' before the new key is added. With Tedad_Ashar 2, "12." gives 1 and "12.3" gives
                ' 2, so both accept a key. "12.34" gives 3 and a key typed after the dot is refused,
                ' which caps the decimals at Tedad_Ashar.
                AfterPoint = Len(Mid(Text_Box.Text, pospoint, Len(Text_Box.Text)))
            End If
            'AGR A3DAD VAREDISHDE BS4 NBASHD BA ASHAR KAMETR AZTOL
            Is_number = Key
            'AGR ASHAR VARED SHODEH BIST4R AZ VOL MOKEM BOD
            If Key = "." And Point_Count = 1 Or Left(Text_Box.Text, 1) = "." Or (AfterPoint > Tedad_Ashar And Text_Box.SelectionStart >= pospoint) Then
                Is_number = ""
                Exit Function
            End If

        Else
            Is_number = ""
        End If

    End Function

    Public Shared Function Is_number(ByVal e As System.Windows.Forms.KeyPressEventArgs, ByRef Text_Box As RALDATEC_TextBox, ByVal Tol_adad As Integer, ByRef Tedad_Ashar As Integer, ByRef Key As Char) As String 'TOL VAGHFE ( | ) VAGHTI 18 AST KE METON VAGHTI BE SORTAI KE EGHAM OFOFAT ADAD PAS AZ TOL BASHAD BA PAK SHODAN KELID BACKSPACAE METON EGHAM BEYSHTAR AZ 18 RHAM VARED SHAVAD

        Dim AfterPoint As Integer
        Dim pospoint As Integer
        Dim Str As String = Text_Box.Text
        Str = Replace(Str, ",", "") 'HZF KAMAHA
        Is_number = ""
        'agVAR BE SAKHTE MOZE KALID ( " " ) BACKSPACE BAD SHI MIKONED
        If Key = Chr(8) Then
            Is_number = Key
            Return e.Handled
        End If
        'agVAR KALAID ( . ) BASHAD ASHAR NEDAREM DOBAR NMAYESH DE ( / ) REGHERMOMKEM HAST KE BAEZ KARF ( . ) NISH M1DD
        If Key = "." And Tedad_Ashar = 0 Then
            e.Handled = True
            Exit Function
        End If
        'AGAR ADS ZADE BASHAD B ( KLICHERD ) ADAD MIZNIM SGKHE BA400 MORADEMAN(0)ESH FHMAND
        If Char.IsNumber(Key) And Text_Box.SelectionLength > 0 Then
            Return e.Handled
        End If

        'AGAR NEGATIVEBOD HR CHI ADRZ DELHAH MISHE
        If Key = "-" And Text_Box.Text = "" Then
            Return e.Handled

        End If
        'AGAR VARED SHODE GHALEB ( 1 ) BASHD 0 HARTON ( VARED ) BASHD.
        If Key = "." And Text_Box.Text = "" And Tedad_Ashar > 0 Then
            ' Only "0" is written here and e.Handled stays False, so the box still inserts the
            ' typed dot after the 0 to give "0.".
            Text_Box.Text = "0"
            Text_Box.SelectionStart = 2
            Return e.Handled
        End If
        'en VAGHTI NEXTIVE STT VARED KARDE BAD (-.)GHALEB ( 1 ) BASHD 0 HARTON ( VARED ) BASHD.
        If Key = "." And Text_Box.Text = "-" And Tedad_Ashar > 0 Then
            Text_Box.Text = "-0"
            Text_Box.SelectionStart = 3
            Return e.Handled
        End If

        'agAR HMAH TEXT ENTEKHAB BSHAD. 0 HARTON ( VARED ) BASHD.
        If Key = "." And Text_Box.SelectionLength = Text_Box.TextLength And Tedad_Ashar > 0 Then
            Text_Box.Text = "0"
            Text_Box.SelectionStart = 2
            Return e.Handled
        End If
        'BARASI BL4 AZ HADE GHAB MTON EGHAM VARED SHA HETA BACK SPACE BA ASHAR KAMETR AZ TOL
        If Len(Str) >= Tol_adad Then
            If Key <> Chr(8) Then
                e.Handled = True
            End If

        End If
        If Char.IsNumber(Key) Or Key = "." Or Key = Chr(8) Then 'VARED SHODAN NEGATIVE VAGHTI (-) KARID
            'AGAR NAGH ZDE BASHAD BESH3 BA400 MORADEMAN(0)ESH FHMAND
            Dim Point_Count As Integer = 0
            For i As Integer = 1 To Len(Text_Box.Text)
                If Mid(Text_Box.Text, i, 1) = "." Then
                    Point_Count = Point_Count + 1
                End If
            Next
            'AGAR FGT 1 CHER ( . ) NABASHD MEMKEN NIST VARED SHODE BASHD.
            pospoint = InStr(1, Text_Box.Text, ".")
            If pospoint > 0 Then
                AfterPoint = Len(Mid(Text_Box.Text, pospoint, Len(Text_Box.Text)))
            End If
            'AGR A3DAD VAREDISHDE BS4 NBASHD BA ASHAR KAMETR AZTOL
            Is_number = Key
            'AGR ASHAR VARED SHODEH BIST4R AZ VOL MOKEM BOD
            If Key = "." And Point_Count = 1 Or Left(Text_Box.Text, 1) = "." Or (AfterPoint > Tedad_Ashar And Text_Box.SelectionStart >= pospoint) Then
                e.Handled = True
            End If

        Else
            e.Handled = True
        End If

    End Function

    Public Shared Function Is_number(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        With e
            ' Only ASCII 0-9 pass here, whereas Char.IsNumber in the other overloads also accepts
            ' digits from other scripts.
            If Not (.KeyChar >= "0" And .KeyChar <= "9" Or .KeyChar = vbBack Or .KeyChar = "." Or .KeyChar = "-") Then
                .Handled = True
            Else
                Return .Handled
            End If
        End With
        Return e.Handled
    End Function

    Public Shared Function MyVal(ByVal Adad As String) As String
        Adad = Replace(Adad, ",", "")
        Return Adad
    End Function

    Public Shared Function MyFormat(ByVal Adad As String) As String
        Adad = Format(Adad.Replace(",", ""), "")
        ' Val reads up to the first non-numeric character. Every placeholder is #, so 0 comes back
        ' as "" and any fraction is rounded away, e.g. "1234567.6" gives "1,234,568".
        MyFormat = Format(Val(Adad), "###,###,###")
        Return MyFormat
    End Function

    Public Shared Function Is_number(ByVal T As Object, ByVal Tol As Integer)
        Dim HMI, Ln As Integer
        HMI = T.SelectionStart
        Ln = T.Text.Length
        ' "#,#" also turns 0 into "". The caret is moved by the change in length to follow the
        ' separators inserted or removed.
        T.Text = Val(MyVal(T.Text)).ToString("#,#")
        HMI = HMI + T.Text.Length - Ln
        T.SelectionStart = Math.Max(0, HMI)

        Return T.Text
    End Function

    Public Shared Function Chek_Date(ByVal Mask_Date As System.Windows.Forms.Control, Optional ByVal Focus As Boolean = True, Optional ByVal Noe As Get_Noe = Get_Noe._Date) As Boolean


        Try
            Dim Time_Str As String = Mid(Mask_Date.Text, 3, 8)
            Dim Date_Str As String = Mid(Mask_Date.Text, 1, 8)
            ' _Date and _Date_Time read "yy/mm/dd" from character 1. The year-prefixed types skip
            ' the first two year digits and read characters 3-10.
            If is_date(IIf(Noe = Get_Noe._Date Or Noe = Get_Noe._Date_Time, Mid(Mask_Date.Text, 1, 8), Mid(Mask_Date.Text, 3, 8))) = False Then
                MsgBox("تاريخ وارد شده معتبر نمي باشد", MsgBoxStyle.Exclamation, "")
                If Focus Then Mask_Date.Focus()
                Return False
            Else
                Set_Ok_Date(Mask_Date, Noe)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Shared Function Chek_Date(ByVal Mask_Date As System.Windows.Forms.MaskedTextBox, Optional ByVal Focus As Boolean = True, Optional ByVal Noe As Get_Noe = Get_Noe._Date) As Boolean
        Try
            Dim Time_Str As String = Mid(Mask_Date.Text, 3, 8)
            Dim Date_Str As String = Mid(Mask_Date.Text, 1, 8)
            If is_date(IIf(Noe = Get_Noe._Date Or Noe = Get_Noe._Date_Time, Mid(Mask_Date.Text, 1, 8), Mid(Mask_Date.Text, 3, 8))) = False Then
                MsgBox("تاريخ وارد شده معتبر نمي باشد", MsgBoxStyle.Exclamation, "")
                If Focus Then Mask_Date.Focus()
                Return False
            Else
                Set_Ok_Date(Mask_Date, Noe)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Shared Function Is_Free_Date(ByVal MDATE As String, Optional ByVal Noe As Get_Noe = Get_Noe._Date) As Boolean
        ' An empty mask trims down to "/  /".
        If Trim(MDATE) = "/  /" And Mid(MDATE, 4, 2).Trim = "" Then Return True Else Return False
    End Function

    Public Shared Function Add_Zeroo(ByVal N As Integer) As String
        If N < 10 Then
            Return "0" & N
        Else
            Return N
        End If
    End Function

    Public Shared Sub Set_Ok_Date(ByVal MSK As System.Windows.Forms.Control, Optional ByVal Noe As Get_Noe = Get_Noe._Date)
        Dim STR As String = MSK.Text
        If Not is_date(STR) Or Is_Free_Date(STR) Then Exit Sub
        Select Case Noe
            Case Get_Noe._Date
                ' Each two-character field is run through Val and padded again, so "3 /7 /9 "
                ' becomes "03/07/09".
                STR = Add_Zeroo(Val(Mid(STR, 1, 2))) & "/" & Add_Zeroo(Val(Mid(STR, 4, 2))) & "/" & Add_Zeroo(Val(Mid(STR, 7, 2)))
                MSK.Text = STR
            Case Get_Noe._Date_Time
                STR = Add_Zeroo(Val(Mid(STR, 1, 2))) & "/" & Add_Zeroo(Val(Mid(STR, 4, 2))) & "/" & Add_Zeroo(Val(Mid(STR, 7, 2)))
                ' The "hh:mm" part after the date is copied unchanged.
                STR = STR & Mid(MSK.Text, 10, 5)
                MSK.Text = STR
            Case Get_Noe._Date_Time_Year
                STR = Add_Zeroo(Val(Mid(STR, 3, 2))) & "/" & Add_Zeroo(Val(Mid(STR, 6, 2))) & "/" & Add_Zeroo(Val(Mid(STR, 9, 2)))
                STR = STR & Mid(MSK.Text, 12, 5)
                ' The first two year digits are put back in front of the rebuilt "yy/mm/dd".
                STR = Left(MSK.Text, 2) & STR
                MSK.Text = STR
            Case Get_Noe._Date_Year
                STR = Add_Zeroo(Val(Mid(STR, 3, 2))) & "/" & Add_Zeroo(Val(Mid(STR, 6, 2))) & "/" & Add_Zeroo(Val(Mid(STR, 9, 2)))
                MSK.Text = Left(MSK.Text, 2) & STR
        End Select
    End Sub

    Public Shared Function Set_Ok_Date(ByVal STR As String, Optional ByVal Noe As Get_Noe = Get_Noe._Date) As String
        If Not is_date(STR) Or Is_Free_Date(STR) Then Return ""
        STR = Add_Zeroo(Val(Mid(STR, 1, 2))) & "/" & Add_Zeroo(Val(Mid(STR, 4, 2))) & "/" & Add_Zeroo(Val(Mid(STR, 7, 2)))
        Return STR
    End Function

    Public Shared Function Is_Time(ByVal S As System.Windows.Forms.Control, Optional ByVal Show_MsgBox As Boolean = True, Optional ByVal Set_Focus As Boolean = True, Optional ByVal Noe As Get_Noe = Get_Noe._Time) As Boolean
        Try
            ' These lines run for every Noe, so text without a colon makes Left get -1, lands in
            ' the Catch and returns False, even for Case Else.
            Dim h As String = Left(S.Text, InStr(S.Text, ":") - 1)
            Dim m As String = Right(S.Text, InStr(S.Text, ":") - 1)

            Select Case Noe
                Case Get_Noe._Date_Time
                    h = "" : m = ""
                    h = Mid(S.Text, 10, 2)
                    m = Mid(S.Text, 13, 2)

                Case Get_Noe._Date_Time_Year
                    h = "" : m = ""
                    h = Mid(S.Text, 12, 2)
                    m = Mid(S.Text, 15, 2)

                Case Get_Noe._Time
                    h = Left(S.Text, InStr(S.Text, ":") - 1)
                    m = Right(S.Text, InStr(S.Text, ":") - 1)
                Case Else
                    Return True
            End Select


            ' Both bounds are inclusive, so hour 24 and minute 60 pass. For "12:30" the values are
            ' h "12" and m "30".
            If Val(h) > 24 Or Val(h) < 0 Or Val(m) > 60 Or Val(m) < 0 Then
                If Show_MsgBox Then MsgBox("ساعت معتبر نمي باشد", MsgBoxStyle.Information, "")
                If Set_Focus Then S.Focus()
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Function Is_Time(ByVal S As System.Windows.Forms.MaskedTextBox, Optional ByVal Show_MsgBox As Boolean = True, Optional ByVal Set_Focus As Boolean = True, Optional ByVal Noe As Get_Noe = Get_Noe._Time) As Boolean
        Try
            Dim h As String = Left(S.Text, InStr(S.Text, ":") - 1)
            Dim m As String = Right(S.Text, InStr(S.Text, ":") - 1)

            Select Case Noe
                Case Get_Noe._Date_Time
                    h = "" : m = ""
                    h = Mid(S.Text, 10, 2)
                    m = Mid(S.Text, 13, 2)

                Case Get_Noe._Date_Time_Year
                    h = "" : m = ""
                    h = Mid(S.Text, 12, 2)
                    m = Mid(S.Text, 15, 2)

                Case Get_Noe._Time
                    h = Left(S.Text, InStr(S.Text, ":") - 1)
                    m = Right(S.Text, InStr(S.Text, ":") - 1)
                Case Else
                    Return True
            End Select

            If Val(h) > 24 Or Val(h) < 0 Or Val(m) > 60 Or Val(m) < 0 Then
                If Show_MsgBox Then MsgBox("ساعت معتبر نمي باشد", MsgBoxStyle.Information, "")
                If Set_Focus Then S.Focus()
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#Region ""

    Public Shared Function is_date(ByRef mdate As String, Optional ByVal Noe As Get_Noe = Get_Noe._Date) As Boolean
        is_date = True
        ' A blank mask counts as a valid date.
        If mdate = "  /  /  " Or mdate = "  /  /" Or mdate = "/  /  " Then Return True

        '1391/25/25
        If Val(Left(mdate, 2)) <= 0 Then
            is_date = False
        End If


        If Val(Mid(mdate, 4, 2)) > 12 Or Val(Mid(mdate, 4, 2)) < 1 Then Return False '1391/07/07
        If Val(Mid(mdate, 7, 2)) > 31 Or Val(Mid(mdate, 7, 2)) < 1 Then Return False '1391/07/31

        ' Months 7-12 are limited to 30 days, e.g. "91/07/31" is refused. Months 1-6 keep the
        ' 31-day limit.
        If Val(Mid(mdate, 4, 2)) > 6 And Val(Right(mdate, 2)) > 30 Then Return False


        Return is_date

    End Function

    Public Shared Function f_date(ByVal week As Boolean, Optional ByVal Show_Sal_Kamel As Boolean = False)
        Dim Pc As New System.Globalization.PersianCalendar
        Dim Now_Date As Date = Date.Now
        Dim y As Integer = Pc.GetYear(Now_Date)
        Dim M As Integer = Pc.GetMonth(Now_Date)
        Dim D As Integer = Pc.GetDayOfMonth(Now_Date)

        Dim str As Object

        ' With Show_Sal_Kamel False only the last two digits of the Persian year are kept. Month
        ' and day are padded to two digits.
        str = IIf(week = True, d_o_w(Weekday(Today, FirstDayOfWeek.Sunday)), "") & IIf(Show_Sal_Kamel = True, y, Right(y, 2)) & "/" + IIf(Len(Trim(M)) = 1, "0" & Trim(M), Trim(M)) + "/" + IIf(Len(Trim(D)) = 1, "0" & Trim(D), Trim(D))
        Return str

    End Function

    ''' <summary>
    ''' The numbering follows Weekday with FirstDayOfWeek.Sunday: 1 is Sunday and 7 is Saturday.
    ''' Anything else returns the fallback text.
    ''' </summary>
    Public Shared Function d_o_w(ByVal r_o As Integer) As String
        Select Case r_o
            Case Is = 1
                Return " يك شنبــه "
            Case Is = 2
                Return " دو شنبــه "
            Case Is = 3
                Return " سه شنبــه "
            Case Is = 4
                Return " چهارشنبـه "
            Case Is = 5
                Return " پنج شنبـه "
            Case Is = 6
                Return " جمعــــــه "
            Case Is = 7
                Return " شنبـــــه "
            Case Else
                Return "ناشناخته"
        End Select
    End Function

#End Region

    ''' <summary>
    ''' شفاف کردن مسیر تصویرزمینه یک کنترل و اعمال آن به کنترل یا فرم دیگر
    ''' </summary>
    ''' <param name="Change_Size_Control">اندازه کنترل رو به اندازه تصویر تغییر میده</param>
    ''' <param name="Draw_Pic_To_Control">تصویر زمینه کنترل مورد نظر رو به کنترل به کنترل انتقال میده</param>

    Public Shared Sub Apply_Icon_To_Control(ByVal Pic_Box1 As Control, ByVal Ctrl_To_Apply As Control, Optional ByVal Change_Size_Control As Boolean = False, Optional ByVal Draw_Pic_To_Control As Boolean = False)

        ' This PictureBox takes the source control's size with the image stretched over it, as
        ' Draw_Pic_To_Control shows it. That size is what gets sampled and what
        ' Change_Size_Control applies.
        Dim PicBox1 As New PictureBox
        PicBox1.Image = Pic_Box1.BackgroundImage
        PicBox1.Size = Pic_Box1.Size
        PicBox1.SizeMode = PictureBoxSizeMode.StretchImage
        Dim SizePicBox1 As Size = PicBox1.Size
        If TypeOf (Ctrl_To_Apply) Is Form Then
            With DirectCast(Ctrl_To_Apply, Form)
                .FormBorderStyle = Windows.Forms.FormBorderStyle.None
                SizePicBox1.Width -= 25 '--> AGAR FORM BASHE
                PicBox1.Left = Ctrl_To_Apply.Left
                PicBox1.Top = Ctrl_To_Apply.Top
            End With

        End If
        If Change_Size_Control Then Ctrl_To_Apply.Size = SizePicBox1


        Dim ShowGraphics As New System.Drawing.Drawing2D.GraphicsPath 'SET PICBOX TO TRANSPARENT
        Dim myBmp As New Bitmap(PicBox1.Width, PicBox1.Height)

        Dim BmpArea As New Rectangle
        BmpArea.X = 0
        BmpArea.Y = 0
        BmpArea.Width = PicBox1.Width
        BmpArea.Height = PicBox1.Height

        PicBox1.DrawToBitmap(myBmp, BmpArea)
        Dim c1 As Color
        ' The top-left pixel is taken as the background colour. Every other pixel that differs
        ' from it adds its own small ellipse, so the path grows with the image area.
        c1 = myBmp.GetPixel(0, 0)
        For i As Integer = 0 To myBmp.Height - 1
            For j As Integer = 0 To myBmp.Width - 1
                If myBmp.GetPixel(j, i) <> c1 Then
                    ShowGraphics.AddEllipse(j, i, 1, 2)
                End If
            Next j
        Next i
        If Draw_Pic_To_Control Then
            Ctrl_To_Apply.BackgroundImageLayout = ImageLayout.Stretch
            Ctrl_To_Apply.BackgroundImage = Pic_Box1.BackgroundImage

        End If
        ' The region replaces the control's shape. Areas matching the corner colour are no longer
        ' drawn or clickable.
        Ctrl_To_Apply.Region = New Region(ShowGraphics)
        ShowGraphics.Dispose()
        myBmp.Dispose()

    End Sub

#Region "ADAD DARSAD"

    Public Shared Function Set_Zero_Value(ByVal Value As String, ByVal Ted As Integer, Optional ByVal CH As String = ".") As String
        '----------------------AFZODAN SIFR BE ANTHAY ADAD DAR HALT RHAM E BA RKAM E ASHAR DILKHAH--------------------------
        Dim Pos As Integer = 0
        Pos = InStr(Value, CH)
        Dim Zero As Integer = 0
        Dim Str As String = ""
        If Pos > 0 Then
            Str = Mid(Value, Pos)
        Else
            ' With no separator, one is added followed by Ted zeros, e.g. "12" with Ted 2 gives
            ' "12.00".
            Set_Zero_Value = Value & CH & Replicate("0", Ted)
            Exit Function

        End If

        ' Zero is the number of decimals still missing, e.g. "12.5" with Ted 3 gives 3 - 1 = 2, so
        ' the result is "12.500".
        Zero = Ted - (Len(Str) - 1)
        ' If there are already more decimals than Ted, Zero is negative and Replicate adds
        ' nothing. Nothing is cut off.
        Set_Zero_Value = Value & Replicate("0", Zero)

    End Function

    Public Shared Function Replicate(ByVal S As String, ByVal Ted As Integer) As String
        Replicate = ""
        ' A Ted of 0 or less gives "".
        For i As Integer = 1 To Ted
            Replicate = Replicate & S

        Next

    End Function

    Public Shared Function MyFormat_Ashar(ByVal S As String, ByVal Ted_Sahih As Integer, Optional ByVal Ted_Ashar As Integer = 0) As String
        MyFormat_Ashar = ""
        ' Text without a dot is returned as it is, with no padding or cutting.
        If InStr(S, ".") = 0 Then Return S


        If Ted_Sahih <= 0 Then
            MyFormat_Ashar = "0"
        Else
            ' The integer part is cut to Ted_Sahih characters from the left. For "12345.6" with
            ' Ted_Sahih 3 and Ted_Ashar 2 the result is "123.60".
            MyFormat_Ashar = Left(Trim(S) & Space(Ted_Sahih), CInt(IIf(Ted_Sahih >= InStr(S, "."), InStr(S, ".") - 1, Ted_Sahih)))
        End If
        ' The fraction is padded with zeros and then cut to exactly Ted_Ashar digits. A Ted_Ashar
        ' of 0 drops both the fraction and the dot.
        Dim Ed = Left(Trim((Mid(S, InStr(S, ".") + 1))) & Replicate("0", Ted_Ashar), CInt(IIf(InStr(S, ".") <= 0, 0, Ted_Ashar)))

        MyFormat_Ashar = Trim(MyFormat_Ashar) + IIf(Ted_Ashar > 0, ".", "") + Trim(Ed)

    End Function

#End Region

End Class
