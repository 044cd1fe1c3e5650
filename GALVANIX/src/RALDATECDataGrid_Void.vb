' Defines two DataGridView column types that take all their settings through one long constructor.
' Each constructor first stores every argument in a double-underscore backing property, then
' copies the relevant ones onto the real grid column properties. The combo column binds a
' drop-down list through DataSource, DisplayMember and ValueMember. The text column derives from
' the Krypton masked text box column and picks an input mask from a Get_Noe value. Both set
' DataPropertyName so bound rows fill the column, and both overwrite Tag with a Noe_Object marker,
' so the caller's Tag argument survives only in __Tag.
Imports ComponentFactory.Krypton.Toolkit

''' <summary>
''' Drop-down grid column configured entirely in its constructor, with each argument also kept in a
''' matching double-underscore property.
''' </summary>
Public Class RALDATECComboBoxColumn
    Inherits DataGridViewComboBoxColumn
    ''' <summary>
    ''' Optional Integer arguments defaulting to Nothing arrive as 0, which the guards below treat
    ''' as "leave the framework default". The column binds to the data field named by Name, because
    ''' DataPropertyName is always set to it.
    ''' </summary>
    Sub New(ByVal Name As String, _
                ByVal HeaderText As String, _
                Optional ByVal DataSource As Object = Nothing, _
                Optional ByVal DisplayMember As String = Nothing, _
                Optional ByVal ValueMember As String = Nothing, _
                Optional ByVal MinimumWidth As Integer = Nothing, _
                Optional ByVal Width As Integer = 100, _
                Optional ByVal Read_Only As Boolean = False, _
                Optional ByVal Frozen As Boolean = False, _
                Optional ByVal DropDownWidth As Integer = Nothing, _
                Optional ByVal MaxDropDownItems As Integer = Nothing, _
                Optional ByVal DisplayStyle As DataGridViewComboBoxDisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox, _
                Optional ByVal Resizable As DataGridViewTriState = DataGridViewTriState.True, _
                Optional ByVal Tag As Object = Nothing, _
                Optional ByVal ToolTipText As String = Nothing, _
                Optional ByVal Value As Object = Nothing _
        )
        ' Arguments are stored first so the apply step below reads every value from the backing
        ' properties, and so callers can later read back what was requested.
        Me.__Value = Value
        Me.__Name = Name
        Me.__HeaderText = HeaderText
        Me.__DataSource = DataSource
        Me.__DisplayMember = DisplayMember
        Me.__ValueMember = ValueMember
        Me.__MinimumWidth = MinimumWidth
        Me.__Width = Width
        Me.__Read_Only = Read_Only
        Me.__DropDownWidth = DropDownWidth
        Me.__MaxDropDownItems = MaxDropDownItems
        Me.__DisplayStyle = DisplayStyle
        Me.__MaxDropDownItems = MaxDropDownItems
        Me.__Resizable = Resizable
        Me.__Tag = Tag
        Me.__ToolTipText = ToolTipText
        Me.__Frozen = Frozen

        Me.Name = Me.__Name
        Me.HeaderText = Me.__HeaderText
        Me.ReadOnly = __Read_Only
        Me.Width = Me.__Width
        ' Raises the minimum width only when the request exceeds the column's current minimum. For
        ' example, an omitted argument (0) leaves the existing minimum alone, while 40 replaces
        ' it.
        If Me.__MinimumWidth > Me.MinimumWidth Then
            Me.MinimumWidth = Me.__MinimumWidth
        End If
        ' Reads the parameter directly rather than __Resizable; both hold the same value at this
        ' point.
        Me.Resizable = Resizable
        ' The list source is assigned before DisplayMember and ValueMember, which name members of
        ' the items it supplies.
        Me.DataSource = Me.__DataSource
        Me.DisplayMember = Me.__DisplayMember
        Me.ValueMember = Me.__ValueMember
        Me.DisplayStyle = Me.__DisplayStyle
        ' The combo column rejects drop-down widths below 1, so the default 0 is skipped and the
        ' framework width is kept.
        If Me.__DropDownWidth > 0 Then
            Me.DropDownWidth = Me.__DropDownWidth
        End If
        ' Same guard as the width: 0 (the default) leaves the framework's item count, since values
        ' below 1 are not accepted.
        If Me.__MaxDropDownItems > 0 Then
            Me.MaxDropDownItems = Me.__MaxDropDownItems
        End If
        ' Data binding always uses the column name as the field name; this column takes no
        ' separate field argument.
        Me.DataPropertyName = Me.__Name

        Me.Frozen = Me.__Frozen

        ' In Visual Basic, comparing a String with Nothing treats Nothing as an empty string, so
        ' both a missing and an empty tooltip leave the column tooltip untouched.
        If ToolTipText <> Nothing Then
            Me.ToolTipText = Me.__ToolTipText
        End If

        ' Tag is replaced by a type marker, so the Tag argument is not applied to the column and
        ' is only readable through __Tag.
        Me.Tag = Noe_Object.RALDATECComboBoxColumn

    End Sub
    ''' <summary>
    ''' Only the constructor copies backing values onto the column. Setting any double-underscore
    ''' property afterwards changes the stored value but not the grid column. __Value itself is
    ''' never applied to the column here.
    ''' </summary>
    Private _Value As Object : Public Property __Value() As Object
        Get
            Return _Value
        End Get

        Set(value As Object)
            _Value = value

        End Set
    End Property

    Private _Frozen As Boolean = False : Public Property __Frozen() As Boolean
        Get
            Return _Frozen
        End Get

        Set(value As Boolean)
            _Frozen = value

        End Set
    End Property
    Private _DataSource As Object : Public Property __DataSource() As Object
        Get
            Return _DataSource
        End Get
        Set(value As Object)
            _DataSource = value
        End Set
    End Property
    Private _DisplayMember As String : Public Property __DisplayMember() As String
        Get
            Return _DisplayMember
        End Get
        Set(value As String)
            _DisplayMember = value

        End Set
    End Property
    Private _ValueMember As String : Public Property __ValueMember() As String
        Get
            Return _ValueMember

        End Get
        Set(value As String)
            _ValueMember = value

        End Set
    End Property
    Private _DisplayStyle As DataGridViewComboBoxDisplayStyle : Public Property __DisplayStyle() As DataGridViewComboBoxDisplayStyle
        Get
            Return _DisplayStyle
        End Get
        Set(value As DataGridViewComboBoxDisplayStyle)
            _DisplayStyle = value

        End Set
    End Property
    Private _DropDownWidth As Integer : Public Property __DropDownWidth() As Integer
        Get
            Return _DropDownWidth
        End Get
        Set(value As Integer)
            _DropDownWidth = value

        End Set
    End Property
    Private _MaxDropDownItems As Integer : Public Property __MaxDropDownItems() As Integer
        Get
            Return _MaxDropDownItems

        End Get
        Set(value As Integer)
            _MaxDropDownItems = value

        End Set
    End Property
    Private _Name As String : Public Property __Name() As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value

        End Set
    End Property
    Private _HeaderText As String : Public Property __HeaderText() As String
        Get
            Return _HeaderText
        End Get
        Set(value As String)
            _HeaderText = value
        End Set
    End Property

    Private _Width As Integer : Public Property __Width() As Integer
        Get
            Return _Width
        End Get
        Set(value As Integer)
            _Width = value

        End Set
    End Property
    ''' <summary>
    ''' The initializer of 5 never survives construction, because the constructor always overwrites
    ''' it with its argument (0 when omitted).
    ''' </summary>
    Private _MinimumWidth As Integer = 5 : Public Property __MinimumWidth() As Integer
        Get
            Return _MinimumWidth

        End Get
        Set(value As Integer)
            _MinimumWidth = value

        End Set
    End Property


    ''' <summary>
    ''' Holds the caller's Tag, because the column's own Tag is set to the Noe_Object marker.
    ''' </summary>
    Private _Tag As Object = Nothing : Public Property __Tag() As Object
        Get
            Return _Tag
        End Get
        Set(value As Object)
            _Tag = value

        End Set
    End Property
    Private _ToolTipText As String = Nothing : Public Property __ToolTipText() As String
        Get
            Return _ToolTipText
        End Get
        Set(value As String)
            _ToolTipText = value

        End Set
    End Property


    Private _Read_Only As Boolean : Public Property __Read_Only() As Boolean
        Get
            Return _Read_Only

        End Get
        Set(value As Boolean)
            _Read_Only = value

        End Set
    End Property

    Private _Resizable As DataGridViewTriState : Public Property __Resizable() As DataGridViewTriState
        Get
            Return _Resizable

        End Get
        Set(value As DataGridViewTriState)
            _Resizable = value

        End Set
    End Property

End Class
''' <summary>
''' Masked text grid column whose input mask is chosen from a Get_Noe value. It carries extra stored
''' options (search, aggregates, formula, filter items) that are not applied to the column.
''' </summary>
Public Class RALDATECTextBoxColumn
    Inherits KryptonDataGridViewMaskedTextBoxColumn
    ''' <summary>
    ''' Unlike the combo column, this defaults to read-only and can bind to a field other than its
    ''' name through Field_Name. If InputType is left at _None, no mask is assigned.
    ''' </summary>
    Sub New(ByVal Name As String, _
                ByVal HeaderText As String, _
                Optional ByVal Field_Name As String = Nothing, _
                Optional ByVal InputType As Get_Noe = Get_Noe._None, _
                Optional ByVal Width As Integer = 100, _
                Optional ByVal MaxInputLength As Integer = 100, _
                Optional ByVal Tol_Asahr As Integer = 0, _
                Optional ByVal IsSearchable As Boolean = True, _
                Optional ByVal SearchMode As Noe_SearchMode = Noe_SearchMode._Like, _
                Optional ByVal Alignment As DataGridViewContentAlignment = DataGridViewContentAlignment.NotSet, _
                Optional ByVal Resizable As DataGridViewTriState = DataGridViewTriState.True, _
                Optional ByVal Read_Only As Boolean = True, _
                Optional ByVal Frozen As Boolean = False, _
                Optional ByVal SortMode As DataGridViewColumnSortMode = DataGridViewColumnSortMode.Automatic, _
                Optional ByVal HasSumFunctoin As Boolean = False, _
                Optional ByVal HasMaxFunctoin As Boolean = False, _
                Optional ByVal HasMinFunctoin As Boolean = False, _
                Optional ByVal HasAvgFunctoin As Boolean = False, _
                Optional ByVal HasLastValue As Boolean = False, _
                Optional ByVal MinimumWidth As Integer = 5, _
                Optional ByVal Tag As Object = Nothing, _
                Optional ByVal ToolTipText As String = Nothing, _
                Optional ByVal FilterItems As System.Collections.ArrayList = Nothing, _
                Optional ByVal Formula As String = "", _
                 Optional ByVal Value As Object = Nothing _
      )
        Me.__Value = Value
        Me.__Name = Name
        ' Formula defaults to an empty string rather than Nothing, so __Formula is never Nothing
        ' unless a caller passes it explicitly.
        Me.__Formula = Formula
        Me.__HeaderText = HeaderText
        Me.__Field_Name = Field_Name
        Me.__InputType = InputType
        Me.__Width = Width
        ' MaxInputLength and Tol_Asahr are stored only; nothing in this constructor limits input
        ' length from them.
        Me.__MaxInputLength = MaxInputLength
        Me.__Tol_Asahr = Tol_Asahr
        ' Search settings are kept for readers of this column and are not applied to grid
        ' behaviour here.
        Me.__IsSearchable = IsSearchable
        Me.__SearchMode = SearchMode
        Me.__Alignment = Alignment
        Me.__Resizable = Resizable
        Me.__Read_Only = Read_Only
        Me.__Frozen = Frozen
        Me.__SortMode = SortMode
        ' The aggregate and last-value flags are stored only; this class computes no totals.
        Me.__HasSumFunctoin = HasSumFunctoin
        Me.__HasMaxFunctoin = HasMaxFunctoin
        Me.__HasMinFunctoin = HasMinFunctoin
        Me.__HasAvgFunctoin = HasAvgFunctoin
        Me.__HasLastValue = HasLastValue
        Me.__MinimumWidth = MinimumWidth
        Me.__Tag = Tag
        Me.__ToolTipText = ToolTipText
        Me.__FilterItems = FilterItems


        Me.Name = Me.__Name
        Me.HeaderText = Me.__HeaderText
        Me.ReadOnly = __Read_Only
        Me.Width = Me.__Width
        ' With the default argument of 5, this applies only if the column's current minimum is
        ' below 5; a larger request such as 30 always replaces it.
        If Me.__MinimumWidth > Me.MinimumWidth Then
            Me.MinimumWidth = Me.__MinimumWidth
        End If

        ' The default NotSet leaves the cell alignment to be inherited from the grid's styles.
        Me.DefaultCellStyle.Alignment = Me.__Alignment

        Me.Resizable = Me.__Resizable

        Me.SortMode = Me.__SortMode
        Me.Frozen = Me.__Frozen

        ' Because Nothing compares equal to an empty string, both tests match the same inputs. For
        ' example, Field_Name "Code" binds to field Code, while an omitted Field_Name binds to the
        ' column Name.
        If Field_Name = Nothing Or Field_Name = "" Then
            Me.DataPropertyName = Me.__Name
        Else
            Me.DataPropertyName = Field_Name
        End If
        ' Nothing and empty tooltips are both skipped, so the column keeps its default tooltip.
        If ToolTipText <> Nothing Then
            Me.ToolTipText = Me.__ToolTipText
        End If

        ' Tag is overwritten with the type marker; the caller's Tag lives only in __Tag.
        Me.Tag = Noe_Object.RALDATECTextBoxColumn
        ' Masks use the standard MaskedTextBox language: 9 is an optional digit, and / and : are
        ' the culture's date and time separators. A 1 is not a mask element, so it is shown as a
        ' fixed character. For example, "99/99/99" takes up to six digits in three pairs.
        If InputType = Get_Noe._Date Then
            Me.Mask = "99/99/99"
        ElseIf InputType = Get_Noe._Date_Year Then
            Me.Mask = "1999/99/99"
        ElseIf InputType = Get_Noe._Date_Time Then
            ' Date and time in one field: three digit pairs, then up to four digits split as hours
            ' and minutes.
            Me.Mask = "99/99/99-99:99"
        ElseIf InputType = Get_Noe._Number Then
            ' Number, currency and string inputs use an empty mask, which means free text with no
            ' digit pattern.
            Me.Mask = ""
        ElseIf InputType = Get_Noe._Currency Then
            Me.Mask = ""
        ElseIf InputType = Get_Noe._String Then
            Me.Mask = ""
        ElseIf InputType = Get_Noe._Time Then
            Me.Mask = "99:99"
        ElseIf InputType = Get_Noe._Date_Time_Year Then
            Me.Mask = "1999/99/99-99:99"
        ElseIf InputType = Get_Noe._Date_Miladi Then
            Me.Mask = "9999/99/99"
        ElseIf InputType = Get_Noe._Percent Then
            ' Up to three optional digits, which is enough for values from 0 to 999.
            Me.Mask = "999"
        ElseIf InputType = Get_Noe._None Then
            ' Leaving here skips any mask assignment, so the column keeps its default mask. Since
            ' this is the last branch before the end of the method, nothing else is skipped.
            Exit Sub
        Else
            ' Any Get_Noe value not listed above falls back to free text.
            Me.Mask = ""
        End If

    End Sub
    Private _Value As Object : Public Property __Value() As Object
        Get
            Return _Value
        End Get

        Set(value As Object)
            _Value = value

        End Set
    End Property
    Private _Formula As String : Public Property __Formula() As String
        Get
            Return _Formula
        End Get

        Set(value As String)
            _Formula = value
        End Set
    End Property

    Private _Name As String : Public Property __Name() As String
        Get
            Return _Name
        End Get

        Set(value As String)
            _Name = value

        End Set
    End Property


    Private _HeaderText As String : Public Property __HeaderText() As String
        Get
            Return _HeaderText
        End Get
        Set(value As String)
            _HeaderText = value

        End Set
    End Property


    ''' <summary>
    ''' Holds the raw argument even when it is empty; the field actually bound is in
    ''' DataPropertyName, which falls back to the column name.
    ''' </summary>
    Private _Field_Name As String = Nothing : Public Property __Field_Name() As String
        Get
            Return _Field_Name
        End Get
        Set(value As String)
            _Field_Name = value

        End Set
    End Property

    ''' <summary>
    ''' Changing __InputType after construction does not re-run the mask selection.
    ''' </summary>
    Private _InputType As Get_Noe = Get_Noe._None : Public Property __InputType() As Get_Noe
        Get
            Return _InputType

        End Get
        Set(value As Get_Noe)
            _InputType = value

        End Set
    End Property

    ''' <summary>
    ''' Like the other backing values, only the constructor copies this onto the column's real
    ''' Width.
    ''' </summary>
    Private _Width As Integer = 100 : Public Property __Width() As Integer
        Get
            Return _Width

        End Get
        Set(value As Integer)
            _Width = value

        End Set
    End Property

    Private _MaxInputLength As Integer = 100 : Public Property __MaxInputLength() As Integer
        Get
            Return _MaxInputLength

        End Get
        Set(value As Integer)
            _MaxInputLength = value

        End Set
    End Property

    Private _Tol_Asahr As Integer = 0 : Public Property __Tol_Asahr() As Integer
        Get
            Return _Tol_Asahr

        End Get
        Set(value As Integer)
            _Tol_Asahr = value

        End Set
    End Property

    Private _IsSearchable As Boolean = True : Public Property __IsSearchable() As Boolean
        Get
            Return _IsSearchable

        End Get
        Set(value As Boolean)
            _IsSearchable = value

        End Set
    End Property

    Private _SearchMode As Noe_SearchMode = Noe_SearchMode._Like : Public Property __SearchMode() As Noe_SearchMode
        Get
            Return _SearchMode

        End Get
        Set(value As Noe_SearchMode)
            _SearchMode = value

        End Set
    End Property

    Private _Alignment As DataGridViewContentAlignment = DataGridViewContentAlignment.NotSet : Public Property __Alignment() As DataGridViewContentAlignment
        Get
            Return _Alignment

        End Get
        Set(value As DataGridViewContentAlignment)
            _Alignment = value

        End Set
    End Property

    Private _Resizable As DataGridViewTriState = DataGridViewTriState.True : Public Property __Resizable() As DataGridViewTriState
        Get
            Return _Resizable

        End Get
        Set(value As DataGridViewTriState)
            _Resizable = value

        End Set
    End Property

    Private _Read_Only As Boolean = True : Public Property __Read_Only() As Boolean
        Get
            Return _Read_Only

        End Get
        Set(value As Boolean)
            _Read_Only = value

        End Set
    End Property

    Private _Frozen As Boolean = False : Public Property __Frozen() As Boolean
        Get
            Return _Frozen

        End Get
        Set(value As Boolean)
            _Frozen = value

        End Set
    End Property

    Private _SortMode As DataGridViewColumnSortMode = DataGridViewColumnSortMode.Automatic : Public Property __SortMode() As DataGridViewColumnSortMode
        Get
            Return _SortMode

        End Get
        Set(value As DataGridViewColumnSortMode)
            _SortMode = value

        End Set
    End Property

    Private _HasSumFunctoin As Boolean = False : Public Property __HasSumFunctoin() As Boolean
        Get
            Return _HasSumFunctoin

        End Get
        Set(value As Boolean)
            _HasSumFunctoin = value

        End Set
    End Property

    Private _HasMaxFunctoin As Boolean = False : Public Property __HasMaxFunctoin() As Boolean
        Get
            Return _HasMaxFunctoin

        End Get
        Set(value As Boolean)
            _HasMaxFunctoin = value

        End Set
    End Property

    Private _HasMinFunctoin As Boolean = False : Public Property __HasMinFunctoin() As Boolean
        Get
            Return _HasMinFunctoin

        End Get
        Set(value As Boolean)
            _HasMinFunctoin = value

        End Set
    End Property

    Private _HasAvgFunctoin As Boolean = False : Public Property __HasAvgFunctoin() As Boolean
        Get
            Return _HasAvgFunctoin

        End Get
        Set(value As Boolean)
            _HasAvgFunctoin = value

        End Set
    End Property

    Private _HasLastValue As Boolean = False : Public Property __HasLastValue() As Boolean
        Get
            Return _HasLastValue

        End Get
        Set(value As Boolean)
            _HasLastValue = value

        End Set
    End Property

    Private _MinimumWidth As Integer = 5 : Public Property __MinimumWidth() As Integer
        Get
            Return _MinimumWidth

        End Get
        Set(value As Integer)
            _MinimumWidth = value

        End Set
    End Property

    Private _Tag As Object = Nothing : Public Property __Tag() As Object
        Get
            Return _Tag
        End Get
        Set(value As Object)
            _Tag = value

        End Set
    End Property

    Private _ToolTipText As String = Nothing : Public Property __ToolTipText() As String
        Get
            Return _ToolTipText
        End Get
        Set(value As String)
            _ToolTipText = value

        End Set
    End Property

    ''' <summary>
    ''' Stored only; no filtering is driven from this list inside the class, and it stays Nothing
    ''' when the argument is omitted.
    ''' </summary>
    Private _FilterItems As System.Collections.ArrayList = Nothing : Public Property __FilterItems() As System.Collections.ArrayList
        Get
            Return _FilterItems
        End Get
        Set(value As System.Collections.ArrayList)
            _FilterItems = value

        End Set
    End Property
End Class
