' Shows an exception in a dialog. The caller sets either Ex or ExSql before the form loads, and
' the Load handler fills a short message box and a detail box from whichever one is set. For a
' SqlException, each error entry is written out, followed by the stack trace, and the top-level
' error number picks a fixed message. The More button shows or hides the detail box and resizes
' the form.
Imports System.Text

Public Class Frm_Show_Error
    Public Ex As Exception
    Public ExSql As SqlClient.SqlException
    ''' <summary>
    ''' Form height captured at load, restored whenever the detail box is hidden.
    ''' </summary>
    Dim H As Integer

    Private Sub cmd_log_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Frm_Show_Error_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        H = Me.Height
        Dim b As New StringBuilder
        ' Ex takes precedence; when it is Nothing, ExSql must be set or this loop throws.
        If Ex Is Nothing Then
            For i As Integer = 0 To ExSql.Errors.Count - 1
                b.Append("Index #" & i & vbCrLf & _
                    "پیام: " & ExSql.Errors(i).Message & vbCrLf & _
                    "شماره خط: " & ExSql.Errors(i).LineNumber & vbCrLf & _
                    "منبع: " & ExSql.Errors(i).Source & vbCrLf & _
                    "تابع: " & ExSql.Errors(i).Procedure & vbCrLf & _
                    "شماره خطا: " & ExSql.Errors(i).Number & vbCrLf & _
                    Common.CLS_Main.Replicate("_", 200) & vbCrLf)

            Next
            t_stack_trac.Text = b.ToString & vbCr
            If ExSql.StackTrace.Contains(":line") Then
                ' IndexOf is 0-based but Mid is 1-based, so +6 starts right after the five
                ' characters of ":line"; with ":line" at index 10, Mid starts at position 16,
                ' index 15.
                t_stack_trac.Text &= "شماره خط برنامه :" & Mid(ExSql.StackTrace, ExSql.StackTrace.IndexOf(":line") + 6) & vbCrLf
            End If
            t_stack_trac.Text &= ExSql.StackTrace
            ' Numbers not listed below leave t_message as it was.
            Select Case ExSql.Number
                Case 107
                    t_message.Text = "خطا در دستورات اسکیول" & vbCrLf & _
                    "نام جدول یا نام مستعار ان پیدا نشد"
                Case 544
                    t_message.Text = "خطا در درج مقدار برای فیلد اتونامبر"
                Case 2627
                    t_message.Text = "مقدار مشابه نمی تواند ثبت شود"
                Case 8114 '(مقدار عدد نادرست 'نام' برای تبدیل به عدد استفاده شده.)
                    t_message.Text = "مقدار عدد نادرست / مقدار کاراکتری نمی تواند به عدد تبدیل شود"
                Case 547
                    t_message.Text = "خطا در پاک کردن رکورد" & vbCrLf & _
                    "رکورد دارای زیر مجموعه و وابستگی می باشد ابتدا آنها را حذف کنید"
            End Select
        Else
            t_message.Text = Ex.Message
            t_stack_trac.Text = Ex.StackTrace
        End If

    End Sub

    Private Sub c_more_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_more.Click
        If t_stack_trac.Visible Then
            t_stack_trac.Visible = False
            Me.Height = H
        Else
            t_stack_trac.Visible = True
            ' Grows by the box height plus a 10-pixel margin; hiding resets to H instead of
            ' subtracting.
            Me.Height = Me.Height + t_stack_trac.Height + 10
        End If
    End Sub

    Private Sub c_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ok.Click
        Me.Close()
    End Sub

    Private Sub c_quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_quit.Click

    End Sub
End Class
