' Draws a configurable rounded panel into a bitmap that becomes the control's stretched background
' image. The face has a drop shadow, an angled two-color gradient with adjustable alpha, an outer
' and an optional inner border, and centered wrapped text. Most U_ property setters store their
' value and call draw right away, so the picture follows each change. draw also runs when the
' control is created or resized. DrawRoundRect supplies every shape and falls back to a plain
' rectangle if a rounded path cannot be built.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel

Public Class RALDATEC_PanelEx

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(Container As System.ComponentModel.IContainer)
        MyClass.New()
        Container.Add(Me)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Dim m_glassColor As Color = Color.CadetBlue
    Dim _Alpha As Integer = 70
    ''' <summary>
    ''' These evaluate to 60 degrees and 4 pixels, the values the U_Angle and U_Round DefaultValue
    ''' attributes declare.
    ''' </summary>
    Dim _Angle As Double = 90 / 1.5
    Dim _Round As Double = 6 / 1.5
    Dim _Shadow As Double = 3
    Dim _BackColor As Color = Color.White
    Dim _BackColor2 As Color = Color.LightBlue
    Dim _BorderColor As Color = Color.CornflowerBlue
    ''' <summary>
    ''' Left unset, this is Color.Empty, and draw then skips the inner border.
    ''' </summary>
    Dim _BorderColorIn As Color
    Dim _Text As String

    Property U_Text() As String
        Get
            Return _Text
        End Get
        Set(ByVal value As String)
            _Text = value
            draw()
        End Set
    End Property

    ''' <summary>
    ''' This setter does not call draw. The new color shows up the next time draw runs for some
    ''' other reason.
    ''' </summary>
    Public Property U_BorderColorIn() As Color
        Get
            Return _BorderColorIn
        End Get
        Set(ByVal value As Color)
            _BorderColorIn = value
        End Set
    End Property

    <DefaultValue(GetType(Color), "CornflowerBlue")> _
    Public Property U_BorderColor() As Color
        Get
            Return _BorderColor
        End Get
        Set(ByVal value As Color)
            _BorderColor = value
            draw()
        End Set
    End Property

    <DefaultValue(GetType(Color), "White")> _
    Public Property U_BackColor() As Color
        Get
            Return _BackColor
        End Get
        Set(ByVal value As Color)
            _BackColor = value
            draw()
        End Set
    End Property

    Public Property U_BackColor2() As Color
        Get
            Return _BackColor2
        End Get
        Set(ByVal value As Color)
            _BackColor2 = value
            draw()
        End Set
    End Property
    <DefaultValue(3)> _
    Public Property U_Shodow() As Double
        Get
            Return _Shadow
        End Get
        Set(ByVal value As Double)
            _Shadow = value
        End Set
    End Property


    <DefaultValue(4)> _
    Public Property U_Round() As Double
        Get
            Return _Round
        End Get
        Set(ByVal value As Double)
            _Round = value
            draw()
        End Set
    End Property
    <DefaultValue(70)> _
    Public Property U_Alpha() As Integer
        Get
            Return _Alpha
        End Get
        Set(ByVal value As Integer)
            ' The value is clamped to 1..255 before use as the fill alpha. For example, 300
            ' becomes 255 and 0 becomes 1.
            If value > 255 Then value = 255
            If value < 1 Then value = 1
            _Alpha = value
            draw()
        End Set
    End Property
    <DefaultValue(60)> _
    Public Property U_Angle() As Integer
        Get
            ' _Angle is stored as a Double, so the getter rounds it to the nearest integer.
            Return CInt(_Angle)
        End Get
        Set(ByVal value As Integer)
            ' The angle is clamped to 1..360 degrees. 0 becomes 1, so the gradient is never
            ' exactly horizontal through this property.
            If value > 360 Then value = 360
            If value < 1 Then value = 1
            _Angle = value
            draw()
        End Set
    End Property

    Protected Overrides Sub OnCreateControl()
        Me.BackColor = Color.Transparent
        draw()
        Me.BackgroundImageLayout = ImageLayout.Stretch
        MyBase.OnCreateControl()
    End Sub
    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
        draw()
        MyBase.OnSizeChanged(e)
    End Sub

    ''' <summary>
    ''' Each assignment goes through its property setter, so draw may run several times here.
    ''' U_Angle and U_Text are not reset.
    ''' </summary>
    Public Sub SetDefalt()
        U_Alpha = 70
        U_Round = 4
        U_Shodow = 3
        U_BackColor = Color.White
        U_BackColor2 = Color.LightBlue
        U_BorderColor = Color.CornflowerBlue
        U_BorderColorIn = Color.Red
    End Sub


    Function DrawRoundRect(ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal height As Single, ByVal radius As Single) As GraphicsPath
        Dim gp As GraphicsPath = New GraphicsPath
        ' If adding any segment throws, the partly built path is cleared and a plain rectangle
        ' outline is returned instead.
        Try
            gp.AddLine(x + radius, y, x + width - (radius * 2), y) '调整线段
            gp.AddArc(x + width - (radius * 2), y, radius * 2, radius * 2, 270, 90) '把弧添加到路径的结尾
            gp.AddLine(x + width, y + radius, x + width, y + height - (radius * 2))
            gp.AddArc(x + width - (radius * 2), y + height - (radius * 2), radius * 2, radius * 2, 0, 90)
            gp.AddLine(x + width - (radius * 2), y + height, x + radius, y + height)
            gp.AddArc(x, y + height - (radius * 2), radius * 2, radius * 2, 90, 90)
            gp.AddLine(x, y + height - (radius * 2), x, y + radius)
            gp.AddArc(x, y, radius * 2, radius * 2, 180, 90)
            gp.CloseFigure()
        Catch ex As Exception
            gp.Reset()
            gp.AddRectangle(New RectangleF(x, y, width, height))
        End Try
        Return gp
    End Function

    ''' <summary>
    ''' Paints the background image: a shadow U_Shodow pixels deep to the lower right, a face with
    ''' corners of U_Round filled from U_BackColor to U_BackColor2 at U_Angle degrees with alpha
    ''' U_Alpha, edged in U_BorderColor, an inner edge in U_BorderColorIn when one is set, and U_Text
    ''' in the middle.
    ''' </summary>
    Public Sub draw()
        ' CInt rounds the shadow depth to the nearest integer. With s = 3, the control must be at
        ' least 10 pixels in each direction or the old background is kept.
        Dim s As Integer = CInt(_Shadow)
        If Me.Width < 2 * s + 4 Or Me.Height < 2 * s + 4 Then Exit Sub
        Dim btm As Bitmap = New Bitmap(Me.Width, Me.Height)
        ' The face is shortened by s pixels so the offset shadow fits inside the bitmap. For Width
        ' 100 and s = 3, w = 96.
        Dim w As Single = Me.Width - s - 1, h As Single = Me.Height - s - 1
        Using g As Graphics = Graphics.FromImage(btm)
            g.SmoothingMode = SmoothingMode.AntiAlias
            ' The shadow rings are offset by 1..s pixels down and right, with alpha 60 \ i: 60, 30
            ' and 20 for s = 3. The result fades with distance.
            For i As Integer = 1 To s
                Using p As New Pen(Color.FromArgb(60 \ i, Color.Black))
                    g.DrawPath(p, DrawRoundRect(i, i, w, h, _Round))
                End Using
            Next
            ' The face is painted after the shadow, so it covers the shadow everywhere except the
            ' lower-right fringe.
            Dim face As GraphicsPath = DrawRoundRect(0, 0, w, h, _Round)
            ' The brush rectangle is one pixel larger than the face so the gradient also covers
            ' the right and bottom edge pixels. The angle is in degrees.
            Using br As New LinearGradientBrush(New RectangleF(0, 0, w + 1, h + 1), Color.FromArgb(_Alpha, _BackColor), Color.FromArgb(_Alpha, _BackColor2), CSng(_Angle))
                g.FillPath(br, face)
            End Using
            Using p As New Pen(_BorderColor)
                g.DrawPath(p, face)
            End Using
            ' The inner border is inset one pixel inside the outer border.
            If Not _BorderColorIn.IsEmpty Then
                Using p As New Pen(_BorderColorIn)
                    g.DrawPath(p, DrawRoundRect(1, 1, w - 2, h - 2, _Round))
                End Using
            End If
            ' The text is centered and wrapped within the face only, using the control's Font and
            ' ForeColor.
            If _Text <> "" Then TextRenderer.DrawText(g, _Text, Me.Font, New Rectangle(0, 0, CInt(w), CInt(h)), Me.ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
        End Using
        ' Stretch layout is set in OnCreateControl, so this bitmap scales with the control until
        ' the next draw.
        Me.BackgroundImage = btm
    End Sub


End Class
