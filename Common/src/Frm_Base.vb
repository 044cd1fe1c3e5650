''' <summary>
''' Lets the user drag the form by pressing the mouse anywhere on its surface. On MouseDown it calls
''' ReleaseCapture and then sends WM_NCLBUTTONDOWN with HTCAPTION, so Windows treats the press as a
''' title-bar click and runs its own move loop. Capture is released first so the system can take
''' over the drag. CreateParams ORs the drop-shadow bit into the class style from the base class, so
''' it keeps every other style. Btn_Close closes the form.
''' </summary>
Public Class Frm_Base

#Region "Move form"

    Public Declare Function ReleaseCapture Lib "user32" () As Integer
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" _
    (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As _
    Integer, ByVal lParam As Integer) As Integer

    Public Const WM_NCLBUTTONDOWN As Integer = &HA1
    Public Const HTCAPTION As Integer = 2
    Const CS_DROPSHADOW = &H20000

    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
            cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
            Return cp
        End Get
    End Property
    Private Sub Form1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        Call ReleaseCapture()
        Call SendMessage(Me.Handle.ToInt32, WM_NCLBUTTONDOWN, HTCAPTION, Nothing)
    End Sub

    Private Sub Form1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
    End Sub

#End Region

    Private Sub Btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Close.Click
        Me.Close()
    End Sub

    Private Sub Btn_Maximize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Maximize.Click
    End Sub

    Private Sub Btn_Minimize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Minimize.Click
    End Sub
End Class
