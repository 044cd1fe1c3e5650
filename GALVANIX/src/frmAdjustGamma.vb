''' <summary>
''' Live gamma dialog for a picture box. Three sliders set red, green and blue gamma, and each move
''' redraws the picture from the image captured when the dialog opened. The shared values and the
''' link checkbox persist between openings, so the dialog reopens as it was left. With linking on,
''' moving one slider drags the other two along.
''' </summary>
Public Class frmAdjustGamma

    Dim _Pic As RALDATEC_PictureBox
    Dim _Base As Image

    Public Sub New(ByVal pPic As RALDATEC_PictureBox)
        InitializeComponent()
        _Pic = pPic
        _Base = pPic.U_Picture.Image
    End Sub

    ''' <summary>
    ''' Gamma is the slider value times 0.2, so a slider at 5 gives 1.0, and Load turns it back into
    ''' a slider position by multiplying by 5.
    ''' </summary>
    Public Shared nRed, nBlue, nGreen As Double
    Private Shared bLink As Boolean

    Private Sub tbRed_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbRed.Scroll
        nRed = CDbl(tbRed.Value * 0.2)
        lblRed.Text = "Red: " & CType(nRed, String)
        If chkLink.Checked Then
            ' A linked sibling calls this with a Nothing sender, so it stops here after updating
            ' its value and label. That keeps propagation from looping and means the picture is
            ' redrawn once, by the slider the user moved.
            If sender Is Nothing Then Return
            tbGreen.Value = tbRed.Value
            tbBlue.Value = tbRed.Value
            tbGreen_Scroll(Nothing, Nothing)
            tbBlue_Scroll(Nothing, Nothing)
        End If
        OKK()
    End Sub

    Private Sub tbGreen_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbGreen.Scroll
        nGreen = tbGreen.Value * 0.2
        lblGreen.Text = "Green: " & CType(nGreen, String)
        If chkLink.Checked Then
            If sender Is Nothing Then Return
            tbRed.Value = tbGreen.Value
            tbBlue.Value = tbGreen.Value
            tbRed_Scroll(Nothing, Nothing)
            tbBlue_Scroll(Nothing, Nothing)
        End If
        OKK()
    End Sub

    Private Sub tbBlue_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBlue.Scroll
        nBlue = tbBlue.Value * 0.2
        lblBlue.Text = "Blue: " & CType(nBlue, String)
        If chkLink.Checked Then
            If sender Is Nothing Then Return
            tbRed.Value = tbBlue.Value
            tbGreen.Value = tbBlue.Value
            tbGreen_Scroll(Nothing, Nothing)
            tbRed_Scroll(Nothing, Nothing)
        End If
        OKK()
    End Sub

    Private Sub frmAdjustGamma_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Comparing a Double with Nothing tests for 0. So on a first opening, or when a channel
        ' was left at 0, it starts at 0.2, which is slider position 1.
        If nRed = Nothing Then nRed = 0.2
        If nGreen = Nothing Then nGreen = 0.2
        If nBlue = Nothing Then nBlue = 0.2

        lblRed.Text = "Red: " & CType(nRed, String)
        lblGreen.Text = "Green: " & CType(nGreen, String)
        lblBlue.Text = "Blue: " & CType(nBlue, String)

        tbRed.Value = CType(nRed * 5, Int32)
        tbGreen.Value = CType(nGreen * 5, Int32)
        tbBlue.Value = CType(nBlue * 5, Int32)

        chkLink.Checked = bLink
    End Sub


    Public Sub OKK()
        Cursor.Current = Cursors.WaitCursor
        ' Each move shows a copy of the picture as it was when the dialog opened, adjusted.
        _Pic.U_Picture.Image = New Bitmap(_Base)
        Filters.AdjustGamma(_Pic.U_Picture.Image, nRed, nGreen, nBlue)
        _Pic.U_Picture.Refresh()
        Cursor.Current = Cursors.Arrow
    End Sub

    Private Sub chkLink_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLink.CheckedChanged
        bLink = chkLink.Checked
    End Sub
End Class
