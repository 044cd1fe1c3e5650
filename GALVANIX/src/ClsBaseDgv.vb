''' <summary>
''' Extends the Krypton data grid with two grouping settings: a flag and a comma-separated list of
''' column indexes. IsRepeatedCellValue compares a cell's text with the cell in the same column one
''' row up. It reports a repeat only when that column appears in the list, which it checks through
''' Equal. OnCellFormatting just passes the event to the base grid.
''' </summary>
Public Class ClsBaseDgv
    Inherits ComponentFactory.Krypton.Toolkit.KryptonDataGridView

    Private m_ColumnForGroupingNorepeat As Boolean
    Private m_ColumnForGroupingIndex As String

    Public Property ColumnForGroupingNoRepeat() As Boolean
        Get
            Return m_ColumnForGroupingNorepeat
        End Get
        Set(ByVal Value As Boolean)
            m_ColumnForGroupingNorepeat = Value
        End Set
    End Property
    Public Property ColumnForGroupingIndex() As String
        Get
            Return m_ColumnForGroupingIndex
        End Get
        Set(ByVal Value As String)
            m_ColumnForGroupingIndex = Value
        End Set
    End Property
    ''' <summary>
    ''' rowIndex must be at least 1 because the row above is read. A Nothing value in either cell
    ''' never counts as a repeat.
    ''' </summary>
    Private Function IsRepeatedCellValue(ByVal rowIndex As Integer, ByVal colIndex As Integer, ByVal colToGroup As String) As Boolean
        Dim cell1 As DataGridViewCell = Me.Rows(rowIndex).Cells(colIndex)
        Dim cell2 As DataGridViewCell = Me.Rows(rowIndex - 1).Cells(colIndex)

        If (Not Nothing Is cell1.Value) AndAlso (Not Nothing Is cell2.Value) AndAlso cell1.Value.ToString() = cell2.Value.ToString() AndAlso (colIndex = Equal(colIndex)) Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns Col if a comma-separated entry equals it, else -1. The scan stops at the first
    ''' non-numeric entry: "1,3" with Col 3 gives 3, but "1,x,3" gives -1. A Nothing list makes
    ''' Split raise an error.
    ''' </summary>
    Public Function Equal(ByVal Col As Integer) As Integer
        Dim J() As String = ColumnForGroupingIndex.Split(",")
        Dim I As Integer
        For I = LBound(J) To UBound(J)
            If Not IsNumeric(J(I)) Then
                Return -1
            Else
                If CInt(J(I)) = Col Then Return Col
            End If
        Next
        Return -1
    End Function
    Protected Overrides Sub OnCellFormatting(ByVal args As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
        MyBase.OnCellFormatting(args)

    End Sub

    Protected Overrides Sub OnCellPainting(ByVal args As System.Windows.Forms.DataGridViewCellPaintingEventArgs)

    End Sub


End Class
