''' <summary>
''' Copies one column (U_Field) of the binding source's current row into U_Control each time the
''' navigator moves, and can then pass focus on to another control. Position-text changes call
''' SetData at once, except while the user is typing in the position box; that case is held in
''' MPositionTyped and finished when the navigator refreshes its items. Set U_Field and U_Control
''' before navigating, because an unset field makes the row lookup fail silently.
''' </summary>
Public Class RALDATEC_Nevigator
    Dim MField As String
    Dim MValue As Object
    Dim Mcontrol As Control, Mcontrol1 As Control
    Dim MLeaveControl As Boolean
    ''' <summary>
    ''' Set when the position text changes while the position box has focus, and cleared by the next
    ''' RefreshItems after it copies the field.
    ''' </summary>
    Dim MPositionTyped As Boolean
    Public Event _U_GetItem(ByVal Field As String)
    Public Event _U_SetData(ByVal Sender As Object, ByVal E As System.EventArgs)

    Property U_LeaveControl() As Boolean
        Get
            U_LeaveControl = MLeaveControl
        End Get
        Set(ByVal Value As Boolean)
            MLeaveControl = Value
        End Set
    End Property

    Property U_Control_To_Leave() As Control
        Get
            U_Control_To_Leave = Mcontrol1
        End Get
        Set(ByVal Value As Control)
            Mcontrol1 = Value
        End Set
    End Property

    Property U_Control() As Control
        Get
            U_Control = Mcontrol
        End Get
        Set(ByVal Value As Control)
            Mcontrol = Value
        End Set
    End Property
    Property U_Field() As String
        Get
            U_Field = MField
        End Get
        Set(ByVal Value As String)
            MField = Value
        End Set
    End Property

    ''' <summary>
    ''' The backing field is an Object, but both the getter and the setter go through String, so
    ''' every value read from the row is converted to text.
    ''' </summary>
    Property U_Value() As String
        Get
            U_Value = MValue
        End Get
        Set(ByVal Value As String)
            MValue = Value
        End Set
    End Property
    ''' <summary>
    ''' Does the same as SetData but has an event-handler signature, so it can be wired directly to
    ''' another control's event.
    ''' </summary>
    Public Sub U_SetData(ByVal sender As Object, ByVal e As System.EventArgs)
        If BindingNavigator1.BindingSource Is Nothing Then Exit Sub
        Try
            Dim drv As DataRowView = BindingNavigator1.BindingSource.Current
            ' A DBNull cell becomes "". A missing column or a null Current throws, and the catch
            ' leaves U_Value and the control unchanged.
            U_Value = If(IsDBNull(drv(U_Field)), "", drv(U_Field))
            If U_Control Is Nothing Then Exit Sub
            U_Control.Text = U_Value
            If U_LeaveControl = False Then Exit Sub

            ' Focus goes to U_Control first, so the next step moves focus away from it.
            U_Control.Focus()

            If U_Control_To_Leave Is Nothing = False Then
                U_Control_To_Leave.Focus()
            Else
                ' With no target control set, Tab moves focus to the next control in tab order
                ' after U_Control.
                SendKeys.Send("{TAB}")
            End If
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    Public Function U_GetItem(ByVal Field As String) As Object
        ' On failure, callers get this bare Object rather than Nothing.
        Dim Field_Value As Object = New Object

        If BindingNavigator1.BindingSource Is Nothing Then Return Field_Value
        Try
            Dim drv As DataRowView = BindingNavigator1.BindingSource.Current
            Field_Value = drv.Item(Field)

        Catch ex As Exception

        End Try
        Return Field_Value
    End Function

    Public Sub SetData()
        If BindingNavigator1.BindingSource Is Nothing Then Exit Sub
        Try
            Dim drv As DataRowView = BindingNavigator1.BindingSource.Current
            U_Value = If(IsDBNull(drv(U_Field)), "", drv(U_Field))
            If U_Control Is Nothing Then Exit Sub
            U_Control.Text = U_Value
            If U_LeaveControl = False Then Exit Sub

            U_Control.Focus()

            If U_Control_To_Leave Is Nothing = False Then
                U_Control_To_Leave.Focus()
            Else
                SendKeys.Send("{TAB}")
            End If
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Moving through the list rewrites the position text, so every move lands here and copies the
    ''' field again. Typing in the position box copies it once the typed position is accepted.
    ''' </summary>
    Public Sub BindingNavigatorPositionItem_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BindingNavigatorPositionItem.TextChanged
        ' This skips partial digits while the user types, so no copy happens until the position is
        ' committed.
        If BindingNavigatorPositionItem.Focused Then
            MPositionTyped = True
            Exit Sub
        End If
        SetData()
    End Sub

    Private Sub BindingNavigator1_RefreshItems(ByVal sender As Object, ByVal e As System.EventArgs) Handles BindingNavigator1.RefreshItems
        ' RefreshItems also fires for ordinary moves, which TextChanged has already handled, so
        ' only a pending typed position triggers a copy here.
        If Not MPositionTyped Then Exit Sub
        MPositionTyped = False
        SetData()
    End Sub

End Class
