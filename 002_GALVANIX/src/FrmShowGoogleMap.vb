Imports System.Windows.Forms
Imports System.Drawing.Imaging



Public Class FrmShowGoogleMap
    Private GoogleControl1 As GoogleControl

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        GoogleControl1 = New GoogleControl()
        ' Add any initialization after the InitializeComponent() call.
        GoogleControl1.Dock = DockStyle.Fill
        Me.Controls.Add(GoogleControl1)

    End Sub

    Public Sub New(ByVal pZoom As Integer, ByVal pLat As Double, ByVal pLong As Double, ByVal pMapType As GoogleControl.GoogleMapType)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        GoogleControl1 = New GoogleControl(pZoom, pLat, pLong, pMapType)
        ' Add any initialization after the InitializeComponent() call.
        GoogleControl1.Dock = DockStyle.Fill
        Me.Controls.Add(GoogleControl1)
    End Sub


    Private Sub FrmShowGoogleMap_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If (e.Control And e.KeyCode = Keys.S) Then
            Call SaveScreen()
        End If
    End Sub

    Private Sub FrmShowGoogleMap_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub ذخیرهToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        SaveScreen()
    End Sub

    Public Sub SaveScreen()

        Me.FormBorderStyle = FormBorderStyle.None
        Me.MenuStrip1.Visible = False
        ' Alt+PrintScreen copies the active window to the clipboard; the frame and menu are hidden
        ' first so the picture holds only the map.
        SendKeys.Send("%{PRTSC}")

        Dim FileBrowse As New SaveFileDialog
        FileBrowse.Filter = "jpeg files|*.jpeg"
        If FileBrowse.ShowDialog(Me) = DialogResult.OK Then

            Try
                ' Lets queued keystrokes and repaints run before the clipboard is read.
                Application.DoEvents()
                Dim objImage As Clipboard
                Dim objData As IDataObject
                objData = objImage.GetDataObject()

                ' Without bitmap data on the clipboard, no file is written.
                If objData.GetDataPresent(GetType(System.Drawing.Bitmap)) Then
                    Dim clipBoardImage As Bitmap
                    clipBoardImage = objData.GetData(GetType(System.Drawing.Bitmap))
                    clipBoardImage.Save(FileBrowse.FileName, ImageFormat.Jpeg)
                End If
                ' Replaces the clipboard content so the capture is not left behind.
                objImage.SetDataObject(0)

            Catch ex As Exception

            End Try
        End If


        ' Runs whether the dialog was cancelled or saving threw, since the Try swallows every
        ' exception.
        Me.FormBorderStyle = FormBorderStyle.Sizable
        Me.MenuStrip1.Visible = True
    End Sub
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        Call SaveScreen()
        
    End Sub
End Class
