''' <summary>
''' Lets the signed-in user replace their stored password from a shadowed dialog. On save, the form
''' reads the stored value for CLS_Main.REC_USER from the table and column named in that record. It
''' encrypts the text of t_ramz_ghadim and compares the result with the stored value. Only on a
''' match does it write the encrypted t_ramz_jadid back, and then it resets the form. Loading, and a
''' successful save, both run the same reset routine, which clears the controls and refills
''' t_name_user.
''' </summary>
Public Class Frm_Change_Password
    Private Const CS_DROPSHADOW As Integer = &H20000

    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
            ' Adds the drop-shadow bit to the existing class style rather than replacing the
            ' style.
            cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
            Return cp
        End Get
    End Property
    Private Sub cmd_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ok.Click
        Try
            ' The non-short-circuit And still tests all three boxes, and any empty one leads to
            ' the incomplete-data message.
            If t_ramz_ghadim.Text <> "" And t_ramz_jadid.Text <> "" And t_tekrar_ramz.Text <> "" Then
                If t_ramz_jadid.Text = t_tekrar_ramz.Text Then
                    Dim sql As String
                    Dim Pass As String
                    Dim Return_Sql As String


                    ' Apostrophes in User_Code are doubled so they stay inside the SQL literal.
                    ' UserR_ShartUpdate is appended verbatim, so it must start with its own
                    ' connector.
                    sql = "select top 1 " & CLS_Main.REC_USER.UserR_FieldRamz & " from " & CLS_Main.REC_USER.UserR_TbRamz & " where " & CLS_Main.REC_USER.UserR_FieldNameKarbar & "='" & Replace(CLS_Main.REC_USER.User_Code, "'", "''") & "' " & CLS_Main.REC_USER.UserR_ShartUpdate
                    Return_Sql = CStr(CLS_Main.Get_return_Sql(sql, True, True))

                    Pass = t_ramz_ghadim.Text
                    ' Uses exactly the same Encrypt arguments as the update below, so equal
                    ' plaintexts give equal stored strings.
                    Pass = CLS_Main.CLSHash.Encrypt(Pass, "Pas5pr@se", "s@1tValue", "SHA1", 2, "@1B2c3D4e5F6g7H8", 256)

                    If Return_Sql = Pass Then
                        sql = "update " & CLS_Main.REC_USER.UserR_TbRamz & " set " & CLS_Main.REC_USER.UserR_FieldRamz & "='" & CLS_Main.CLSHash.Encrypt(t_ramz_jadid.Text, "Pas5pr@se", "s@1tValue", "SHA1", 2, "@1B2c3D4e5F6g7H8", 256) & "' where " & CLS_Main.REC_USER.UserR_FieldNameKarbar & "='" & Replace(CLS_Main.REC_USER.User_Code, "'", "''") & "' " & CLS_Main.REC_USER.UserR_ShartUpdate
                        CLS_Main.Run_Sql(sql, True, True)
                        MsgBox("تغيير رمز عبور با موفقيت انجام شد", MsgBoxStyle.Information, "")
                        ' Reuses the reset routine to clear the fields after a successful change.
                        Call cmd_cancel_Click(sender, New System.EventArgs)

                    Else
                        MsgBox("رمز عبور فعلي اشتباه مي باشد", MsgBoxStyle.Information, "")
                    End If


                Else
                    MsgBox("رمز عبور جديد با تكرار آن مطابقت ندارد", MsgBoxStyle.Information, "")
                End If
            Else
                MsgBox("اطلاعات تكميل نمي باشد", MsgBoxStyle.Information, "")
            End If
        Catch ex As Exception
            Call CLS_Main.ShowError_Handle(ex, True)
        End Try
    End Sub

    Private Sub cmd_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call CLS_Main.Reset_Control(Me, True, True)
        t_name_user.Text = CLS_Main.REC_USER.User_Name_App
        t_ramz_ghadim.Focus()
    End Sub

    Private Sub cmd_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_cancel.Click
        Me.Close()
    End Sub

    Private Sub T_Change_Password_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        t_ramz_ghadim.Focus()
    End Sub

    Private Sub T_Change_Password_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
        If e.KeyCode = Keys.Enter Then
            ' Enter acts like Tab, moving focus to the next control.
            Call SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub T_Change_Password_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Call cmd_cancel_Click(sender, New System.EventArgs)
    End Sub
End Class
