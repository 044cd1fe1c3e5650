''' <summary>
''' A TextBox that shapes input by the content kind in U_Type_Text: each key press is filtered, and
''' each text change normalizes Text and stores a separator-free copy in _Text, which U_Text
''' returns. Gaining focus swaps the back color for U_Focus_Color and switches the keyboard layout
''' chosen by U_Enter_Langueg, and leaving restores the color and applies U_Leave_Langueg. Enter and
''' the arrow keys can move focus between controls. Most handlers first pass U_Password to Chek_Pass
''' and do nothing unless it matches a fixed string, so U_Password must be set before any of this
''' takes effect.
''' </summary>
Public Class RALDATEC_TextBoxEx
    Inherits TextBox
    ''' <summary>
    ''' Content kind; it selects the branch in the KeyPress, TextChanged and Set_Text_TextBox
    ''' handlers.
    ''' </summary>
    Private Noe_Text As Get_Noe
    ''' <summary>
    ''' Cleaned copy of Text, kept up to date by Set_Text_TextBox and returned by U_Text.
    ''' </summary>
    Private _Text As String
    ''' <summary>
    ''' For number kinds this is passed as the first digit limit to Is_number; for _String it is the
    ''' maximum length. The constructor sets it to 10.
    ''' </summary>
    Private Tol_Adad As Integer
    ''' <summary>
    ''' Second limit passed to Is_number for number kinds; it defaults to 3.
    ''' </summary>
    Private Tol_Ashar As Integer
    Private Default_Value As Boolean
    Private _Leave_With_Enter As Boolean
    Private _Leave_With_Arrow As Boolean
    Private _Supress_Enter As Boolean
    Private Default_Value_ As String
    Private Enter_Langueg, Leave_Langueg As Get_Langueg
    Private Pass As String
    Private _Focus_Color As Color
    ''' <summary>
    ''' Back color to restore on Leave; the empty Color means nothing has been recorded yet.
    ''' </summary>
    Private _Last_Color As Color
    ''' <summary>
    ''' Layout read on GotFocus, so that Get_Langueg.Default can switch back to it.
    ''' </summary>
    Private MoldKB As Integer


    Sub New()
        InitializeComponent()
        U_Insert_Default = False
        U_Enter_Langueg = Get_Langueg.None
        U_Leave_Langueg = Get_Langueg.None
        U_Tol_Adad = 10
        U_Tol_Ashar = 3
        ' _Last_Color starts with U_Focus_Color's current value; when that is the empty Color, the
        ' first GotFocus records the real BackColor instead.
        _Last_Color = U_Focus_Color

    End Sub

    Property U_Leave_With_Arrow() As Boolean
        Get
            Return _Leave_With_Arrow
        End Get
        Set(ByVal value As Boolean)
            _Leave_With_Arrow = value
        End Set
    End Property
    Property U_Supress_Enter() As Boolean
        Get
            Return _Supress_Enter
        End Get
        Set(ByVal value As Boolean)
            _Supress_Enter = value
        End Set
    End Property
    Property U_Leave_With_Enter() As Boolean
        Get
            Return _Leave_With_Enter
        End Get
        Set(ByVal value As Boolean)
            _Leave_With_Enter = value
        End Set
    End Property
    Property U_Focus_Color() As Color
        Get
            Return _Focus_Color
        End Get
        Set(ByVal value As Color)
            _Focus_Color = value
        End Set
    End Property
    Property U_Password() As String
        Get
            U_Password = Pass
        End Get
        Set(ByVal value As String)
            Pass = value
        End Set
    End Property
    Private Function Chek_Pass(ByVal Pas As String) As Boolean
        ' Any other value, Nothing included, returns False, and every guarded method then exits
        ' early.
        If Pas <> "YOUR_CONTROL_PASSWORD" Then
            Return False
        Else
            Return True
        End If
    End Function
    Private Sub Set_Default_Value()
        If Chek_Pass(U_Password) = False Then Exit Sub
        If Default_Value = False Then Exit Sub
    End Sub
    Private Sub Set_Noe_TextBox()
        If Chek_Pass(U_Password) = False Then Exit Sub
        Update()
        Refresh()
        Set_Default_Value()

        Update()
    End Sub
    Private Sub Set_Langueg(ByVal L As Get_Langueg)
        If Chek_Pass(U_Password) = False Then Exit Sub
        ' Get_Langueg.None and any other value fall through and leave the layout unchanged.
        Select Case L
            Case Get_Langueg.English
                CLS_FUNCTIONS.ActivateKeyboardLayout(1033, 8)
            Case Get_Langueg.Farsi
                CLS_FUNCTIONS.ActivateKeyboardLayout(1065, 8)
            Case Get_Langueg.Default
                ' MoldKB is set only in GotFocus, so Default brings back the layout that was
                ' active when focus arrived.
                CLS_FUNCTIONS.ActivateKeyboardLayout(MoldKB, 8)
            Case Else
        End Select
    End Sub
    Property U_Insert_Default() As Boolean
        '--------------------------------------------------
        Get
            Return Default_Value
        End Get
        '--------------------------------------------------
        Set(ByVal Val As Boolean)
            Default_Value = Val
            Set_Default_Value()
        End Set
        '--------------------------------------------------
    End Property

    Property U_Enter_Langueg() As Get_Langueg

        Get
            Return Enter_Langueg
        End Get

        Set(ByVal value As Get_Langueg)
            Enter_Langueg = value
        End Set
    End Property
    Property U_Leave_Langueg() As Get_Langueg
        '--------------------------------------------------
        Get
            Return Leave_Langueg
        End Get
        '--------------------------------------------------
        Set(ByVal Val As Get_Langueg)
            Leave_Langueg = Val
        End Set
        '--------------------------------------------------
    End Property

    Property U_Type_Text() As Get_Noe
        '--------------------------------------------------
        Get
            Return Noe_Text
        End Get
        '--------------------------------------------------
        Set(ByVal Val As Get_Noe)

            Noe_Text = Val
            Set_Noe_TextBox()
        End Set
        '--------------------------------------------------
    End Property
    Property U_Text() As String
        '--------------------------------------------------
        Get
            Return _Text
        End Get
        '--------------------------------------------------
        Set(ByVal Val As String)
            _Text = Val
            ' Text is only overwritten when a content kind is set or U_Insert_Default is True;
            ' otherwise the value is kept in _Text alone.
            If Not U_Type_Text = Get_Noe._None Or U_Insert_Default = True Then
                Text = _Text
            Else
            End If
        End Set
        '--------------------------------------------------
    End Property
    Property U_Tol_Adad() As Integer
        '--------------------------------------------------
        Get
            Return Tol_Adad
        End Get
        '--------------------------------------------------
        Set(ByVal Val As Integer)
            Tol_Adad = Val
        End Set
        '--------------------------------------------------
    End Property
    Property U_Tol_Ashar() As Integer
        '--------------------------------------------------
        Get
            Return Tol_Ashar
        End Get
        '--------------------------------------------------
        Set(ByVal Val As Integer)
            Tol_Ashar = Val
        End Set
        '--------------------------------------------------
    End Property
    Private Sub me_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        Dim Col As Color
        ' Nothing for a Color gives the empty Color, which serves as the unset marker for both
        ' U_Focus_Color and _Last_Color.
        Col = Nothing
        Try

            MoldKB = CLS_FUNCTIONS.GetKeyboardLayout(0)
            Set_Langueg(U_Enter_Langueg)
            If Not U_Focus_Color = Col Then
                ' The original color is recorded only while it is still unset, so later focus
                ' changes keep the first BackColor that was seen.
                If _Last_Color = Col Then
                    _Last_Color = Me.BackColor
                End If
                Me.BackColor = U_Focus_Color
            End If
        Catch ex As Exception
        End Try
        ' Selecting all lets the first keystroke replace the whole value.
        SelectAll()
    End Sub
    Private Sub RALDATEC_TextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Chek_Pass(U_Password) = False Then Exit Sub

        If e.KeyCode = Keys.Enter And U_Leave_With_Enter = True Then
            ' Sending Tab moves focus to the next control in tab order.
            SendKeys.Send("{TAB}") '-->>
        End If
        If e.KeyCode = Keys.Down And U_Leave_With_Arrow = True Then
            SendKeys.Send("{TAB}") '-->>
        End If
        If e.KeyCode = Keys.Up And U_Leave_With_Arrow = True Then
            ' The plus prefix is Shift, so Up moves focus to the previous control.
            SendKeys.Send("+{TAB}")
        End If
        If U_Supress_Enter = True And e.KeyCode = Keys.Enter Then
            ' Suppressing the key press also stops Enter from reaching the KeyPress handler.
            e.SuppressKeyPress = True
        End If
    End Sub
    Private Sub me_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Chek_Pass(U_Password) = False Then Exit Sub

        Select Case Noe_Text
            Case Get_Noe._Number
                ' Number and currency keys are both checked by Is_number, using the two limits.
                CLS_FUNCTIONS.Is_number(e, sender, U_Tol_Adad, U_Tol_Ashar, e.KeyChar)
            Case Get_Noe._Currency
                CLS_FUNCTIONS.Is_number(e, sender, U_Tol_Adad, U_Tol_Ashar, e.KeyChar)
            ' Example: with U_Tol_Adad at 10, a text of length 10 with 2 characters selected gives
            ' 8, so a typed character is still accepted.
            Case Get_Noe._String
                ' For plain text, U_Tol_Adad is a maximum length: once the text reaches it, further
                ' characters are rejected unless they replace a selection or are control keys.
                If Me.Text.Length - Me.SelectionLength >= U_Tol_Adad AndAlso Not Char.IsControl(e.KeyChar) Then e.Handled = True
        End Select
    End Sub

    Private Sub me_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Leave
        If Chek_Pass(U_Password) = False Then Exit Sub
        Dim Col As Color
        Col = Nothing
        Try
            ' The color is only restored if GotFocus recorded one.
            If Not _Last_Color = Col Then
                Me.BackColor = _Last_Color
            End If
            Set_Langueg(U_Leave_Langueg)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub me_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        If Chek_Pass(U_Password) = False Then Exit Sub
        Select Case Noe_Text
            Case Get_Noe._Currency
                ' Currency text is not passed through OKSTR or Set_Text_TextBox here, so _Text is
                ' not refreshed on this path.
                CLS_FUNCTIONS.Is_number(sender, Tol_Adad)
            Case Else
                Dim Lenful As Integer
                ' Setting Text moves the caret, so its position is saved and put back afterwards.
                Lenful = SelectionStart
                ' Assigning Text inside TextChanged raises the event again whenever the new value
                ' differs.
                Text = Common.CLS_Main.OKSTR(Text)
                SelectionStart = Lenful
                Set_Text_TextBox()
        End Select


    End Sub
    Private Sub Set_Text_TextBox()
        Select Case Noe_Text
            Case Get_Noe._Date
                ' Date kinds drop the slashes, e.g. "ab/cd" becomes "abcd".
                _Text = Text.Replace("/", "")
            Case Get_Noe._Date_Year
                _Text = Text.Replace("/", "")
            Case Get_Noe._Date_Time
                ' Every slash, dash and colon is removed, so "1/2-3:4" becomes "1234".
                _Text = Text.Replace("/", "").Replace("-", "").Replace(":", "")
            Case Get_Noe._Number, Get_Noe._Currency
                ' Number kinds store the value returned by MyVal for Text, not the typed
                ' characters.
                _Text = CLS_FUNCTIONS.MyVal(Text)
            Case Get_Noe._None, Get_Noe._String
                ' Pipes become spaces, and each double dash is collapsed once, so "a|b--c" becomes
                ' "a b-c" and "---" becomes "--".
                _Text = Text.Replace("|", " ").Replace("--", "-")
            Case Get_Noe._Time
                ' Time drops the colons, e.g. "10:30" becomes "1030".
                _Text = Text.Replace(":", "")
            Case Get_Noe._Date_Time_Year
                _Text = Text.Replace("/", "").Replace("-", "").Replace(":", "")
            Case Get_Noe._Date_Miladi
                _Text = Text.Replace("/", "")
        End Select
    End Sub
End Class
