Imports System.Drawing.Drawing2D

Namespace Tashrifat

    ''' <summary>
    ''' A separator line drawn across the control in U_Color. Groove draws a dark line over a light
    ''' one; øÓÊÑ_Èå_ÑäÌ draws one line fading out. U_Direction says at which end the colour is full:
    ''' X at the left, Rast_Chin at the right.
    ''' </summary>
    Public Class SpecialLine
        Inherits Control

        Public Enum Direction
            X
            Rast_Chin
        End Enum

        Public Enum Styles
            Groove
            øÓÊÑ_Èå_ÑäÌ
        End Enum

        Private _Color As Color = Color.Black
        Private _Direction As Direction = Direction.X
        Private _Style As Styles = Styles.Groove

        Public Sub New()
            ' Double buffering with all painting done in WM_PAINT keeps the gradient from
            ' flickering, and ResizeRedraw repaints on every resize, which the drawing needs
            ' because the gradient spans the whole Width.
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            ' Not selectable, so the line never takes the focus.
            SetStyle(ControlStyles.Selectable, False)
        End Sub

        Public Property U_Color() As Color
            Get
                Return _Color
            End Get
            Set(ByVal value As Color)
                _Color = value
                ' Each setter calls Invalidate, so a change shows on the next paint.
                Invalidate()
            End Set
        End Property

        Public Property U_Direction() As Direction
            Get
                Return _Direction
            End Get
            Set(ByVal value As Direction)
                _Direction = value
                Invalidate()
            End Set
        End Property

        Public Property U_Style() As Styles
            Get
                Return _Style
            End Get
            Set(ByVal value As Styles)
                _Style = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            ' LinearGradientBrush throws on a rectangle with zero width or height, so an empty
            ' control draws nothing.
            If Width < 1 OrElse Height < 1 Then Exit Sub
            Dim full As Color = _Color, faded As Color = Color.FromArgb(0, _Color)
            ' Groove fades only to a third of the alpha (opaque 255 becomes 85), while the other
            ' style fades to fully transparent.
            If _Style = Styles.Groove Then faded = Color.FromArgb(_Color.A \ 3, _Color)
            Dim r As New Rectangle(0, 0, Width, Height)
            Using br As New LinearGradientBrush(r, If(_Direction = Direction.X, full, faded), If(_Direction = Direction.X, faded, full), LinearGradientMode.Horizontal)
                ' At Height 1 the dark half (Height \ 2) would be 0 rows, so a one-pixel groove
                ' falls back to the plain gradient.
                If _Style = Styles.Groove AndAlso Height > 1 Then
                    ' Dark upper half, light lower half.
                    e.Graphics.FillRectangle(br, 0, 0, Width, Height \ 2)
                    Using lb As New SolidBrush(Color.FromArgb(160, Color.White))
                        ' The light part takes Height - Height \ 2 rows so odd heights are fully
                        ' covered: at Height 3 the dark part gets 1 row and the light part 2. It
                        ' is flat white at alpha 160, not a gradient.
                        e.Graphics.FillRectangle(lb, 0, Height \ 2, Width, Height - Height \ 2)
                    End Using
                Else
                    e.Graphics.FillRectangle(br, r)
                End If
            End Using
        End Sub
    End Class

End Namespace
