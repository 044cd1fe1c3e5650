' Paints the button's look as a bitmap assigned to BackgroundImage and rebuilds it for every
' visual state. Two settings drive it. U_Theme picks a color set in setButtonStyle, which fills
' the shared color fields. U_Style decides in draw whether a bitmap is painted at all or the
' inherited flat or standard look is used instead. Mouse, keyboard, focus, size and enabled
' handlers each call draw with a color triple from those fields plus three white-highlight alphas,
' so setButtonStyle must run before draw for a new theme to show.
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class RALDATEC_GlassButton

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub
    ''' <summary>
    ''' Field initializers have already run when setButtonStyle is called, so the first look uses
    ''' the Green theme and Normal style declared on the fields. setButtonStyle already draws the
    ''' resting look, and the draw after it repeats that with the same arguments.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        setButtonStyle()
        draw(_out, _outBottom, _foreOut, 200, 100, 100)

        ' Matches the Font DefaultValue attribute below, so the designer does not serialize the
        ' font while it is unchanged.
        Me.Font = New Font("B Mitra", 10, FontStyle.Bold)

    End Sub

    <DefaultValue(2)> _
    Public Enum buttonStyle
        Glass = 0
        Normal = 1
        Classic = 2
        System = 3
    End Enum
    <DefaultValue(4)> _
    Public Enum colorTheme
        Green = 0
        Blue = 1
        Red = 2
        Yellow = 3
        Glass = 4
    End Enum


    ''' <summary>
    ''' The color fields come in pairs: the plain one is the gradient's top color and the
    ''' Bottom/Buttom one its bottom color, for resting (_out), focused (_enter), hovered (_on) and
    ''' pressed (_down). Every theme case assigns all fourteen fields, so these initial values only
    ''' matter where a case reads a field before assigning it.
    ''' </summary>
    Dim _buttonStyle As buttonStyle = buttonStyle.Normal
    Dim _colorTheme As colorTheme = colorTheme.Green
    Dim _out As Color = Color.Black
    Dim _outBottom As Color = Color.Green
    Dim _enter As Color = Color.Green
    Dim _enterButtom As Color = Color.LimeGreen
    Dim _on As Color = Color.Green
    Dim _onBottom As Color = Color.GreenYellow
    Dim _down As Color = Color.DarkGreen
    Dim _downBottom As Color = Color.Green
    Dim _disable As Color = Color.Gray
    Dim _foreOut As Color = Color.White
    Dim _foreEnter As Color = Color.Black
    Dim _foreOn As Color = Color.Black
    Dim _foreDown As Color = Color.White
    Dim _foreDisable As Color = Color.LightGray

    ''' <summary>
    ''' Reapplies the theme because the Glass style overrides the resting colors at the end of
    ''' setButtonStyle; switching away from Glass therefore restores the theme's own resting colors.
    ''' </summary>
    Property U_Style() As buttonStyle
        Get
            Return _buttonStyle
        End Get
        Set(ByVal Value As buttonStyle)
            _buttonStyle = Value
            setButtonStyle()
            draw(_out, _outBottom, _foreOut, 200, 100, 100)
        End Set
    End Property
    Property U_Theme() As colorTheme
        Get
            Return _colorTheme
        End Get
        Set(ByVal Value As colorTheme)
            ' After setButtonStyle paints the resting look, the setter paints the focused (_enter)
            ' look. Right after a theme change the button therefore shows the focused colors until
            ' the next state event redraws it.
            _colorTheme = Value
            setButtonStyle()
            draw(_enter, _enterButtom, _foreEnter, 230, 130, 150)
        End Set
    End Property

    ''' <summary>
    ''' DefaultValue only governs designer serialization and Reset. The transparency itself comes
    ''' from draw, which sets BackColor to Transparent for the Normal, Glass and Classic styles,
    ''' while the System style uses the control color.
    ''' </summary>
    <DefaultValue(GetType(Color), "Transparent") _
    > Public Overrides Property BackColor() As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal Value As Color)
            MyBase.BackColor = Value

        End Set
    End Property
    <DefaultValue(GetType(Color), "Black") _
    > Public Overrides Property ForeColor() As Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal Value As Color)
            MyBase.ForeColor = Value

        End Set
    End Property
    <DefaultValue(GetType(Font), "B Mitra,10pt, style=Bold") _
    > Public Overrides Property Font() As Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal Value As Font)
            MyBase.Font = Value

        End Set
    End Property
    ''' <summary>
    ''' Fills all color fields from the current theme, then lets the Glass style override the two
    ''' resting colors, and finally paints the resting look.
    ''' </summary>
    Private Sub setButtonStyle()

        Select Case _colorTheme

            Case _colorTheme.Green
                _out = Color.DarkGray
                _outBottom = Color.LightGray
                _on = Color.Green
                _enter = _on
                _downBottom = Color.Green
                _onBottom = Color.GreenYellow
                _down = Color.DarkGreen
                _enterButtom = Color.FromArgb(150, 200, 50)
                _disable = Color.Gray
                _foreDisable = Color.DimGray
                _foreDown = Color.White
                _foreEnter = Color.Black
                _foreOn = _foreEnter
                _foreOut = _foreEnter

            Case _colorTheme.Blue
                _out = Color.DarkGray
                _outBottom = Color.LightGray
                _on = Color.Blue
                _enter = _on
                _downBottom = Color.Blue
                _onBottom = Color.Cyan
                _down = Color.DarkBlue
                _enterButtom = Color.DarkCyan
                _disable = Color.Gray
                _foreDisable = Color.DimGray
                _foreDown = Color.White
                _foreEnter = Color.White
                _foreOut = Color.Black
                _foreOn = _foreOut

            Case _colorTheme.Red
                _out = Color.DarkGray
                _outBottom = Color.LightGray
                _on = Color.Red
                _enter = _on
                _downBottom = Color.Red
                _onBottom = Color.Pink
                _down = Color.DarkRed
                _enterButtom = Color.Red
                _disable = Color.Gray
                _foreDisable = Color.DimGray
                _foreDown = Color.White
                _foreEnter = Color.White
                _foreOn = Color.Black
                _foreOut = _foreOn

            Case _colorTheme.Yellow
                _out = Color.DarkGray
                _outBottom = Color.LightGray
                _on = Color.Orange
                _enter = _on
                _downBottom = Color.Orange
                _onBottom = Color.Yellow
                _down = Color.Orange
                _enterButtom = Color.Gold
                _disable = Color.Gray
                _foreDisable = Color.DimGray
                _foreDown = Color.White
                _foreEnter = Color.Black
                _foreOn = _foreEnter
                _foreOut = _foreEnter

            Case _colorTheme.Glass
                _out = Color.FromArgb(80, Color.Gray)
                ' _downBottom is read here before this case reassigns it, so _outBottom takes
                ' alpha 10 of whatever _downBottom held from the previous theme (Color.Green on
                ' first use).
                _outBottom = Color.FromArgb(10, _downBottom)
                _on = _out
                _enter = _on
                _downBottom = _out
                _onBottom = _out
                _down = _out
                _enterButtom = _out
                _disable = _out
                _foreDisable = Color.DimGray
                _foreDown = Color.White
                _foreEnter = Color.Black
                _foreOn = _foreEnter
                _foreOut = _foreEnter

        End Select
        ' Runs after the Select, so _downBottom already holds the current theme's value. For
        ' example, the Blue theme with Glass style gives a resting gradient from gray at alpha 80
        ' down to blue at alpha 10.
        If _buttonStyle = buttonStyle.Glass Then
            _out = Color.FromArgb(80, Color.Gray)
            _outBottom = Color.FromArgb(10, _downBottom)
        End If
        draw(_out, _outBottom, _foreOut, 200, 100, 100)


    End Sub
    ''' <summary>
    ''' bgColor and bgColorButtom are the vertical gradient ends over the full face, and textColor
    ''' becomes ForeColor. The three alphas set the white gloss at the top, at mid-height and in the
    ''' bottom glow; they must lie in 0–255, since Color.FromArgb throws outside that range.
    ''' </summary>
    Private Sub draw(ByVal bgColor As Color, ByVal bgColorButtom As Color, ByVal textColor As Color, ByVal topAlpha As Integer, ByVal middleAlpha As Integer, ByVal buttomAlpha As Integer)
        ' Hands painting back to the standard visual style. ForeColor keeps its previous value
        ' because this branch returns before it is set.
        If _buttonStyle = buttonStyle.System Then
            Me.FlatStyle = System.Windows.Forms.FlatStyle.Standard
            Me.FlatAppearance.BorderSize = 0
            Me.BackgroundImage = Nothing
            Me.BackColor = Color.FromKnownColor(KnownColor.Control)
            Me.UseVisualStyleBackColor = True
            Return

        ElseIf _buttonStyle = buttonStyle.Classic Then
            ' Uses the flat style's own hover and press back colors from the theme instead of a
            ' bitmap; ForeColor is left unchanged here as well.
            Me.BackColor = Color.Transparent

            Me.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            Me.BackgroundImage = Nothing
            Me.FlatAppearance.MouseOverBackColor = _on
            Me.FlatAppearance.MouseDownBackColor = _down
            Me.FlatAppearance.BorderSize = 1
            Me.FlatAppearance.BorderColor = Color.DimGray
            Me.BackColor = Color.Transparent
            Me.UseVisualStyleBackColor = False


            Return

        End If
        ' From here on, the Normal and Glass styles paint a bitmap.
        Me.UseVisualStyleBackColor = False
        Me.BackColor = Color.Transparent

        Me.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FlatAppearance.BorderSize = 0
        With Me.FlatAppearance
            ' InlineAssignHelper chains the assignments so that BackColor, MouseOverBackColor and
            ' MouseDownBackColor all become Transparent, and the flat style adds no tint over the
            ' bitmap. VB copies a property passed ByRef back after the call, which is why these
            ' properties really change.
            .MouseDownBackColor = InlineAssignHelper(Me.FlatAppearance.MouseOverBackColor, InlineAssignHelper(Me.BackColor, Color.Transparent))
        End With
        ' Bitmap needs a positive width and height, so drawing relies on the control having a
        ' nonzero size.
        Dim w As Integer = Me.Width
        Dim h As Integer = Me.Height
        ' Transparency will be drawn onto a new bitmap
        Dim b As New Bitmap(w, h)
        Dim g As Graphics = Graphics.FromImage(b)

        ' The rounded polygon will be drawn on a modified rectangle
        Dim gRectOuter As New Rectangle(0, 0, w, h)
        ' h / 2 is floating division converted to Integer with banker's rounding: h = 30 gives 15,
        ' and h = 31 gives 16.
        Dim gRectInner As New Rectangle(0, 0, w, h / 2)
        Dim gEllipseBottom As New Rectangle(0, h * 0.6F, w, h * 0.4F)

        Dim gp As New Drawing2D.GraphicsPath(Drawing2D.FillMode.Alternate)

        ' The gloss brush spans only the upper half and fades white from topAlpha to middleAlpha.
        ' With the resting values 200 and 100, the highlight halves in opacity by mid-height.
        Dim topBrush As New Drawing2D.LinearGradientBrush(gRectInner, Color.FromArgb(topAlpha, Color.White), Color.FromArgb(middleAlpha, Color.White), Drawing2D.LinearGradientMode.Vertical)
        ' The base gradient spans the full height, from bgColor at the top to bgColorButtom at the
        ' bottom.
        Dim buttomBrush As New Drawing2D.LinearGradientBrush(gRectOuter, bgColor, bgColorButtom, Drawing2D.LinearGradientMode.Vertical)

        ' Draw bottom polygon
        gp.Reset()
        ' Traces the whole bitmap with each corner cut back one pixel, giving a slightly rounded
        ' rectangle that the base gradient fills.
        gp.AddLine(0, 1, 1, 1)
        gp.AddLine(1, 1, 1, 0)
        gp.AddLine(1, 0, w - 2, 0)
        gp.AddLine(w - 2, 0, w - 2, 1)
        gp.AddLine(w - 2, 1, w - 1, 1)
        gp.AddLine(w - 1, 1, w - 1, h - 2)
        gp.AddLine(w - 1, h - 2, w - 2, h - 2)
        gp.AddLine(w - 2, h - 2, w - 2, h - 1)
        gp.AddLine(w - 2, h - 1, 1, h - 1)
        gp.AddLine(1, h - 1, 1, h - 2)
        gp.AddLine(1, h - 2, 0, h - 2)
        gp.AddLine(0, h - 2, 0, 1)
        g.FillPath(buttomBrush, gp)

        ' Draw top-middle polygon
        gp.Reset()
        ' The same notched outline inset by one pixel; it is only stroked, forming a faint inner
        ' border.
        gp.AddLine(1, 2, 2, 2)
        gp.AddLine(2, 2, 2, 1)
        gp.AddLine(2, 1, w - 3, 1)
        gp.AddLine(w - 3, 1, w - 3, 2)
        gp.AddLine(w - 3, 2, w - 2, 2)
        gp.AddLine(w - 2, 2, w - 2, h - 3)
        gp.AddLine(w - 2, h - 3, w - 3, h - 3)
        gp.AddLine(w - 3, h - 3, w - 3, h - 2)
        gp.AddLine(w - 3, h - 2, 2, h - 2)
        gp.AddLine(2, h - 2, 2, h - 3)
        gp.AddLine(2, h - 3, 1, h - 3)
        gp.AddLine(1, h - 3, 1, 2)


        ' White at alpha 70 lightens the border on colored themes. The Glass style switches it to
        ' black at alpha 70 so it shows against the translucent gray.
        Dim borderpen As New Pen(Color.FromArgb(70, Color.White))

        If _buttonStyle = buttonStyle.Glass Then
            borderpen.Color = Color.FromArgb(70, Color.Black)
        End If
        g.DrawPath(borderpen, gp)


        ' Draw top-upper polygon
        gp.Reset()
        ' Upper half of the inset outline, closed back along mid-height and filled with the white
        ' gloss.
        gp.AddLine(1, 2, 2, 2)
        gp.AddLine(2, 2, 2, 1)
        gp.AddLine(2, 1, w - 3, 1)
        gp.AddLine(w - 3, 1, w - 3, 2)
        gp.AddLine(w - 3, 2, w - 2, 2)
        gp.AddLine(w - 2, 2, w - 2, h / 2.0F)
        gp.AddLine(w - 3, h / 2.0F, 2, h / 2.0F)
        gp.AddLine(1, h / 2.0F, 1, 2)
        g.FillPath(topBrush, gp)


        ' Draw bottom ellipse
        gp.Reset()

        ' Two Bezier curves rise from 0.7h at the sides to a peak at 0.4h in the middle, then
        ' lines run along the bottom edge. For a 100 by 30 button, the peak is at (50, 12) and the
        ' sides start at y = 21.
        gp.AddBezier(1, h * 0.7F, w * 0.16F, h * 0.65F, w * 0.32F, h * 0.6F, w * 0.5F, h * 0.4F)
        gp.AddBezier(w * 0.5F, h * 0.4F, w * 0.66F, h * 0.6F, w * 0.82F, h * 0.65F, w - 2, h * 0.7F)
        gp.AddLine(w - 2, h - 3, w - 3, h - 3)
        gp.AddLine(w - 3, h - 3, w - 3, h - 2)
        gp.AddLine(w - 2, h - 2, 3, h - 2)
        gp.AddLine(2, h - 2, 2, h - 3)
        gp.AddLine(2, h - 3, 1, h - 2)

        ' The path gradient places white at buttomAlpha at the bottom middle and fades to fully
        ' transparent white at the outline, giving a glow that rises from the bottom edge. A
        ' buttomAlpha of 0, as used when disabled, leaves no glow.
        Dim buttomEllipse As New Drawing2D.PathGradientBrush(gp)
        buttomEllipse.CenterColor = Color.FromArgb(buttomAlpha, Color.White)
        buttomEllipse.CenterPoint = New PointF(w * 0.5F, h - 2)
        buttomEllipse.SurroundColors = New Color() {Color.FromArgb(0, Color.White)}
        g.FillPath(buttomEllipse, gp)

        ' The previous background image is disposed only after the new bitmap is complete. The new
        ' bitmap then lives on as the background until the next bitmap-painting draw replaces it.
        If Not Me.BackgroundImage Is Nothing Then
            Me.BackgroundImage.Dispose()
        End If
        Me.BackgroundImage = b
        ' Text color is set only on this bitmap path.
        Me.ForeColor = textColor
        buttomEllipse.Dispose()
        borderpen.Dispose()
        g.Dispose()
        gp.Dispose()
        topBrush.Dispose()
        buttomBrush.Dispose()
    End Sub


    ''' <summary>
    ''' Hovered look, with gloss alphas 235/140 and glow 200.
    ''' </summary>
    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        draw(_on, _onBottom, _foreOn, 235, 140, 200)
        MyBase.OnMouseEnter(e)
    End Sub


    ''' <summary>
    ''' The bitmap is sized to the control, so every resize repaints it at the new size, choosing
    ''' the focused look when the button has focus.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        If Not Me.Focused Then
            draw(_out, _outBottom, _foreOut, 200, 100, 100)
        Else
            draw(_enter, _enterButtom, _foreEnter, 230, 130, 150)
        End If
        MyBase.OnResize(e)
    End Sub
    ''' <summary>
    ''' While the button keeps keyboard focus, leaving the mouse falls back to the focused look
    ''' rather than the resting one.
    ''' </summary>
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        If Not Me.Focused Then
            draw(_out, _outBottom, _foreOut, 200, 100, 100)
        Else
            draw(_enter, _enterButtom, _foreEnter, 230, 130, 150)
        End If
        MyBase.OnMouseLeave(e)
    End Sub


    ''' <summary>
    ''' The pressed look dims the gloss to 80/20 so the button reads as pushed in.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal mevent As System.Windows.Forms.MouseEventArgs)
        draw(_down, _downBottom, _foreDown, 80, 20, 100)
        MyBase.OnMouseDown(mevent)
    End Sub


    ''' <summary>
    ''' Release repaints with the hovered colors and alphas 230, 130 and 200.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal mevent As System.Windows.Forms.MouseEventArgs)
        draw(_on, _onBottom, _foreOn, 230, 130, 200)
        MyBase.OnMouseUp(mevent)
    End Sub
    ''' <summary>
    ''' Disabled uses one color for both gradient ends and a bottom alpha of 0, so the face is flat
    ''' with no glow. Enabling returns to the resting look even if the button has focus.
    ''' </summary>
    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        If Me.Enabled Then
            draw(_out, _outBottom, _foreOut, 200, 100, 100)
        Else
            draw(_disable, _disable, _foreDisable, 200, 100, 0)
        End If

        MyBase.OnEnabledChanged(e)
    End Sub

    ''' <summary>
    ''' KeyData includes modifier flags, so only Space pressed alone shows the pressed look;
    ''' Shift+Space, for example, does not.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal kevent As System.Windows.Forms.KeyEventArgs)
        If kevent.KeyData = Keys.Space Then
            draw(_down, _downBottom, _foreDown, 80, 20, 50)
        End If
        MyBase.OnKeyDown(kevent)

    End Sub
    Protected Overrides Sub OnKeyUp(ByVal kevent As System.Windows.Forms.KeyEventArgs)
        ' Releasing Space returns to the focused colors rather than the resting ones.
        If kevent.KeyData = Keys.Space Then
            draw(_enter, _enterButtom, _foreEnter, 230, 130, 50)
        End If

        MyBase.OnKeyUp(kevent)
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        ' Losing focus returns to the resting colors, with a weaker glow (50) than the initial
        ' resting draw (100).
        draw(_out, _outBottom, _foreOut, 200, 100, 50)
        MyBase.OnLeave(e)
    End Sub

    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        ' Gaining focus shows the focused colors.
        draw(_enter, _enterButtom, _foreEnter, 230, 130, 50)
        MyBase.OnEnter(e)
    End Sub

    ''' <summary>
    ''' Assigns value through the ByRef target and returns it, so one expression can set several
    ''' members in a chain.
    ''' </summary>
    Private Shared Function InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
        target = value
        Return value
    End Function
End Class
