''' <summary>
''' Backs up the connected SQL Server database to the file path held in t1. On load it proposes a
''' name made from the database name, date and time, in a "_BACKUP" folder at the root of the
''' application's drive, and creates that folder. c_save lets the user pick another folder instead.
''' c_run checks the path and then runs the backup one of two ways: a BACKUP DATABASE statement
''' through Run_Sql, or an SQL-DMO backup whose PercentComplete events drive the progress controls,
''' which are shown only for that route.
''' </summary>
Public Class Frm_Backup_DataBase

    Private Const CS_DROPSHADOW As Integer = &H20000

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' Adding the drop-shadow class style makes the window draw with a shadow when its
            ' handle is created.
            cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
            Return cp
        End Get
    End Property

    Private Sub c_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_exit.Click
        Me.Close()
    End Sub

    Private Sub c_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_save.Click
        Try
            ' The date part and TimeString can contain '/' and ':', which Windows file names do
            ' not allow, so both are stripped below.
            Dim exc = REC_CONNECTION.database & "_" & f_date(False, False, True) & "_" & TimeString
            exc = Replace(exc, "/", "")
            exc = Replace(exc, ":", "")
            '---------------------------------------------------------------------
            fb.RootFolder = System.Environment.SpecialFolder.DesktopDirectory
            fb.ShowDialog()
            '---------------------------------------------------------------------
            If fb.SelectedPath <> "" Then
                ' A drive root such as "C:\" already ends in a backslash, so the name is appended
                ' directly; longer paths need a separator.
                If fb.SelectedPath.Length <= 3 Then
                    t1.Text = fb.SelectedPath & exc
                Else
                    t1.Text = fb.SelectedPath & "\" & exc
                End If
            End If
        Catch ex As Exception
            Call ShowError_Handle(ex, True)
        End Try
    End Sub

    Private Sub c_run_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_run.Click
        '------------------------------------------------------
        If Not Check_Dir(t1.Text, True, True) Then
            t1.Focus()
            t1.SelectAll()
            Exit Sub
        End If
        '------------------------------------------------------
        Try
            ' Cleared first so an error left by an earlier run is not taken as this run's failure.
            _LastErrorMessage = ""
            ' In the T-SQL route, ']' in the database name and ''' in the path are doubled so they
            ' stay inside the bracketed identifier and the string literal.
            If rdo1.Checked Then
                '------------------------------------------------------------
                Run_Sql("BACKUP DATABASE [" & Replace(REC_CONNECTION.database, "]", "]]") & _
                "] TO Disk = '" & Replace(t1.Text, "'", "''") & "'", True, True)
            Else
                Call BackupDatabase()
            End If
            '------------------------------------------------------------
            ' Success is judged by the backup's own result: Run_Sql keeps the error it met, and the
            ' second method throws. The file is the server's, which may be on another machine.
            If _LastErrorMessage = "" Then
                MsgBox("تهيه نسخه پشتيبان با موفقيت انجام شد", MsgBoxStyle.Information)
            Else
                MsgBox("تهيه نسخه پشتيبان انجام نشد", MsgBoxStyle.Exclamation)
            End If
            '------------------------------------------------------------
        Catch ex As Exception
            Call ShowError_Handle(ex, True)
        End Try
    End Sub


    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t1.KeyPress

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles t1.TextChanged

    End Sub

    Private Sub T_Backup_DataBase_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        t1.Focus()
    End Sub

    Private Sub Frm_Backup_DataBase_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape acts as the close button, and KEY_SAVE acts as the run button.
        If e.KeyCode = Keys.Escape Then
            Call c_exit_Click(sender, New System.EventArgs)
        End If
        If e.KeyCode = KEY_SAVE Then
            Call c_run_Click(sender, New System.EventArgs)
        End If
    End Sub

    Private Sub T_Backup_DataBase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim sh As String = REC_CONNECTION.database & "_" & f_date(False, False, True) & "_" & TimeString
        sh = Replace(sh, "/", "")
        sh = Replace(sh, ":", "")
        '------------------------------
        Dim PA As String = System.IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & REC_CONNECTION.database & "_BACKUP"
        If Not My.Computer.FileSystem.DirectoryExists(PA) Then
            My.Computer.FileSystem.CreateDirectory(PA)
        End If
        t1.Text = System.IO.Path.GetPathRoot(My.Application.Info.DirectoryPath) & _
        REC_CONNECTION.database & "_BACKUP\" & sh
        '------------------------------
    End Sub

#Region "BackUP SQL DMO"

    ''' <summary>
    ''' Both objects live as long as the form. BK is declared WithEvents so BK_PercentComplete
    ''' receives its progress reports.
    ''' </summary>
    Private SQL As SQLDMO.SQLServer = New SQLDMO.SQLServerClass
    Private WithEvents BK As SQLDMO.Backup = New SQLDMO.BackupClass
    Private Sub BackupDatabase()
        prgPercent.Value = 0
        ' Disconnecting first makes each run connect afresh with the current REC_CONNECTION
        ' values. The Finally block disconnects even when SQLBackup throws, and that exception
        ' then reaches c_run's Catch.
        SQL.DisConnect()
        SQL.Connect(REC_CONNECTION.server, REC_CONNECTION.user, REC_CONNECTION.password)
        Try
            With BK
                .Database = REC_CONNECTION.database
                .Files = t1.Text
                .SQLBackup(SQL)
            End With
        Finally
            SQL.DisConnect()
        End Try
    End Sub
    Private Sub BK_PercentComplete(ByVal Message As String, ByVal Percent As Integer) Handles BK.PercentComplete
        l_prog.Text = Percent & " %"
        l_message.Text = Message
        ' Percent becomes the bar's value directly, so the bar's range must cover the percentages
        ' reported.
        prgPercent.Value = Percent
    End Sub
    Private Sub rdo1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdo1.CheckedChanged, rdo2.CheckedChanged
        ' Handles both radio buttons. Progress controls are hidden for the T-SQL route because
        ' only the DMO backup raises progress events.
        If rdo1.Checked Then
            prgPercent.Visible = False
            l_prog.Visible = False
            l_message.Visible = False
        Else
            prgPercent.Visible = True
            l_prog.Visible = True
            l_message.Visible = True
        End If

    End Sub
#End Region

End Class
