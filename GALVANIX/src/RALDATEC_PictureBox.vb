' Hosts one picture in a box inside a scrolling panel and offers the commands a user needs to work
' on it. Those commands cover loading from a file dialog or by drag and drop, choosing how the box
' sizes the picture, panning, zooming, rotating, colour filters, marking a point and exporting to
' a file or a byte array. Every command reads and replaces the same shared state, U_Picture.Image,
' and most begin with HasImage, which warns and stops when no picture is shown. U_PathPicture
' records only files picked through SelectPicture, and _Point_X/_Point_Y hold the last point
' marked by U_CreateCircle. The zoom commands first move the box into an undocked stretched state,
' and later zooms build on it.
Imports Common
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Public Class RALDATEC_PictureBox
    Public Event _U_GetPathPicture()
    ''' <summary>
    ''' Returns the path last set through U_PathPicture, so it is an empty string after
    ''' DeletePicture, after a failed load, or before any file is picked.
    ''' </summary>
    Public Function U_GetPathPicture() As String
        Return (Me.U_PathPicture)
    End Function
    Public Event _U_GetPicture()
    ''' <summary>
    ''' Saves in the image's own RawFormat, or Png for an image made in memory. With no image the stream stays empty
    ''' and a zero-length array is returned, and a Save exception is swallowed.
    ''' </summary>
    Public Function U_GetPictureBytes() As Byte()
        Dim ms As New System.IO.MemoryStream
        If U_Picture.Image Is Nothing = False Then
            Try
                Dim fmt As ImageFormat = U_Picture.Image.RawFormat
                ' GDI+ has no encoder for MemoryBmp, which is the RawFormat of a bitmap built in
                ' memory (every rotated or copied image here), so Save would fail without this
                ' switch to Png.
                If fmt.Guid = ImageFormat.MemoryBmp.Guid Then fmt = ImageFormat.Png
                U_Picture.Image.Save(ms, fmt)
            Catch ex As Exception
            End Try
        End If
        Return ms.ToArray
    End Function
    Public Function U_GetPicture()
        Return U_Picture.Image
    End Function
    ''' <summary>
    ''' Mouse position at button press, in U_Picture coordinates, used as the origin of each pan
    ''' step.
    ''' </summary>
    Dim m_PanStartPoint As New Point
    Dim _PicPath As String
    Dim _SavePath As Boolean
    Dim _PicMain As Image
    Dim _NoeSave As Common.Noe_SavePicture
    ''' <summary>
    ''' -1 in either coordinate means no point has been marked; U_Chek_Point tests exactly this
    ''' value, and U_CreateCircle overwrites both on success.
    ''' </summary>
    Public _Point_X As Double = -1
    Public _Point_Y As Double = -1
    ''' <summary>
    ''' Diameter in pixels of the marker disc; U_CreateCircle resets it to 10 before each drawing.
    ''' </summary>
    Public _Point_Width As Integer = 10

    Public Property U_NoeSave() As Common.Noe_SavePicture
        Set(ByVal value As Common.Noe_SavePicture)
            _NoeSave = value
        End Set
        Get
            Return (_NoeSave)
        End Get
    End Property
    Public Property U_SavePath() As Boolean
        Set(ByVal value As Boolean)
            _SavePath = value
        End Set
        Get
            Return (_SavePath)
        End Get
    End Property
    Public Property U_PathPicture() As String

        Set(ByVal value As String)
            Me._PicPath = value
        End Set
        Get
            ' A string compares equal to Nothing when it is Nothing or empty, so callers never
            ' receive Nothing.
            If Me._PicPath = Nothing Then Me._PicPath = ""
            Return (Me._PicPath)
        End Get
    End Property
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.U_Picture.SizeMode = PictureBoxSizeMode.AutoSize

        ' Initially set the picture mode to StretchImage
        SetMode(PictureBoxSizeMode.StretchImage, New Object)
        ' SetMode was passed a plain Object, so its own attempt to check the sender fails
        ' silently; the toolbar item is checked here by hand instead.
        Me.m_StretchImage.Checked = True
        AddHandler U_Picture.MouseDown, AddressOf pb1_MouseDown
    End Sub
#Region " Pan & Zoom "
    Private Sub pb1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The point pressed on the picture, from which pb1_MouseMove measures the drag.
        Me.m_PanStartPoint = New Point(e.X, e.Y)
    End Sub
    Private Sub pb1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles U_Picture.MouseMove

        ' Check if mouse button is depressed
        If e.Button = MouseButtons.Left Then
            ' Drag distance since the press, positive when the mouse moves left or up.
            ' AutoScrollPosition reads back negative but is set with positive values, hence the
            ' subtraction. Example: press at (100,100), mouse now at (80,90), current position
            ' (-50,0), so the new position is (20+50, 10+0) = (70,10).
            Dim deltaX As Integer = (Me.m_PanStartPoint.X - e.X)
            Dim deltaY As Integer = (Me.m_PanStartPoint.Y - e.Y)

            ' Set new auto scroll position by instructing the engine to
            ' calculate a new position using the positive values of the
            ' scroll bars currently in view
            Me.Panel1.AutoScrollPosition = New System.Drawing.Point(deltaX - Me.Panel1.AutoScrollPosition.X, deltaY - Me.Panel1.AutoScrollPosition.Y)
        End If
    End Sub
#End Region
    Private Sub m_AutoSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_AutoSize.Click, AutoSizeToolStripMenuItem.Click
        SetMode(PictureBoxSizeMode.AutoSize, sender)
    End Sub

    Private Sub m_Center_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_Center.Click, CenterToolStripMenuItem.Click
        SetMode(PictureBoxSizeMode.CenterImage, sender)
    End Sub

    Private Sub m_Normal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_Normal.Click, NormalToolStripMenuItem.Click
        SetMode(PictureBoxSizeMode.Normal, sender)
    End Sub

    Private Sub m_StretchImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_StretchImage.Click, StretchImageToolStripMenuItem.Click
        SetMode(PictureBoxSizeMode.StretchImage, sender)
    End Sub

    Private Sub m_Zoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_Zoom.Click, ZoomToolStripMenuItem.Click
        SetMode(PictureBoxSizeMode.Zoom, sender)
    End Sub

    ''' <summary>
    ''' Clears all ten check marks, then checks the context-menu item that matches the mode; the
    ''' toolbar item is checked only through Sender. Only AutoSize undocks the box and turns on
    ''' panel scrolling, which is what lets panning and the zoom commands move a box larger than the
    ''' panel.
    ''' </summary>
    Public Sub SetMode(ByVal PNoe As PictureBoxSizeMode, ByVal Sender As Object)
        Me.m_AutoSize.Checked = False
        Me.m_Center.Checked = False
        Me.m_Normal.Checked = False
        Me.m_StretchImage.Checked = False
        Me.m_Zoom.Checked = False

        Me.NormalToolStripMenuItem.Checked = False
        Me.AutoSizeToolStripMenuItem.Checked = False
        Me.CenterToolStripMenuItem.Checked = False
        Me.StretchImageToolStripMenuItem.Checked = False
        Me.ZoomToolStripMenuItem.Checked = False
        With U_Picture
            ' Fill is the default for every mode, so switching away from AutoSize re-docks a box
            ' that zoom had resized.
            .Dock = DockStyle.Fill
            .SizeMode = PNoe
            Select Case PNoe
                Case PictureBoxSizeMode.AutoSize
                    Me.Panel1.AutoScroll = True
                    .Dock = DockStyle.None
                    Me.AutoSizeToolStripMenuItem.Checked = True
                Case PictureBoxSizeMode.CenterImage
                    Me.Panel1.AutoScroll = False
                    Me.CenterToolStripMenuItem.Checked = True
                Case PictureBoxSizeMode.Normal
                    Me.Panel1.AutoScroll = False
                    Me.NormalToolStripMenuItem.Checked = True
                Case PictureBoxSizeMode.StretchImage
                    Me.Panel1.AutoScroll = False
                    Me.StretchImageToolStripMenuItem.Checked = True
                Case PictureBoxSizeMode.Zoom
                    Me.Panel1.AutoScroll = False
                    Me.ZoomToolStripMenuItem.Checked = True
            End Select
        End With
        ' The cast throws for a New Object sender or any non-menu sender, and the exception is
        ' swallowed, so only a real ToolStripMenuItem gets checked.
        Try
            CType(Sender, ToolStripMenuItem).Checked = True
        Catch ex As Exception
        End Try

    End Sub
    Public Sub DeletePicture()
        U_Picture.Image = Nothing
        Me.U_PathPicture = ""
    End Sub
    Private Sub DeletePicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Me.DeletePicture()
    End Sub
    ''' <summary>
    ''' Clearing FileName first makes the dialog open without the previous selection. On OK the path
    ''' is stored before loading, so a failed load has to clear it again.
    ''' </summary>
    Public Sub SelectPicture()
        CD.FileName = ""
        If CD.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.U_PathPicture = CD.FileName
            Try
                ' Reading the bytes into a MemoryStream means the file on disk is not kept open,
                ' whereas Image.FromFile would hold it until the image is disposed. Two separate
                ' decodes give the shown image and mpic independent pixel buffers.
                U_Picture.Image = System.Drawing.Image.FromStream(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(Me.U_PathPicture)))
                mpic = System.Drawing.Image.FromStream(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(Me.U_PathPicture)))
                U_Picture.Update()
            Catch ex As Exception
                ' The path is cleared even if the first decode succeeded and only the second
                ' failed.
                Me.U_PathPicture = ""
            End Try
        End If

    End Sub
    Private Sub SelectPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EeToolStripMenuItem.Click
        Me.SelectPicture()
    End Sub
    Private Sub cmd_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.SelectPicture()
    End Sub

    Private Sub cmd_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DeletePicture()
    End Sub

    Private Sub RaldaTec_Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.U_GetPictureBytes()
    End Sub


    Private Sub RALDATEC_PictureBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Z Then
            If Not HasImage() Then Exit Sub
            ' Z turns the picture by a fixed 10 degrees (pi taken as 3.14) using point arithmetic,
            ' and X delegates to RotateImg with 45 degrees.
            Dim f As New Single
            f = 10
            Dim pi As Double = 3.14
            Dim my_bitmap As New Bitmap(U_Picture.Image)
            Dim w As Single = my_bitmap.Width
            Dim h As Single = my_bitmap.Height
            'On crée un tableau de 4 points, chaque point correspondant à un coin de l’image
            Dim org_corners As Point() = New Point() _
              {New Point(0, 0), New Point(w, 0), New Point(0, h), New Point(w, h)}
            ' corners refers to the same array as org_corners, so the steps below overwrite the
            ' original corner values.
            Dim corners As Point() = org_corners
            Dim cx As Single = w / 2
            Dim cy As Single = h / 2
            Dim i As Long


            'On translate les 4 coins, afin que le centre de l’image soit aux
            'coordonnées (0,0)
            For i = 0 To 3
                ' Point holds Integers, so each Single result is rounded on assignment. Example
                ' for a 100x50 image: cx = 50, cy = 25, and the corners become (-50,-25),
                ' (50,-25), (-50,25), (50,25).
                corners(i).X -= cx
                corners(i).Y -= cy
            Next i

            ' theta is about 0.1744 radians, giving sin about 0.1736 and cos about 0.9848.
            Dim theta As Single = (Single.Parse(10) * pi) / 180

            Dim sin_theta As Single = Math.Sin(theta)
            Dim cos_theta As Single = Math.Cos(theta)

            'On applique une rotation sur les 4 points 
            For i = 0 To 3
                Dim X As Single = corners(i).X
                Dim Y As Single = corners(i).Y
                ' Continuing the 100x50 example, the corners round to (-54,-16), (45,-33),
                ' (-45,33) and (54,16).
                corners(i).X = X * cos_theta + Y * sin_theta
                corners(i).Y = -X * sin_theta + Y * cos_theta
            Next i


            ' Smallest x and y among the rotated corners; in the example minx = -54 and miny =
            ' -33.
            Dim minx As Single = corners(0).X
            Dim miny As Single = corners(0).Y

            'Make them all positive
            For i = 1 To 3
                If (minx > corners(i).X) Then minx = corners(i).X
                If (miny > corners(i).Y) Then miny = corners(i).Y
            Next i
            ' Shifts every corner so the bounding box starts at (0,0); in the example the first
            ' three become (0,17), (99,0) and (9,66).
            For i = 0 To 3
                corners(i).X -= minx
                corners(i).Y -= miny
            Next i

            'On crée une nouvelle image
            'On crée l’objet graphics correspondant à cette nouvelle image

            Dim new_bm As New Bitmap(CInt(-2 * minx), CInt(-2 * miny))
            ' The rotated corners are symmetric about the centre, so twice the negated minimum is
            ' the full extent, 108x66 in the example.
            Dim gr As Graphics = Graphics.FromImage(new_bm)

            'On applique pour chaque point, la translation de manière a obtenir maintenant
            '4 nouveaux points (coins) pour lesquels les coordonnées sont positives 
            'On dessine le bitmap dans l’image sur ces 4 points 
            ReDim Preserve corners(2)
            ' With three points, DrawImage maps the source's upper-left, upper-right and
            ' lower-left corners onto them and infers the fourth, so ReDim keeps only the first
            ' three.
            gr.DrawImage(my_bitmap, corners)
            gr.Dispose()
            my_bitmap.Dispose()


            U_Picture.Image = new_bm
            U_Picture.Refresh()
        End If
        If e.KeyCode = Keys.X Then
            If Not HasImage() Then Exit Sub
            Dim my_bitmap As New Bitmap(U_Picture.Image)
            ' RotateImg reads its argument into new bitmaps, so the copy can be disposed once the
            ' result is shown.
            U_Picture.Image = RotateImg(my_bitmap, Convert.ToSingle(45))
            my_bitmap.Dispose()

        End If
    End Sub

    Private Sub RALDATEC_PictureBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub




    Private Sub c_select_pic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_select_pic.Click
        Me.SelectPicture()
    End Sub

    Private Sub c_delete_pic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_delete_pic.Click
        Me.DeletePicture()
    End Sub

    Public Sub cmd_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_save.Click
        If Not HasImage() Then Exit Sub
        If sdg.ShowDialog(Me) = DialogResult.OK Then

            Dim ini As String = System.IO.Path.GetExtension(sdg.FileName)
            Dim img = Me.U_Picture.Image
            ' Redrawing into a new Bitmap gives the default 32bpp ARGB format whatever the source
            ' was, and the copy can be saved and disposed without touching the shown image.
            Dim bmp As New Bitmap(img.Width, img.Height)
            Dim g As Graphics = Graphics.FromImage(bmp)
            g.DrawImage(img, 0, 0, img.Width, img.Height)
            g.Dispose()
            ' The extension is lower-cased and stripped of its dot, so ".JPG" selects "jpg". An
            ' extension outside these cases writes no file.
            Select Case ini.ToLower.Replace(".", "")
                Case Is = "bmp"
                    bmp.Save(sdg.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
                Case Is = "jpg", "jpeg"
                    bmp.Save(sdg.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
                Case Is = "gif"
                    bmp.Save(sdg.FileName, System.Drawing.Imaging.ImageFormat.Gif)
                Case Is = "png"
                    bmp.Save(sdg.FileName, System.Drawing.Imaging.ImageFormat.Png)
                Case Is = "ico"
                    bmp.Save(sdg.FileName, System.Drawing.Imaging.ImageFormat.Icon)
                Case Is = "tif", "tiff"
                    bmp.Save(sdg.FileName, System.Drawing.Imaging.ImageFormat.Tiff)
            End Select
            bmp.Dispose()
        End If
    End Sub

    Private Sub چرخشبهچپToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles چرخشبهچپToolStripMenuItem.Click

        If Not HasImage() Then Exit Sub
        ' A copy is shown and turned: libgdiplus can't turn in place a decoded picture that has been drawn.
        U_Picture.Image = New Bitmap(U_Picture.Image)
        ' Rotate270FlipNone is a quarter turn anticlockwise; width and height swap, so 400x300
        ' becomes 300x400.
        Me.U_Picture.Image.RotateFlip(RotateFlipType.Rotate270FlipNone)
        U_Picture.Refresh()
    End Sub

    Private Sub چرخشبهراستToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles چرخشبهراستToolStripMenuItem.Click

        If Not HasImage() Then Exit Sub
        U_Picture.Image = New Bitmap(U_Picture.Image)
        ' Same copy-then-turn steps as the left rotation, a quarter turn clockwise.
        Me.U_Picture.Image.RotateFlip(RotateFlipType.Rotate90FlipNone)
        U_Picture.Refresh()
    End Sub

    Public Sub Rotate(ByVal r As Integer)
        If Not HasImage() Then Exit Sub
        ' Works on a copy so the source handed to RotateImg can be disposed right after; the
        ' result is a new bitmap that replaces the shown one.
        Dim src As New Bitmap(Me.U_Picture.Image)
        Me.U_Picture.Image = RotateImg(src, CType(r, Single))
        src.Dispose()
        U_Picture.Refresh()
    End Sub



    ''' <summary>
    ''' Returns a new bitmap large enough to hold bmpimage turned by angle degrees clockwise about
    ''' its top-left corner, then shifted back into positive coordinates. The caller keeps ownership
    ''' of bmpimage.
    ''' </summary>
    Public Function RotateImg(ByVal bmpimage As Bitmap, ByVal angle As Single) As Bitmap
        Dim w As Integer = bmpimage.Width
        Dim h As Integer = bmpimage.Height
        Dim pf As PixelFormat = PixelFormat.Undefined
        pf = bmpimage.PixelFormat
        ' The copy keeps the source pixel format and size and is drawn one pixel right and down,
        ' so its last row and column of source pixels fall outside it.
        Dim tempImg As New Bitmap(w, h, pf)
        Dim g As Graphics = Graphics.FromImage(tempImg)
        g.DrawImageUnscaled(bmpimage, 1, 1)
        g.Dispose()
        Dim path As New GraphicsPath()
        path.AddRectangle(New RectangleF(0.0F, 0.0F, w, h))
        Dim mtrx As New Matrix()
        'permet de trouver un nouveau rectangle englobant
        mtrx.Rotate(angle)
        ' Bounds of the source rectangle after rotation. Example: 100x50 at 45 degrees gives X
        ' about -35.36, Y 0, and width and height both about 106.07, rounded to a 106x106 bitmap.
        Dim rct As RectangleF = path.GetBounds(mtrx)
        Dim newImg As New Bitmap(Convert.ToInt32(rct.Width), Convert.ToInt32(rct.Height), pf)
        g = Graphics.FromImage(newImg)
        'Dplacer le point de rotation
        g.TranslateTransform(-rct.X, -rct.Y)
        'Rotation
        g.RotateTransform(angle)
        'Restauration de la qualit
        g.InterpolationMode = InterpolationMode.HighQualityBilinear
        ' The translation by -rct.X and -rct.Y, applied before the rotation, moves the rotated
        ' picture into the new bitmap; in the example it shifts right by about 35.36 so the corner
        ' that turned to negative x lands at 0.
        g.DrawImageUnscaled(tempImg, 0, 0)
        g.Dispose()
        tempImg.Dispose()
        Return newImg
    End Function

    Private Sub چرخشدرجهاییToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles چرخشدرجهاییToolStripMenuItem.Click
        Rotate(30)

    End Sub

    Private Sub ZoomInToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomInToolStripMenuItem.Click
        If Not HasImage() Then Exit Sub
        ' Unless the box is already undocked and stretched, it is first switched to AutoSize,
        ' which undocks it, sizes it to the picture and turns on panel scrolling, and then Fit
        ' corrects the aspect. Later zooms skip this and build on the current size.
        If U_Picture.Dock <> DockStyle.None OrElse U_Picture.SizeMode <> PictureBoxSizeMode.StretchImage Then Me.SetMode(PictureBoxSizeMode.AutoSize, New Object) : Fit()
        ' AutoSize holds the box at the picture's size, so the zoomed box stretches the picture to its own size.
        U_Picture.SizeMode = PictureBoxSizeMode.StretchImage
        ' The Integer size is scaled and rounded on assignment. Example: 400x300 becomes 500x375,
        ' and a further zoom gives 625x469 because 468.75 rounds up.
        Me.U_Picture.Width *= 1.25
        Me.U_Picture.Height *= 1.25
    End Sub
    Private Sub Fit()
        CalculateAspectRatioAndSetDimensions()
    End Sub
    ''' <summary>
    ''' Keeps the box's width for a landscape picture and its height otherwise, then sets the other
    ''' side to match the picture's proportions. Example: an 800x600 image in a 500x500 box gives
    ''' ratio 1.333 and height 375. A square image takes the Else branch with ratio 1, so width is
    ''' set equal to height.
    ''' </summary>
    Private Function CalculateAspectRatioAndSetDimensions() As Double
        Dim aspectRatio As Double
        If U_Picture.Image.Width > U_Picture.Image.Height Then
            aspectRatio = CDbl(U_Picture.Image.Width) / CDbl(U_Picture.Image.Height)
            U_Picture.Height = CInt(U_Picture.Width / aspectRatio)
        Else
            aspectRatio = CDbl(U_Picture.Image.Height) / CDbl(U_Picture.Image.Width)
            U_Picture.Width = CInt(U_Picture.Height / aspectRatio)
        End If
        Return aspectRatio

    End Function
    Private Sub ZoomOutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomOutToolStripMenuItem.Click
        If Not HasImage() Then Exit Sub
        If U_Picture.Dock <> DockStyle.None OrElse U_Picture.SizeMode <> PictureBoxSizeMode.StretchImage Then Me.SetMode(PictureBoxSizeMode.AutoSize, New Object) : Fit()
        U_Picture.SizeMode = PictureBoxSizeMode.StretchImage
        ' Division rounds the same way, so zooming out and back in can drift a pixel, e.g. 469 /
        ' 1.25 = 375.2 gives 375.
        Me.U_Picture.Width /= 1.25
        Me.U_Picture.Height /= 1.25
    End Sub

    Private Sub FitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FitToolStripMenuItem.Click
        If Not HasImage() Then Exit Sub
        With Me.U_Picture
            ' Starts from the panel's full size and lets Fit shrink one side to keep the picture's
            ' proportions.
            .Width = Me.Panel1.Width
            .Height = Me.Panel1.Height
            .SizeMode = PictureBoxSizeMode.StretchImage
        End With
        Fit()
    End Sub

    ''' <summary>
    ''' Shared guard for every image command; it shows a warning box and returns False when no
    ''' picture is shown.
    ''' </summary>
    Private Function HasImage() As Boolean
        If U_Picture.Image Is Nothing Then
            MsgBox("ابتدا یک تصویر انتخاب نمایید", MsgBoxStyle.Exclamation, "No Image")
            Return False
        End If
        Return True
    End Function

    Private Sub picMain_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles U_Picture.DragDrop, Me.DragDrop, MyBase.DragDrop, Panel1.DragDrop
        ' GetData returns Nothing when the drop carries no file list. In that case a dropped
        ' bitmap is shown as is, and U_PathPicture is left unchanged on either path.
        Dim sFileName() As String = e.Data.GetData(DataFormats.FileDrop)
        If sFileName Is Nothing Then
            Dim dropped As Image = TryCast(e.Data.GetData(DataFormats.Bitmap), Image)
            If dropped IsNot Nothing Then U_Picture.Image = dropped
            Exit Sub
        End If
        ' Only the first of several dropped files is loaded.
        LoadImage(sFileName(0))
    End Sub
    Private Sub picMain_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles U_Picture.DragEnter, Me.DragEnter, MyBase.DragEnter, Panel1.DragEnter
        ' Accepts the same two kinds of data that picMain_DragDrop can handle; anything else shows
        ' the no-drop cursor.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Or _
           e.Data.GetDataPresent(DataFormats.Bitmap) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub LoadImage(ByVal sFileName As String)
        Try
            U_Picture.Image = Image.FromFile(sFileName)
            ' FromFile keeps the file open, so the picture is copied into a new Bitmap and the
            ' file-backed image disposed to release it. Any failure inside the Try shows an error
            ' box and leaves the method before the scroll size is set.
            Dim myBitmap As Bitmap = New Bitmap(U_Picture.Image)
            U_Picture.Image.Dispose()
            U_Picture.Image = myBitmap
        Catch
            MsgBox("Invalid Image File", MsgBoxStyle.Critical, "Error")
            Return
        End Try
        ' This sets the scroll minimum of the control itself, not of Panel1.
        Me.AutoScrollMinSize = New Size(U_Picture.Image.Width, U_Picture.Image.Height)
    End Sub

    Private Sub InversToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InversToolStripMenuItem.Click
        If Not HasImage() Then Exit Sub
        Cursor.Current = Cursors.WaitCursor

        ' DirectCast needs the shown image to be a Bitmap; the filter receives that same object,
        ' and Refresh redraws it.
        Filters.Invert(DirectCast(U_Picture.Image, Bitmap))

        U_Picture.Refresh()
        Cursor.Current = Cursors.Arrow
    End Sub

    Private Sub GrayscaleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrayscaleToolStripMenuItem.Click
        If Not HasImage() Then Exit Sub
        Cursor.Current = Cursors.WaitCursor

        Filters.Grayscale(DirectCast(U_Picture.Image, Bitmap))

        U_Picture.Refresh()
        Cursor.Current = Cursors.Arrow
    End Sub

    Private Sub BrightnessToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrightnessToolStripMenuItem.Click
        ' With On Error Resume Next, any failure below is skipped and the next statement runs, so
        ' the image is still reassigned and the dialog disposed.
        On Error Resume Next
        If Not HasImage() Then Exit Sub
        ' The image is captured before the dialog so the same object can be filtered and shown
        ' again afterwards.
        Dim pic = U_Picture.Image
        Dim dlg As New frmBrightnessContrast(Me)
        dlg.Text = "Brightness"

        'Set a quick description label
        dlg.lblText.Text = "Use the slider to adjust the desired " & dlg.Text & " level."

        'Optionally, override the slider's default range
        dlg.tb.Minimum = -255
        ' A slider range of -255 to 255 lets the value reduce or raise every channel by at most a
        ' full byte.
        dlg.tb.Maximum = 255

        'Display dialog
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Cursor.Current = Cursors.WaitCursor

            ' The chosen level is read from a shared field of frmBrightnessContrast after the
            ' dialog closes.
            Filters.BrightnessFilter(frmBrightnessContrast.nBrightness, DirectCast(pic, Bitmap))

            U_Picture.Refresh()
            Cursor.Current = Cursors.Arrow
        End If
        ' Runs on Cancel too, so the box always ends up showing the captured image.
        U_Picture.Image = pic

        dlg.Dispose()
    End Sub

    Private Sub ContrastToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContrastToolStripMenuItem.Click
        On Error Resume Next
        If Not HasImage() Then Exit Sub
        Dim pic = U_Picture.Image
        Dim dlg As New frmBrightnessContrast(Me)
        dlg.Text = "Contrast"

        'Set a quick description label
        dlg.lblText.Text = "Use the slider to adjust the desired " & dlg.Text & " level."

        'Optionally, override the slider's default range
        dlg.tb.Minimum = -255
        dlg.tb.Maximum = 255

        'Display dialog
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Cursor.Current = Cursors.WaitCursor

            ' Same flow as brightness, reading the shared nContrast field.
            Filters.ContrastFilter(frmBrightnessContrast.nContrast, DirectCast(pic, Bitmap))

            U_Picture.Refresh()
            Cursor.Current = Cursors.Arrow
        End If
        U_Picture.Image = pic

        dlg.Dispose()
    End Sub

    Private Sub AdjustColorsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdjustColorsToolStripMenuItem.Click
        On Error Resume Next
        If Not HasImage() Then Exit Sub
        Dim pic = U_Picture.Image
        Dim dlg As New frmAdjustColors(Me)
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Cursor.Current = Cursors.WaitCursor

            ' The three channel values come from shared fields of frmAdjustColors after the dialog
            ' closes.
            Filters.AdjustColors(DirectCast(pic, Bitmap), frmAdjustColors.nRed, frmAdjustColors.nBlue, frmAdjustColors.nGreen)

            U_Picture.Refresh()
            Cursor.Current = Cursors.Arrow
        End If
        U_Picture.Image = pic
        dlg.Dispose()
    End Sub

    Private Sub AdjustGammaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdjustGammaToolStripMenuItem.Click
        On Error Resume Next
        If Not HasImage() Then Exit Sub
        Dim pic = U_Picture.Image
        Dim dlg As New frmAdjustGamma(Me)
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Cursor.Current = Cursors.WaitCursor

            ' Same flow with the shared gamma fields of frmAdjustGamma.
            Filters.AdjustGamma(DirectCast(pic, Bitmap), frmAdjustGamma.nRed, frmAdjustGamma.nGreen, frmAdjustGamma.nBlue)

            U_Picture.Refresh()
            Cursor.Current = Cursors.Arrow
        End If
        U_Picture.Image = pic
        dlg.Dispose()
    End Sub

    Private Sub cmd_point_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_point.Click
        ' Marks the point of the last single click recorded by U_Picture_MouseClick, or (0,0) if
        ' there has been none.
        U_CreateCircle(_x_mouse, _y_mouse)
    End Sub
    Private Sub U_Picture_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles U_Picture.DoubleClick

    End Sub
    Private Sub U_Picture_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles U_Picture.MouseDoubleClick
        U_CreateCircle(e.X, e.Y)
    End Sub
    ''' <summary>
    ''' Draws a filled red disc straight into the shown bitmap and records x and y as the marked
    ''' point. x and y are used as image pixels unchanged, so they match the clicked spot only when
    ''' the picture is shown unscaled at the origin. Returning Nothing from a Boolean function
    ''' yields False.
    ''' </summary>
    Public Function U_CreateCircle(ByVal x As Integer, ByVal y As Integer) As Boolean
        If Not HasImage() Then Return Nothing
        Try
            Dim My_Bitmap = DirectCast(U_Picture.Image, Bitmap)
            Dim My_Graphics As Graphics = Graphics.FromImage(My_Bitmap)
            _Point_Width = 10
            ' The disc's bounding square has its top-left at (x,y), so the mark extends 10 pixels
            ' right and down from the point.
            My_Graphics.DrawEllipse(System.Drawing.Pens.Red, x, y, _Point_Width, _Point_Width)
            My_Graphics.FillEllipse(System.Drawing.Brushes.Red, x, y, _Point_Width, _Point_Width)
            My_Graphics.Dispose()
            U_Picture.Image = My_Bitmap
            U_Picture.Refresh()
            ' Stored only after drawing succeeds, so a failure leaves the previous point in place.
            _Point_X = x
            _Point_Y = y

        Catch ex As Exception
            Call Common.CLS_Main.ShowError_Handle(ex, True)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Normal mode shows pixels unscaled from the top-left, which is the placement U_CreateCircle's
    ''' coordinates assume.
    ''' </summary>
    Public Sub U_SetNormalMode()
        U_Picture.SizeMode = PictureBoxSizeMode.Normal
        SetMode(PictureBoxSizeMode.Normal, New Object)
        Me.m_StretchImage.Checked = False
        Exit Sub
    End Sub
    Public Function U_Chek_Point(ByVal pShowMessage As Boolean) As Boolean
        ' Uses the -1 marker set at declaration; a warning in right-to-left layout is shown only
        ' when pShowMessage is True.
        If _Point_X = -1 Or _Point_Y = -1 Then
            If pShowMessage = True Then MessageBox.Show("نقطه ایی انتخاب نشده است", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.RtlReading)
            Return (False)
        End If
        Return (True)
    End Function
    ''' <summary>
    ''' Second decoded copy of the file picked in SelectPicture; no other shown method writes to it.
    ''' </summary>
    Public mpic As Image
    Dim _x_mouse As Integer
    Dim _y_mouse As Integer

    ''' <summary>
    ''' Keeps the latest click position for cmd_point_Click.
    ''' </summary>
    Private Sub U_Picture_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles U_Picture.MouseClick
        _x_mouse = e.X
        _y_mouse = e.Y
    End Sub
End Class
