' Extends MaskedTextBox into an input box whose mask, key handling, leave-time checks and mirrored
' value U_Text all follow the kind chosen in U_Type_Text. Setting U_Type_Text applies a mask and,
' if U_Insert_Default is on, a default value. KeyPress filters typing, and Leave checks the text
' and restores the colour and keyboard layout. Two TextChanged handlers reformat currency, pass
' text through OKSTR and copy a separator-free form into U_Text. Most setters and handlers do
' nothing unless U_Password matches a fixed string, so it has to be assigned before U_Type_Text
' and U_Insert_Default.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Globalization
Imports System.Threading
Imports GALVANIX.CLS_FUNCTIONS

Public Class RALDATEC_TextBox
    Inherits MaskedTextBox
#Region "Private Variables"
    Private Noe_Text As Get_Noe
    Private _Text As String
    ''' <summary>
    ''' Defaults to 10 in the constructor; passed to Is_number as the first limit and used as the
    ''' maximum length for _String.
    ''' </summary>
    Private Tol_Adad As Integer
    ''' <summary>
    ''' Defaults to 3 in the constructor, but choosing _Currency resets it to 0.
    ''' </summary>
    Private Tol_Ashar As Integer
    Private Default_Value As Boolean
    Private _Ejbari As Boolean
    Private _Leave_With_Enter As Boolean
    Private _Leave_With_Arrow As Boolean
    Private _Supress_Enter As Boolean
    Private Default_Value_ As String
    Private _OldValue As Object
    Private Enter_Langueg As Get_Langueg
    Private Leave_Langueg As Get_Langueg
    Private Pass As String
    Private _Focus_Color As Color
    ''' <summary>
    ''' Starts as U_Focus_Color's value at construction time; GotFocus replaces it with the real
    ''' BackColor the first time it is empty, and Leave restores it.
    ''' </summary>
    Private _Last_Color As Color
    Private _Last_BackColor As Color
    Dim CurrentCI As CultureInfo
    ''' <summary>
    ''' Keyboard layout read on each GotFocus, so that Get_Langueg.Default can switch back to it.
    ''' </summary>
    Private MoldKB As Integer
    Private _Unformat As Boolean
#End Region

#Region "Properties"

    Dim MBindingSource As New BindingSource
    Dim sw_exit As Boolean = True

    Public Property U_Ejbari() As Boolean
        Get
            Return _Ejbari
        End Get
        Set(ByVal value As Boolean)
            _Ejbari = value

        End Set
    End Property


    Public Property U_OldValue() As Object
        Get
            Return _OldValue
        End Get
        Set(ByVal value As Object)
            _OldValue = value

        End Set
    End Property

    Public Property U_Leave_With_Arrow() As Boolean
        Get
            Return _Leave_With_Arrow
        End Get
        Set(ByVal value As Boolean)
            _Leave_With_Arrow = value

        End Set
    End Property
    Public Property U_Supress_Enter() As Boolean
        Get
            Return _Supress_Enter
        End Get
        Set(ByVal value As Boolean)
            _Supress_Enter = value

        End Set
    End Property


    Public Property U_Leave_With_Enter() As Boolean
        Get
            Return _Leave_With_Enter
        End Get
        Set(ByVal value As Boolean)
            _Leave_With_Enter = value

        End Set
    End Property
    Public Property U_Focus_Color() As Color
        Get
            Return _Focus_Color
        End Get
        Set(ByVal value As Color)
            _Focus_Color = value
        End Set
    End Property

    Public Property U_Password() As String
        Get
            Return Pass
        End Get
        Set(ByVal value As String)
            Pass = value

        End Set
    End Property

    ''' <summary>
    ''' Returns True only when the argument equals a fixed literal. Each handler or setter that
    ''' calls it exits without effect otherwise.
    ''' </summary>
    Private Function Chek_Pass(ByVal Pas As String) As Boolean
        If Pas <> "RALDATEC123456RALDATEC" Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Writes the default for the current kind without checking U_Insert_Default, so KeyDown can
    ''' reuse it for the Space key. _Number, _String and _Currency only clear the mask and leave the
    ''' text as it is.
    ''' </summary>
    Private Sub Set_Default_Value2()
        Select Case Noe_Text
            Case Get_Noe._Date
                Me.Text = Common.CLS_Main.f_date(False, False, True)
            Case Get_Noe._Date_Year
                Me.Text = Common.CLS_Main.f_date(False, False, True)
            Case Get_Noe._Date_Time
                Me.Text = Common.CLS_Main.f_date(False, False, True) & "-" & TimeOfDay
            Case Get_Noe._Number
                Me.Mask = ""
            Case Get_Noe._String
                Me.Mask = ""
            Case Get_Noe._Time
                Me.Text = TimeOfDay
            Case Get_Noe._Date_Time_Year
                Me.Text = Common.CLS_Main.f_date(False, False, True) & "-" & TimeOfDay
            Case Get_Noe._Currency
                Me.Mask = ""
            Case Get_Noe._Date_Miladi
                ' Eight digits, year first, regardless of the current culture, to fill the
                ' 9999/99/99 mask.
                Me.Text = Today.ToString("yyyyMMdd", CultureInfo.InvariantCulture)
            Case Get_Noe._Percent
                Me.Text = "100"
        End Select
    End Sub

    Private Sub Set_Default_Value()


        If Not Chek_Pass(U_Password) Then Exit Sub
        If Not Default_Value Then Exit Sub
        Set_Default_Value2()

    End Sub

    Private Sub Set_Noe_TextBox()
        If Not Chek_Pass(U_Password) Then Exit Sub
        Select Case Noe_Text
            Case Get_Noe._Date
                ' In the mask language 9 is an optional digit and / and : are literals. In
                ' "1399/99/99" the leading 1 and 3 are also fixed literals.
                Mask = "99/99/99"
            Case Get_Noe._Date_Year
                Mask = "1399/99/99"
            Case Get_Noe._Date_Time
                Mask = "99/99/99-99:99"
            Case Get_Noe._Number
                Mask = ""
            Case Get_Noe._Currency
                Mask = ""
                ' Overrides any earlier U_Tol_Ashar, so set that property after U_Type_Text if a
                ' currency box needs it.
                U_Tol_Ashar = 0
            Case Get_Noe._String
                Mask = ""
            Case Get_Noe._Time
                Mask = "99:99"
            Case Get_Noe._Date_Time_Year
                Mask = "1399/99/99-99:99"
            Case Get_Noe._Date_Miladi
                Mask = "9999/99/99"
            Case Get_Noe._Percent
                Mask = "999"
            Case Get_Noe._None
                Exit Sub
            ' _CodeMeli lands here, so it keeps whatever mask it had and gets no default.
            Case Else
                Exit Sub
        End Select
        Me.Update()
        Me.Refresh()
        ' The default is applied after the mask so that the text is laid out by the new mask.
        Set_Default_Value()
        Me.Update()
    End Sub

    ''' <summary>
    ''' English and Farsi switch to fixed layouts; Default restores the layout saved in GotFocus,
    ''' and None does nothing.
    ''' </summary>
    Private Sub Set_Langueg(ByVal L As Get_Langueg)
        If Not Chek_Pass(U_Password) Then Exit Sub
        Select Case L
            Case Get_Langueg.English
                ActivateKeyboardLayout(1033, 8)
            Case Get_Langueg.Farsi
                ActivateKeyboardLayout(1065, 8)
            Case Get_Langueg.Default
                ActivateKeyboardLayout(MoldKB, 8)

        End Select
    End Sub
    Public Property U_Insert_Default() As Boolean
        Get
            Return Default_Value
        End Get
        Set(ByVal value As Boolean)
            Default_Value = value
            ' Setting True fills the default immediately, but only if the password and type are
            ' already set.
            Set_Default_Value()
        End Set
    End Property

    Public Property U_Enter_Langueg() As Get_Langueg
        Get
            Return Enter_Langueg
        End Get
        Set(ByVal value As Get_Langueg)
            Enter_Langueg = value
        End Set
    End Property

    Public Property U_Leave_Langueg() As Get_Langueg
        Get
            Return Leave_Langueg
        End Get
        Set(ByVal value As Get_Langueg)
            Leave_Langueg = value
        End Set
    End Property


    Public Property U_Type_Text() As Get_Noe
        Get
            Return Noe_Text
        End Get
        Set(ByVal value As Get_Noe)
            Noe_Text = value
            ' Takes effect only if U_Password already matches; otherwise the mask stays unchanged.
            Set_Noe_TextBox()
        End Set
    End Property

    Public Property U_Text() As String
        Get
            Return _Text
        End Get
        Set(ByVal value As String)
            _Text = value
            ' Parsed as (Not (type = _None)) Or default, so for any typed kind the value is
            ' written straight back into Text, where the mask reformats it.
            If Not U_Type_Text = Get_Noe._None Or U_Insert_Default Then
                Me.Text = _Text
            End If
        End Set
    End Property

    Public Property U_Tol_Adad() As Integer
        Get
            Return Tol_Adad
        End Get
        Set(ByVal value As Integer)
            Tol_Adad = value

        End Set
    End Property

    Public Property U_Tol_Ashar() As Integer
        Get
            Return Tol_Ashar
        End Get
        Set(ByVal value As Integer)
            Tol_Ashar = value

        End Set
    End Property

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        U_Insert_Default = False
        U_Enter_Langueg = Get_Langueg.None
        U_Leave_Langueg = Get_Langueg.None
        U_Tol_Adad = 10
        U_Tol_Ashar = 3
        ' At this point U_Focus_Color has not been assigned yet, so this normally holds an empty
        ' colour until the first GotFocus.
        _Last_Color = U_Focus_Color
        _Last_BackColor = Me.BackColor
    End Sub
#End Region
    Private Sub me_GotFocus(ByVal sender As Object, _
                            ByVal e As System.EventArgs) _
                            Handles Me.GotFocus

        ' Cleared by Leave when a required field is left short, and reset to True on every focus.
        sw_exit = True
        Try
            MoldKB = GetKeyboardLayout(0)

            Set_Langueg(U_Enter_Langueg)
            ' An unset focus colour leaves BackColor alone but still reaches the currency
            ' formatting and SelectAll below.
            If U_Focus_Color = Nothing Then Exit Try
            If _Last_Color = Nothing Then _Last_Color = Me.BackColor
            Me.BackColor = U_Focus_Color
        Catch ex As Exception

        End Try
        Try

            ' Shows the stored plain number in formatted form while editing; Leave strips it back.
            If U_Type_Text = Get_Noe._Currency Then Me.Text = CLS_F1.MyFormat(Me.Text)

        Catch ex As Exception
        End Try
        Me.SelectAll()


    End Sub

    Private Sub RALDATEC_TextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Not Chek_Pass(U_Password) Then Exit Sub
        If e.KeyCode = Keys.Delete Then
            Select Case U_Type_Text
                Case Get_Noe._Date_Year
                    Me.Text = ""
                    ' With "1399/99/99" the first two positions are literals, so index 2 is the
                    ' first editable position.
                    Me.SelectionStart = 2
                Case Get_Noe._Date
                    Me.Text = ""
                    Me.SelectionStart = 1
                Case Else

            End Select
        End If
        ' Space refills the current date or time for the date and time kinds only, whatever
        ' U_Insert_Default says.
        If e.KeyCode = Keys.Space Then
            Select Case U_Type_Text
                Case Get_Noe._Date
                    Set_Default_Value2()
                Case Get_Noe._Date_Year
                    Set_Default_Value2()
                Case Get_Noe._Date_Time
                    Set_Default_Value2()
                Case Get_Noe._Date_Time_Year
                    Set_Default_Value2()
                Case Get_Noe._Time
                    Set_Default_Value2()
                Case Get_Noe._Date_Miladi
                    Set_Default_Value2()
            End Select
        End If

        If e.KeyCode = Keys.Enter And U_Leave_With_Enter Then
            SendKeys.Send("{TAB}")
        End If
        If e.KeyCode = Keys.Down And U_Leave_With_Arrow Then
            SendKeys.Send("{TAB}")
        End If
        If e.KeyCode = Keys.Up And U_Leave_With_Arrow Then
            ' "+{TAB}" is Shift+Tab, which moves focus to the previous control.
            SendKeys.Send("+{TAB}")
        End If
        ' Can be combined with U_Leave_With_Enter: the Tab is still sent, but the Enter never
        ' reaches KeyPress.
        If U_Supress_Enter And e.KeyCode = Keys.Enter Then e.SuppressKeyPress = True
    End Sub
    Private Sub me_KeyPress(ByVal sender As Object, _
                         ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                         Handles Me.KeyPress
        If Not Chek_Pass(U_Password) Then Exit Sub
        Select Case Noe_Text

            Case Get_Noe._Number
                Is_number(e, sender, U_Tol_Adad, U_Tol_Ashar, e.KeyChar)
            Case Get_Noe._Currency
                Is_number(e, sender, U_Tol_Adad, U_Tol_Ashar, e.KeyChar)
            Case Get_Noe._Percent
                Is_number(e, sender, U_Tol_Adad, U_Tol_Ashar, e.KeyChar)
            Case Get_Noe._CodeMeli
                ' The second limit is 0 here, unlike the other numeric kinds, which pass
                ' U_Tol_Ashar.
                Is_number(e, sender, U_Tol_Adad, 0, e.KeyChar)
            Case Get_Noe._String
                ' Once the length reaches U_Tol_Adad, typed characters are discarded unless they
                ' replace a selection; control keys such as Backspace still pass. With the
                ' default of 10, the eleventh is refused.
                If Me.Text.Length >= U_Tol_Adad AndAlso Me.SelectionLength = 0 AndAlso Not Char.IsControl(e.KeyChar) Then e.Handled = True
            Case Else

        End Select


    End Sub

    Private Sub RALDATEC_TextBox_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
    End Sub

    Private Sub me_Leave(ByVal sender As Object, _
                         ByVal e As System.EventArgs) _
                         Handles Me.Leave
        If Not Chek_Pass(U_Password) Then Exit Sub
        ' Tx is taken before Chek_Date or Is_Time can change the text. "-" is kept, so a full
        ' "99/99/99-99:99" gives 11 characters against the limit of 10.
        Dim Tx As String = Me.Text.Replace("/", "").Replace(":", "").Replace(",", "")
        Select Case Noe_Text
            Case Get_Noe._Date

                Chek_Date(Me, True, Get_Noe._Date)
                ' For example, "12/03/05" gives "120305", six characters, which passes; anything
                ' shorter refocuses the box when U_Ejbari is set.
                If Len(Tx) < 6 And U_Ejbari Then MSGEjbari() : sw_exit = False

            Case Get_Noe._Date_Year
                Chek_Date(Me, True, Get_Noe._Date_Year)
                If Len(Tx) < 8 And U_Ejbari Then MSGEjbari() : sw_exit = False
            Case Get_Noe._Time
                Is_Time(Me, True, True, Get_Noe._Time)
                If Len(Tx) < 4 And U_Ejbari Then MSGEjbari() : sw_exit = False
            Case Get_Noe._Date_Time_Year
                Is_Time(Me, True, True, Get_Noe._Date_Time_Year)
                Chek_Date(Me, True, Get_Noe._Date_Time_Year)
                If Len(Tx) < 12 And U_Ejbari Then MSGEjbari() : sw_exit = False
            Case Get_Noe._Date_Time
                Is_Time(Me, True, True, Get_Noe._Date_Time)
                Chek_Date(Me, True, Get_Noe._Date_Time)
                If Len(Tx) < 10 And U_Ejbari Then MSGEjbari() : sw_exit = False
            Case Get_Noe._Percent
                ' For example, "150" shows a warning, becomes 100 and keeps focus.
                If Val(Me.Text) > 100 Then
                    MessageBox.Show("درصد غير مجاز", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Me.Text = 100
                    Me.Focus()
                End If
                If Len(Tx) < 1 And U_Ejbari Then MSGEjbari() : sw_exit = False
            Case Get_Noe._Currency
                ' The flag makes me_TextChanged skip its "#,#" reformatting while the plain value
                ' is written back.
                _Unformat = True
                Me.Text = CLS_F1.MyVal(Me.Text)
                U_Text = CLS_F1.MyVal(Me.Text)
                _Unformat = False
                Me.Update()
                Me.Refresh()
                If Len(Tx) < 1 And U_Ejbari Then MSGEjbari() : sw_exit = False
            Case Get_Noe._CodeMeli
                If Len(Tx) < 10 And U_Ejbari Then MSGEjbari() : sw_exit = False
            Case Else
                If Me.Text.Trim = "" And U_Ejbari Then MSGEjbari() : sw_exit = False
        End Select



        Try
            ' Runs after the checks even when MSGEjbari has refocused the box.
            If _Last_Color <> Nothing Then Me.BackColor = _Last_Color
            Set_Langueg(U_Leave_Langueg)

        Catch ex As Exception
        End Try

    End Sub
    Sub MSGEjbari()
        Me.Focus()


    End Sub
    ''' <summary>
    ''' Six red/normal cycles of 50 ms each half, about 600 ms, blocking the UI thread throughout.
    ''' </summary>
    Public Sub U_Blink()
        Dim store_it As Drawing.Color = Me.BackColor
        Dim i As Integer
        For i = 1 To 6
            Me.BackColor = Color.Red
            Me.Refresh()
            Thread.Sleep(50)
            Me.BackColor = store_it
            Me.Refresh()
            Thread.Sleep(50)
        Next i

    End Sub

    Private Sub me_TextChanged(sender As Object, e As EventArgs) Handles Me.TextChanged
        If Not Chek_Pass(U_Password) Then Exit Sub
        Dim Ss As Integer
        Select Case Noe_Text
            Case Get_Noe._Currency
                ' Set only by Leave while it writes the unformatted value.
                If _Unformat Then Exit Select

                Ss = Me.SelectionStart
                Dim Ln As Integer = Me.Text.Length
                Me.Text = Val(Common.CLS_Main.MyVal(Me.Text, True)).ToString("#,#")
                ' The caret is moved by the change in length to allow for inserted or removed separators.
                Me.SelectionStart = Math.Max(0, Ss + Me.Text.Length - Ln)
                Is_number(sender, Tol_Adad)
            Case Else
                Set_Text_TextBox()
        End Select

    End Sub
    ''' <summary>
    ''' Copies the text into U_Text without mask separators. For _String, "|" becomes a space and
    ''' "--" becomes "-". Through the U_Text setter, the result is also written back into Text,
    ''' which can raise TextChanged again.
    ''' </summary>
    Private Sub Set_Text_TextBox()

        Select Case Noe_Text
            Case Get_Noe._Date
                U_Text = Me.Text.Replace("/", "")
            Case Get_Noe._Date_Year
                U_Text = Me.Text.Replace("/", "")
            Case Get_Noe._Date_Time
                U_Text = Me.Text.Replace("/", "").Replace("-", "").Replace(":", "")
            Case Get_Noe._Number
                U_Text = CLS_FUNCTIONS.MyVal(Me.Text)
            Case Get_Noe._String
                U_Text = Me.Text.Replace("|", " ").Replace("--", "-")
            Case Get_Noe._Time
                U_Text = Me.Text.Replace(":", "")
            Case Get_Noe._Date_Time_Year
                U_Text = Me.Text.Replace("/", "").Replace("-", "").Replace(":", "")
            Case Get_Noe._Currency
                U_Text = CLS_FUNCTIONS.MyVal(Me.Text)
            Case Get_Noe._Date_Miladi
                U_Text = Me.Text.Replace("/", "")
        End Select

    End Sub


    ''' <summary>
    ''' Runs on every text change for every kind, with no password check, and keeps the caret at the
    ''' same index after OKSTR rewrites the text.
    ''' </summary>
    Private Sub RALDATEC_TextBox_TextChanged(sender As Object, e As EventArgs) Handles Me.TextChanged
        Dim Ss As Integer

        Ss = Me.SelectionStart

        Me.Text = Common.CLS_Main.OKSTR(Me.Text)

        Me.SelectionStart = Ss
    End Sub


End Class
