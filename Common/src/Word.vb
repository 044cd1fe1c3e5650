Imports Collections.Specialized
Imports System.Net.Mail
Imports System.Threading
Imports System.Web.Mail
Imports System.Web
Imports System.Web.UI
Imports System.Web.HttpUtility
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports System.IO
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class CLS_Main
    Partial Public Class Word
#Region "Parts"
        ''' <summary>
        ''' Every method below works on this one shared Word instance and document, so WordOpenFile
        ''' must succeed first and CloseFile ends the pair; a second open without a close replaces
        ''' both references.
        ''' </summary>
        Public Shared oWord As Object
        Public Shared oDoc As Object

        ''' <summary>
        ''' Returns False without starting Word when the path does not exist, and also when Word
        ''' cannot be started or the file cannot be added.
        ''' </summary>
        Public Shared Function WordOpenFile(ByVal pFileName As String) As Boolean
            If Not System.IO.File.Exists(pFileName) Then Return False
            Try
                oWord = CreateObject("Word.Application")

                oWord.Visible = False
                ' Documents.Add treats the file as a template, so the opened document is a new,
                ' unsaved copy based on it.
                oDoc = oWord.Documents.Add(pFileName)

            Catch ex As Exception
                MsgBox("خطا در باز کردن فایل ورد" + vbCr + ex.Message, MsgBoxStyle.Exclamation, "WordOpenFile")
                Return False
            End Try
            Return True
        End Function
        ''' <summary>
        ''' Called before a successful open, oWord is Nothing, the late-bound call throws, and the
        ''' method shows the message and returns False.
        ''' </summary>
        Public Shared Function WordShowFile() As Boolean
            Try
                oWord.Visible = True
            Catch ex As Exception
                MsgBox("خطا در نمایش نرم افزار ورد" + vbCr + ex.Message, MsgBoxStyle.Exclamation, "ShowWordFile")
                Return False
            End Try
            Return True

        End Function

        ''' <summary>
        ''' The thread culture is switched to en-US for the COM calls and restored on both the
        ''' success and the failure path.
        ''' </summary>
        Public Shared Function WordInsertBookMark(pBookMarkName As Object, pValue As Object) As Boolean
            Dim prevCulture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
            Try
                System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")

                ' A missing bookmark is skipped, and the method still returns True.
                If oDoc.Bookmarks.Exists(pBookMarkName) Then
                    ' Setting the range text replaces the bookmark's content and removes the
                    ' bookmark itself, so a second call with the same name finds nothing to fill.
                    oDoc.Bookmarks(pBookMarkName).Range.Text = pValue
                End If
                System.Threading.Thread.CurrentThread.CurrentCulture = prevCulture
                Return True
            Catch ex As Exception
                System.Threading.Thread.CurrentThread.CurrentCulture = prevCulture
                MsgBox("خطا در تهیه خروجی برای نرم افزار ورد" + vbCr + ex.Message, MsgBoxStyle.Exclamation, "WordInsertBookMark")
                Return False
            End Try
        End Function

        Public Shared Function PrintDoc() As Boolean
            Try
                ' PrintOut on the application prints its active document.
                oWord.PrintOut()
            Catch ex As Exception
                MsgBox("خطا در چاپ ورد" + vbCr + ex.Message, MsgBoxStyle.Exclamation, "PrintDoc")
                Return False
            End Try
            Return True
        End Function
        ''' <summary>
        ''' The document is closed before Word quits, and only then are the COM references released
        ''' and cleared. If either call throws, both fields keep their old values.
        ''' </summary>
        Public Shared Function CloseFile(FileName As String, Optional ByVal PSave As Boolean = False, Optional ByVal PKillProcess As Boolean = False) As Boolean
            Dim prevCulture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
            System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
            Try
                oDoc.Close(PSave)
                oWord.Quit()
                If System.Runtime.InteropServices.Marshal.IsComObject(oDoc) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oDoc)
                If System.Runtime.InteropServices.Marshal.IsComObject(oWord) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oWord)
                oDoc = Nothing
                oWord = Nothing
                ' The culture is put back before any process is ended, so it is restored even on
                ' the kill path.
                System.Threading.Thread.CurrentThread.CurrentCulture = prevCulture

                If PKillProcess Then
                    ' Every process named WINWORD is ended, including Word windows this class did
                    ' not start.
                    Dim Processes As System.Diagnostics.Process() = System.Diagnostics.Process.GetProcessesByName("WINWORD")
                    Dim pro As System.Diagnostics.Process
                    Dim FI As String
                    For Each pro In Processes
                        FI = pro.ProcessName
                        pro.Kill()
                    Next pro
                End If

            Catch ex As System.Runtime.InteropServices.COMException
                ' COM failures are reported apart from other errors. Both paths restore the
                ' culture and return False.
                System.Threading.Thread.CurrentThread.CurrentCulture = prevCulture
                MessageBox.Show("CloseFile - Error accessing Word: " & ex.ToString())
                Return False

            Catch ex As Exception
                System.Threading.Thread.CurrentThread.CurrentCulture = prevCulture
                MessageBox.Show("Error: " & ex.ToString())
                Return False
            End Try
            Return True
        End Function
#End Region

    End Class

End Class
