' Exports DataGridView contents to Excel through late-bound COM automation. It also builds stored
' procedure calls from two shared parallel lists and copies query results into a form's tagged
' controls. Callers clear the lists, add name/value pairs with Fill_Store_Procedure, then run the
' procedure. The procedure runs either directly on SQL_CONNECTION or, when __WebService_Enable is
' set, by handing both lists to __WS. Run_Store_Procedure_Auto pads the lists with every column of
' a table, so columns the caller did not set are sent as empty strings. Both Excel exports switch
' the thread culture to en-US and put the caller's culture back afterwards, including when an
' error is caught.
Imports System.Globalization.CultureInfo
Imports System.Management
Imports System.Web.UI
Imports System.Web
Imports System
Imports System.Security
Imports System.Threading.Thread
Imports System.Drawing.Printing
Imports System.IO.StreamReader
Imports System.IO.StreamWriter


Imports System.ServiceProcess.TimeoutException
Imports System.Web.Mail
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Web.Services.WebService
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlClient.SqlConnection
Imports System.Data.SqlClient.SqlException
Imports System.Data.Sql
Imports System.Data.SqlClient.SqlCommand


Imports RALDATECDataBaseManagment
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Drawing.Printing.PrintDocument
Imports System.Drawing.Printing.PaperSize
Imports System.Drawing.Printing.PrintPageEventArgs
Imports System.Threading
Imports System.Windows.Forms
Imports System.Windows.Forms.RichTextBox
Imports ComponentFactory.Krypton.Toolkit
Imports System.Collections.ArrayList
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Windows.Forms.Form
Imports CrystalDecisions.Shared

Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.FileIO.TextFieldParser
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic.Constants
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class CLS_Main

    ''' <summary>
    ''' Column names of the table last read by Run_Store_Procedure_Auto, in the order the catalog
    ''' query returned them; it is cleared at the start of each call.
    ''' </summary>
    Public Shared M2_FIELD_NAME_SP As New ArrayList

    ''' <summary>
    ''' Marker string that stands for a database null when values travel through the web service.
    ''' Fill_Store_Procedure puts it in place of DBNull, and Run_Sql_Store_Procedure_End turns a
    ''' string equal to it back into DBNull.
    ''' </summary>
    Public Shared __DBNULL As String

    '-------------------------------------------
    Public Shared Sub ExportToExcel(ByVal DataGrig As DataGridView, Optional ByVal ShowError As Boolean = True)

        ' First row number used when building the splash progress texts.
        Dim X As Int32 = 1

        Dim Save_Dlg As New SaveFileDialog
        ' The caller's culture is kept here so every branch below can restore it after the Excel
        ' calls.
        Dim Last_CultureInfo As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture

        CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")

        Dim Xliste_Text As New ArrayList
        Dim Xsplash As New CLS_Main.Splash(New Frm_Splash, Xliste_Text, False, "Default", "Default", "support@mail.example", "00000000000")

        Xliste_Text.Clear()

        ' Builds one progress text per grid row, so a 3-row grid gives "1/3", "2/3" and "3/3"; the
        ' splash is advanced once per exported row further down.
        For T As Integer = X To DataGrig.RowCount
            Xliste_Text.Add(T.ToString & "/" & (DataGrig.RowCount).ToString)
        Next

        Xsplash = New CLS_Main.Splash(New Frm_Splash, Xliste_Text, False, "Default", "Default", "support@mail.example", "00000000000")
        Xsplash.Refresh()
        ' The splash is owned by the grid's parent control, so it shows over the form holding the
        ' grid.
        Xsplash.Show(DataGrig.Parent)
        Dim ExcelApp As Object = Nothing


        Try


            Save_Dlg.Filter = "*.xls|*.xls"
            Save_Dlg.ShowDialog()

            ' A cancelled dialog leaves FileName empty, and then only the culture is restored;
            ' nothing is written.
            If Save_Dlg.FileName <> "" Then

                Dim ExcelWbk As Object
                Dim ExcelSht As Object
                ' Excel is started by ProgID and every later call is late-bound, so a missing or
                ' failing Excel surfaces as an exception in the Catch below.
                ExcelApp = CreateObject("Excel.Application")
                ExcelWbk = ExcelApp.Workbooks.add
                ExcelApp.visible = False

                Dim CountX As Int32 = DataGrig.ColumnCount
                Dim CountY As Int32 = DataGrig.RowCount

                Dim I As Int32 = 65
                Dim Col As Int32
                Dim Row As Int32
                Dim Col_Index As Int32
                Dim Col_Name As Object

                Dim NameRange As Object
                ExcelSht = ExcelWbk.worksheets(1)

                ' Row 1 holds the header texts, with grid column N going to the Excel column
                ' letter GetExcelColumnName(N). Every column is written, hidden ones included, in
                ' the order of the Columns collection rather than display order.
                For Col = 1 To CountX
                    Col_Index = DataGrig.Columns(Col - 1).DisplayIndex
                    Col_Name = DataGrig.Columns(Col - 1).HeaderText
                    NameRange = GetExcelColumnName(Col)
                    ExcelSht.Range(NameRange & "1").Value = Col_Name
                    I = I + 1
                Next

                ' Data rows start at Excel row 2, one below the headers, so grid row 0 lands in
                ' Excel row 2.
                For Row = 1 To CountY

                    Try
                        ' Errors from the progress display are swallowed so a splash problem
                        ' cannot abort the export.
                        Xsplash.Add_Value(True, 0)
                    Catch ex As Exception

                    End Try


                    For Col = 1 To CountX

                        ' Index of Columns(Col - 1) is Col - 1, so each cell goes to the same
                        ' Excel column as its header.
                        Col_Index = DataGrig.Columns(Col - 1).Index
                        ExcelSht.Cells(Row + 1, Col) = DataGrig.Rows(Row - 1).Cells(Col_Index).Value

                    Next

                Next

                System.Threading.Thread.Sleep(1000)
                ' Excel is shown before saving and is left open for the user; only the local
                ' references are dropped afterwards.
                ExcelApp.visible = True

                ExcelWbk.SaveAs(Save_Dlg.FileName, True)

                ExcelSht = Nothing
                ExcelWbk = Nothing
                ExcelApp = Nothing
                CurrentThread.CurrentCulture = Last_CultureInfo

            Else

                CurrentThread.CurrentCulture = Last_CultureInfo

            End If


        Catch ex As Exception

            CurrentThread.CurrentCulture = Last_CultureInfo

            ' Excel is closed only when it was already started, so an error before CreateObject
            ' does not try to quit a missing instance.
            If ExcelApp IsNot Nothing Then Quit_Excel(ExcelApp)

            Xsplash.Hide()
            ShowError_Handle(ex, ShowError)

        End Try
            ' The splash is hidden here as well, so it is closed after a successful save, a
            ' cancelled dialog and a caught error alike.
            Xsplash.Hide()

    End Sub

    ''' <summary>
    ''' Quits an Excel instance left by a failed export without asking to save its workbook; a
    ''' failure to quit is ignored, so the export's own error is the one reported.
    ''' </summary>
    Private Shared Sub Quit_Excel(ByVal App As Object)
        Try
            App.DisplayAlerts = False
            App.Quit()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Writes only the visible columns, packed from column A, with DBNull cells written as empty
    ''' strings. With a FileName it saves the sheet and quits Excel; without one it leaves Excel
    ''' visible and unsaved. Returns True on success and False after a caught error.
    ''' </summary>
    Public Shared Function Xport2XL(ByVal DGV As DataGridView,
                                    Optional ByVal FileName As String = "",
                                    Optional ByVal ShowError As Boolean = True) As Boolean

        Dim ObjXL, ObjWB, ObjWS
        Dim Old_CurrentThread As Globalization.CultureInfo = CurrentThread.CurrentCulture
        Try
            Dim oVal As Byte = 65
            Dim wsN As Integer
            Dim cnt As Integer
            Dim IsOpen As Boolean = False
            Dim sFile As String
            Dim alpha1 As String = ""
            Dim alphabet() As String
            Dim Rowstart As Integer
            Dim ColStart As Integer

            IsOpen = False
            sFile = FileName
            ' IsOpen decides at the end whether Excel is closed after saving or handed to the
            ' user.
            If (sFile.Trim.Length > 0) Then
                IsOpen = True
            End If

            ObjXL = CreateObject("Excel.Application")
            Old_CurrentThread = CurrentThread.CurrentCulture
            CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")

            ObjWB = ObjXL.Workbooks.Add
            ObjWS = ObjWB.worksheets(1)

            ' The letter table has indexes 0 to 28, so headers and cells can be placed in at most
            ' 29 visible columns.
            wsN = 28
            ReDim alphabet(wsN)
            ' Trace: oVal starts at 65 ("A") and index 25 gets "Z". oVal then reaches 91, so it
            ' resets to 65 and the prefix becomes "A". Indexes 26 to 28 therefore get "AA", "AB"
            ' and "AC".
            For alpha_Index As Byte = 0 To wsN
                alphabet(alpha_Index) = alpha1 & Chr(oVal)
                oVal = oVal + 1
                If (oVal = 91) Then
                    oVal = 65
                    If (alpha1 = "") Then
                        alpha1 = "A"
                    Else
                        alpha1 = Chr(Asc(alpha1) + 1)
                    End If
                End If
            Next


            '*****************************
            ObjXL.Visible = False

            ' Headers go in row 1 and data starts in row 2; ColStart counts only visible columns,
            ' so hidden ones leave no gap.
            Rowstart = 2
            ColStart = 0
            For cnt = 0 To DGV.ColumnCount - 1
                If DGV.Columns(cnt).Visible Then
                    ObjWS.Range(alphabet(ColStart) & "1").Value =
                                DGV.Columns(cnt).HeaderText
                    ObjWS.Range(alphabet(ColStart) & "1").Interior.ColorIndex = 4
                    ' Column width is the grid column's pixel width divided by 8, so a 160-pixel
                    ' column becomes width 20.
                    ObjWS.Range(alphabet(ColStart) & "1").ColumnWidth =
                                DGV.Columns(cnt).Width / 8
                    ColStart = ColStart + 1
                End If
            Next

            Rowstart = 2
            For idx = 0 To DGV.RowCount - 1
                ' ColStart restarts at 0 for each grid row so its cells line up under the headers
                ' written above.
                ColStart = 0
                For cnt = 0 To DGV.ColumnCount - 1
                    If DGV.Columns(cnt).Visible Then
                        If DGV.Item(cnt, idx).Value Is DBNull.Value Then

                            ObjWS.Range(alphabet(ColStart) & Rowstart.ToString).Value = ""
                        Else
                            ObjWS.Range(alphabet(ColStart) &
                                    Rowstart.ToString).Value = DGV.Item(cnt, idx).Value
                        End If
                        ColStart = ColStart + 1
                    End If
                Next
                Rowstart = Rowstart + 1
            Next

            If (sFile <> "") Then
                ' SaveAs is called on the worksheet, not the workbook.
                ObjWS.SaveAs(sFile)
            End If

            If (IsOpen = True) Then
                ObjXL.Quit()
                ObjXL = Nothing
            Else
                ObjXL.Visible = True
            End If
            '*******************************'
            ObjWS = Nothing
            CurrentThread.CurrentCulture = Old_CurrentThread
            Return True
        Catch ex As Exception
            CurrentThread.CurrentCulture = Old_CurrentThread
            If ObjXL IsNot Nothing Then Quit_Excel(ObjXL)
            ShowError_Handle(ex, ShowError)
            Return False
        End Try


    End Function

    '----------------------------
    Public Shared Sub ShowDgMenu(ByVal Dg_Object As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim dgv As DataGridView
        Dim TopPoint As New Point

        Try

            ' If Dg_Object is not a DataGridView the assignment throws, and the message is shown
            ' in a box rather than through ShowError_Handle.
            dgv = Dg_Object

            TopPoint.X = e.X
            TopPoint.Y = e.Y


        Catch ex As Exception

            MsgBox(ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' Walks only the direct children of C and uses those whose Tag is not empty. Ret_Tag True
    ''' gives their tags as "Name,Age," and False gives their texts as "'O''Neil' ,'5' ,", with
    ''' quotes doubled. Both forms follow the same Controls order, so the two lists pair up. The
    ''' trailing separator is kept.
    ''' </summary>
    Public Shared Function Create_Insert_Str_Frm(ByVal C As System.Windows.Forms.Control, Optional ByVal Ret_Tag As Boolean = True) As String

        Dim Control_Child As System.Windows.Forms.Control
        Dim Temp_Str As String = ""

        For Each Control_Child In C.Controls
            If Control_Child.Tag <> "" Then
                If Ret_Tag Then
                    Temp_Str += (Control_Child.Tag & ",")
                End If
                If Not Ret_Tag Then
                    Temp_Str += ("'" & Control_Child.Text.Replace("'", "''") & "'" & " ,")
                End If
            End If
        Next
        Return Temp_Str
    End Function

    '----------------------------
    Public Shared Sub Clear_Field_And_Value_Store_Procedure()

        ' FIELD_ARRAY and VALUE_ARRAY are parallel lists paired by index. Fill_Store_Procedure
        ' ignores names already present, so these lists must be cleared before filling the
        ' parameters of another call.
        FIELD_ARRAY.Clear()
        VALUE_ARRAY.Clear()

    End Sub

    '-----------------------------

    Public Shared Function Run_Sql_Store_Procedure(ByVal Store_Procedure_Name As String,
                                                   ByVal Tedad_Parameter As Integer, Optional ByVal ShowError As Boolean = True) As Boolean


        ' Without the web service the procedure runs on the shared SQL_CONNECTION, which is opened
        ' if needed and left open afterwards.
        If Not __WebService_Enable Then

            Dim Name_Field As String
            Dim Value_Field As String

            Try
                If SQL_CONNECTION.State <> ConnectionState.Open Then SQL_CONNECTION.Open()
                Dim Cmd As New SqlClient.SqlCommand(Store_Procedure_Name, SQL_CONNECTION)
                Cmd.CommandType = System.Data.CommandType.StoredProcedure

                ' Each name gets an "@" prefix and takes the value at the same index in
                ' VALUE_ARRAY.
                For J As Integer = 0 To FIELD_ARRAY.Count - 1
                    Name_Field = FIELD_ARRAY(J)
                    If VALUE_ARRAY(J) Is DBNull.Value Then
                        Cmd.Parameters.Add(New SqlClient.SqlParameter("@" & Name_Field, DBNull.Value))
                        Continue For
                    End If
                    Value_Field = VALUE_ARRAY(J)
                    ' Every other parameter is sent as a string, and a Nothing value becomes an
                    ' empty string; DBNull is sent as a database null.
                    Cmd.Parameters.Add(New SqlClient.SqlParameter("@" & Name_Field,
                                   ("" & Value_Field)))
                Next

                ' Tedad_Parameter is not used on this direct path; it only goes to the web service
                ' call below.
                Cmd.ExecuteNonQuery()

            Catch ex As Exception

                ShowError_Handle(ex, ShowError)
                Return False

            End Try

            Return True

        End If

        ' In web service mode both lists are sent as arrays and ShowError travels as "1" or "0";
        ' the lists are not cleared here.
        Return __WS.Run_Sql_Store_Procedure(FIELD_ARRAY.ToArray, VALUE_ARRAY.ToArray, Store_Procedure_Name, Tedad_Parameter, IIf(ShowError, "1", "0"))


    End Function

    '-----------------------------
    Public Shared Sub Fill_Store_Procedure(ByVal Shomare_Array As Integer,
                                           ByVal Name_Field As String,
                                           ByVal Value_Filed As Object)

        ' A name already in the list is skipped, so the first value given for a parameter wins.
        ' Shomare_Array does not affect where the value goes.
        If FIELD_ARRAY.Contains(Name_Field) Then Exit Sub

        FIELD_ARRAY.Add(Name_Field)

        If Not __WebService_Enable Then
            VALUE_ARRAY.Add(Value_Filed)
        Else
            ' DBNull is replaced by the __DBNULL marker string so that a null can be carried
            ' through the web service call.
            If Value_Filed Is DBNull.Value Then Value_Filed = __DBNULL
            VALUE_ARRAY.Add(Value_Filed)
        End If

    End Sub
    '-----------------------------

    Public Shared Function Run_Sql_Store_Procedure_End(ByVal Name_Form As System.Windows.Forms.Control,
                                                       ByVal Store_Procedure_Name As String,
                                                       ByVal Tedad_Parameter As Integer,
                                                       Optional ByVal ShowError As Boolean = True) As Boolean

        ' _LastIdentity is reset first, so it stays 0 after a failure or when no identity value
        ' comes back.
        _LastIdentity = 0

        If Not __WebService_Enable Then

            Dim Name_Field As Object
            Dim Value_Field As Object

            Try

                Dim Cmd As New SqlClient.SqlCommand(Store_Procedure_Name, SQL_CONNECTION)
                Dim Record_Affect As Object

                ' The connection is closed and reopened so each call starts on a freshly opened
                ' session.
                SQL_CONNECTION.Close()
                SQL_CONNECTION.Open()

                Cmd.CommandType = System.Data.CommandType.StoredProcedure

                ' Unlike Run_Sql_Store_Procedure, values are passed as objects, so each
                ' parameter's SQL type follows the value's own type instead of always being a
                ' string.
                For J As Integer = 0 To VALUE_ARRAY.Count - 1
                    Name_Field = FIELD_ARRAY(J)

                    If Not __WebService_Enable Then
                        Value_Field = VALUE_ARRAY(J)
                    Else
                        If VALUE_ARRAY(J).GetType Is System.Type.GetType(
                            "System.String") AndAlso VALUE_ARRAY(J) = __DBNULL Then
                            Value_Field = DBNull.Value
                        Else
                            Value_Field = VALUE_ARRAY(J)
                        End If
                    End If

                    Cmd.Parameters.Add(New SqlClient.SqlParameter("@" & Name_Field.ToString,
                                       (Value_Field)))
                Next

                ' The first column of the first row returned by the procedure is taken as the new
                ' identity when it is not DBNull. For example, "42" becomes 42 through Val.
                Record_Affect = Cmd.ExecuteScalar
                If Record_Affect Is DBNull.Value Then
                    ' When the procedure returns DBNull, @@IDENTITY is read on the same
                    ' connection, because that value belongs to the current session. If that is
                    ' DBNull too, Exit Try leaves _LastIdentity at 0 and the method still returns
                    ' True.
                    Cmd = New SqlClient.SqlCommand("select @@IDENTITY  ", SQL_CONNECTION)
                    Record_Affect = Cmd.ExecuteScalar
                    If Record_Affect Is DBNull.Value Then Exit Try
                    _LastIdentity = Val(Record_Affect)
                Else
                    _LastIdentity = Val(Record_Affect)
                End If
            Catch ex As Exception
                ' The message and stack trace are kept in _LastErrorMessage, and the connection is
                ' closed before returning False.
                _LastErrorMessage = ex.Message & " " & ex.StackTrace
                ShowError_Handle(ex, ShowError)
                SQL_CONNECTION.Close()

                Return False

            End Try

            SQL_CONNECTION.Close()

            Return True

        End If

        ' Name_Form is not used on either path.
        Return __WS.Run_Sql_Store_Procedure_End(FIELD_ARRAY.ToArray, VALUE_ARRAY.ToArray, Store_Procedure_Name, Tedad_Parameter, IIf(ShowError, "1", "0"))

    End Function

    '------------------------------------ 
    Public Shared Function Run_Store_Procedure_Auto(ByVal Name_Table As String, ByVal Name_Store_Procedure As String,
                                                    Optional ByVal ShowError As Boolean = True) As Boolean

        Try

            Dim X As Integer
            Dim Name_Field As String = ""
            Dim Sql_Str As String
            Dim Temp_Object As Object
            Dim Tedad_Field As Integer = 0

            ' Reads the column names of Name_Table from sysobjects and syscolumns; only
            ' Field_Name, the reader's column 1, is used below. Quotes in the table name are
            ' doubled before it is placed in the SQL text.
            Sql_Str = "select a.name as Table_Name , b.name as Field_Name, "
            Sql_Str = Sql_Str & "'Type_Filed'=case when b.type=39 then 'nvarchar' "
            Sql_Str = Sql_Str & "when b.type=63 then 'bigint' "
            Sql_Str = Sql_Str & "when b.type=62 then 'float' end, b.type  "
            Sql_Str = Sql_Str & "from sysobjects a, syscolumns b "
            Sql_Str = Sql_Str & "where a.name='" & Name_Table.Replace("'", "''") & "' and a.id=b.id "

            Temp_Object = Run_Sql_Reader(Sql_Str, ShowError)

            M2_FIELD_NAME_SP.Clear()
            If Temp_Object.HasRows = True Then

                Do While Temp_Object.Read
                    M2_FIELD_NAME_SP.Add(Temp_Object.GetValue(1))
                    Tedad_Field += 1
                Loop
            End If

            ' Every table column not already filled by the caller is added with an empty-string
            ' value. Values set earlier through Fill_Store_Procedure are kept, and all other
            ' columns are sent as "".
            For X = 0 To M2_FIELD_NAME_SP.Count - 1
                If Not (IS_IN_LIST(M2_FIELD_NAME_SP(X), FIELD_ARRAY)) Then
                    FIELD_ARRAY.Add(M2_FIELD_NAME_SP(X))
                    Name_Field = Name_Field + M2_FIELD_NAME_SP(X) + ControlChars.Cr
                    VALUE_ARRAY.Add("")
                End If
            Next

            ' The result of this call is checked, so this method returns False when the
            ' procedure fails.
            If Not Run_Sql_Store_Procedure(Name_Store_Procedure, 0, ShowError) Then Return False

        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return False
        End Try

        Return True

    End Function

    '=======================================================
    Public Shared Function Get_Value_From_Sql_Data_Reader(ByVal Frm As System.Windows.Forms.Control, ByVal dr As Object,
                                                          Optional ByVal Read_Record As Boolean = True,
                                                          Optional ByVal ShowError As Boolean = True) As Boolean
        Try

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' Only the top-level call advances the reader. The recursive calls pass False, so
            ' every control in the tree reads from the same record.
            If Read_Record Then dr.read
            ' Sets this control from its Tag before visiting its children, so the tree is filled
            ' depth-first.
            Get_Value_Tag(dr, Frm, True)

            If Frm.Controls.Count > 0 Then
                For ii As Integer = 1 To Frm.Controls.Count
                    ' Nested calls always pass ShowError True. Their result is ignored, so a
                    ' failing child does not stop its siblings, and the outer call still returns
                    ' True.
                    Get_Value_From_Sql_Data_Reader(Frm.Controls(ii - 1), dr, False, True)
                Next
            End If

        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = Cursors.Default
            ShowError_Handle(ex, ShowError)
            Return False
        End Try


        System.Windows.Forms.Cursor.Current = Cursors.Default
        Return True

    End Function

    '=====================================================

    Public Shared Function Get_Value_From_Sql_Data_Reader(ByVal Frm As System.Windows.Forms.Control, ByVal dt As DataTable,
                                                          Optional ByVal ShowError As Boolean = True) As Boolean
        Try

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' The DataTable overload has no read step; Get_Value_Tag gets the whole table.
            Get_Value_Tag(dt, Frm, True)

            If Frm.Controls.Count > 0 Then
                For ii As Integer = 1 To Frm.Controls.Count
                    ' Because dt is a DataTable, this call binds to the same overload with
                    ' ShowError False. Errors inside child controls are therefore handled without
                    ' being shown, and each nested call resets the cursor when it ends.
                    Get_Value_From_Sql_Data_Reader(Frm.Controls(ii - 1), dt, False)
                Next
            End If

        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = Cursors.Default
            ShowError_Handle(ex, ShowError)
            Return False
        End Try


        System.Windows.Forms.Cursor.Current = Cursors.Default
        Return True

    End Function


End Class
