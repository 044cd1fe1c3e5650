' Paints a translucent rounded "glass" panel into an off-screen bitmap and installs that bitmap as
' the control's background image. draw builds the picture from several rounded-rectangle paths
' made by DrawRoundRect, layered from the outer shadow inward. It runs when the control is
' created, when it is resized, and when GlassColor is set. m_background keeps the installed bitmap
' so the next draw can dispose it once it has been replaced.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel

Public Class RALDATEC_Panel

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(Container As System.ComponentModel.IContainer)
        ' MyClass.New runs this class's own parameterless constructor, so the control is fully
        ' initialized before it is registered with the container.
        MyClass.New()
        Container.Add(Me)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' A transparent BackColor lets the parent show through the pixels draw leaves unpainted, such
    ''' as the area outside the rounded corners. Stretch makes the bitmap scale with the control
    ''' until the next redraw.
    ''' </summary>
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
    ''' Holds the bitmap currently used as BackgroundImage, so it can be disposed when draw replaces
    ''' it.
    ''' </summary>
    Dim m_background As Bitmap
    Dim m_glassColor As Color = Color.CadetBlue
    <DefaultValue(GetType(Color), "0x5f9ea0")> _
    Public Property GlassColor() As Color
        Get
            Return m_glassColor
        End Get
        Set(ByVal value As Color)
            m_glassColor = value
            draw()
        End Set
    End Property


    ''' <summary>
    ''' Each corner arc sits in a square of side radius*2, so the corners have a true radius of
    ''' radius. The path runs clockwise from the top edge and is closed at the end.
    ''' </summary>
    Function DrawRoundRect(ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal height As Single, ByVal radius As Single) As GraphicsPath
        Dim gp As GraphicsPath = New GraphicsPath
        gp.AddLine(x + radius, y, x + width - (radius * 2), y) '调整线段
        gp.AddArc(x + width - (radius * 2), y, radius * 2, radius * 2, 270, 90) '把弧添加到路径的结尾
        gp.AddLine(x + width, y + radius, x + width, y + height - (radius * 2))
        gp.AddArc(x + width - (radius * 2), y + height - (radius * 2), radius * 2, radius * 2, 0, 90)
        gp.AddLine(x + width - (radius * 2), y + height, x + radius, y + height)
        gp.AddArc(x, y + height - (radius * 2), radius * 2, radius * 2, 90, 90)
        gp.AddLine(x, y + height - (radius * 2), x, y + radius)
        gp.AddArc(x, y, radius * 2, radius * 2, 180, 90)
        gp.CloseFigure()
        Return gp
    End Function

    Public Sub draw()

        ' Below 20 pixels the nine-pixel inset used for the face would leave almost nothing to
        ' draw, so the previous background is kept.
        If Me.Width < 20 Then Exit Sub
        If Me.Height < 20 Then Exit Sub
        Dim btm As Bitmap = New Bitmap(Me.Width, Me.Height)
        Dim g As Graphics = Graphics.FromImage(btm)
        Dim gp As GraphicsPath = New GraphicsPath, lbr As LinearGradientBrush, tbr As PathGradientBrush
        ' Ten outlines, each inset one more pixel, drawn with a 4-pixel black pen at alpha i*3 (0
        ' up to 27). The overlapping strokes darken toward the inside and give a soft shadow band
        ' around the face.
        For i As Integer = 0 To 9
            gp.Dispose()
            gp = DrawRoundRect(i, i, Me.Width - (i * 2) - 1, Me.Height - (i * 2) - 1, 7)
            lbr = New LinearGradientBrush(Me.Bounds, Color.FromArgb(i * 3, Color.Black), Color.FromArgb(i * 3, Color.Black), LinearGradientMode.Vertical)
            Using p As New Pen(lbr, 4)
                g.DrawPath(p, gp)
            End Using
            lbr.Dispose()
        Next
        gp.Dispose()
        ' The face is inset 9 pixels on every side. For Width 100 its width is 100 - 18 - 1 = 81,
        ' so it spans x 9 to 90.
        gp = DrawRoundRect(10 - 1, 10 - 1, Me.Width - ((10 - 1) * 2) - 1, Me.Height - ((10 - 1) * 2) - 1, 7)
        lbr = New LinearGradientBrush(Me.Bounds, Color.FromArgb(30, Color.White), Color.FromArgb(30, Color.White), LinearGradientMode.Vertical)
        g.FillPath(lbr, gp)
        lbr.Dispose()


        gp.Dispose()
        gp = DrawRoundRect(10 - 1, 10 - 1, Me.Width - ((10 - 1) * 2) - 1, Me.Height - ((10 - 1) * 2) - 1, 7)
        ' The tint goes over a faint white base, so GlassColor shows as a pale wash at alpha 70.
        ' Both gradient ends use the same color, so the fill is flat.
        lbr = New LinearGradientBrush(Me.Bounds, Color.FromArgb(70, m_glassColor), Color.FromArgb(70, m_glassColor), LinearGradientMode.Vertical)
        g.FillPath(lbr, gp)
        lbr.Dispose()



        gp.Dispose()
        gp = DrawRoundRect(10 - 1, 10 - 1, Me.Width - ((10 - 1) * 2) - 1, Me.Height - ((10 - 1) * 2) - 1, 7)
        ' This near-opaque light outline is drawn on the face edge. The dark outline below is one
        ' pixel further out, which gives a two-tone rim.
        lbr = New LinearGradientBrush(Me.Bounds, Color.FromArgb(250, Color.White), Color.FromArgb(250, Color.WhiteSmoke), LinearGradientMode.Vertical)
        Using p As New Pen(lbr)
            g.DrawPath(p, gp)
        End Using
        lbr.Dispose()


        gp.Dispose()
        gp = DrawRoundRect(10 - 2, 10 - 2, Me.Width - ((10 - 2) * 2) - 1, Me.Height - ((10 - 2) * 2) - 1, 7)
        lbr = New LinearGradientBrush(Me.Bounds, Color.FromArgb(250, Color.Black), Color.FromArgb(250, Color.Black), LinearGradientMode.Vertical)
        Using p As New Pen(lbr)
            g.DrawPath(p, gp)
        End Using
        lbr.Dispose()

        gp.Dispose()
        gp = DrawRoundRect(10 - 1, 10 - 1, Me.Width - ((10 - 1) * 2) - 1, Me.Height - ((10 - 1) * 2) - 1, 7)
        ' The path gradient fades from white at alpha 50 at its center point to transparent at the
        ' edge. It is filled twice, first centered on the top-left corner and then on the
        ' top-right corner, to leave glare on both upper corners.
        tbr = New PathGradientBrush(gp)
        tbr.CenterPoint = New PointF(0, 0)
        tbr.CenterColor = Color.FromArgb(50, Color.White)
        tbr.SurroundColors = New Color() {Color.Transparent}
        g.FillPath(tbr, gp)
        tbr.CenterPoint = New PointF(Me.Width, 0)
        g.FillPath(tbr, gp)
        tbr.Dispose()
        gp.Dispose()
        g.Dispose()



        ' The new bitmap is installed before the old one is disposed, so the control never points
        ' at a disposed image.
        Me.BackgroundImage = btm
        If m_background IsNot Nothing Then m_background.Dispose()
        m_background = btm
    End Sub



End Class
