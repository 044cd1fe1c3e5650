''' <summary>
''' A dialog that recolours a picture box's image live as three sliders move. The constructor keeps
''' the image shown at opening as the base. Each slider handler stores its value in a shared field,
''' updates its label and calls OKK, which draws an adjusted copy of that base through
''' Filters.AdjustColors. The shared fields keep the slider values and the link setting between
''' openings, and Load puts them back.
''' </summary>
Public Class frmAdjustColors
    Private _Pic As RALDATEC_PictureBox
    Private _Base As Image
    Public Sub New(pPic As RALDATEC_PictureBox)
        InitializeComponent()
        _Pic = pPic
        _Base = pPic.U_Picture.Image
    End Sub

    ''' <summary>
    ''' Shared, so the last chosen values are still there the next time the dialog opens.
    ''' </summary>
    Public Shared nRed As Int32
    Public Shared nBlue As Int32
    Public Shared nGreen As Int32
    Private Shared bLink As Boolean

    Private Sub tbRed_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbRed.Scroll

        nRed = tbRed.Value
        lblRed.Text = "Red: " & nRed

        If chkLink.Checked = True Then
            ' When linked, sibling handlers are called with a Nothing sender, so they return here.
            ' This stops them calling each other back forever and skips their OKK. Only the
            ' handler the user moved redraws, once.
            If sender Is Nothing = True Then Exit Sub
            tbGreen.Value = tbRed.Value : tbBlue.Value = tbRed.Value
            tbGreen_Scroll(Nothing, Nothing)
            tbBlue_Scroll(Nothing, Nothing)
        End If

        OKK()

    End Sub

    Private Sub tbGreen_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbGreen.Scroll

        nGreen = tbGreen.Value
        lblGreen.Text = "Green: " & nGreen

        If chkLink.Checked = True Then
            If sender Is Nothing = True Then Exit Sub
            tbRed.Value = tbGreen.Value : tbBlue.Value = tbGreen.Value
            tbRed_Scroll(Nothing, Nothing)
            tbBlue_Scroll(Nothing, Nothing)
        End If

        OKK()

    End Sub

    Private Sub tbBlue_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBlue.Scroll

        nBlue = tbBlue.Value
        lblBlue.Text = "Blue: " & nBlue

        If chkLink.Checked = True Then
            If sender Is Nothing = True Then Exit Sub
            tbRed.Value = tbBlue.Value : tbGreen.Value = tbBlue.Value
            tbGreen_Scroll(Nothing, Nothing)
            tbRed_Scroll(Nothing, Nothing)
        End If

        OKK()

    End Sub

    Public Sub OKK()

        Cursor.Current = Cursors.WaitCursor
        ' Each move shows a copy of the picture as it was when the dialog opened, adjusted.
        _Pic.U_Picture.Image = New Bitmap(_Base)
        Call Filters.AdjustColors(_Pic.U_Picture.Image, nRed, nBlue, nGreen)
        _Pic.U_Picture.Refresh()
        Cursor.Current = Cursors.Arrow

    End Sub

    Private Sub frmAdjustGamma_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lblRed.Text = "Red: " & nRed : lblGreen.Text = "Green: " & nGreen : lblBlue.Text = "Blue: " & nBlue
        ' Setting Value in code does not raise Scroll, so loading restores the sliders without
        ' redrawing the picture.
        tbRed.Value = nRed : tbGreen.Value = nGreen : tbBlue.Value = nBlue
        chkLink.Checked = bLink


    End Sub

    Private Sub chkLink_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLink.CheckedChanged
        bLink = chkLink.Checked
    End Sub

End Class
