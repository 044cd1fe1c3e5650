''' <summary>
''' Lock screen that refuses to close until the typed password equals the one given to the
''' constructor. On the first activation after Load it shows the user name, centers the panel,
''' clears the field and fades the window in through the timer. A correct password switches the
''' timer to fade out and close, and Do_Exit lets FormClosing allow that close.
''' </summary>
Public Class Frm_Lock
    Dim Do_Ac As Boolean = True
    Private Is_Opening As Boolean = True

    Private Do_Exit As Boolean = False

    Private _user_name As String
    Private _password As String

    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            ' Win32 class style that gives the window a drop shadow.
            Const CS_DROPSHADOW As Integer = &H20000
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
            Return cp
        End Get
    End Property

    Public Sub New(Optional ByVal User_Name As String = "", Optional ByVal Password As String = "")
        InitializeComponent()
        _user_name = User_Name
        _password = Password
    End Sub

    Private Sub Set_Text_Position()
        ' The / gives a Double that rounds to the nearest even integer here, so 801 / 2 = 400.5
        ' becomes 400.
        Dim x As Integer = Me.Width / 2
        Dim y As Integer = Me.Height / 2

        Pnl.Left = x - (Pnl.Width / 2)
        Pnl.Top = y - (Pnl.Height / 2)
    End Sub

    Private Sub Frm_Lock_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Do_Ac Then
            L_UName.Text = _user_name

            Is_Opening = True
            Do_Exit = False
            Do_Ac = False
            Set_Text_Position()
            T_Pass.Text = ""
            T_Pass.Focus()
            ' Starts faint so Timer1_Tick can fade in.
            Me.Opacity = 0.1
            Timer1.Enabled = True
        End If
    End Sub

  
    Private Sub Frm_Lock_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Every close, including the user's, is cancelled until a correct password sets Do_Exit.
        e.Cancel = Not Do_Exit
    End Sub

    Private Sub Frm_Lock_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Is_Opening = True
        Do_Exit = False
        Do_Ac = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If Is_Opening Then
            ' Rises 0.05 per tick from 0.1, so about 14 ticks, then clamps at 0.8.
            If Me.Opacity < 0.8 Then
                Me.Opacity += 0.05
            Else
                Me.Opacity = 0.8
                Timer1.Enabled = False
                Me.TopMost = False
                Me.Refresh()
            End If
        Else
            If Me.Opacity > 0.1 Then
                ' Falls 0.2 per tick from 0.8 until at or below 0.1, then closes.
                Me.Opacity -= 0.2
            Else
                Timer1.Enabled = False
                Me.Close()
            End If
        End If
    End Sub

    Private Sub c_ok_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ok.Click
        ' Exact, case-sensitive comparison; a mismatch selects the text for retyping.
        If T_Pass.Text = _password Then
            Is_Opening = False
            Do_Exit = True
            Timer1.Enabled = True
        Else
            MsgBox("کلمه عبور وارد شده معتبر نمی باشد", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "")
            T_Pass.Focus()
            T_Pass.SelectAll()
        End If
    End Sub

End Class
