' Stand-in for one member of the Visual Basic run-time: Microsoft.VisualBasic.Devices.Network.DownloadFile with
' showUI (string address, user name and password, timeout, overwrite, cancel option), which Common's
' Update.Do_Update calls through My.Computer.Network (CLS_Main.ChangeDBUpdateRSS.vb). Mono's run-time builds its progress dialog
' without its controls and fails with NullReferenceException. Common's My.Computer takes its Network from here
' (Common/src/My/MyComputer.vb); every other member is the run-time's own. With showUI the file is downloaded
' while a plain progress window (label, bar, Cancel) is shown modally; the window closes when the download ends.

Imports System.IO
Imports System.Net
Imports Microsoft.VisualBasic.FileIO

Namespace VisualBasicRunTime

    Public Class Network
        Inherits Microsoft.VisualBasic.Devices.Network

        ''' <summary>
        ''' Downloads address to destinationFileName. Without showUI the run-time's own member does it. With it,
        ''' a progress window shows while the download runs; Cancel (or closing the window) stops it and, with
        ''' onUserCancel ThrowException, throws OperationCanceledException. A failed download throws its error.
        ''' connectionTimeout is the request's timeout in milliseconds; without overwrite an existing file is an IOException.
        ''' </summary>
        Public Overloads Sub DownloadFile(address As String, destinationFileName As String, userName As String, password As String, showUI As Boolean, connectionTimeout As Integer, overwrite As Boolean, onUserCancel As UICancelOption)
            If Not showUI Then
                MyBase.DownloadFile(address, destinationFileName, userName, password, showUI, connectionTimeout, overwrite, onUserCancel)
                Return
            End If
            Dim Dest = Path.GetFullPath(destinationFileName)
            If File.Exists(Dest) AndAlso Not overwrite Then Throw New IOException("The file '" & Dest & "' already exists.")
            Dim Client As New TimedClient With {.Timeout = connectionTimeout}
            If userName <> "" OrElse password <> "" Then Client.Credentials = New NetworkCredential(userName, password)
            Dim Done = False, Cancelled = False, Failure As Exception = Nothing
            Dim Label As New Label With {.Dock = DockStyle.Top, .Height = 40, .AutoEllipsis = True, .Text = "Downloading " & address & " to " & Dest}
            Dim Bar As New ProgressBar With {.Dock = DockStyle.Top}
            Dim Cancel As New Button With {.Text = "Cancel", .Dock = DockStyle.Bottom}
            Using Window As New Form With {.Text = "Downloading", .ClientSize = New Size(400, 100), .FormBorderStyle = FormBorderStyle.FixedDialog,
                                           .StartPosition = FormStartPosition.CenterScreen, .MinimizeBox = False, .MaximizeBox = False, .ShowInTaskbar = False}
                Window.Controls.AddRange({Cancel, Bar, Label})
                AddHandler Cancel.Click, Sub() Window.Close()
                AddHandler Window.FormClosing,
                    Sub(s, e)
                        If Done Then Return
                        e.Cancel = True   ' the window closes when the client has stopped
                        Cancelled = True
                        Client.CancelAsync()
                    End Sub
                AddHandler Client.DownloadProgressChanged, Sub(s, e) Bar.Value = Math.Max(0, Math.Min(100, e.ProgressPercentage))
                AddHandler Client.DownloadFileCompleted,
                    Sub(s, e)
                        Done = True
                        If e.Cancelled Then Cancelled = True Else Failure = e.Error
                        Window.Close()
                    End Sub
                AddHandler Window.Shown, Sub() Client.DownloadFileAsync(New Uri(address), Dest)
                Window.ShowDialog()
            End Using
            Client.Dispose()
            If Cancelled Then
                If onUserCancel = UICancelOption.ThrowException Then Throw New OperationCanceledException()
                Return
            End If
            If Failure IsNot Nothing Then Throw Failure
        End Sub

        ''' <summary>A WebClient whose requests time out after Timeout milliseconds.</summary>
        Private Class TimedClient
            Inherits WebClient
            Public Timeout As Integer
            Protected Overrides Function GetWebRequest(address As Uri) As WebRequest
                Dim Request = MyBase.GetWebRequest(address)
                Request.Timeout = Timeout
                Return Request
            End Function
        End Class

    End Class

End Namespace
