' Implements a button whose background picture and size react to focus, mouse and click events,
' and whose foreground icon is picked from two enumerations. The focus/mouse-enter and leave
' handlers switch between the U_Img_Enter and U_Img_Leave backgrounds through Set_Picture, and
' they start Zoom_In or Zoom_Out. Those two methods only set a direction and enable Timer2, which
' then grows or shrinks the bounds step by step and raises _Is_Maximum or _Is_Minimum when it
' ends. A click shows U_Img_Click and arms Timer1, whose single tick puts back the enter picture.
' Set_Icon_24, Set_Picture and the focus, mouse and click handlers do nothing unless U_Password
' passes Chek_Pass, and all but Set_Icon_24 also need U_Active.
Option Explicit On
Public Class RALDATEC_Button
    Dim Img_Enter As Noe_Image
    Dim Img_Leave As Noe_Image
    Dim Img_Click As Noe_Image
    Dim Act As Boolean
    Dim _Click_Zoom_Out As Boolean
    Dim _Mouse_Down_Zoom_Out As Boolean
    Dim _Render_Picture As Boolean
    Dim _Wait_Down As Integer
    Dim _Noe_Action As Noe_Animate
    ''' <summary>
    ''' Direction of the running zoom: 1 grows the button and -1 shrinks it. Timer2_Tick multiplies
    ''' every step by it and uses it to choose which end condition and event apply.
    ''' </summary>
    Dim Zoom_Dir As Double = 1
    ''' <summary>
    ''' Step size in pixels per Timer2 tick, assigned through the Integer property U_Delta.
    ''' </summary>
    Dim Delta As Double
    ''' <summary>
    ''' Pixels the button has moved outward on each side so far. It rises by U_Delta on each growing
    ''' tick and falls by U_Delta on each shrinking tick, and Timer2 stops once it reaches tedad or
    ''' drops to 0.
    ''' </summary>
    Dim t As Double
    ''' <summary>
    ''' Target value of t for a full zoom-in, assigned through U_Tedad.
    ''' </summary>
    Dim tedad As Double
    Dim Pass As String

    Dim _Icon_24 As Noe_Icon_24
    Dim _Icon_32 As Noe_Icon_32
    ''' <summary>
    ''' Background captured on the first entry when the leave picture is Noe_Image.User, so that
    ''' Set_Picture can restore it on leave.
    ''' </summary>
    Dim _Back_Img As Image
    ''' <summary>
    ''' True between an enter/focus event and the next leave/lost-focus event. It stops a second
    ''' entry, such as focus after mouse-enter, from capturing the enter colour as the user
    ''' background.
    ''' </summary>
    Dim _Is_Entered As Boolean
    Dim ted As Integer

#Region "KRYPTON"
    Dim _Icon_24_last As Noe_Icon_24

#End Region


    '___________________PUBLIC______________________________________________________________
    Public Sub New()
        InitializeComponent()
        Me.ResumeLayout(False)

        ' U_Active is set first because Set_Picture, which the U_Img_Leave and U_Action setters
        ' below call, exits while it is False. Pass holds no value yet, so Chek_Pass fails here
        ' and these setters and Set_Icon_24 change no image.
        U_Active = True
        ' With U_Tedad 5 and U_Delta 1, a full zoom takes 5 Timer2 ticks and makes the button 10
        ' pixels wider and taller.
        U_Tedad = 5
        U_Delta = 1
        U_Action = Noe_Animate.ChangeColor
        U_Img_Leave = Noe_Image.User
        U_Img_Enter = Noe_Image.Green
        U_Img_Click = Noe_Image.Red
        ' Timer1 delay, in milliseconds, between a click and the restoring of the enter picture.
        U_Wait_Down = 50
        U_Render_Picture = False
        Me.FlatStyle = Windows.Forms.FlatStyle.Flat
        Set_Icon_24()
        Set_Icon_32()
        Me.ResumeLayout(False)

    End Sub
    Private Sub Set_Icon_24()
        If Not Chek_Pass(Me.U_Password) Then Exit Sub
        ' Each listed value maps to one resource, and an unlisted value leaves Image unchanged.
        ' Resources read with ToBitmap are converted to a bitmap first, and the others are
        ' assigned directly.
        Select Case U_Icon_24_24
            Case Noe_Icon_24.Chek_2
                Me.Image = My.Resources.chek.ToBitmap
            Case Noe_Icon_24.Chek
                Me.Image = My.Resources.clean1
            Case Noe_Icon_24.Close_2
                Me.Image = My.Resources.back2
                
            Case Noe_Icon_24.Close
                Me.Image = My.Resources.close_2.ToBitmap

            Case Noe_Icon_24.Delete_2
                Me.Image = My.Resources.delete_2.ToBitmap

            Case Noe_Icon_24.Delete_3
                Me.Image = My.Resources.delete1
            Case Noe_Icon_24.Delete
                Me.Image = My.Resources.delete.ToBitmap
            Case Noe_Icon_24.Edit_2
                Me.Image = My.Resources.edit1
            Case Noe_Icon_24.Edit
                Me.Image = My.Resources.Edit.ToBitmap
            Case Noe_Icon_24.None, Noe_Icon_24.Sign, Noe_Icon_24.Ok_24, Noe_Icon_24.na, Noe_Icon_24.Icon_24, Noe_Icon_24.dartmouth_university_003_Logo_24_24, Noe_Icon_24.Misc_01__Logo_24_24, Noe_Icon_24.Sign_Ok_24_24
                ' No resource fits these names by name, so they show no image.
                Me.Image = Nothing
            ' All three Exit values share _exit. Further down, Info/Info_2 and Config/Config_2
            ' also each show the same picture.
            Case Noe_Icon_24.Exit, Noe_Icon_24.Exit_2, Noe_Icon_24.Exit_24
                Me.Image = My.Resources._exit
            Case Noe_Icon_24.Print_2
                Me.Image = My.Resources.printer1
            Case Noe_Icon_24.Print
                Me.Image = My.Resources.printer.ToBitmap
            Case Noe_Icon_24.Refresh
                Me.Image = My.Resources.refresh.ToBitmap
            Case Noe_Icon_24.Save_2
                    Me.Image = My.Resources.save.ToBitmap

                Case Noe_Icon_24.Save
                    Me.Image = My.Resources.save1
                Case Noe_Icon_24.User_2
                    Me.Image = My.Resources.user1

                Case Noe_Icon_24.User_3
                    Me.Image = My.Resources.uses
            Case Noe_Icon_24.User
                Me.Image = My.Resources.user.ToBitmap
            Case Noe_Icon_24._Plus
                Me.Image = My.Resources.__1
            Case Noe_Icon_24._Native
                Me.Image = My.Resources.__
            Case Noe_Icon_24.Zoom_Out
                Me.Image = My.Resources.zoom_1
            Case Noe_Icon_24.Zoon_In
                Me.Image = My.Resources.zoom_
            Case Noe_Icon_24.Alert
                Me.Image = My.Resources.alert
            Case Noe_Icon_24.Alert_2
                Me.Image = My.Resources.alarm
            Case Noe_Icon_24.BackWard
                Me.Image = My.Resources.backward
            Case Noe_Icon_24.Forward
                Me.Image = My.Resources.forward
            Case Noe_Icon_24.Web
                Me.Image = My.Resources.web
            Case Noe_Icon_24.Find
                Me.Image = My.Resources.binoculars
            Case Noe_Icon_24.Help
                Me.Image = My.Resources.help
            Case Noe_Icon_24.Help_2
                Me.Image = My.Resources.support
            Case Noe_Icon_24.Info
                Me.Image = My.Resources.info
            Case Noe_Icon_24.Info_2
                Me.Image = My.Resources.info
            Case Noe_Icon_24.Config
                Me.Image = My.Resources.config
            Case Noe_Icon_24.Config_2
                Me.Image = My.Resources.config
            Case Noe_Icon_24.Up
                Me.Image = My.Resources.up4
            Case Noe_Icon_24.Down
                Me.Image = My.Resources.down3
            Case Noe_Icon_24.Connect
                Me.Image = My.Resources.connect
            Case Noe_Icon_24.DataBase
                Me.Image = My.Resources.database
            Case Noe_Icon_24.Static_1
                Me.Image = My.Resources.statics
            Case Noe_Icon_24.Static_3
                Me.Image = My.Resources.statics_1
            Case Noe_Icon_24.Static_2
                Me.Image = My.Resources.statics_2


        End Select
    End Sub
    Private Sub Set_Icon_32()
        ' The 24-pixel icon takes precedence, so a 32-pixel icon is applied only while
        ' U_Icon_24_24 is None. Unlike Set_Icon_24, this path does not check U_Password.
        If U_Icon_24_24 <> Noe_Icon_24.None Then Exit Sub
        Select Case U_Icon_32_32
            Case Noe_Icon_32.None, Noe_Icon_32.Gif, Noe_Icon_32.New_32, Noe_Icon_32.na, Noe_Icon_32.dartmouth_university_003_Logo_32_32
                ' No resource fits Gif, New_32, na or the logo by name, so they show no image.
                Me.Image = Nothing
            Case Noe_Icon_32.Add
                Me.Image = My.Resources.add
            Case Noe_Icon_32.Chek
                Me.Image = My.Resources.clean
            Case Noe_Icon_32.Logoff
                Me.Image = My.Resources.logof
            Case Noe_Icon_32.TurnOff
                Me.Image = My.Resources._exit
        End Select
    End Sub
    ''' <summary>
    ''' Setting the value re-applies the icon at once, while reading it never touches Image.
    ''' </summary>
    Public Property U_Icon_24_24() As Noe_Icon_24
        Get
            Return _Icon_24
        End Get
        Set(ByVal Value As Noe_Icon_24)
            _Icon_24 = Value
            Set_Icon_24()
        End Set
    End Property
    ''' <summary>
    ''' Setting this has a visible effect only while U_Icon_24_24 is None.
    ''' </summary>
    Public Property U_Icon_32_32() As Noe_Icon_32
        Get
            Return _Icon_32
        End Get
        Set(ByVal Value As Noe_Icon_32)
            _Icon_32 = Value
            Set_Icon_32()
        End Set
    End Property

    ''' <summary>
    ''' Returns True only when Pas equals one fixed string. Each gated method here passes U_Password
    ''' to it.
    ''' </summary>
    Private Function Chek_Pass(ByVal Pas As String) As Boolean
        If Pas <> "RALDATEC123456RALDATEC" Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Storing the password does not re-run Set_Icon_24 or Set_Picture. Icons and backgrounds
    ''' skipped earlier therefore stay as they are until the next setter or event.
    ''' </summary>
    Public Property U_Password() As String
        Get
            Return Pass
        End Get
        Set(ByVal Value As String)
            Pass = Value
        End Set
    End Property

    ''' <summary>
    ''' True hands the work to CLS_FUNCTIONS.Apply_Icon_To_Control, and False restores the
    ''' U_Img_Leave background through Set_Picture.
    ''' </summary>
    Public Property U_Render_Picture() As Boolean
        Get
            Return _Render_Picture
        End Get
        Set(ByVal Value As Boolean)
            _Render_Picture = Value
            If _Render_Picture Then
                CLS_FUNCTIONS.Apply_Icon_To_Control(Me, Me, False, True)
            Else
                Set_Picture(U_Img_Leave)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Read by the Click and MouseUp handlers. When it is True and U_Action is Animate or
    ''' Animate_ChangeColor, they shrink the button back.
    ''' </summary>
    Public Property U_Click_Zoom_Out() As Boolean
        Get
            Return _Click_Zoom_Out
        End Get
        Set(ByVal Value As Boolean)
            _Click_Zoom_Out = Value
        End Set
    End Property
    ''' <summary>
    ''' Read only by the MouseDown handler, under the same Animate/Animate_ChangeColor condition.
    ''' </summary>
    Public Property U_Mouse_Down_Zoom_Out() As Boolean
        Get
            Return _Mouse_Down_Zoom_Out
        End Get
        Set(ByVal Value As Boolean)
            _Mouse_Down_Zoom_Out = Value
        End Set
    End Property
    ''' <summary>
    ''' Only stored here; it shows on the next enter/focus event or Timer1 tick.
    ''' </summary>
    Public Property U_Img_Enter() As Noe_Image
        Get
            Return Img_Enter
        End Get
        Set(ByVal Value As Noe_Image)
            Img_Enter = Value
        End Set
    End Property
    ''' <summary>
    ''' Unlike U_Img_Enter and U_Img_Click, this setter applies the picture at once, or defers to
    ''' Apply_Icon_To_Control when U_Render_Picture is True.
    ''' </summary>
    Public Property U_Img_Leave() As Noe_Image
        Get
            Return Img_Leave
        End Get
        Set(ByVal Value As Noe_Image)
            Img_Leave = Value
            Me.Set_Picture(Img_Leave)
            If U_Render_Picture Then
                CLS_FUNCTIONS.Apply_Icon_To_Control(Me, Me, False, True)

            Else
                Set_Picture(U_Img_Leave)
            End If

        End Set
    End Property
    Public Property U_Img_Click() As Noe_Image
        Get
            Return Img_Click
        End Get
        Set(ByVal Value As Noe_Image)
            Img_Click = Value
        End Set
    End Property
    ''' <summary>
    ''' While this is False, Set_Picture and the focus, mouse and click handlers exit at once, so no
    ''' colour changes and no zoom starts.
    ''' </summary>
    Public Property U_Active() As Boolean
        Get
            Return Act
        End Get
        Set(ByVal Value As Boolean)
            Act = Value
        End Set
    End Property
    ''' <summary>
    ''' A value of 0 or below is replaced by 50 the next time the button is clicked.
    ''' </summary>
    Public Property U_Wait_Down() As Integer
        Get
            Return _Wait_Down
        End Get
        Set(ByVal Value As Integer)
            _Wait_Down = Value
        End Set
    End Property
    ''' <summary>
    ''' The Integer value is stored in a Double field. Each Timer2 tick moves Top and Left by this
    ''' many pixels and grows Width and Height by twice as many.
    ''' </summary>
    Public Property U_Delta() As Integer
        Get
            Return Delta
        End Get
        Set(ByVal Value As Integer)
            Delta = Value
        End Set
    End Property
    ''' <summary>
    ''' If U_Delta does not divide this value, the last growing step overshoots. With U_Tedad 5 and
    ''' U_Delta 2, t goes 2, 4, 6, so growth stops after 3 ticks and 12 pixels, and the shrink runs
    ''' 4, 2, 0.
    ''' </summary>
    Public Property U_Tedad() As Integer
        Get
            Return tedad
        End Get
        Set(ByVal Value As Integer)
            tedad = Value
        End Set
    End Property
    ''' <summary>
    ''' None switches to the standard look and clears the background, while every other value
    ''' selects the flat style and shows U_Img_Leave. The focus, mouse and click handlers take no
    ''' branch for None.
    ''' </summary>
    Public Property U_Action() As Noe_Animate
        Get
            Return _Noe_Action
        End Get
        Set(ByVal Value As Noe_Animate)
            _Noe_Action = Value
            Select Case _Noe_Action
                Case Noe_Animate.None
                    Me.FlatStyle = Windows.Forms.FlatStyle.Standard
                    Me.BackgroundImage = Nothing
                Case Else
                    

                    Me.FlatStyle = Windows.Forms.FlatStyle.Flat
                    Me.Set_Picture(Me.Img_Leave)
            End Select
        End Set
    End Property
    '____________________________PRIVATE _ FUNCTION___________________________________________________
    Private Sub Set_Picture(ByVal Noe As Noe_Image)
        If Not Chek_Pass(U_Password) Then Exit Sub
        If Not U_Active Then Exit Sub
        ' Maps a Noe_Image to a background resource. For User it restores the captured _Back_Img
        ' and changes nothing if none has been captured yet, and unlisted values also leave
        ' BackgroundImage unchanged.
        Select Case Noe
            Case Noe_Image.Blue
                Me.BackgroundImage = My.Resources.Blue
            Case Noe_Image.DarkOrange
                Me.BackgroundImage = My.Resources.DarkOrange
            Case Noe_Image.Gray
                Me.BackgroundImage = My.Resources.Gray
            Case Noe_Image.Green
                Me.BackgroundImage = My.Resources.Green
            Case Noe_Image.Red
                Me.BackgroundImage = My.Resources.Red
            Case Noe_Image.User
                If _Back_Img Is Nothing Then Exit Sub
                Me.BackgroundImage = _Back_Img

        End Select
    End Sub

    Private Sub RALDATEC_Button_BackgroundImageChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.BackgroundImageChanged

    End Sub

    ''' <summary>
    ''' Click also follows keyboard activation, which raises no mouse events, so the click colour is
    ''' set here as well as in MouseDown/MouseUp.
    ''' </summary>
    Private Sub RALDATEC_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        If Not Chek_Pass(U_Password) Then Exit Sub
        If Not U_Active Then Exit Sub
        Select Case U_Action
            Case Noe_Animate.Animate
                If U_Click_Zoom_Out Then
                    Zoom_Out()
                End If
            Case Noe_Animate.Animate_ChangeColor
                If U_Click_Zoom_Out Then
                    Zoom_Out()
                End If
                Set_Picture(U_Img_Click)
            Case Noe_Animate.ChangeColor
                Set_Picture(U_Img_Click)
        End Select
        ' A delay of 0 or below is written back to U_Wait_Down as 50 before Timer1 is armed.
        ' Timer1_Tick then restores the enter colour once.
        If U_Wait_Down <= 0 Then U_Wait_Down = 50
        Timer1.Interval = U_Wait_Down
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Handles both focus and mouse-enter, so keyboard focus triggers the same growth and colour
    ''' change as the pointer.
    ''' </summary>
    Private Sub RALDATEC_Button_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus, Me.MouseEnter
        If Not Chek_Pass(U_Password) Then Exit Sub
        If Not U_Active Then Exit Sub
        ' The capture happens only on the first entry. On a second entry BackgroundImage already
        ' holds the enter colour, which would overwrite the saved user picture.
        If U_Img_Leave = Noe_Image.User AndAlso Not _Is_Entered Then
            _Back_Img = Me.BackgroundImage
        End If
        _Is_Entered = True
        Select Case U_Action
            Case Noe_Animate.Animate
                Zoom_In()
            Case Noe_Animate.Animate_ChangeColor
                Zoom_In()
                Set_Picture(U_Img_Enter)
            Case Noe_Animate.ChangeColor
                Set_Picture(U_Img_Enter)
        End Select

    End Sub

    ''' <summary>
    ''' Handles both lost focus and mouse-leave. Either one ends the entered state, so the next
    ''' entry captures the background again.
    ''' </summary>
    Private Sub RALDATEC_Button_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus, Me.MouseLeave
        If Not Chek_Pass(U_Password) Then Exit Sub
        If Not U_Active Then Exit Sub
        _Is_Entered = False
        Select Case U_Action
            Case Noe_Animate.Animate
                Zoom_Out()
            Case Noe_Animate.Animate_ChangeColor
                Zoom_Out()
                Set_Picture(U_Img_Leave)
            Case Noe_Animate.ChangeColor
                Set_Picture(U_Img_Leave)
        End Select
    End Sub

    ''' <summary>
    ''' Pressing shows the click colour, and whether the button shrinks here depends on
    ''' U_Mouse_Down_Zoom_Out rather than U_Click_Zoom_Out.
    ''' </summary>
    Private Sub RALDATEC_Button_Mouse_Down(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If Not Chek_Pass(U_Password) Then Exit Sub
        If Not U_Active Then Exit Sub
        Select Case U_Action
            Case Noe_Animate.Animate
                If U_Mouse_Down_Zoom_Out Then
                    Zoom_Out()
                End If
            Case Noe_Animate.Animate_ChangeColor
                If U_Mouse_Down_Zoom_Out Then
                    Zoom_Out()
                End If
                Set_Picture(U_Img_Click)
            Case Noe_Animate.ChangeColor
                Set_Picture(U_Img_Click)
        End Select
    End Sub

    ''' <summary>
    ''' Release repeats the click colour and, if U_Click_Zoom_Out is set, the same shrink that the
    ''' Click handler performs.
    ''' </summary>
    Private Sub RALDATEC_Button_Mouse_Up(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If Not Chek_Pass(U_Password) Then Exit Sub
        If Not U_Active Then Exit Sub
        Select Case U_Action
            Case Noe_Animate.Animate
                If U_Click_Zoom_Out Then
                    Zoom_Out()
                End If
            Case Noe_Animate.Animate_ChangeColor
                If U_Click_Zoom_Out Then
                    Zoom_Out()
                End If
                Set_Picture(U_Img_Click)
            Case Noe_Animate.ChangeColor
                Set_Picture(U_Img_Click)
        End Select
    End Sub

    Private Sub RALDATEC_Button_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

    End Sub

    ''' <summary>
    ''' This timer fires once: it disables itself after the first tick, so the enter colour is
    ''' restored once per click. It has no password or U_Active check of its own, but Set_Picture
    ''' applies both.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Set_Picture(U_Img_Enter)
        Timer1.Enabled = False

    End Sub

    ''' <summary>
    ''' Raised by Timer2_Tick when a zoom finishes. The sender passed on is the one Timer2_Tick
    ''' received, not the button.
    ''' </summary>
    Public Event _Is_Maximum(ByVal sender As Object, ByVal e As EventArgs)
    Public Event _Is_Minimum(ByVal sender As Object, ByVal e As EventArgs)


    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        ' And binds tighter than Or, so this reads as (t >= tedad while growing) Or (t <= 0 while
        ' shrinking). Stopping here leaves t at its end value, ready for the next zoom.
        If t >= tedad And Zoom_Dir = 1 Or t <= 0 And Zoom_Dir = -1 Then
            Timer2.Enabled = False
            If Zoom_Dir = -1 Then
                RaiseEvent _Is_Minimum(sender, e)
            Else
                RaiseEvent _Is_Maximum(sender, e)
            End If

            Exit Sub
        End If
        ' Moving Top and Left by one step while growing Width and Height by two keeps the centre
        ' in place. With U_Delta 1, each growing tick moves the button 1 pixel up and left and
        ' enlarges it by 2 pixels each way.
        Me.Top -= (Zoom_Dir * U_Delta)
        Me.Left -= (Zoom_Dir * U_Delta)
        Me.Width += (Zoom_Dir * U_Delta * 2)
        Me.Height += (Zoom_Dir * U_Delta * 2)
        t += (Zoom_Dir * U_Delta)
    End Sub
    ''' <summary>
    ''' A reversal in the middle of a zoom continues from the current t, so the button turns back
    ''' smoothly and still ends at the same bounds.
    ''' </summary>
    Private Sub Zoom_In()
        Zoom_Dir = 1
        Me.Timer2.Enabled = True
    End Sub
    Private Sub Zoom_Out()
        Zoom_Dir = -1
        Me.Timer2.Enabled = True
    End Sub

End Class
