' Stands in for the Krypton toolkit (ComponentFactory.Krypton.Toolkit): its controls, written from what
' Common and GALVANIX call. Each control is the WinForms control it extends; Values and
' StateCommon pass text, image, font, colour and alignment on to that control. Palette and style
' choices are kept as plain values (nothing here draws Krypton palettes).
Imports System.ComponentModel

Namespace ComponentFactory.Krypton.Toolkit

    ''' <summary>
    ''' Palette and style choices are kept as plain values, while the state and values objects pass
    ''' font, colour, text, image and alignment on to the WinForms control or DataGridViewCellStyle
    ''' they were built over. Align.Apply keeps the current alignment bit and swaps only its row or
    ''' column: for example, TopLeft (1) with TextH Far lands in column 2 of row 0, giving TopRight
    ''' (4). Each control builds its StateCommon and Values over itself in its constructor, so a
    ''' setting made through them changes the control at once.
    ''' </summary>
    Public Enum PaletteMode
        [Global]
        Inherit
    End Enum
    Public Enum ButtonStyle
        Standalone
        InputControl
    End Enum
    Public Enum LabelStyle
        NormalControl
        NormalPanel
    End Enum
    Public Enum PaletteBackStyle
        PanelAlternate
        PanelCustom1
        GridBackgroundSheet
        ButtonCustom3
        InputControlStandalone
    End Enum
    Public Enum PaletteBorderStyle
        InputControlStandalone
    End Enum
    Public Enum SeparatorStyle
        HighProfile
    End Enum
    ''' <summary>Inherit keeps the control's own alignment on that axis.</summary>
    Public Enum PaletteRelativeAlign
        Inherit = -1
        Near = 0
        Center = 1
        Far = 2
    End Enum
    Public Enum VisualOrientation
        Top
        Left
    End Enum
    Public Enum PaletteRelativeEdgeAlign
        Far
    End Enum
    Public Enum PaletteButtonSpecStyle
        ArrowLeft
    End Enum

    Friend Module Align
        ''' <summary>ContentAlignment (and DataGridViewContentAlignment) is 1 bit per cell of a 3x3 grid,
        ''' 4 bits per row; h and v replace the column and row unless Inherit.</summary>
        Function Apply(cur As Integer, h As PaletteRelativeAlign, v As PaletteRelativeAlign) As Integer
            If cur <= 0 Then cur = ContentAlignment.MiddleLeft
            Dim row = If(cur >= 256, 2, If(cur >= 16, 1, 0))
            Dim col = If((cur >> (4 * row)) = 4, 2, (cur >> (4 * row)) \ 2)
            If h <> PaletteRelativeAlign.Inherit Then col = h
            If v <> PaletteRelativeAlign.Inherit Then row = v
            Return (1 << col) << (4 * row)
        End Function
    End Module

    ''' <summary>Text look: Font and Color1 are the owner's Font and ForeColor, TextH/TextV its text
    ''' alignment. The owner is a Control, a DataGridViewCellStyle, or Nothing (values only kept).</summary>
    Public Class PaletteText
        Private ReadOnly _owner As Object
        Private _font As Font, _color As Color = Color.Empty
        Private _h As PaletteRelativeAlign = PaletteRelativeAlign.Inherit, _v As PaletteRelativeAlign = PaletteRelativeAlign.Inherit
        Friend Sub New(owner As Object)
            _owner = owner
        End Sub
        Public Property Font As Font
            Get
                If TypeOf _owner Is Control Then Return DirectCast(_owner, Control).Font
                If TypeOf _owner Is DataGridViewCellStyle Then Return DirectCast(_owner, DataGridViewCellStyle).Font
                Return _font
            End Get
            Set(value As Font)
                _font = value
                If TypeOf _owner Is Control Then DirectCast(_owner, Control).Font = value
                If TypeOf _owner Is DataGridViewCellStyle Then DirectCast(_owner, DataGridViewCellStyle).Font = value
            End Set
        End Property
        Public Property Color1 As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                _color = value
                If TypeOf _owner Is Control Then DirectCast(_owner, Control).ForeColor = value
                If TypeOf _owner Is DataGridViewCellStyle Then DirectCast(_owner, DataGridViewCellStyle).ForeColor = value
            End Set
        End Property
        Public Property TextH As PaletteRelativeAlign
            Get
                Return _h
            End Get
            Set(value As PaletteRelativeAlign)
                _h = value : Realign()
            End Set
        End Property
        Public Property TextV As PaletteRelativeAlign
            Get
                Return _v
            End Get
            Set(value As PaletteRelativeAlign)
                _v = value : Realign()
            End Set
        End Property
        Private Sub Realign()
            If TypeOf _owner Is Label Then
                Dim c = DirectCast(_owner, Label) : c.TextAlign = CType(Apply(c.TextAlign, _h, _v), ContentAlignment)
            ElseIf TypeOf _owner Is ButtonBase Then
                Dim c = DirectCast(_owner, ButtonBase) : c.TextAlign = CType(Apply(c.TextAlign, _h, _v), ContentAlignment)
            ElseIf TypeOf _owner Is DataGridViewCellStyle Then
                Dim c = DirectCast(_owner, DataGridViewCellStyle) : c.Alignment = CType(Apply(c.Alignment, _h, _v), DataGridViewContentAlignment)
            End If
        End Sub
    End Class

    ''' <summary>Image placement of a button: ImageH is its ImageAlign, and puts the image before or
    ''' after the text.</summary>
    Public Class PaletteImage
        Private ReadOnly _owner As ButtonBase
        Private _h As PaletteRelativeAlign = PaletteRelativeAlign.Inherit
        Friend Sub New(owner As ButtonBase)
            _owner = owner
        End Sub
        Public Property ImageH As PaletteRelativeAlign
            Get
                Return _h
            End Get
            Set(value As PaletteRelativeAlign)
                _h = value
                If _owner Is Nothing Then Return
                _owner.ImageAlign = CType(Apply(_owner.ImageAlign, value, PaletteRelativeAlign.Inherit), ContentAlignment)
                _owner.TextImageRelation = If(value = PaletteRelativeAlign.Far, TextImageRelation.TextBeforeImage,
                    If(value = PaletteRelativeAlign.Near, TextImageRelation.ImageBeforeText, TextImageRelation.Overlay))
            End Set
        End Property
    End Class

    Public Class PaletteContent
        Friend Sub New(owner As Control)
            ShortText = New PaletteText(owner)
            Image = New PaletteImage(TryCast(owner, ButtonBase))
        End Sub
        Public ReadOnly Property ShortText As PaletteText
        Public ReadOnly Property Image As PaletteImage
    End Class

    ''' <summary>State of a button, a form header or a navigator tab.</summary>
    Public Class PaletteContentState
        Friend Sub New(owner As Control)
            Content = New PaletteContent(owner)
        End Sub
        Public ReadOnly Property Content As PaletteContent
    End Class

    ''' <summary>State of a label or check box.</summary>
    Public Class PaletteLabelState
        Friend Sub New(owner As Control)
            ShortText = New PaletteText(owner)
        End Sub
        Public ReadOnly Property ShortText As PaletteText
    End Class

    ''' <summary>State of a panel: Color1 is its BackColor.</summary>
    Public Class PaletteBackState
        Private ReadOnly _owner As Control
        Friend Sub New(owner As Control)
            _owner = owner
        End Sub
        Public Property Color1 As Color
            Get
                Return _owner.BackColor
            End Get
            Set(value As Color)
                _owner.BackColor = value
            End Set
        End Property
    End Class

    ''' <summary>State of a form: its caption font is kept (the window frame is drawn by the system).</summary>
    Public Class PaletteFormState
        Public ReadOnly Property Header As New PaletteContentState(Nothing)
    End Class

    ''' <summary>Text, extra text and image of a label, check box or button; Text and Image are the
    ''' control's own.</summary>
    Public Class ContentValues
        Private ReadOnly _owner As Control
        Private _image As Image
        Friend Sub New(owner As Control)
            _owner = owner
        End Sub
        Public Property Text As String
            Get
                Return _owner.Text
            End Get
            Set(value As String)
                _owner.Text = value
            End Set
        End Property
        Public Property ExtraText As String = ""
        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                If TypeOf _owner Is Label Then DirectCast(_owner, Label).Image = value
                If TypeOf _owner Is ButtonBase Then DirectCast(_owner, ButtonBase).Image = value
            End Set
        End Property
    End Class

    Public Class ButtonImageStates
        Public Property ImageCheckedNormal As Image
        Public Property ImageCheckedPressed As Image
        Public Property ImageCheckedTracking As Image
    End Class

    Public Class ButtonValues
        Inherits ContentValues
        Friend Sub New(owner As Control)
            MyBase.New(owner)
        End Sub
        Public ReadOnly Property ImageStates As New ButtonImageStates
    End Class

    Public Class KryptonForm
        Inherits Form
        Public ReadOnly Property StateCommon As New PaletteFormState
    End Class

    Public Class KryptonManager
        Inherits Component
        ''' <summary>
        ''' Neither constructor does anything beyond joining the container, so no global palette
        ''' reaches any control in this stub, unlike the toolkit's KryptonManager, which applies its
        ''' global palette to the Krypton controls.
        ''' </summary>
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub
    End Class

    Public Class KryptonColorTable
        Inherits ProfessionalColorTable
    End Class

    Public Class VisualPanel
        Inherits Panel
    End Class

    Public Class KryptonPanel
        Inherits VisualPanel
        Implements ISupportInitialize
        Public Sub New()
            StateCommon = New PaletteBackState(Me)
        End Sub
        Public ReadOnly Property StateCommon As PaletteBackState
        Public Property PaletteMode As PaletteMode
        Public Property PanelBackStyle As PaletteBackStyle
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class KryptonLabel
        Inherits Label
        Public Sub New()
            StateCommon = New PaletteLabelState(Me)
            Values = New ContentValues(Me)
        End Sub
        Public ReadOnly Property StateCommon As PaletteLabelState
        Public ReadOnly Property Values As ContentValues
        Public Property PaletteMode As PaletteMode
        Public Property LabelStyle As LabelStyle
    End Class

    Public Class KryptonButton
        Inherits Button
        Public Sub New()
            StateCommon = New PaletteContentState(Me)
            Values = New ButtonValues(Me)
        End Sub
        Public ReadOnly Property StateCommon As PaletteContentState
        Public ReadOnly Property Values As ButtonValues
        Public Property PaletteMode As PaletteMode
        Public Property ButtonStyle As ButtonStyle
    End Class

    Public Class KryptonCheckBox
        Inherits CheckBox
        Public Sub New()
            StateCommon = New PaletteLabelState(Me)
            Values = New ContentValues(Me)
        End Sub
        Public ReadOnly Property StateCommon As PaletteLabelState
        Public ReadOnly Property Values As ContentValues
        Public Property PaletteMode As PaletteMode
        Public Property LabelStyle As LabelStyle
    End Class

    ''' <summary>A button that picks a colour: a click opens the colour dialog, and the chosen colour
    ''' shows as a strip under the text.</summary>
    Public Class KryptonColorButton
        Inherits Button
        Private _color As Color = Color.Empty
        Public Property SelectedColor As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                _color = value : Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' A click here goes straight to the system colour dialog, unlike the toolkit's colour
        ''' button, whose drop-down first offers a grid of theme and standard colours.
        ''' </summary>
        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            Using d As New ColorDialog With {.Color = _color}
                If d.ShowDialog(Me) = DialogResult.OK Then SelectedColor = d.Color
            End Using
        End Sub
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _color.IsEmpty Then Return
            Using b As New SolidBrush(_color)
                e.Graphics.FillRectangle(b, 4, Height - 8, Width - 8, 4)
            End Using
        End Sub
    End Class

    Public Class KryptonListBox
        Inherits ListBox
        Public Property PaletteMode As PaletteMode
        Public Property ItemStyle As ButtonStyle
        Public Property BackStyle As PaletteBackStyle
        Public Shadows Property BorderStyle As PaletteBorderStyle
    End Class

    ''' <summary>Split container whose two sides are Krypton panels filling the base splitter panels.</summary>
    Public Class KryptonSplitContainer
        Inherits SplitContainer
        Public Sub New()
            Panel1 = New KryptonPanel With {.Dock = DockStyle.Fill}
            Panel2 = New KryptonPanel With {.Dock = DockStyle.Fill}
            MyBase.Panel1.Controls.Add(Panel1)
            MyBase.Panel2.Controls.Add(Panel2)
        End Sub
        Public Shadows ReadOnly Property Panel1 As KryptonPanel
        Public Shadows ReadOnly Property Panel2 As KryptonPanel
        Public Property SeparatorStyle As SeparatorStyle
    End Class

    Public Class ButtonSpecHeaderGroup
        Public Property Edge As PaletteRelativeEdgeAlign
        Public Property Type As PaletteButtonSpecStyle
    End Class

    Public Class KryptonHeaderGroup
        Inherits Panel
        Public Property HeaderPositionPrimary As VisualOrientation
        Public ReadOnly Property ButtonSpecs As New List(Of ButtonSpecHeaderGroup)
    End Class

End Namespace
