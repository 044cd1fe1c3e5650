''' <summary>
''' A borderless window showing the PleaseWait picture over a form while a module loads
''' (AccessMenu.FGetMenu); one at a time.
''' </summary>
Public Class PleaseWait
    Inherits Form

    Private Shared _Screen As PleaseWait

    Public Shared Sub ShowLoadingScreen(ByVal PParentForm As Form)
        CloseLoadingScreen()
        _Screen = New PleaseWait
        With _Screen
            .BackgroundImage = My.Resources.PleaseWait
            .ClientSize = .BackgroundImage.Size
            .FormBorderStyle = FormBorderStyle.None
            .ShowInTaskbar = False
            .StartPosition = FormStartPosition.Manual
            Dim Area As Rectangle = If(PParentForm Is Nothing, Screen.PrimaryScreen.WorkingArea, PParentForm.Bounds)
            .Location = New Point(Area.Left + (Area.Width - .Width) \ 2, Area.Top + (Area.Height - .Height) \ 2)
            .Show(PParentForm)
            .Refresh()
        End With
    End Sub

    Public Shared Sub CloseLoadingScreen()
        If _Screen Is Nothing Then Exit Sub
        _Screen.Close()
        _Screen.Dispose()
        _Screen = Nothing
    End Sub
End Class
