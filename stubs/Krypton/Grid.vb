' Stands in for the Krypton toolkit's grid (ComponentFactory.Krypton.Toolkit): the DataGridView and its
' masked text box column, cell and editing control, written from what Common and GALVANIX call.

Namespace ComponentFactory.Krypton.Toolkit

    ''' <summary>Grid state: HeaderColumn.Content is the column headers' font and alignment.</summary>
    Public Class PaletteGridState
        Friend Sub New(grid As DataGridView)
            HeaderColumn = New PaletteGridHeader(grid.ColumnHeadersDefaultCellStyle)
        End Sub
        ''' <summary>
        ''' Only stored in this stub and never used in drawing, unlike Krypton, where the grid's
        ''' back style changes how its background is painted.
        ''' </summary>
        Public Property BackStyle As PaletteBackStyle
        Public ReadOnly Property HeaderColumn As PaletteGridHeader
    End Class

    Public Class PaletteGridHeader
        Friend Sub New(style As DataGridViewCellStyle)
            Content = New PaletteText(style)
        End Sub
        Public ReadOnly Property Content As PaletteText
    End Class

    ''' <summary>
    ''' A plain DataGridView that only carries StateCommon, unlike Krypton's grid, which paints
    ''' itself with its palette.
    ''' </summary>
    Public Class KryptonDataGridView
        Inherits DataGridView
        Public Sub New()
            StateCommon = New PaletteGridState(Me)
        End Sub
        Public ReadOnly Property StateCommon As PaletteGridState
    End Class

    ''' <summary>Text column edited through a masked text box; Mask applies to all its cells.</summary>
    Public Class KryptonDataGridViewMaskedTextBoxColumn
        Inherits DataGridViewTextBoxColumn
        Public Sub New()
            CellTemplate = New KryptonDataGridViewMaskedTextBoxCell
        End Sub
        Public Property Mask As String = ""
        Public Overrides Function Clone() As Object
            Dim c = DirectCast(MyBase.Clone(), KryptonDataGridViewMaskedTextBoxColumn)
            c.Mask = Mask
            Return c
        End Function
    End Class

    Public Class KryptonDataGridViewMaskedTextBoxCell
        Inherits DataGridViewTextBoxCell
        Public Overrides ReadOnly Property EditType As Type
            Get
                Return GetType(KryptonDataGridViewMaskedTextBoxEditingControl)
            End Get
        End Property
        ''' <summary>Mono's text box cell swaps in its own text box here, so under Mono the base is
        ''' skipped (its DataGridViewCell part only checks that an editing control exists).</summary>
        Public Overrides Sub InitializeEditingControl(rowIndex As Integer, initialFormattedValue As Object, style As DataGridViewCellStyle)
            If OnMono Then
                If DataGridView?.EditingControl Is Nothing Then Throw New InvalidOperationException("No editing control")
            Else
                MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, style)
            End If
            Dim box = TryCast(DataGridView.EditingControl, KryptonDataGridViewMaskedTextBoxEditingControl)
            If box Is Nothing Then Return
            Dim col = TryCast(OwningColumn, KryptonDataGridViewMaskedTextBoxColumn)
            box.EditingControlDataGridView = Nothing ' so filling it in marks nothing dirty
            box.Mask = If(col Is Nothing, "", col.Mask)
            box.ApplyCellStyleToEditingControl(style)
            box.Text = If(initialFormattedValue Is Nothing, "", initialFormattedValue.ToString())
            box.EditingControlDataGridView = DataGridView
            box.EditingControlRowIndex = rowIndex
            box.EditingControlValueChanged = False
        End Sub
        Private Shared ReadOnly OnMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing
    End Class

    ''' <summary>
    ''' Derives from the WinForms MaskedTextBox in this stub, unlike Krypton, whose editing control
    ''' is a KryptonMaskedTextBox.
    ''' </summary>
    Public Class KryptonDataGridViewMaskedTextBoxEditingControl
        Inherits MaskedTextBox
        Implements IDataGridViewEditingControl
        Private _changed As Boolean

        Public Property EditingControlDataGridView As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
        Public Property EditingControlRowIndex As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
        Public Property EditingControlFormattedValue As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing, "", value.ToString())
            End Set
        End Property
        Public Property EditingControlValueChanged As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
            Get
                Return _changed
            End Get
            Set(value As Boolean)
                _changed = value
            End Set
        End Property
        Public ReadOnly Property EditingPanelCursor As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
            Get
                Return Cursors.IBeam
            End Get
        End Property
        Public ReadOnly Property RepositionEditingControlOnValueChange As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
            Get
                Return False
            End Get
        End Property
        Public Function GetEditingControlFormattedValue(context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
            Return Text
        End Function
        Public Sub ApplyCellStyleToEditingControl(style As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
            Font = style.Font
            ForeColor = style.ForeColor
            BackColor = If(style.BackColor.A < 255, Color.FromArgb(255, style.BackColor), style.BackColor)
            TextAlign = If((style.Alignment And (DataGridViewContentAlignment.TopRight Or DataGridViewContentAlignment.MiddleRight Or DataGridViewContentAlignment.BottomRight)) <> 0, HorizontalAlignment.Right,
                If((style.Alignment And (DataGridViewContentAlignment.TopCenter Or DataGridViewContentAlignment.MiddleCenter Or DataGridViewContentAlignment.BottomCenter)) <> 0, HorizontalAlignment.Center, HorizontalAlignment.Left))
        End Sub
        Public Function EditingControlWantsInputKey(keyData As Keys, dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
            Select Case keyData And Keys.KeyCode
                Case Keys.Left, Keys.Right, Keys.Home, Keys.End, Keys.Delete
                    Return True
            End Select
            Return Not dataGridViewWantsInputKey
        End Function
        Public Sub PrepareEditingControlForEdit(selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
            If selectAll Then Me.SelectAll() Else SelectionStart = TextLength
        End Sub
        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            _changed = True
            EditingControlDataGridView?.NotifyCurrentCellDirty(True)
        End Sub
    End Class

End Namespace
