' Turns a WinForms ComboBox into a lookup list filled from an SQL query. _Excute_Sql1 loads the
' result into U_DataTable, which also gives a fresh U_BindingSource, then reads the query again to
' build each item's display text and up to five parallel value lists, Ar_Col_1 to Ar_Col_5. Items,
' those lists and the table rows stay index-aligned, including an optional placeholder at index 0.
' A selection therefore moves the BindingSource, copies values into U_Text1 to U_Text5, and lets
' U_GetItem read any field of the current row. _Set_Item selects by value, focus events swap
' keyboard layout and back color, and Option Strict Off permits the late-bound reader calls.
Option Strict Off
Imports System.Windows.Forms
Imports System.Data.SqlClient
Partial Public Class RALDATEC_ComboBox
    Inherits System.Windows.Forms.ComboBox

    Private Noe_Text As Get_Noe
    Private _Text As String
    Private Tol_Adad As Integer
    Private Tol_Ashar As Integer
    Private Default_Value As Boolean
    Private _Leave_With_Enter As Boolean
    Private _Leave_With_Arrow As Boolean
    Private _Supress_Enter As Boolean
    Private _Sql_String
    Private Default_Value_ As String
    Private Enter_Langueg As Get_Langueg
    Private Leave_Langueg As Get_Langueg
    Private Pass As String

    ''' <summary>
    ''' This is the background applied on GotFocus. While it is Color.Empty, which is what Nothing
    ''' compares as, GotFocus leaves BackColor alone.
    ''' </summary>
    Private _Focus_Color As System.Drawing.Color
    ''' <summary>
    ''' This is the color that Leave restores. It is captured in the constructor and captured again
    ''' in GotFocus only while it is Empty, so Leave brings back that color rather than whatever
    ''' BackColor held just before, including the red set after a failed fill.
    ''' </summary>
    Private _Last_Color As System.Drawing.Color

    Private _Server, _User, _Pass As String
    Private _Db
    Private _Integrated As Boolean

    ''' <summary>
    ''' These are parallel value lists filled by _Excute_Sql1. Entry i of each list belongs to
    ''' Items(i) and holds that row's column from AR_COLS, or "" when fewer columns were named.
    ''' Find_Str and SelectedIndexChanged depend on this alignment.
    ''' </summary>
    Public Ar_Col_1, Ar_Col_2, Ar_Col_3, Ar_Col_4, Ar_Col_5 As Collections.ArrayList
    Private _Show_Cols As String

    Private _Ar_Cols As String
    ''' <summary>
    ''' These hold the normalized Show_Cols and AR_COLS from the last fill, with ';' and ',' already
    ''' turned into '-'. _Set_Item searches __Ar_Cols to map a field name to a value list.
    ''' </summary>
    Private __Show_Cols As String
    Private __Ar_Cols As String

    Private _Seprator As String = " "
    Private _Connection_SQL As SqlConnection

    Public Property U_SaveField() As String
        Get
            Return Me._FieldSave
        End Get
        Set(ByVal Value As String)
            Me._FieldSave = Value
        End Set
    End Property
    Public Property U_Connection_SQL() As SqlConnection
        Get
            Return Me._Connection_SQL
        End Get
        Set(ByVal Value As SqlConnection)
            Me._Connection_SQL = Value
        End Set
    End Property

    Public Property U_Cols_Seperator() As String
        Get
            Return Me._Seprator
        End Get
        Set(ByVal Value As String)
            Me._Seprator = Value
        End Set
    End Property
    Public Property U_Cols_Show() As String
        Get
            Return Me._Show_Cols
        End Get
        Set(ByVal Value As String)
            Me._Show_Cols = Value
        End Set
    End Property
    Public Property U_Cols_Array() As String
        Get
            Return Me._Ar_Cols
        End Get
        Set(ByVal Value As String)
            Me._Ar_Cols = Value
        End Set
    End Property


    ''' <summary>
    ''' _Error becomes True after a failed fill and stays True until the next successful one. While
    ''' it is set, SelectedIndexChanged returns at once.
    ''' </summary>
    Private _Error As Boolean = False
    Private _Error_Text
    Private _Show_Msg_error As Boolean = False
    Public Property U___Show_Msg_Error() As Boolean
        Get
            Return _Show_Msg_error
        End Get
        Set(ByVal Value As Boolean)
            _Show_Msg_error = Value
        End Set
    End Property
    Public Property U___Error_Text()
        Get
            Return _Error_Text
        End Get
        Set(ByVal Value)
            _Error_Text = Value
        End Set
    End Property



    Public Property U___Error() As Boolean
        Get
            Return _Error
        End Get
        Set(ByVal Value As Boolean)
            _Error = Value
        End Set
    End Property


    Private _V_Col_1, _V_Col_2, _V_Col_3, _V_Col_4, _V_Col_5 As String
    Public Property U_Text1() As String
        Get
            Return Me._V_Col_1
        End Get
        Set(ByVal Value As String)
            Me._V_Col_1 = Value
        End Set
    End Property
    Public Property U_Text2() As String
        Get
            Return Me._V_Col_2
        End Get
        Set(ByVal Value As String)
            Me._V_Col_2 = Value
        End Set
    End Property
    Public Property U_Text3() As String
        Get
            Return Me._V_Col_3
        End Get
        Set(ByVal Value As String)
            Me._V_Col_3 = Value
        End Set
    End Property
    Public Property U_Text4() As String
        Get
            Return Me._V_Col_4
        End Get
        Set(ByVal Value As String)
            Me._V_Col_4 = Value
        End Set
    End Property
    Public Property U_Text5() As String
        Get
            Return Me._V_Col_5
        End Get
        Set(ByVal Value As String)
            Me._V_Col_5 = Value
        End Set
    End Property

    Public Property U_Sql_String()
        Get
            Return Me._Sql_String
        End Get
        Set(ByVal Value)
            Me._Sql_String = Value
        End Set
    End Property

    Public Property U_Supress_Enter() As Boolean
        Get
            Return Me._Supress_Enter
        End Get
        Set(ByVal Value As Boolean)
            Me._Supress_Enter = Value
        End Set
    End Property
    Public Property U_Leave_With_Enter() As Boolean
        Get
            Return Me._Leave_With_Enter
        End Get
        Set(ByVal Value As Boolean)
            Me._Leave_With_Enter = Value
        End Set
    End Property
    Public Property U_Focus_Color() As System.Drawing.Color
        Get
            Return Me._Focus_Color
        End Get
        Set(ByVal Value As System.Drawing.Color)
            Me._Focus_Color = Value
        End Set
    End Property
    Public Property U_Password() As String
        Get
            Return Me.Pass
        End Get
        Set(ByVal Value As String)
            Me.Pass = Value
        End Set
    End Property

    Private Function Chek_Pass(ByVal Pas As String) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Switches the keyboard layout through CLS_FUNCTIONS for English or Farsi. Get_Langueg.None
    ''' matches no case, so with the constructor's defaults, focus and leave do not change the
    ''' layout.
    ''' </summary>
    Private Sub Set_Langueg(ByVal L As Get_Langueg)
        If Not Chek_Pass(U_Password) Then Exit Sub
        Select Case L
            Case Get_Langueg.English
                CLS_FUNCTIONS.ActivateKeyboardLayout(1033, 8)
            Case Get_Langueg.Farsi
                CLS_FUNCTIONS.ActivateKeyboardLayout(1065, 8)
        End Select
    End Sub
    Public Property U_Enter_Langueg() As Get_Langueg
        Get
            Return Me.Enter_Langueg
        End Get
        Set(ByVal Value As Get_Langueg)
            Me.Enter_Langueg = Value
        End Set
    End Property
    Public Property U_Leave_Langueg() As Get_Langueg
        Get
            Return Me.Leave_Langueg
        End Get
        Set(ByVal Value As Get_Langueg)
            Me.Leave_Langueg = Value
        End Set
    End Property
    Public Sub New()
        MyBase.New()


        InitializeComponent()
        ' Both language settings start as None, and the BackColor at construction becomes the
        ' color that Leave restores.
        Me.U_Enter_Langueg = Get_Langueg.None
        Me.U_Leave_Langueg = Get_Langueg.None
        Me._Last_Color = Me.BackColor

    End Sub


    Private Sub RALDATEC_ComboBox___Excute_Sql1(ByVal SQL_STRING As String, ByVal Show_Cols As String, ByVal AR_COLS As String, ByVal Insert_Str_In_First_Cmb As String, ByVal Cmb_Clear As Boolean, ByVal Seperator As String, ByVal Access_File As String, ByVal PConnection As System.Data.SqlClient.SqlConnection) Handles Me.__Excute_Sql1

    End Sub

    ''' <summary>
    ''' Switches to the enter language first and then applies the focus color. Any exception from
    ''' either step is swallowed.
    ''' </summary>
    Private Sub me_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        Try
            Set_Langueg(U_Enter_Langueg)

            ' A Color compared with Nothing is compared with Color.Empty, so an unset
            ' U_Focus_Color skips the color swap.
            If Me.U_Focus_Color <> Nothing Then
                If Me._Last_Color = Nothing Then Me._Last_Color = Me.BackColor
                Me.BackColor = Me.U_Focus_Color
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' When U_Leave_With_Enter is set, Enter queues a TAB keystroke so focus moves to the next
    ''' control in tab order. U_Supress_Enter separately marks the key handled so no KeyPress
    ''' follows, and both can apply to the same Enter.
    ''' </summary>
    Private Sub RALDATEC_TextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Not Chek_Pass(U_Password) Then Exit Sub


        If e.KeyCode = Keys.Enter And U_Leave_With_Enter Then
            SendKeys.Send("{TAB}")
        End If
        If U_Supress_Enter And e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
        End If

    End Sub

    ''' <summary>
    ''' Restores the saved color and then switches to the leave language, the reverse order of
    ''' GotFocus. Errors are swallowed.
    ''' </summary>
    Private Sub me_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        If Not Chek_Pass(U_Password) Then Exit Sub

        Try
            If Me._Last_Color <> Nothing Then
                Me.BackColor = Me._Last_Color
            End If
            Set_Langueg(U_Leave_Langueg)

        Catch ex As Exception

        End Try
    End Sub

    Public Event __Set_Item(ByVal Value As String, ByVal Field As String)
    ''' <summary>
    ''' Selects the item whose value in column Field equals Value. The position of Field among the
    ''' names in __Ar_Cols picks which parallel list is searched. Example: after a fill with AR_COLS
    ''' "ID,Code", _Set_Item("A7", "Code") finds position 1, searches Ar_Col_2 and selects the first
    ''' item whose Code is "A7".
    ''' </summary>
    Public Sub _Set_Item(ByVal Value As String, ByVal Field As String)
        Dim Tedad = Fun_Get_Tedad_Level2(__Ar_Cols, "-")
        Dim Bedune_Field As Integer = -1
        ' The loop runs from 0 through the count returned for __Ar_Cols and stops at the first
        ' name equal to the trimmed Field. The names themselves are not trimmed here.
        For I = 0 To Tedad
            If Fun_Get_Key(I, __Ar_Cols, "-") = Field.Trim Then
                Bedune_Field = I
                Exit For
            End If
        Next


        ' If no name matched (-1) or the position is above 4, the selection stays as it is. If a
        ' column matched but its list lacks Value, Find_Str returns -1 and the selection is
        ' cleared.
        Select Case Bedune_Field
            Case Is = 0
                Me.SelectedIndex = Find_Str(Value, Me.Ar_Col_1)
            Case Is = 1
                Me.SelectedIndex = Find_Str(Value, Me.Ar_Col_2)
            Case Is = 2
                Me.SelectedIndex = Find_Str(Value, Me.Ar_Col_3)
            Case Is = 3
                Me.SelectedIndex = Find_Str(Value, Me.Ar_Col_4)
            Case Is = 4
                Me.SelectedIndex = Find_Str(Value, Me.Ar_Col_5)
        End Select

    End Sub

    ''' <summary>
    ''' Linear search that returns the index of the first entry equal to Fs, or -1 when the list is
    ''' Nothing or has no match. After a placeholder fill, entry 0 of every list is "", so searching
    ''' for "" selects the placeholder.
    ''' </summary>
    Private Function Find_Str(ByVal Fs As String, ByVal ar As Collections.ArrayList) As Integer
        If ar Is Nothing Then Return -1

        For I = 0 To ar.Count - 1
            If Fs = ar(I) Then
                Return I
            End If
        Next
        Return -1
    End Function

    Public Event __Excute_Sql(ByVal SQL_STRING As String, ByVal Show_Cols As String, ByVal AR_COLS As String, ByVal Insert_Str_In_First_Cmb As String, ByVal Cmb_Clear As Boolean, ByVal Seperator As String, ByVal Access_File As String, ByVal Server As String, ByVal DB As String, ByVal User As String, ByVal Pass As String, ByVal Integrated As Boolean)
    Public Event __Excute_Sql1(ByVal SQL_STRING As String, ByVal Show_Cols As String, ByVal AR_COLS As String, ByVal Insert_Str_In_First_Cmb As String, ByVal Cmb_Clear As Boolean, ByVal Seperator As String, ByVal Access_File As String, ByVal PConnection As SqlConnection)
    ''' <summary>
    ''' Holds the placeholder text of the last fill so that U_GetItem can recognize index 0 as the
    ''' placeholder. It is Nothing until _Excute_Sql1 first runs.
    ''' </summary>
    Dim mInsert_Str_In_First_Cmb
    ''' <summary>
    ''' Fills the combo from a query. Arguments left Nothing or blank fall back to the U_ properties
    ''' and the column lists are normalized. The result is loaded into U_DataTable, then read again
    ''' through a reader to rebuild Items and the five value lists. Success clears U___Error, and
    ''' any exception turns the box red, sets U___Error and U___Error_Text, and shows the error when
    ''' U___Show_Msg_Error is set.
    ''' </summary>
    Public Sub _Excute_Sql1(Optional ByVal SQL_STRING As String = Nothing, Optional ByVal Show_Cols As String = "", Optional ByVal AR_COLS As String = "", Optional ByVal Insert_Str_In_First_Cmb As String = "", Optional ByVal Cmb_Clear As Boolean = True, Optional ByVal Seperator As String = "", Optional ByVal PConnection As SqlConnection = Nothing)
        mInsert_Str_In_First_Cmb = Insert_Str_In_First_Cmb

        Dim OLE As Boolean = True
        OLE = True
        ' Comparing a String with Nothing through = is also True for "", so an empty argument
        ' falls back to U_Sql_String as well.
        If SQL_STRING = Nothing Then
            SQL_STRING = Me.U_Sql_String
        End If
        ' When there is no query at all, only the error text is set. Items, the lists and
        ' U___Error keep their previous state.
        If SQL_STRING = Nothing OrElse SQL_STRING.Trim = "" Then
            Me.U___Error_Text = "رشته ايي براي اجرا پيدا نشد"
            Exit Sub
        End If

        Try
            ' These checks use Trim, so a separator made only of spaces, such as " ", counts as
            ' blank and is replaced by U_Cols_Seperator. If both the argument and the property are
            ' Nothing for Show_Cols or AR_COLS, the Replace calls below throw and the catch block
            ' handles it.
            If Show_Cols = Nothing OrElse Show_Cols.Trim = "" Then Show_Cols = Me.U_Cols_Show
            If AR_COLS = Nothing OrElse AR_COLS.Trim = "" Then AR_COLS = Me.U_Cols_Array
            If Seperator = Nothing OrElse Seperator.Trim = "" Then Seperator = Me.U_Cols_Seperator


            ' ';' and ',' are both turned into '-', the only separator the key helpers are called
            ' with here. For example, "ID;Name,Code" becomes "ID-Name-Code", so a column name that
            ' contains any of these characters is split.
            Show_Cols = Show_Cols.Replace(";", "-")
            Show_Cols = Show_Cols.Replace(",", "-")

            AR_COLS = AR_COLS.Replace(";", "-")
            AR_COLS = AR_COLS.Replace(",", "-")

            Dim a = 0
            ' Each row reads only the first five names of each list. Extra names in AR_COLS are
            ' still counted here and are filled in the placeholder row below.
            Dim Tedad_Colmns As Integer = Fun_Get_Tedad_Level2(AR_COLS, "-")
            Dim Tedad_Show_Colmns As Integer = Fun_Get_Tedad_Level2(Show_Cols, "-")

            Me.__Show_Cols = Show_Cols
            Me.__Ar_Cols = AR_COLS
            If Not OLE Then

                If SQL_STRING <> "" Then
                    Run_Sql_Reader_OLE(SQL_STRING)
                    If DR_PUBLIC_OLE.HasRows Then
                        If Cmb_Clear = True Then
                            Me.Items.Clear()
                        End If
                        If Insert_Str_In_First_Cmb <> "" Then
                            Me.Items.Add(Insert_Str_In_First_Cmb)
                        End If
                        Ar_Col_1 = New  _
                               Collections.ArrayList
                        Ar_Col_2 = New  _
                            Collections.ArrayList
                        Ar_Col_3 = New  _
                     Collections.ArrayList
                        Ar_Col_4 = New  _
Collections.ArrayList
                        Ar_Col_5 = New  _
Collections.ArrayList

                        If Insert_Str_In_First_Cmb <> "" Then
                            Ar_Col_1.Add("")
                            Ar_Col_2.Add("")
                            Ar_Col_3.Add("")
                            Ar_Col_4.Add("")
                            Ar_Col_5.Add("")
                        End If


                        While DR_PUBLIC_OLE.Read
                            Dim NewText As String = ""
                            Dim Col_1, Col_2, Col_3, Col_4, Col_5 As String
                            If Tedad_Colmns > 0 Then
                                Col_1 = DR_PUBLIC_OLE(Fun_Get_Key(0, AR_COLS, "-"))
                                Ar_Col_1.Add(Col_1)
                            Else
                                Ar_Col_1.Add("")

                            End If

                            If Tedad_Colmns > 1 Then
                                Col_2 = DR_PUBLIC_OLE(Fun_Get_Key(1, AR_COLS, "-"))
                                Ar_Col_2.Add(Col_2)
                            Else
                                Ar_Col_2.Add("")

                            End If


                            If Tedad_Colmns > 2 Then
                                Col_3 = DR_PUBLIC_OLE(Fun_Get_Key(2, AR_COLS, "-"))
                                Ar_Col_3.Add(Col_3)
                            Else
                                Ar_Col_3.Add("")
                            End If

                            If Tedad_Colmns > 3 Then
                                Col_4 = DR_PUBLIC_OLE(Fun_Get_Key(3, AR_COLS, "-"))
                                Ar_Col_4.Add(Col_4)
                            Else
                                Ar_Col_4.Add("")

                            End If
                            If Tedad_Colmns > 4 Then
                                Col_5 = DR_PUBLIC_OLE(Fun_Get_Key(4, AR_COLS, "-"))
                                Ar_Col_5.Add(Col_5)
                            Else
                                Ar_Col_5.Add("")

                            End If


                            If Tedad_Show_Colmns > 0 Then
                                NewText = NewText & DR_PUBLIC_OLE(Fun_Get_Key(0, Show_Cols, "-"))
                            End If
                            If Tedad_Show_Colmns > 1 Then
                                NewText = NewText & Seperator & DR_PUBLIC_OLE(Fun_Get_Key(1, Show_Cols, "-"))
                            End If
                            If Tedad_Show_Colmns > 2 Then
                                NewText = NewText & Seperator & DR_PUBLIC_OLE(Fun_Get_Key(2, Show_Cols, "-"))
                            End If
                            If Tedad_Show_Colmns > 3 Then
                                NewText = NewText & Seperator & DR_PUBLIC_OLE(Fun_Get_Key(3, Show_Cols, "-"))
                            End If
                            If Tedad_Show_Colmns > 4 Then
                                NewText = NewText & Seperator & DR_PUBLIC_OLE(Fun_Get_Key(4, Show_Cols, "-"))
                            End If
                            Me.Items.Add(NewText)
                        End While

                    End If

                End If
            Else
                If SQL_STRING <> "" Then
                    ' Loads the full result into a DataTable that will back U_BindingSource. Row i
                    ' of this table has to line up with Items(i).
                    Dim tb_Temp = Common.CLS_Main.Get_DataTable(SQL_STRING, False, Nothing, True)
                    ' A placeholder row is added only when the query returned rows. This matches
                    ' the reader path below, which adds the placeholder item only under HasRows.
                    If Insert_Str_In_First_Cmb <> "" Then

                        If tb_Temp.Rows.Count > 0 Then

                            Dim Rd_InsU As DataRow = tb_Temp.NewRow
                            Dim Col_Name As String

                            ' Every AR_COLS column of the placeholder row gets "-1", then the
                            ' first Show_Cols column gets the placeholder text, overwriting "-1"
                            ' if that column is also in AR_COLS. Inserting the row at 0 shifts the
                            ' real rows by one, the same shift Items gets.
                            For I = 0 To (Tedad_Colmns - 1)
                                Col_Name = Fun_Get_Key(I, AR_COLS, "-").Trim
                                Rd_InsU(Col_Name) = "-1"
                            Next
                            Col_Name = Fun_Get_Key(0, Show_Cols, "-").Trim
                            Rd_InsU(Col_Name) = Insert_Str_In_First_Cmb
                            tb_Temp.Rows.InsertAt(Rd_InsU, 0)

                        End If
                    End If
                    ' Assigning U_DataTable replaces U_BindingSource with a new BindingSource over
                    ' tb_Temp, so position 0 now refers to the placeholder or to the first row.
                    U_DataTable = tb_Temp
                    ' The same query runs a second time for the reader. Both results must come
                    ' back in the same row order for table positions to match item indexes.
                    Dim DR As Object = Common.CLS_Main.Run_Sql_Reader(SQL_STRING, True)
                    If DR.HasRows = True Then
                        ' Cmb_Clear is not consulted in this branch. Items are cleared on every
                        ' fill. When the query returns no rows, Items and Ar_Col_1..5 are left
                        ' empty.
                        Me.Items.Clear()

                        If Insert_Str_In_First_Cmb <> "" Then
                            Me.Items.Add(Insert_Str_In_First_Cmb)
                        End If
                        Ar_Col_1 = New Collections.ArrayList
                        Ar_Col_2 = New Collections.ArrayList
                        Ar_Col_3 = New Collections.ArrayList
                        Ar_Col_4 = New Collections.ArrayList
                        Ar_Col_5 = New Collections.ArrayList

                        If Insert_Str_In_First_Cmb <> "" Then
                            Ar_Col_1.Add("")
                            Ar_Col_2.Add("")
                            Ar_Col_3.Add("")
                            Ar_Col_4.Add("")
                            Ar_Col_5.Add("")
                        End If

                        ' Each row appends exactly one item and one entry to each of the five
                        ' lists, using "" where AR_COLS names fewer columns. This keeps all six
                        ' collections the same length.
                        While DR.Read
                            Dim NewText As String = ""
                            Dim Col_1, Col_2, Col_3, Col_4, Col_5 As String
                            If Tedad_Colmns > 0 Then
                                Col_1 = DR.Item(Fun_Get_Key(0, AR_COLS, "-"))
                                Ar_Col_1.Add(Col_1)
                            Else
                                Ar_Col_1.Add("")

                            End If

                            If Tedad_Colmns > 1 Then
                                Col_2 = DR.Item(Fun_Get_Key(1, AR_COLS, "-"))
                                Ar_Col_2.Add(Col_2)
                            Else
                                Ar_Col_2.Add("")

                            End If


                            If Tedad_Colmns > 2 Then
                                Col_3 = DR.Item(Fun_Get_Key(2, AR_COLS, "-"))
                                Ar_Col_3.Add(Col_3)
                            Else
                                Ar_Col_3.Add("")

                            End If

                            If Tedad_Colmns > 3 Then
                                Col_4 = DR.Item(Fun_Get_Key(3, AR_COLS, "-"))
                                Ar_Col_4.Add(Col_4)
                            Else
                                Ar_Col_4.Add("")

                            End If
                            If Tedad_Colmns > 4 Then
                                Col_5 = DR.Item(Fun_Get_Key(4, AR_COLS, "-"))
                                Ar_Col_5.Add(Col_5)
                            Else
                                Ar_Col_5.Add("")

                            End If


                            ' The display text joins the shown columns with Seperator. Example:
                            ' with Show_Cols "Code,Name" and Seperator " - ", a row with Code=12
                            ' and Name=Steel gives "12 - Steel".
                            If Tedad_Show_Colmns > 0 Then
                                NewText = NewText & DR.Item(Fun_Get_Key(0, Show_Cols, "-"))
                            End If
                            If Tedad_Show_Colmns > 1 Then
                                NewText = NewText & Seperator & DR.Item(Fun_Get_Key(1, Show_Cols, "-"))
                            End If
                            If Tedad_Show_Colmns > 2 Then
                                NewText = NewText & Seperator & DR.Item(Fun_Get_Key(2, Show_Cols, "-"))
                            End If
                            If Tedad_Show_Colmns > 3 Then
                                NewText = NewText & Seperator & DR.Item(Fun_Get_Key(3, Show_Cols, "-"))
                            End If
                            If Tedad_Show_Colmns > 4 Then
                                NewText = NewText & Seperator & DR.Item(Fun_Get_Key(4, Show_Cols, "-"))
                            End If
                            Me.Items.Add(NewText)
                        End While

                    Else
                        Me.Items.Clear()
                        Ar_Col_1 = New Collections.ArrayList
                        Ar_Col_2 = New Collections.ArrayList
                        Ar_Col_3 = New Collections.ArrayList
                        Ar_Col_4 = New Collections.ArrayList
                        Ar_Col_5 = New Collections.ArrayList
                    End If

                End If
            End If
            U___Error = False
        Catch ex As Exception
            ' _Error_Text gets the message and the stack trace joined by a carriage return. The
            ' red stays until Leave restores the saved color.
            Me.BackColor = System.Drawing.Color.Red
            U___Error = True
            _Error_Text = ex.Message & vbCr & ex.StackTrace

            If U___Show_Msg_Error Then Common.CLS_Main.ShowError_Handle(ex, True)

        End Try
    End Sub

    ''' <summary>
    ''' Keeps the BindingSource row and U_Text1 to U_Text5 in step with the selected item, relying
    ''' on the alignment set up by _Excute_Sql1. Position is set first, so it moves even if a list
    ''' lookup then fails. With no selection or with lists not yet built, the lookup throws, the
    ''' exception is swallowed and the U_Text values keep their previous contents.
    ''' </summary>
    Private Sub me_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SelectedIndexChanged
        If _Error = True Then Exit Sub
        Try
            U_BindingSource.Position = Me.SelectedIndex
            U_Text1 = Me.Ar_Col_1(Me.SelectedIndex)
            U_Text2 = Me.Ar_Col_2(Me.SelectedIndex)
            U_Text3 = Me.Ar_Col_3(Me.SelectedIndex)
            U_Text4 = Me.Ar_Col_4(Me.SelectedIndex)
            U_Text5 = Me.Ar_Col_5(Me.SelectedIndex)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' _FieldSave is only stored and returned through U_SaveField.
    ''' </summary>
    Private _FieldSave As String
    Public Event _U_GetItem(ByVal Field As String)
    ''' <summary>
    ''' Returns the value of column Field in the current U_BindingSource row, as Object.
    ''' pGetNullNothing chooses how "no value" is reported: DBNull.Value when True and "" when
    ''' False. No selection gives DBNull only when pGetNullNothing is True; otherwise the current
    ''' row is read anyway.
    ''' </summary>
    Public Function U_GetItem(ByVal Field As String, Optional ByVal pGetNullNothing As Boolean = False)
        Dim Value_Bring = New Object
        If Me.SelectedIndex < 0 And pGetNullNothing Then
            Return System.DBNull.Value
        End If

        ' mInsert_Str_In_First_Cmb is set only by _Excute_Sql1, and And evaluates every operand,
        ' so a fill must have run before this is called. After a placeholder fill, index 0 is
        ' reported as DBNull or "".
        If Me.SelectedIndex = 0 And mInsert_Str_In_First_Cmb.ToString() <> "" And pGetNullNothing Then
            Return System.DBNull.Value
        End If

        If Me.SelectedIndex = 0 And mInsert_Str_In_First_Cmb.ToString() <> "" And pGetNullNothing = False Then
            Return ""
        End If

        Try

            ' Any failure here, such as no current row or an unknown column name, is reported the
            ' same way as no selection. A DBNull stored in the row itself is returned as it is.
            Dim LDRV As DataRowView = CType(Me.U_BindingSource.Current, DataRowView)


            Value_Bring = LDRV(Field)
        Catch ex As Exception
            If pGetNullNothing Then
                Return System.DBNull.Value
            Else
                Value_Bring = ""
                Return Value_Bring
            End If
        End Try
        Return Value_Bring
    End Function
    Private MDataTable As New DataTable
    ''' <summary>
    ''' Setting a table that is not Nothing wraps it in a new BindingSource and replaces
    ''' U_BindingSource, and anything bound to the previous BindingSource keeps pointing at it.
    ''' Setting Nothing keeps the old BindingSource.
    ''' </summary>
    Public Property U_DataTable() As DataTable
        Get
            Return Me.MDataTable
        End Get
        Set(ByVal Value As DataTable)
            Me.MDataTable = Value
            If Me.MDataTable IsNot Nothing Then
                Dim LTb As New BindingSource
                LTb.DataSource = Value
                U_BindingSource = LTb
            End If

        End Set
    End Property
    Private MBindingSource As New BindingSource
    ''' <summary>
    ''' This supplies the current row to SelectedIndexChanged and U_GetItem. Until a table is
    ''' assigned, it has no data source.
    ''' </summary>
    Public Property U_BindingSource() As BindingSource
        Get
            Return Me.MBindingSource
        End Get
        Set(ByVal Value As BindingSource)
            Me.MBindingSource = Value
        End Set
    End Property
    Private Bs As New BindingSource

    Private Sub RALDATEC_ComboBox___Set_Item(ByVal Value As String, ByVal Field As String) Handles Me.__Set_Item

    End Sub
End Class
