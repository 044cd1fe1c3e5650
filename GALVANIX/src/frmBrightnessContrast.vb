''' <summary>
''' One dialog serves both brightness and contrast, with the form's caption choosing the mode. The
''' slider's value is kept in a shared field for that mode, so it survives reopening. Each scroll
''' redraws the picture box from the image captured at construction.
''' </summary>
Public Class frmBrightnessContrast

    Dim _Pic As RALDATEC_PictureBox
    Dim _Base As Image
    Public Sub New(ByVal pPictureBox As RALDATEC_PictureBox)
        InitializeComponent()
        _Pic = pPictureBox
        _Base = pPictureBox.U_Picture.Image
    End Sub

    Public Shared nBrightness As Integer
    Public Shared nContrast As Integer

    Dim sText As String
    Private Sub tb_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb.Scroll

        ' Any caption other than exactly "Brightness" means contrast mode.
        If sText = "Brightness" Then
            nBrightness = tb.Value
        Else
            nContrast = tb.Value
        End If

        lblValue.Text = sText & ": " & vbCrLf & CType(tb.Value, String)

        With _Pic

            ' Each move starts from a copy of the picture shown when the dialog opened and
            ' applies the absolute slider value, from -100 to 100.
            Dim picShow As Image = New Bitmap(_Base)
            If sText = "Brightness" Then
                Cursor.Current = Cursors.WaitCursor
                Filters.BrightnessFilter(nBrightness, picShow)
                .U_Picture.Image = picShow
                .U_Picture.Refresh()
                Cursor.Current = Cursors.Arrow
            Else
                Cursor.Current = Cursors.WaitCursor
                Filters.ContrastFilter(nContrast, picShow)
                .U_Picture.Image = picShow
                .U_Picture.Refresh()
                Cursor.Current = Cursors.Arrow
            End If

        End With


    End Sub

    Private Sub frmBrightnessContrast_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The mode is read from the caption at Load, so Text must be set before the form is shown.
        sText = Me.Text

        If sText = "Brightness" Then
            ' Only the slider and label are restored here, and the picture is not filtered until
            ' the first scroll.
            tb.Value = nBrightness
        Else
            tb.Value = nContrast
        End If

        lblValue.Text = sText & ": " & vbCrLf & CType(tb.Value, String)

    End Sub


End Class
