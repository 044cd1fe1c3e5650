''' <summary>
''' Asks the user for a password and checks it against the one passed to the constructor, reporting
''' the outcome through the shared flag CLS_Main.SELECT_COL_1 and the dialog result. The constructor
''' only stores the password, message and kind. Loading resets the flag to "0", then set_Noe_Frm
''' shows the message and copies the stored password into _Pass. OK sets "1" only on a match, and
''' Cancel leaves "0".
''' </summary>
Public Class Frm_Get_Password
    Private Const CS_DROPSHADOW As Integer = &H20000

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' Adding CS_DROPSHADOW to the class style gives the window a drop shadow when its
            ' handle is created.
            cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
            Return cp
        End Get
    End Property
#Region "متغير های فرم"
    Public Enum Enu_noe_Frm
        براي_درصد_فروش = 0
        براي_حذف_فاكتور
        برای_تعریف_کاربر
        برای_نمایش_فاکتور
        برای_فاکتور_مرجوعی
        برای_بازیابی_پشتیبان
        برای_سال_مالی
    End Enum
    ''' <summary>
    ''' برای مشخص کردن نوع عملیات 1 2 3 و ...
    ''' </summary>
    ''' <remarks></remarks>
    Public Noe_frm As Enu_noe_Frm
    ''' <summary>
    ''' مقدار در این متغیر قرار خواهد گرفت
    ''' </summary>
    ''' <remarks></remarks>
    Public _Pass As String
#End Region
#Region "متغير هاي خصوصي فرم"
    Private __pass As String
    Private __msg As String
    Private __Noe As Enu_noe_Frm
#End Region

#Region "متد ها و توابع محلي"
    Public Sub New(Optional ByVal Password As String = "", Optional ByVal Message As String = "", Optional ByVal Noe As Enu_noe_Frm = Enu_noe_Frm.برای_تعریف_کاربر)
        InitializeComponent()
        __pass = Password
        __msg = Message
        __Noe = Noe
    End Sub
#End Region

#Region "توابع و متد هاي فرم"
    Private Sub Frm_Get_Password_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CLS_Main.SELECT_COL_1 = "0"
        Me.T_Pass.Text = ""
        CLS_Main.Add_Event_TextBox_Enter_And_Leave(Me, False)
        CLS_Main.Set_Focus(T_Pass, 100)
        set_Noe_Frm()
        CLS_Main.SET_FORM_IN_CENTER(Me)
    End Sub

    Private Sub set_Noe_Frm()
        l_Msg.Text = __msg
        ' Because this runs at load, any value a caller put in _Pass before showing the form is
        ' replaced by the constructor's password.
        _Pass = __pass
        ' A 180-pixel label gives 190, which is raised to the 230 minimum, while a 300-pixel label
        ' gives 310.
        Me.Width = l_Msg.Width + 10
        If Width < 230 Then Me.Width = 230
        l_Msg.Left = 5
    End Sub
#End Region

    Private Sub Cmd_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_exit.Click
        CLS_Main.SELECT_COL_1 = "0"
        Me.Close()
    End Sub

    Private Sub Cmd_Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_run.Click
        If T_Pass.Text = _Pass Then
            CLS_Main.SELECT_COL_1 = "1"
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            MsgBox("کلمه عبور وارد شده معتبر نميباشد", MsgBoxStyle.Exclamation, "")
            T_Pass.Focus()
            ' On a mismatch the form stays open with the text selected, so retyping replaces it.
            T_Pass.SelectAll()
        End If
    End Sub

End Class
