' A record navigator that steps through the rows of a BindingSource with first, previous, next and
' last buttons, a position box and a count box. Assigning a DataTable or BindingSource moves to
' the last row and shows the count and position. It then calls Set_CMD, which enables the buttons
' from the position and copies the U_Field column of the current row into U_Control. Shown
' positions are one-based, while BindingSource.Position is zero-based. The max button goes to the
' last row and writes that row's field value plus one into U_Control.
Option Strict Off
Option Explicit On
Imports GALVANIX.Module1
Public Class RALDATEC_Nevigator2
    Dim MBindingSource As New BindingSource
    Dim MDataTable As New DataTable
    ''' <summary>
    ''' Stays False until a table or binding source is assigned, and every navigation handler exits
    ''' early while it is False.
    ''' </summary>
    Dim MOK_BS As Boolean = False
    Dim MField As String
    ''' <summary>
    ''' Untyped, so it holds an Object; Set_CMD stores the last field value it read here.
    ''' </summary>
    Dim MValue
    Dim Mcontrol, Mcontrol1 As Control
    Dim MLeaveControl As Boolean
    Dim MMaxVisible As Boolean
    Dim dt_main As DataTable
    ''' <summary>
    ''' Shows or hides the max button and its separator together.
    ''' </summary>
    Public Property U_MaxBtnVisible() As Boolean
        Get
            Return Me.MMaxVisible
        End Get
        Set(ByVal value As Boolean)
            Me.MMaxVisible = value
            Me.ToolStripSeparator1.Visible = MMaxVisible
            Me.cmd_max.Visible = MMaxVisible
        End Set
    End Property
    ''' <summary>
    ''' When True, Set_CMD moves focus after it writes the field value.
    ''' </summary>
    Public Property U_LeaveControl() As Boolean
        Get
            Return Me.MLeaveControl
        End Get
        Set(ByVal value As Boolean)
            Me.MLeaveControl = value
        End Set
    End Property
    ''' <summary>
    ''' Gets focus after a max click; if it is Nothing, a TAB keystroke is sent instead.
    ''' </summary>
    Public Property U_Control_To_Leave() As Control
        Get
            Return Me.Mcontrol1
        End Get
        Set(ByVal Value As Control)
            Me.Mcontrol1 = Value
        End Set
    End Property
    Public Property U_Control() As Control
        Get
            Return Me.Mcontrol
        End Get
        Set(ByVal Value As Control)
            Me.Mcontrol = Value
        End Set
    End Property
    Public Property U_Field() As String
        Get
            Return Me.MField
        End Get
        Set(ByVal Value As String)
            Me.MField = Value
        End Set
    End Property
    Public Property U_Value() As String
        Get
            Return Me.MValue
        End Get
        Set(ByVal Value As String)
            Me.MValue = Value
        End Set
    End Property
    Public Property U_DataTable() As DataTable
        Get
            Return Me.MDataTable
        End Get
        Set(ByVal Value As DataTable)

            Me.MDataTable = Value
            ' Setting Nothing leaves the current binding source and the displayed counts
            ' unchanged.
            If Me.MDataTable Is Nothing Then
            Else
                ' The U_BindingSource setter already does MoveLast, the count and position text
                ' and Set_CMD, so the lines after it repeat that work. Example: a 12-row table
                ' shows 12 of 12, and Next and Last are disabled.
                Dim BS As New BindingSource
                BS.DataSource = Value
                Me.U_BindingSource = BS
                Me.MOK_BS = True
                Me.U_BindingSource.MoveLast()
                Me.t_countItem.Text = Me.U_BindingSource.Count
                ' The position shows the count rather than Position + 1, so an empty table shows
                ' 0, and Set_CMD(0) then disables all four buttons.
                Me.t_Position.Text = Me.U_BindingSource.Count

                Me.Set_CMD(Val(Me.t_Position.Text))

            End If
        End Set
    End Property
    Public Property U_BindingSource() As BindingSource
        Get
            Return Me.MBindingSource
        End Get
        Set(ByVal Value As BindingSource)
            Me.MBindingSource = Value
            If Me.MBindingSource Is Nothing Then
            Else
                Me.MOK_BS = True
                Me.U_BindingSource.MoveLast()
                Me.t_countItem.Text = Me.MBindingSource.Count
                Me.t_Position.Text = Me.MBindingSource.Count

                Me.Set_CMD(Val(Me.t_Position.Text))
            End If
        End Set
    End Property

    Private Sub cmd_max_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_max.Click
        If Not Me.MOK_BS = True Then Exit Sub
        Me.U_BindingSource.MoveLast()
        Me.t_Position.Text = Me.U_BindingSource.Count
        ' SetMax True makes Set_CMD write Val(value) + 1. Example: a last-row field of "41" puts
        ' 42 in U_Control, and non-numeric text gives Val 0, so 1.
        Call Set_CMD(Val(Me.t_Position.Text), True)
    End Sub

    Public Event _U_GetItem(ByVal Field As String)
    ''' <summary>
    ''' Returns the named column of the current row; any failure, such as no current row or a bad
    ''' column name, returns a plain new Object rather than Nothing.
    ''' </summary>
    Public Function U_GetItem(ByVal Field As String) As Object
        U_GetItem = New Object
        Try
            Dim rv As DataRowView = U_BindingSource.Current
            U_GetItem = rv(Field)
        Catch ex As Exception
        End Try
    End Function

    Private Sub t_Position_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles t_Position.KeyDown
        If Not Me.MOK_BS = True Then Exit Sub
        If e.KeyCode = Keys.Enter Then
            ' Turns the typed one-based number into a zero-based index. The next line reads back
            ' the position the source actually took, so the box shows where it landed.
            Me.U_BindingSource.Position = Val(Me.t_Position.Text) - 1
            Me.t_Position.Text = Me.U_BindingSource.Position + 1
            Me.t_countItem.Text = Me.MBindingSource.Count
            Call Set_CMD(Val(Me.t_Position.Text))
        End If
    End Sub

    Sub Set_CMD(ByVal Position As Integer, Optional ByVal SetMax As Boolean = False)
        Me.cmd_First.Enabled = True
        Me.cmd_Previous.Enabled = True
        Me.cmd_Last.Enabled = True
        Me.cmd_Next.Enabled = True
        ' Position equal to Count means the last row.
        If Position = Me.U_BindingSource.Count Then
            Me.cmd_Last.Enabled = False
            Me.cmd_Next.Enabled = False
        End If
        ' Covers the first row and also 0 for an empty source.
        If Position <= 1 Then
            Me.cmd_First.Enabled = False
            Me.cmd_Previous.Enabled = False
        End If
        ' Any failure here is swallowed after the buttons are set: no current row or a missing
        ' U_Field column. U_Control then keeps its old text. A null field gives "".
        Try
            Dim rv As DataRowView = U_BindingSource.Current
            Me.U_Value = If(IsDBNull(rv(Me.U_Field)), "", rv(Me.U_Field))
            If Me.U_Control IsNot Nothing Then
                ' Example with SetMax False: the text is copied as is. With SetMax True, "7"
                ' becomes 8.
                Me.U_Control.Text = IIf(SetMax = False, Me.U_Value, Val(Me.U_Value) + 1)
                If Me.U_LeaveControl Then
                    If SetMax = False Then
                        ' Focus goes briefly to U_Control and then back to the position box, so
                        ' the user can keep navigating.
                        Me.U_Control.Focus()
                        Me.t_Position.Focus()
                    Else
                        Me.U_Control.Focus()
                        If Me.U_Control_To_Leave IsNot Nothing Then
                            Me.U_Control_To_Leave.Focus()
                        Else
                            ' Sent after U_Control has focus, so the TAB moves from U_Control to
                            ' the next control in tab order.
                            SendKeys.Send("{TAB}")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmd_First_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_First.Click
        If Not Me.MOK_BS = True Then Exit Sub
        Me.U_BindingSource.MoveFirst()
        ' Each move handler shows Position + 1 so that the display stays one-based, then refreshes
        ' the count and buttons through Set_CMD.
        Me.t_Position.Text = Me.U_BindingSource.Position + 1
        Me.t_countItem.Text = Me.MBindingSource.Count
        Call Set_CMD(Val(Me.t_Position.Text))
    End Sub

    Private Sub cmd_Previous_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Previous.Click
        If Not Me.MOK_BS = True Then Exit Sub
        Me.U_BindingSource.MovePrevious()
        Me.t_Position.Text = Me.U_BindingSource.Position + 1

        Me.t_countItem.Text = Me.MBindingSource.Count

        Call Set_CMD(Val(Me.t_Position.Text))
    End Sub

    Private Sub cmd_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Next.Click
        If Not Me.MOK_BS = True Then Exit Sub
        Me.U_BindingSource.MoveNext()
        Me.t_Position.Text = Me.U_BindingSource.Position + 1
        Me.t_countItem.Text = Me.MBindingSource.Count
        Call Set_CMD(Val(Me.t_Position.Text))
    End Sub

    Private Sub cmd_Last_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Last.Click
        If Not Me.MOK_BS = True Then Exit Sub
        Me.U_BindingSource.MoveLast()
        Me.t_Position.Text = Me.U_BindingSource.Position + 1
        Me.t_countItem.Text = Me.MBindingSource.Count
        Call Set_CMD(Val(Me.t_Position.Text))
    End Sub
    ''' <summary>
    ''' Exits when Define_Memvar_Sql returns False. Otherwise it loads T_CODING and hands the table
    ''' to U_DataTable, which builds its own binding source.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Not Define_Memvar_Sql("DB_DARMAN_88", My.Computer.Name, "", "", True) Then Exit Sub
        Dim BS As BindingSource
        Dim DT As New DataTable
        DT = Get_DataTable("select * from T_CODING")
        BS = New BindingSource
        BS.DataSource = DT
        Me.U_DataTable = DT
    End Sub
    ''' <summary>
    ''' Fills a new DataTable through the shared SQL_CONNECTION. On any error it shows a message
    ''' box, closes the connection and returns the table as filled so far, possibly empty, instead
    ''' of throwing.
    ''' </summary>
    Function Get_DataTable(ByVal sql As String, Optional ByVal DB_Access As Boolean = False) As DataTable

        Dim DT As New DataTable
        Try

            ' Closing first lets Open succeed whether the shared connection was left open or
            ' closed.
            SQL_CONNECTION.Close()
            SQL_CONNECTION.Open()
            Dim SQL_COMMAND = New Data.SqlClient.SqlCommand(sql, SQL_CONNECTION)
            Dim SQL_DAPATER = New System.Data.SqlClient.SqlDataAdapter(SQL_COMMAND)
            SQL_DAPATER.Fill(DT)
            SQL_CONNECTION.Close()

        Catch ex As Exception
            MsgBox("Error in Get_DataTable ... " & ex.Message, Microsoft.VisualBasic.MsgBoxStyle.Critical, "Error")
            If SQL_CONNECTION IsNot Nothing Then SQL_CONNECTION.Close()
            Get_DataTable = DT
            Exit Function
        End Try
        Return DT
    End Function
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim rv As DataRowView = U_BindingSource.Current
    End Sub

    Private Sub RALDATEC_Nevigator2__U_GetItem(ByVal Field As String) Handles Me._U_GetItem

    End Sub

    Private Sub BindingNavigatorPositionItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub BindingNavigatorPositionItem_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox(1)
    End Sub

    Private Sub t_Position_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles t_Position.Click
    End Sub
End Class
