' Shows one of three user-supplied images as the background of a flat, transparent button,
' depending on whether it is idle, hovered or focused, or pressed. Mouse, keyboard and focus
' handlers only update the shared status field and call Invalidate. OnPaint reads status and swaps
' in the matching image just before the base paint, so a change appears on the next repaint after
' an event.
Imports System.Windows.Forms

Public Class RALDATEC_IconButton

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub
    Public Sub New()
        MyBase.New()
        Me.FlatAppearance.BorderSize = 0

        With Me.FlatAppearance
            ' The chained helper sets MouseOverBackColor, MouseDownBackColor and CheckedBackColor
            ' all to Transparent, so the flat style's tints never cover the images.
            .CheckedBackColor = InlineAssignHelper(Me.FlatAppearance.MouseDownBackColor, InlineAssignHelper(Me.FlatAppearance.MouseOverBackColor, Color.Transparent))
        End With

        Me.FlatStyle = System.Windows.Forms.FlatStyle.Flat

        ' Set background images
        Me.BackgroundImageLayout = ImageLayout.Stretch
        Me.TextAlign = System.Drawing.ContentAlignment.BottomCenter

        Me.BackColor = Color.Transparent

    End Sub

    Private Enum state
        normal
        pressed
        [on]
    End Enum

    ''' <summary>
    ''' Written by the event handlers and read only by OnPaint.
    ''' </summary>
    Dim status As state = state.normal
    Dim _ImageNormal As Image
    Dim _ImagePressed As Image
    Dim _ImageOn As Image

    ''' <summary>
    ''' These setters store the image without invalidating, so a new image shows only at the next
    ''' repaint.
    ''' </summary>
    Public Property ImageOn() As Image
        Get
            Return _ImageOn
        End Get
        Set(ByVal value As Image)
            _ImageOn = value
        End Set
    End Property
    Public Property ImageNormal() As Image
        Get
            Return _ImageNormal
        End Get
        Set(ByVal value As Image)
            _ImageNormal = value
        End Set
    End Property
    Public Property ImagePressed() As Image
        Get
            Return _ImagePressed
        End Get
        Set(ByVal value As Image)
            _ImagePressed = value
        End Set
    End Property

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        status = state.normal
        Invalidate()
        MyBase.OnLeave(e)
    End Sub


    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)

        status = state.on
        Invalidate()
        MyBase.OnEnter(e)
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Only Enter and Space are handled. For any other key the base OnKeyDown is skipped, so
        ' the KeyDown event is not raised for it.
        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Space Then
            ' Taking focus here means a later OnLeave will return status to normal.
            Focus()
            status = state.pressed
            Invalidate()
            MyBase.OnKeyDown(e)
        End If
    End Sub


    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Space Then
            status = state.on
            Invalidate()
            MyBase.OnKeyUp(e)
            ' Click is raised here on release of Enter; ButtonBase.OnKeyUp raises it for Space.
            If e.KeyCode = Keys.Enter Then MyBase.OnClick(e)
        End If
    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)

        status = state.on
        Invalidate()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Taking focus on press keeps the on image after the pointer leaves, because OnMouseLeave
        ' checks Focused.
        Focus()
        status = state.pressed
        Invalidate()
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)

        status = state.on
        Invalidate()
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)

        If Focused Then
            status = state.on
        Else
            status = state.normal
        End If
        Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' BackgroundImage is assigned before MyBase.OnPaint so the base paints the chosen image. A
        ' state whose image was never set shows no image.
        Select Case status
            Case state.normal

                BackgroundImage = _ImageNormal

            Case state.pressed
                BackgroundImage = _ImagePressed

            Case state.on
                BackgroundImage = _ImageOn

        End Select
        MyBase.OnPaint(e)
    End Sub

    Private Shared Function InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
        target = value
        Return value
    End Function

End Class
