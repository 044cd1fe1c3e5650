Partial Public Class CLS_Main

    ''' <summary>
    ''' Help of a module form: the file is the module's own "name.chm" beside the program, name
    ''' taken from field 0 of the menu tag (the DLL the form was loaded from, see
    ''' AccessMenu.FGetMenu), or from the form's assembly when it has no tag; the topic looked up
    ''' is the form's name.
    ''' </summary>
    Public Class HelpCHM

        ''' <summary>
        ''' F1 anywhere on the form shows its help.
        ''' </summary>
        Public Shared Sub Add_Event_HelpForm(ByVal PForm As Form)
            PForm.KeyPreview = True
            RemoveHandler PForm.KeyDown, AddressOf Form_KeyDown
            AddHandler PForm.KeyDown, AddressOf Form_KeyDown
        End Sub

        Private Shared Sub Form_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.KeyCode <> Keys.F1 Then Exit Sub
            e.Handled = True
            ShowHelp(sender, sender)
        End Sub

        Public Shared Sub ShowHelp(ByVal POwner As Control, ByVal PForm As Form)
            Dim Name As String = Fun_Get_Key(0, PForm.Tag & "", "|", True)
            If Name = "" Then Name = PForm.GetType.Assembly.GetName.Name
            Dim FilePath As String = My.Application.Info.DirectoryPath & "\" & Name & ".chm"
            If Not My.Computer.FileSystem.FileExists(FilePath) Then
                MessageBox.Show("فایل زیر پیدا نشد" & vbCr & vbCr & FilePath, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Help.ShowHelp(POwner, FilePath, HelpNavigator.KeywordIndex, PForm.Name)
        End Sub

    End Class

End Class
