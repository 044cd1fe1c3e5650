' Covers four jobs: showing Crystal Reports, checking user rights to forms, attaching SQL Server
' databases, and two small UI and input helpers. Reports get their connection applied before they
' are shown in a viewer form or sent to a printer. Rights checks reload the user's rights strings
' from ICOD and walk T_FORMS in order, so the Nth form row matches the Nth character of the forms
' string. Attaching and the existence check share the Attach_Con connection, and each call
' replaces it. Check_Database ties them together by attaching the application-folder files only
' when the database is not found.
Option Explicit On
Option Strict Off
Imports System.Data.SqlClient
Imports System.Management
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Drawing2D
Imports System.IO

Partial Public Class CLS_Main
    

    ''' <summary>
    ''' Points every table of the report at File_path with integrated security and returns the same
    ''' report, or Nothing after reporting an error.
    ''' </summary>
    Function Set_Report_Connection_Access(ByVal Report_ As ReportDocument, Optional ByVal File_path As String = "", Optional ByVal ShowError As Boolean = True)
        Try

            Dim MyLogOn As New TableLogOnInfo
            MyLogOn.ConnectionInfo.DatabaseName = File_path
            MyLogOn.ConnectionInfo.IntegratedSecurity = True

            ' Turns off saved data, preview pictures, saved summaries and dummy data, so the
            ' report reads fresh data through the new logon instead of cached or sample data.
            Report_.ReportOptions.EnableSaveDataWithReport = False
            Report_.ReportOptions.EnableSavePreviewPicture = False
            Report_.ReportOptions.EnableSaveSummariesWithReport = False

            Report_.ReportOptions.EnableUseDummyData = False

            ' Every table gets the same logon object, so a report with no tables is returned
            ' unchanged.
            For i As Integer = 0 To Report_.Database.Tables.Count - 1
                Report_.Database.Tables(i).ApplyLogOnInfo(MyLogOn)
            Next

            Return Report_

        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return Nothing
        End Try
    End Function

 
    Function View_Report_Access(ByVal Report As ReportDocument, Optional ByVal Shart_Filter As String = "", Optional ByVal Show_Window As Boolean = True, _
                           Optional ByVal File_Name As String = "", Optional ByVal ShowError As Boolean = True) As Boolean
        Try

        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return False
        End Try
    End Function

    Shared Sub Show_Report(ByVal G As Object, Optional ByVal Shart_Filter As String = "", Optional ByVal ShowWindow As Boolean = True, Optional ByVal ShowError As Boolean = True, Optional ByVal pSend2Printer As String = "", Optional ByVal pNCopis As Integer = 1, Optional ByVal pStartPage As Integer = 1, Optional ByVal pEndPage As Integer = 99999)
        Dim Report As New ReportDocument
        Try
            ' G arrives as Object and is converted late to ReportDocument, so a caller passing
            ' anything else fails here and goes to the outer handler.
            Report = G
            ' Applies the connection settings from REC_CONNECTION before any filter or output
            ' step, so both viewing and printing use the current server.
            Report = Set_Report_Connection(Report, REC_CONNECTION.server, REC_CONNECTION.database, REC_CONNECTION.user, REC_CONNECTION.password, REC_CONNECTION.IntegratedSecurity)

            ' An empty filter leaves the report's own selection formula in place.
            If Shart_Filter <> "" Then Report.RecordSelectionFormula = Shart_Filter

            ' An empty printer name means on-screen viewing; any other value prints directly and
            ' skips the viewer.
            If pSend2Printer = "" Then

                Dim Frm_Show_Report As New Frm_Chap_Gozaresh
                Frm_Show_Report.CR_VIEWER.ReportSource = Report
                ' With ShowWindow False the viewer is created, given the report and disposed
                ' without ever being shown.
                If ShowWindow = True Then
                    Frm_Show_Report.ShowDialog()
                End If
                Frm_Show_Report.Dispose()
                Exit Sub
            End If
            Try
                Report.PrintOptions.PrinterName = pSend2Printer
                ' Prints pNCopis copies of pages pStartPage to pEndPage, uncollated; the default
                ' end of 99999 covers the whole report.
                Report.PrintToPrinter(pNCopis, False, pStartPage, pEndPage)
            Catch ex As Exception
                ' An invalid printer is recognised only by this text appearing in the exception
                ' message, compared case-insensitively, and it gets its own message naming the
                ' configured printer; any other print error shows the raw message.
                If InStr(ex.Message.ToLower, "Invalid printer specified".ToLower) > 0 Then
                    MsgBox("پرینتر تعیین شده جهت چاپ معتبر نمی باشد" & Chr(13) & "جهت تعیین پرینتر مورد نظر به قسمت تنظیمات برنامه/کاربر مراجعه نمائید" & Chr(13) & Chr(13) & "نام پرینتر فعلی تعیین شده : " & Chr(13) & pSend2Printer, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight, "")
                Else
                    MsgBox("خطا در زمان چاپ" & Chr(13) & Chr(13) & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight, "")
                End If
            End Try
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
        End Try

    End Sub

    ''' <summary>
    ''' Passes every argument unchanged to Show_Report.
    ''' </summary>
    Shared Sub View_Report(ByVal G As Object, Optional ByVal Shart_Filter As String = "", Optional ByVal ShowWindow As Boolean = True, Optional ByVal ShowError As Boolean = True, Optional ByVal pSend2Printer As String = "", Optional ByVal pNCopis As Integer = 1, Optional ByVal pStartPage As Integer = 1, Optional ByVal pEndPage As Integer = 99999)
        Show_Report(G, Shart_Filter, ShowWindow, ShowError, pSend2Printer, pNCopis, pStartPage, pEndPage)
    End Sub

    ''' <summary>
    ''' Returns True when the current user may open form F; otherwise it shows a message and closes
    ''' F.
    ''' </summary>
    Public Shared Function _Fun_Check_Mojavez_Karbar(ByVal F As Form) As Boolean
        Try

            Full_Strings_Mojavezha()

            ' User id "-1" skips every check and is always allowed.
            If REC_USER.User_Id_App = "-1" Then
                Return True
            Else
                _Fun_Check_Mojavez_Karbar = False
            End If

            Dim STR_Mojavez As String
            STR_Mojavez = Space(4000)
            ' The forms rights string is read by user id here, while Full_Strings_Mojavezha reads
            ' ICOD by user name.
            STR_Mojavez = Get_return_Sql("select top 1 fstring1 from ICOD where user_id='" & Replace(REC_USER.User_Id_App, "'", "''") & "'", True, True)

            ' In SQL Server, str() right-justifies the id to ten characters, so this sorts
            ' whole-number ids in numeric order; that order ties each row to one position in the
            ' rights string.
            Dim Rec_Dr = Run_Sql_Reader("select * from T_FORMS order by str(id) ", True)

            Dim Count As Integer = 0
            Dim STR_FORM_NAME = ""

            If Rec_Dr.HasRows = True Then
                While Rec_Dr.Read
                    Count += 1
                    STR_FORM_NAME = Rec_Dr.Item("name_form")
                    ' Example: if F is the third row of T_FORMS, access needs character 3 of the
                    ' string to be "1". Mid returns "" past the end, so forms beyond the string's
                    ' length are refused.
                    If UCase(Rec_Dr.Item("name_form")) = UCase(F.Name) And Mid(STR_Mojavez, Count, 1) = "1" Then
                        _Fun_Check_Mojavez_Karbar = True
                        Exit While
                    End If
                End While

                ' When T_FORMS is empty the function returns False with no message and F stays
                ' open.
                If _Fun_Check_Mojavez_Karbar = False Then My_MsgBox("شما مجاز به انتخاب اين قسمت نمي باشيد", 1, True) : F.Close()

            End If

        Catch ex As Exception
            MsgBox("Error in Fun_Chek_Mojavez_Karbar... " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Loads the rights strings of the current user name into REC_USER, turning NULL into an empty
    ''' string. With no matching row, Read gives False, the Item calls throw, and the callers'
    ''' handlers take over.
    ''' </summary>
    Private Shared Sub Full_Strings_Mojavezha()
        Dim Rec_Dr = Run_Sql_Reader2("select * from ICOD where name_karbar='" & Replace(REC_USER.User_Name_App, "'", "''") & "'", True)
        Rec_Dr.Read()
        REC_USER.Mojavez_Forms = IIf(IsDBNull(Rec_Dr.Item("fstring1")), "", Rec_Dr.Item("fstring1"))

        REC_USER.Mojavez_Edit = IIf(IsDBNull(Rec_Dr.Item("fstring2")), "", Rec_Dr.Item("fstring2"))
    End Sub

    ''' <summary>
    ''' Works like _Fun_Check_Mojavez_Karbar, but can also test one edit right chosen by Noe and can
    ''' run silently when Show_Msg is False.
    ''' </summary>
    Shared Function Chek_Mojavez_Karbar(ByVal F As Form, Optional ByVal Noe As Noe_Mojavez = Noe_Mojavez.فرم, Optional ByVal Show_Msg As Boolean = True) As Boolean

        ' The function value is True until the checks start, so a failure inside
        ' Full_Strings_Mojavezha is caught and then set to False.
        Chek_Mojavez_Karbar = True

        Dim Count As Integer = 0
        Dim STR_FORM_NAME As String = ""
        Dim STR_Mojavez_One_Form As String = ""
        Dim STR_Mojavez_Edit_ As String = ""
        Try
            Full_Strings_Mojavezha()

            If REC_USER.User_Id_App = "-1" Then
                Return True
            Else
                Chek_Mojavez_Karbar = False
            End If

            Dim Rec_Dr = Run_Sql_Reader2("select * from T_FORMS order by str(id) ", True)

            If Rec_Dr.HasRows = True Then
                Count = 0 : STR_FORM_NAME = ""
                STR_Mojavez_One_Form = ""
                While Rec_Dr.Read
                    Count += 1
                    STR_FORM_NAME = Rec_Dr.Item("name_form")
                    Select Case Noe
                        Case Noe_Mojavez.فرم
                            If UCase(STR_FORM_NAME) = UCase(F.Name) And Mid(REC_USER.Mojavez_Forms, Count, 1) = "1" Then
                                Chek_Mojavez_Karbar = True
                                Exit While
                            End If
                        ' For any other right, the form must first be allowed; then its
                        ' five-character edit block is taken and the character at position Noe + 1
                        ' decides.
                        Case Else
                            If UCase(STR_FORM_NAME) = UCase(F.Name) And Mid(REC_USER.Mojavez_Forms, Count, 1) = "1" Then
                                STR_Mojavez_Edit_ = Get_Value_Left(REC_USER.Mojavez_Edit, Count)
                                ' Example: for the second form and a Noe value of 2, the block is
                                ' characters 6 to 10 of Mojavez_Edit, and the third character of
                                ' that block is tested.
                                If Mid(STR_Mojavez_Edit_, Noe + 1, 1) = "1" Then
                                    Chek_Mojavez_Karbar = True : Exit While
                                Else
                                    Chek_Mojavez_Karbar = False
                                End If
                            End If

                    End Select
                End While

                If Chek_Mojavez_Karbar = False Then
                    If Show_Msg Then
                        My_MsgBox("شما مجاز به انتخاب اين قسمت نمي باشيد", 1, True)
                    End If
                    ' Only a failed form check closes F; a failed edit right leaves the form open,
                    ' and the caller decides what to do.
                    If Noe = Noe_Mojavez.فرم Then
                        Try
                            F.Close()
                        Catch ex As Exception

                        End Try
                    End If

                End If

            End If

        Catch ex As Exception
            MsgBox("Error in Chek_Mojavez_Karbar... " & ex.Message)
            Chek_Mojavez_Karbar = False
        End Try
    End Function
    ''' <summary>
    ''' Returns block Num of the string, where every block is five characters long. Example: Num 3
    ''' gives Mid(S, 11, 5), characters 11 to 15; past the end the result is short or empty.
    ''' </summary>
    Private Shared Function Get_Value_Left(ByVal S As String, ByVal Num As Integer) As String
        Dim Len_ As Integer = 5
        Return Mid(S, Num * Len_ - Len_ + 1, Len_)
    End Function

    ''' <summary>
    ''' Shared by Attach_Db and Exist_DataBase; each call replaces it with a new connection to
    ''' master and closes it in its Finally block.
    ''' </summary>
    Public Shared Attach_Con As System.Data.SqlClient.SqlConnection

    ''' <summary>
    ''' Attaches the data and log files as database Alias_Name on server PServer. It returns True
    ''' only after a successful attach, with a message telling the user the data is installed.
    ''' </summary>
    Shared Function Attach_Db(ByVal File_Data As String, ByVal File_Log As String, ByVal Alias_Name As String, Optional ByVal ShowError As Boolean = True, Optional ByVal PServer As String = ".") As Boolean
        Attach_Con = New SqlClient.SqlConnection("Integrated Security=true;Initial Catalog=master;Data Source=" & PServer & ";Uid=sa;Pwd=;")
        Dim query As String = ""
        Try

            ' If either path is blank, nothing is attached and False is returned without a
            ' message.
            If Trim(File_Data) <> "" And Trim(File_Log) <> "" Then

                If File.Exists(File_Data) = True And File.Exists(File_Log) = True Then
                    ' Single quotes in the name and paths are doubled, so they stay inside the
                    ' N'...' literals of the sp_attach_db call.
                    query = "EXEC sp_attach_db @dbname = N'" & Replace(Alias_Name, "'", "''") & "', "
                    query &= "@filename1 = N'" & Replace(File_Data, "'", "''") & "', "
                    query &= "@filename2 = N'" & Replace(File_Log, "'", "''") & "'"
                    Using cmd As New SqlClient.SqlCommand(query, Attach_Con)
                        ' Closing before opening makes sure the command runs on a freshly opened
                        ' connection.
                        Attach_Con.Close()
                        Attach_Con.Open()
                        cmd.ExecuteNonQuery()
                    End Using
                    Attach_Con.Close()

                    Dim STR_1 As String = "نصب شد Sql Server اطلاعات مربوط به برنامه در "
                    Dim STR_2 As String = " براي ورود به برنامه با شناسه كاربر 1    و رمز عبور 1    اقدام نماييد"
                    Dim STR_3 As String = "با ورود بخش تعريف كابر نسبت به تغيير كد عبور و تعريف كاربران جديد اقدام نماييد"
                    MessageBox.Show(Chr(13) & STR_1 & Chr(13) & Chr(13) & Chr(13) & STR_2 & Chr(13) & Chr(13) & STR_3 & Chr(13) & Chr(13), "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign)
                    Return True
                Else
                    ' If either file is missing, both paths are shown and the function falls
                    ' through to return False.
                    MessageBox.Show("فايل هاي زير پيدا نشدند" & Chr(13) & File_Data & Chr(13) & File_Log, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If

        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return False
        Finally
            Attach_Con.Close()
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Returns True if a database named DB appears in sysdatabases on the configured server; any
    ''' error is reported and gives False.
    ''' </summary>
    Shared Function Exist_DataBase(ByVal DB As String, Optional ByVal Add__Data As Boolean = True, Optional ByVal ShowError As Boolean = True) As Boolean
        ' Connection settings come from REC_CONNECTION, but the catalog is always master, where
        ' sysdatabases is queried.
        Attach_Con = New SqlClient.SqlConnection("Integrated Security=" & REC_CONNECTION.IntegratedSecurity & ";Initial Catalog=master;Data Source=" & REC_CONNECTION.server & ";Uid=" & REC_CONNECTION.user & ";Pwd=" & REC_CONNECTION.password & ";")
        Try
            Dim cmd As New System.Data.SqlClient.SqlCommand("select * from sysdatabases where name='" & Replace(DB, "'", "''") & "'", Attach_Con), DTR As SqlClient.SqlDataReader
            Attach_Con.Close() : Attach_Con.Open()
            DTR = cmd.ExecuteReader
            ' Only whether a row exists matters, so the reader is closed before the result is
            ' returned.
            Dim Found As Boolean = DTR.HasRows
            DTR.Close()
            If Found Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ShowError_Handle(ex, ShowError)
            Return False
        Finally
            Attach_Con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Makes sure database Name is available: True if it already exists; otherwise it attaches
    ''' Name_Data.mdf and Name_Log.ldf from the application folder.
    ''' </summary>
    Public Function Check_Database(ByVal Name As String) As Boolean
        ' An error inside Exist_DataBase also returns False here, which leads to an attach
        ' attempt.
        If Exist_DataBase(Name) = False Then
            ' Only the data file is checked here; Attach_Db checks both files again and reports a
            ' missing log file itself.
            If File.Exists(My.Application.Info.DirectoryPath & "\" & Name & "_Data.mdf") Then
                Dim File_Data As String = My.Application.Info.DirectoryPath & "\" & Name & "_Data.mdf"
                Dim File_Log As String = My.Application.Info.DirectoryPath & "\" & Name & "_Log.ldf"
                Return Attach_Db(File_Data, File_Log, Name)
            Else
                MsgBox(" موجود نمي باشد Sql Server اطلاعات مربوط به برنامه در ", MsgBoxStyle.Information, "")
                Return False
            End If

        End If
        Return True

    End Function

    ''' <summary>
    ''' Reshapes Ctrl_To_Apply to the non-background pixels of the picture box, so the control takes
    ''' the outline of its picture.
    ''' </summary>
    Shared Sub Apply_Icon_To_Control(ByVal Pic_Box As PictureBox, ByVal Ctrl_To_Apply As System.Windows.Forms.Control, Optional ByVal Change_Size_Control As Boolean = False, Optional ByVal Draw_Pic_To_Control As Boolean = False)
        Dim Sz = Pic_Box.Size

        ' For a form, the border is removed, the width used for resizing is 25 pixels less, and
        ' the picture box moves to the form's position.
        If TypeOf (Ctrl_To_Apply) Is Form Then
            CType(Ctrl_To_Apply, Form).FormBorderStyle = FormBorderStyle.None
            Sz.Width -= 25
            Pic_Box.Left = Ctrl_To_Apply.Left
            Pic_Box.Top = Ctrl_To_Apply.Top
        End If

        If Change_Size_Control Then Ctrl_To_Apply.Size = Sz

        Dim MyPath As New GraphicsPath
        Dim MyBmp As Bitmap = New Bitmap(Pic_Box.Width, Pic_Box.Height)
        Dim My_Rec As Rectangle
        My_Rec.X = 0
        My_Rec.Y = 0
        My_Rec.Width = Pic_Box.Width
        My_Rec.Height = Pic_Box.Height
        ' The box is drawn into a bitmap the size of the box, so the mask follows what the box
        ' shows, borders included.
        Pic_Box.DrawToBitmap(MyBmp, My_Rec)

        ' The top-left pixel sets the background colour; every pixel of any other colour becomes
        ' part of the region.
        Dim Tc = MyBmp.GetPixel(0, 0)
        Dim I, J As Integer
        For I = 0 To MyBmp.Height - 1
            For J = 0 To MyBmp.Width - 1
                ' Each kept pixel adds a 1-by-2 ellipse at its position, so a 100-by-50 box can
                ' add up to 5000 shapes and calls GetPixel 5000 times.
                If MyBmp.GetPixel(J, I) <> Tc Then MyPath.AddEllipse(J, I, 1, 2)
            Next
        Next

        If Draw_Pic_To_Control Then Ctrl_To_Apply.BackgroundImage = Pic_Box.Image

        ' The Region is set before the path is disposed; disposing the path afterwards does not
        ' change the region.
        Ctrl_To_Apply.Region = New Region(MyPath)
        MyPath.Dispose()
        MyBmp.Dispose()

    End Sub
    ''' <summary>
    ''' Accepts text of the form hours:minutes with hours from 0 to 24 and minutes from 0 to 60,
    ''' both ends included.
    ''' </summary>
    Shared Function Is_Time(ByVal S As String, Optional ByVal Show_MsgBox As Boolean = True) As Boolean
        Try
            ' Without a colon, InStr gives 0, Left gets -1 and throws, and the handler returns
            ' False with no message.
            Dim S1 As String = Left(S, InStr(S, ":") - 1)
            Dim S2 As String = Mid(S, InStr(S, ":") + 1)
            ' Val reads only the leading number, so "12:30" passes, "25:00" fails with a message,
            ' and "ab:cd" passes as 0:0.
            If Val(S1) > 24 Or Val(S1) < 0 Or Val(S2) > 60 Or Val(S2) < 0 Then
                If Show_MsgBox Then MsgBox("ساعت معتبر نمي باشد", MsgBoxStyle.Information, "")
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function

End Class
