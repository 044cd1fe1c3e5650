' Gives the form a drop shadow and lets Escape close it. On closing, it clears report working
' tables through Run_Sql: rows in IREPORT and T_REPORT tied to the current user's name or id are
' deleted, and ITITLE is emptied.
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Public Class Frm_Chap_Gozaresh
    ''' <summary>
    ''' Win32 window class style bit that draws a drop shadow under the window.
    ''' </summary>
    Const CS_DROPSHADOW As Integer = 131072
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
            ' ORing keeps the base class styles and only adds the shadow bit.
            cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
            Return cp
        End Get
    End Property

    Private Function Sql_Text(ByVal value As Object) As String
        ' Doubling each single quote lets the value sit inside a quoted SQL literal, so it's
        ' becomes it''s.
        Return Replace(Convert.ToString(value), "'", "''")
    End Function

    Private Sub Frm_Chap_Gozaresh_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Run_Sql("delete IREPORT where user_id='" & Sql_Text(REC_USER.User_Name_App) & "'", True, False)
        Run_Sql("delete IREPORT where user_id='" & Sql_Text(REC_USER.User_Id_App) & "' ", True, False)
        Run_Sql("delete T_REPORT where user_name='" & Sql_Text(REC_USER.User_Name_App) & "'", True, False)
        Run_Sql("delete T_REPORT where user_name='" & Sql_Text(REC_USER.User_Name_App) & "' or user_id='" & Sql_Text(REC_USER.User_Id_App) & "' ", True, False)
        ' There is no filter here, so every row of ITITLE is deleted, whoever created it.
        Run_Sql("delete ITITLE", True, False)

    End Sub
   
    Private Sub FRM_REPORT_VIEWER_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub FRM_REPORT_VIEWER_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub


End Class
