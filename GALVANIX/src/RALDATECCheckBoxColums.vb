' Adds a DataGridView check-box column that is set up entirely by its constructor. The constructor
' copies each argument into a double-underscore backing property, then applies those values to the
' base column. It binds the column to the data field that has the same name as the column and
' stamps Tag with Noe_Object.RALDATECCheckBoxColumn so other code can recognise the column kind.
' Changing a backing property after construction does not update the column.
Imports Common.FUNCTIONS
Imports System.Windows.Forms.DataGridView
Imports System.Windows
Public Class RALDATECCheckBoxColums
    Inherits System.Windows.Forms.DataGridViewCheckBoxColumn


    ''' <summary>
    ''' Read_Only and Frozen default to Nothing, which is False for Boolean. The Value argument is
    ''' only stored in __Value. The Tag argument is kept in __Tag, but the column's own Tag is
    ''' always overwritten at the end.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal HeaderText As String, Optional ByVal MinimumWidth As Integer = 0, Optional ByVal Width As Integer = 100, Optional ByVal Read_Only As Boolean = Nothing, Optional ByVal Frozen As Boolean = Nothing, Optional ByVal Resizable As DataGridViewTriState = DataGridViewTriState.True, Optional ByVal Tag As Object = Nothing, Optional ByVal ToolTipText As String = Nothing, Optional ByVal Value As Object = Nothing)
        Me.__Value = Value

        Me.__Name = Name
        Me.__HeaderText = HeaderText
        Me.__MinimumWidth = MinimumWidth
        Me.__Width = Width
        Me.__Read_Only = Read_Only
        Me.__Frozen = Frozen
        Me.__Resizable = Resizable
        Me.__Tag = Tag
        Me.__ToolTipText = ToolTipText
        Me.Name = __Name
        Me.HeaderText = __HeaderText
        Me.ReadOnly = __Read_Only
        Me.Frozen = __Frozen
        Me.Width = __Width
        ' MinimumWidth is raised only when the argument exceeds the base column's current minimum,
        ' so the default of 0 leaves it unchanged.
        If __MinimumWidth > Me.MinimumWidth Then
            Me.MinimumWidth = __MinimumWidth
        End If
        Me.Resizable = __Resizable
        ' DataPropertyName equals the column name, so New("Done", "Done") binds to a "Done" field
        ' in the grid's data source.
        Me.DataPropertyName = Me.__Name
        ' A Nothing string compares equal to "", so an empty tooltip is skipped as well.
        If ToolTipText <> Nothing Then
            Me.ToolTipText = __ToolTipText
        End If
        Me.Tag = Noe_Object.RALDATECCheckBoxColumn
    End Sub
    ' End New

#Region " Properties "

    Private _DataSource As Object
    Private _DisplayMember As String
    Private _ValueMember As String
    Private _DropDownWidth As Integer
    Private _MaxDropDownItems As Integer
    Private _DisplayStyle As System.Windows.Forms.DataGridViewComboBoxDisplayStyle

    Private _Value As Object
    Public Property __Value() As Object
        Get
            Return _Value
        End Get
        Set(ByVal value As Object)
            _Value = value
        End Set
    End Property
    Private _Name As String
    Public Property __Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Private _HeaderText As String
    Public Property __HeaderText() As String
        Get
            Return _HeaderText
        End Get
        Set(ByVal value As String)
            _HeaderText = value
        End Set
    End Property

    Private _Width As Integer
    Public Property __Width() As Integer
        Get
            Return _Width
        End Get
        Set(ByVal value As Integer)
            _Width = value
        End Set
    End Property

    ''' <summary>
    ''' This initial 5 is always replaced by the constructor's MinimumWidth argument.
    ''' </summary>
    Private _MinimumWidth As Integer = 5
    Public Property __MinimumWidth() As Integer
        Get
            Return _MinimumWidth
        End Get
        Set(ByVal value As Integer)
            _MinimumWidth = value
        End Set
    End Property

    Private _Tag As Object = Nothing
    Public Property __Tag() As Object
        Get
            Return _Tag
        End Get
        Set(ByVal value As Object)
            _Tag = value
        End Set
    End Property

    Private _ToolTipText As String = Nothing
    Public Property __ToolTipText() As String
        Get
            Return _ToolTipText
        End Get
        Set(ByVal value As String)
            _ToolTipText = value
        End Set
    End Property

    Private _Read_Only As Boolean
    Public Property __Read_Only() As Boolean
        Get
            Return _Read_Only
        End Get
        Set(ByVal value As Boolean)
            _Read_Only = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing assigned to a Boolean is False.
    ''' </summary>
    Private _Frozen As Boolean = Nothing
    Public Property __Frozen() As Boolean
        Get
            Return _Frozen
        End Get
        Set(ByVal value As Boolean)
            _Frozen = value
        End Set
    End Property

    Private _Resizable As System.Windows.Forms.DataGridViewTriState
    Public Property __Resizable() As System.Windows.Forms.DataGridViewTriState
        Get
            Return _Resizable
        End Get
        Set(ByVal value As System.Windows.Forms.DataGridViewTriState)
            _Resizable = value
        End Set
    End Property


#End Region

End Class
