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
        ' The form's area on screen is copied into a picture; the frame and menu are hidden
        ' first so the picture holds only the map.
        Me.Refresh()
        Dim capture As New System.Drawing.Bitmap(Me.ClientSize.Width, Me.ClientSize.Height)
        Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(capture)
            g.CopyFromScreen(Me.PointToScreen(System.Drawing.Point.Empty), System.Drawing.Point.Empty, Me.ClientSize)
        End Using

        Dim FileBrowse As New SaveFileDialog
        FileBrowse.Filter = "jpeg files|*.jpeg"
        If FileBrowse.ShowDialog(Me) = DialogResult.OK Then

            Try
                capture.Save(FileBrowse.FileName, ImageFormat.Jpeg)
            Catch ex As Exception
                MessageBox.Show(Me, ex.Message)
            End Try
        End If
        capture.Dispose()


        ' Runs whether the dialog was cancelled or saving threw, since the Try catches every
        ' exception.
        Me.FormBorderStyle = FormBorderStyle.Sizable
        Me.MenuStrip1.Visible = True
    End Sub
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        Call SaveScreen()
        
    End Sub
End Class
