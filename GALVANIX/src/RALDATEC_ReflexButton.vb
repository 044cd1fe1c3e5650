' Renders the button's look into a bitmap that becomes its BackgroundImage, and rebuilds that
' bitmap whenever size, focus, mouse or key state changes. A private three-value state picks the
' alpha of a white gradient drawn over the upper part of the button. Each event override sets that
' state, calls Invalidate, rebuilds the image with draw and then calls the base handler. The
' constructor removes the flat border and hover and press colors, so only the generated image
' shows.
Imports System.Drawing
Imports System.Drawing.Drawing2D

Public Class RALDATEC_ReflexButton
    Inherits Button

    ''' <summary>
    ''' Read by draw to pick the highlight alphas; it starts as normal, so the highlight is fully
    ''' transparent.
    ''' </summary>
    Private status As state = state.normal

    Public Sub New()
        FlatAppearance.BorderSize = 0
        ' Transparent is assigned to MouseOverBackColor, then MouseDownBackColor, then
        ' CheckedBackColor, so the flat style adds no color of its own.
        FlatAppearance.CheckedBackColor = InlineAssignHelper(FlatAppearance.MouseDownBackColor, InlineAssignHelper(FlatAppearance.MouseOverBackColor, Color.Transparent))
        FlatStyle = Windows.Forms.FlatStyle.Flat
        BackgroundImageLayout = Windows.Forms.ImageLayout.Stretch
        TextAlign = ContentAlignment.BottomCenter
        BackColor = Color.Transparent

        draw()
    End Sub

    Private Enum state
        normal
        pressed
        [on]
    End Enum

    ''' <summary>
    ''' Builds a fresh bitmap at the current size, outlines it, fills the highlight, and swaps it in
    ''' as the background image.
    ''' </summary>
    Private Sub draw()
        Dim picw = Width, pich = Height
        Dim bm As New Bitmap(picw, pich)
        Dim g As Graphics = Graphics.FromImage(bm)
        Dim r As New Rectangle(0, 0, picw, pich)
        ' The gradient band covers the top two thirds; a height of 30 gives a band 20 pixels tall.
        Dim r2 As New Rectangle(0, 0, picw, pich / 1.5)
        Dim gb As LinearGradientBrush
        Dim gP As New GraphicsPath(FillMode.Alternate)
        ' The on state keeps these defaults of 200 and 100, because its Case sets nothing.
        Dim alpha1 As Int32 = 200, alpha2 As Int32 = 100

        Select Case status
            Case state.normal
                alpha1 = 0 : alpha2 = 0
            Case state.pressed
                alpha1 = 100 : alpha2 = 50
            Case state.on
        End Select

        ' The white fades from alpha1 at the top of r2 to alpha2 at its bottom. In the normal
        ' state both are 0, so nothing shows.
        gb = New LinearGradientBrush(r2, Color.FromArgb(alpha1, Color.White), Color.FromArgb(alpha2, Color.White), LinearGradientMode.Vertical)

        ' Twelve segments trace an outline inset one pixel from the edges, with one-pixel steps at
        ' each corner. It is stroked in black at alpha 70.
        gP.Reset()
        gP.AddLine(1, 2, 2, 2)
        gP.AddLine(2, 2, 2, 1)
        gP.AddLine(2, 1, picw - 4, 1)
        gP.AddLine(picw - 4, 1, picw - 4, 2)
        gP.AddLine(picw - 4, 2, picw - 3, 2)
        gP.AddLine(picw - 3, 2, picw - 3, pich - 4)
        gP.AddLine(picw - 3, pich - 4, picw - 4, pich - 4)
        gP.AddLine(picw - 4, pich - 4, picw - 4, pich - 3)
        gP.AddLine(picw - 4, pich - 3, 2, pich - 3)
        gP.AddLine(2, pich - 3, 2, pich - 4)
        gP.AddLine(2, pich - 4, 1, pich - 4)
        gP.AddLine(1, pich - 4, 1, 2)
        Dim BlackPen As New Pen(Color.FromArgb(70, Color.Black))
        g.DrawPath(BlackPen, gP)


        ' The path is reused for the highlight shape. Its lower boundary runs from half the height
        ' on the right side to two thirds on the left; with a height of 30 that is y 15 and y 20.
        gP.Reset()
        gP.AddLine(1, 2, 2, 2)
        gP.AddLine(2, 2, 2, 1)
        gP.AddLine(2, 1, picw - 3, 1)
        gP.AddLine(picw - 3, 1, picw - 3, 2)
        gP.AddLine(picw - 3, 2, picw - 2, 2)
        gP.AddLine(picw - 2, 2, picw - 2, CSng(pich / 2))
        gP.AddLine(picw - 3, CSng(pich / 3), 2, CSng(pich / 1.5))
        gP.AddLine(1, CSng(pich / 1.5), 1, 2)
        g.FillPath(gb, gP)

        ' The old image is disposed before it is replaced, so repeated redraws do not pile up
        ' bitmaps. bm itself stays alive because the button now holds it.
        If Not BackgroundImage Is Nothing Then
            BackgroundImage.Dispose()
        End If
        BackgroundImage = bm

        BlackPen.Dispose()
        g.Dispose()
        gP.Dispose()
        gb.Dispose()
    End Sub

    ''' <summary>
    ''' Rebuilds the bitmap so the image keeps matching the new size.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        Invalidate()
        draw()
        MyBase.OnResize(e)
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        status = state.normal
        Invalidate()
        draw()
        MyBase.OnLeave(e)
    End Sub

    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        status = state.on
        Invalidate()
        draw()
        MyBase.OnEnter(e)
    End Sub

    ''' <summary>
    ''' Keys other than Return and Space skip MyBase.OnKeyDown, so the KeyDown event is not raised
    ''' for them.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Return OrElse e.KeyCode = Keys.Space Then
            Focus()
            status = state.pressed
            Invalidate()
            draw()
            MyBase.OnKeyDown(e)
        End If
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Return OrElse e.KeyCode = Keys.Space Then
            status = state.on
            Invalidate()
            draw()
            MyBase.OnKeyUp(e)
            ' Releasing Return raises Click here, Space in ButtonBase.OnKeyUp; other keys never
            ' reach the base handlers.
            If e.KeyCode = Keys.Return Then MyBase.OnClick(e)
        End If
    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        status = state.on
        Invalidate()
        draw()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        Focus()
        status = state.pressed
        Invalidate()
        draw()
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        status = state.on
        Invalidate()
        draw()
        MyBase.OnMouseUp(e)
    End Sub

    ''' <summary>
    ''' A button that still has focus keeps the on highlight after the mouse leaves.
    ''' </summary>
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        If Focused Then
            status = state.on
        Else
            status = state.normal
        End If

        Invalidate()
        draw()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnPaint(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pevent)
    End Sub

    ''' <summary>
    ''' Assigns value to target and returns it, which lets assignments be chained in one expression.
    ''' </summary>
    Private Shared Function InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
        target = value
        Return value
    End Function
End Class
