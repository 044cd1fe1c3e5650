''' <summary>
''' Button1 sets up the SQL connection through Define_Memvar_Sql and stops if that returns False. It
''' then loads ICODING and gives both code lookup controls the same columns, key and size. Button2
''' clears the two lookups and their name boxes.
''' </summary>
Public Class aa

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If Not Define_Memvar_Sql("TAHLILGAR_91", My.Computer.Name, "", "", True) Then Exit Sub
        Dim DT_ = Get_DataTable("select * from ICODING", False, SQL_CONNECTION)
        Me.t_code.U_SetColumns(DT_, "acode,aname", "کد,نام", "100,200", "acode", "acode,aname", 180, "")
        Me.t_code2.U_SetColumns(DT_, "acode,aname", "کد,نام", "100,200", "acode", "acode,aname", 180, "")


        t_code.Focus()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        t_code.Text = ""
        Me.t_name.Text = ""
        t_code2.Text = ""
        Me.t_name2.Text = ""

    End Sub
End Class
