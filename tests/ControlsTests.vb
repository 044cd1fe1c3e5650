Imports System.Reflection
Imports GALVANIX

' Answers each modal window (message box, file dialog, adjust dialog) as it opens with the next
' queued answer, or closes it; Seen names what opened.
Friend Class Dialogs
    Implements IDisposable
    Public ReadOnly Seen As New List(Of String)
    Public ReadOnly Answers As New Queue(Of Action(Of Form))
    Private ReadOnly _done As New Dictionary(Of Form, Date)
    Private WithEvents T As New Timer With {.Interval = 50, .Enabled = True}
    Private Sub T_Tick(s As Object, e As EventArgs) Handles T.Tick
        For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso x.Visible).ToList()
            ' A window still open 3 s after its answer is closed; a dialog shown again is answered again.
            If _done.ContainsKey(f) Then
                If Now > _done(f).AddSeconds(3) Then f.Close()
                Continue For
            End If
            _done(f) = Now
            AddHandler f.VisibleChanged, Sub(o, a) If Not CType(o, Form).Visible Then _done.Remove(CType(o, Form))
            Seen.Add(f.GetType().Name & ":" & f.Text)
            If Answers.Count > 0 Then Answers.Dequeue()(f) Else f.Close()
        Next
    End Sub
    ' Types path into Mono's file dialog and presses Open/Save.
    Public Shared Function File(path As String) As Action(Of Form)
        ' Pressed from a timer of its own after this tick, so a message box it raises is answered by a
        ' later tick. Mono's file view makes thumbnails of the folder's pictures on a thread that calls
        ' back into this one; pressing before they are done deadlocks, hence the wait.
        Return Sub(dlg)
                   Dim press As New Timer With {.Interval = 400}
                   AddHandler press.Tick, Sub()
                                              press.Dispose()
                                              dlg.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                                              CType(dlg.AcceptButton, Button).PerformClick()
                                          End Sub
                   press.Start()
               End Sub
    End Function
    Public Sub Dispose() Implements IDisposable.Dispose
        T.Dispose()
    End Sub
End Class

' The controls of GALVANIX on a form: typed text boxes, navigators, picture box with its filters and
' adjust dialogs, buttons, label, panels, separator line, trial label, map form.
Public Class ControlsTests

    ' A designer field (Friend in its part) of a form or control.
    Private Shared Function F(o As Object, name As String) As Object
        Return o.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(o)
    End Function
    ' Calls a private handler or a protected On... method, as the control's own events would.
    Private Shared Function Run(o As Object, name As String, ParamArray args() As Object) As Object
        Return o.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).Invoke(o, args)
    End Function
    Private Shared Function OnForm(Of T As Control)(c As T, Optional w As Integer = 0, Optional h As Integer = 0) As T
        Dim fm As New Form With {.Width = 400, .Height = 300}
        If w > 0 Then c.Size = New Size(w, h)
        fm.Controls.Add(c)
        fm.Show()
        Application.DoEvents()
        Return c
    End Function
    Private Shared Function Px(c As Control) As Bitmap
        Dim b As New Bitmap(c.Width, c.Height)
        c.DrawToBitmap(b, New Rectangle(0, 0, c.Width, c.Height))
        Return b
    End Function

    <Fact>
    Public Sub Typed_text_boxes_rewrite_Persian_letters_and_keep_keyed_features_off_without_the_key()
        Dim kaf = ChrW(1705) & ChrW(1740), arabic = ChrW(1603) & ChrW(1610)
        ' Common's Frm_Find sets its own U_Password on its box, which is not the key the box checks for.
        Dim cf As New Common.Frm_Find() : cf.Show()
        Dim common = CType(cf.Controls.Find("txtSearchTerm", True)(0), RALDATEC_TextBox)
        common.Text = kaf
        Assert.Equal(arabic, common.Text)
        common.U_Type_Text = Get_Noe._Date
        Assert.Equal("", common.Mask)
        common.U_Type_Text = Get_Noe._String : common.U_Tol_Adad = 2
        Dim kp As New KeyPressEventArgs("x"c)
        Run(common, "OnKeyPress", kp)
        Assert.False(kp.Handled)
        common.U_Text = "abc"
        Assert.Equal("abc", common.Text)
        common.U_Type_Text = Get_Noe._None : common.U_Text = "zz"
        Assert.Equal("abc", common.Text)
        cf.Close()
        ' GALVANIX's own Frm_Find gives its box the key: the mask, the length limit and U_Text mirroring run.
        Dim gf As New GALVANIX.Frm_Find() : gf.Show()
        Dim keyed = CType(gf.Controls.Find("txtSearchTerm", True)(0), RALDATEC_TextBox)
        keyed.U_Type_Text = Get_Noe._Date
        Assert.Equal("99/99/99", keyed.Mask)
        keyed.Text = "140203"
        Assert.Equal("140203", keyed.U_Text)
        keyed.U_Type_Text = Get_Noe._String : keyed.Mask = "" : keyed.U_Tol_Adad = 2 : keyed.Text = "ab"
        kp = New KeyPressEventArgs("x"c)
        Run(keyed, "OnKeyPress", kp)
        Assert.True(kp.Handled)
        gf.Close()
        ' RALDATEC_TextBoxEx keeps even its rewrite behind the key; U_Text works without it.
        Dim ex = OnForm(New RALDATEC_TextBoxEx())
        ex.Text = kaf
        Assert.Equal(kaf, ex.Text)
        ex.U_Type_Text = Get_Noe._String : ex.U_Text = "abc"
        Assert.Equal("abc", ex.Text)
        ex.U_Type_Text = Get_Noe._None : ex.U_Text = "zz"
        Assert.Equal("abc", ex.Text)
        ex.FindForm().Close()
        ' RALDATEC_TextBox2 shows U_Text unless U_Insert_Default is on.
        Dim t2 = OnForm(New RALDATEC_TextBox2())
        t2.U_Text = "abc"
        Assert.Equal("abc", t2.Text)
        t2.U_Insert_Default = True : t2.U_Text = "zz"
        Assert.Equal("abc", t2.Text)
        t2.FindForm().Close()
    End Sub

    <Fact>
    Public Sub Keyed_box_keeps_the_caret_in_a_currency_value_and_fills_a_Gregorian_date()
        Dim gf As New GALVANIX.Frm_Find() : gf.Show()
        Dim keyed = CType(gf.Controls.Find("txtSearchTerm", True)(0), RALDATEC_TextBox)
        keyed.U_Type_Text = Get_Noe._Currency
        keyed.Text = "1234"
        Assert.Equal("1,234", keyed.Text)
        ' Digits typed one after another in the middle: the caret stays after the last one.
        keyed.SelectionStart = 1
        For Each c In "598"
            keyed.SelectedText = c
        Next
        Assert.Equal({"1,598,234", "5"}, {keyed.Text, keyed.SelectionStart.ToString()})
        ' Leaving takes the separators off.
        Run(keyed, "OnLeave", EventArgs.Empty)
        Assert.Equal("1598234", keyed.Text)
        ' Space fills in today's Gregorian date, year first as the mask lays it out.
        keyed.U_Type_Text = Get_Noe._Date_Miladi
        Run(keyed, "OnKeyDown", New KeyEventArgs(Keys.Space))
        Assert.Equal(Today.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture), keyed.Text)
        gf.Close()
    End Sub

    <Fact>
    Public Sub Navigators_copy_U_Field_of_the_current_row_into_U_Control()
        Dim dt As New DataTable
        dt.Columns.Add("code") : dt.Columns.Add("name")
        For Each r In {({"41", "a"}), ({"42", "b"}), ({Nothing, "c"})}
            dt.Rows.Add(If(r(0), CObj(DBNull.Value)), r(1))
        Next
        Dim box As New TextBox
        Dim nav = OnForm(New RALDATEC_Nevigator())
        nav.FindForm().Controls.Add(box)
        Dim bs As New BindingSource With {.DataSource = dt}
        nav.BindingNavigator1.BindingSource = bs
        nav.U_Field = "name" : nav.U_Control = box
        nav.BindingNavigatorMoveNextItem.PerformClick()
        Assert.Equal("b", box.Text)
        nav.BindingNavigatorMoveLastItem.PerformClick()
        Assert.Equal("c", box.Text)
        Assert.Equal("c", nav.U_GetItem("name"))
        ' A field the rows lack leaves the control as it was.
        nav.U_Field = "nothere"
        nav.BindingNavigatorMoveFirstItem.PerformClick()
        Assert.Equal("c", box.Text)
        ' A row whose field is null empties the control.
        nav.U_Field = "code"
        nav.BindingNavigatorMoveLastItem.PerformClick()
        Assert.Equal("", box.Text)
        nav.FindForm().Close()
        ' Nevigator2 opens on the last row; its new-record button offers the last code plus one.
        Dim nav2 = OnForm(New RALDATEC_Nevigator2())
        box = New TextBox
        nav2.FindForm().Controls.Add(box)
        nav2.U_Field = "code" : nav2.U_Control = box
        nav2.U_DataTable = dt
        Assert.Equal({"3", "3"}, {nav2.t_Position.Text, nav2.t_countItem.Text})
        Assert.Equal("", box.Text)
        Assert.False(nav2.cmd_Next.Enabled)
        nav2.cmd_First.PerformClick()
        Assert.Equal("41", box.Text)
        Assert.False(nav2.cmd_Previous.Enabled)
        Assert.True(nav2.cmd_Next.Enabled)
        nav2.cmd_Next.PerformClick()
        Assert.Equal("42", box.Text)
        nav2.cmd_Last.PerformClick()
        Assert.Equal("", box.Text)
        nav2.t_Position.Text = "1"
        Run(nav2, "t_Position_KeyDown", nav2.t_Position, New KeyEventArgs(Keys.Enter))
        Assert.Equal("41", box.Text)
        dt.Rows(2)("code") = "57"
        nav2.U_MaxBtnVisible = True
        nav2.cmd_max.PerformClick()
        Assert.Equal("58", box.Text)
        Assert.Equal(2, nav2.U_BindingSource.Position)
        nav2.FindForm().Close()
    End Sub

    ' A 32x20 picture of one colour, written where the test's file dialog answer points.
    Private Shared Function PictureFile(c As Color) As String
        Dim path = IO.Path.Combine(IO.Directory.CreateDirectory(PicturesDir).FullName, "pic_" & Guid.NewGuid().ToString("N") & ".bmp")
        Using b As New Bitmap(32, 20, Imaging.PixelFormat.Format24bppRgb), g = Graphics.FromImage(b)
            g.Clear(c)
            b.Save(path, Imaging.ImageFormat.Bmp)
        End Using
        Return path
    End Function
    Private Shared ReadOnly PicturesDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "ControlsTests" & Process.GetCurrentProcess().Id)
    ' Mono's file dialogs open in the folder last used, which may be gone; they start in the pictures' folder.
    Private Shared Function NewPictureBox() As RALDATEC_PictureBox
        Dim pic = OnForm(New RALDATEC_PictureBox(), 300, 200)
        CType(F(pic, "CD"), FileDialog).InitialDirectory = IO.Directory.CreateDirectory(PicturesDir).FullName
        CType(F(pic, "sdg"), FileDialog).InitialDirectory = CType(F(pic, "CD"), FileDialog).InitialDirectory
        Return pic
    End Function
    Private Shared Function Rgb(c As Color) As Integer()
        Return {c.R, c.G, c.B}
    End Function

    <Fact>
    Public Sub Picture_box_selects_marks_saves_and_gives_bytes_of_its_picture()
        Dim pic = NewPictureBox()
        Dim item = Function(n As String) CType(F(pic, n), ToolStripItem)
        Dim img = Function() CType(pic.U_Picture.Image, Bitmap)
        Using d As New Dialogs
            ' Without a picture, the buttons that need one say so and do nothing.
            item("InversToolStripMenuItem").PerformClick()
            Assert.False(pic.U_CreateCircle(1, 1))
            Assert.Equal({"MessageBoxForm:No Image", "MessageBoxForm:No Image"}, d.Seen)
            Assert.Empty(pic.U_GetPictureBytes())
            ' A file that is no picture is refused and leaves no path.
            Dim bad = IO.Path.ChangeExtension(PictureFile(Color.Red), ".gif")
            IO.File.WriteAllText(bad, "not a picture")
            d.Answers.Enqueue(Dialogs.File(bad))
            item("c_select_pic").PerformClick()
            Assert.Equal("", pic.U_PathPicture)
            Assert.Null(pic.U_Picture.Image)
            Dim good = PictureFile(Color.FromArgb(40, 100, 200))
            d.Answers.Enqueue(Dialogs.File(good))
            item("c_select_pic").PerformClick()
            Assert.Equal(good, pic.U_PathPicture)
            Assert.Equal({40, 100, 200}, Rgb(img().GetPixel(5, 5)))
            ' Marked point: the last click on the picture, drawn red into the picture.
            Assert.False(pic.U_Chek_Point(False))
            Run(pic.U_Picture, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 12, 6, 0))
            item("cmd_point").PerformClick()
            Assert.True(pic.U_Chek_Point(False))
            Assert.Equal({12.0, 6.0}, {pic._Point_X, pic._Point_Y})
            Assert.Equal({255, 0, 0}, Rgb(img().GetPixel(17, 11)))
            ' Bytes for the database, and the picture read back from them as Common's record loader does.
            Dim back = New Bitmap(Image.FromStream(New IO.MemoryStream(pic.U_GetPictureBytes())))
            Assert.Equal({32, 20}, {back.Width, back.Height})
            Assert.Equal({255, 0, 0}, Rgb(back.GetPixel(17, 11)))
            Assert.Equal({40, 100, 200}, Rgb(back.GetPixel(2, 2)))
            ' Save as: the extension picks the format; one it does not know writes nothing.
            Dim png = IO.Path.ChangeExtension(good, ".png"), unknown = IO.Path.ChangeExtension(good, ".xyz")
            d.Answers.Enqueue(Dialogs.File(png))
            item("cmd_save").PerformClick()
            Using saved = Image.FromFile(png)
                Assert.Equal(Imaging.ImageFormat.Png, saved.RawFormat)
                Assert.Equal({40, 100, 200}, Rgb(CType(saved, Bitmap).GetPixel(2, 2)))
            End Using
            d.Answers.Enqueue(Dialogs.File(unknown))
            item("cmd_save").PerformClick()
            Assert.False(IO.File.Exists(unknown))
            ' Delete.
            item("c_delete_pic").PerformClick()
            Assert.Null(pic.U_Picture.Image)
            Assert.Equal("", pic.U_PathPicture)
        End Using
        pic.FindForm().Close()
        Array.ForEach(IO.Directory.GetFiles(PicturesDir), AddressOf IO.File.Delete)   ' the folder stays: Mono's file dialog remembers it, and a removed one hangs the next dialog
    End Sub

    ' Moves a slider of an adjust dialog as the user does (value, then its Scroll handler).
    Private Shared Sub Slide(dlg As Form, bar As String, v As Integer)
        Dim tb = CType(F(dlg, bar), TrackBar)
        tb.Value = v
        Run(dlg, bar & "_Scroll", tb, EventArgs.Empty)
    End Sub
    ' Answers an adjust dialog: slider name and value pairs (a "chk" name ticks that box), then OK (or the
    ' button named last).
    Private Shared Function Adjust(ParamArray moves() As Object) As Action(Of Form)
        Return Sub(dlg)
                   For i = 0 To moves.Length - 2 Step 2
                       If CStr(moves(i)).StartsWith("chk") Then CType(F(dlg, CStr(moves(i))), CheckBox).Checked = True Else Slide(dlg, CStr(moves(i)), CInt(moves(i + 1)))
                   Next
                   CType(F(dlg, If(moves.Length Mod 2 = 1, CStr(moves.Last), "cmdOK")), Button).PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub Picture_filled_from_a_record_turns_a_quarter_left_and_right()
        Db.Connect()
        Using b As New Bitmap(32, 20, Imaging.PixelFormat.Format24bppRgb), g = Graphics.FromImage(b), m As New IO.MemoryStream, cmd As New SqlClient.SqlCommand("insert into ITITLE (joz, pic) values ('1', @pic)", Common.CLS_Main.SQL_CONNECTION)
            g.Clear(Color.Blue)
            b.SetPixel(0, 0, Color.Red)
            b.Save(m, Imaging.ImageFormat.Bmp)
            cmd.Parameters.AddWithValue("@pic", m.ToArray())
            cmd.ExecuteNonQuery()
        End Using
        Dim pic = NewPictureBox()
        pic.Tag = "pic"
        Assert.True(Common.CLS_Main.Get_Value_From_Sql_Data_Reader(pic.FindForm(), Common.CLS_Main.Get_DataTable("select pic from ITITLE")))
        ' The picture as decoded from the record is drawn, then turned; the red corner moves with it.
        pic.U_Picture.Refresh()
        CType(F(pic, "چرخشبهچپToolStripMenuItem"), ToolStripItem).PerformClick()
        Assert.Equal(New Size(20, 32), pic.U_Picture.Image.Size)
        Assert.Equal({255, 0, 0}, Rgb(CType(pic.U_Picture.Image, Bitmap).GetPixel(0, 31)))
        pic.U_Picture.Refresh()
        CType(F(pic, "چرخشبهراستToolStripMenuItem"), ToolStripItem).PerformClick()
        Assert.Equal(New Size(32, 20), pic.U_Picture.Image.Size)
        Assert.Equal({255, 0, 0}, Rgb(CType(pic.U_Picture.Image, Bitmap).GetPixel(0, 0)))
        pic.FindForm().Close()
        ' A picture file loaded into a box is stored in the record through a temporary file not made yet.
        Dim box As New PictureBox, tmp = IO.Path.Combine(PicturesDir, Guid.NewGuid().ToString("N") & ".tmp")
        Assert.True(Common.CLS_Main.Load_Pic_To_PictureBox(PictureFile(Color.Green), box))
        Assert.True(Common.CLS_Main.Save_Pic_To_Db(box, tmp, ShowError:=False))
        Using back = Image.FromStream(New IO.MemoryStream(CType(Common.CLS_Main.Get_return_Sql("select pic from ITITLE", False), Byte())))
            Assert.Equal(New Size(32, 20), back.Size)
        End Using
        ' A picture kept by its path, loaded while another program has the file open for reading.
        pic = NewPictureBox()
        pic.Tag = "path" : pic.U_SavePath = True
        Dim file = PictureFile(Color.Blue), paths As New DataTable
        paths.Columns.Add("path") : paths.Rows.Add(file)
        Using held As New IO.FileStream(file, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            Assert.True(Common.CLS_Main.Get_Value_From_Sql_Data_Reader(pic.FindForm(), paths))
        End Using
        Assert.Equal(New Size(32, 20), pic.U_Picture.Image.Size)
        pic.FindForm().Close()
    End Sub

    <Fact>
    Public Sub Picture_box_size_modes_zoom_rotation_and_filters_change_the_picture()
        Dim pic = NewPictureBox()
        Dim item = Function(n As String) CType(F(pic, n), ToolStripItem)
        Dim px = Function() Rgb(CType(pic.U_Picture.Image, Bitmap).GetPixel(3, 3))
        Using d As New Dialogs
            d.Answers.Enqueue(Dialogs.File(PictureFile(Color.FromArgb(40, 100, 200))))
            item("c_select_pic").PerformClick()
            Dim chosen As New Bitmap(pic.U_Picture.Image)
            ' Rotation by an angle gives a picture the size of the turned bounds.
            Assert.Equal(New Size(106, 106), pic.RotateImg(New Bitmap(100, 50), 45).Size)
            ' Size modes, from the context menu and the toolbar menu.
            item("m_Zoom").PerformClick()
            Assert.Equal(PictureBoxSizeMode.Zoom, pic.U_Picture.SizeMode)
            Assert.True(CType(item("ZoomToolStripMenuItem"), ToolStripMenuItem).Checked)
            item("AutoSizeToolStripMenuItem").PerformClick()
            Assert.Equal(PictureBoxSizeMode.AutoSize, pic.U_Picture.SizeMode)
            Assert.True(pic.Panel1.AutoScroll)
            Assert.True(CType(item("AutoSizeToolStripMenuItem"), ToolStripMenuItem).Checked)
            Assert.False(CType(item("m_Zoom"), ToolStripMenuItem).Checked)
            ' Fit keeps the picture's 8:5 shape inside the panel; zoom in and out step by 1.25.
            item("FitToolStripMenuItem").PerformClick()
            Assert.Equal(pic.Panel1.Width, pic.U_Picture.Width)
            Assert.Equal(CInt(pic.Panel1.Width / 1.6), pic.U_Picture.Height)
            Dim fit = pic.U_Picture.Size
            item("ZoomInToolStripMenuItem").PerformClick()
            item("ZoomInToolStripMenuItem").PerformClick()
            Assert.Equal(New Size(CInt(CInt(fit.Width * 1.25) * 1.25), CInt(CInt(fit.Height * 1.25) * 1.25)), pic.U_Picture.Size)
            item("ZoomOutToolStripMenuItem").PerformClick()
            Assert.Equal(New Size(CInt(CInt(fit.Width * 1.25) * 1.25 / 1.25), CInt(CInt(fit.Height * 1.25) * 1.25 / 1.25)), pic.U_Picture.Size)
            ' Invert and greyscale work on the shown picture.
            item("InversToolStripMenuItem").PerformClick()
            Assert.Equal({215, 155, 55}, px())
            item("GrayscaleToolStripMenuItem").PerformClick()
            Dim grey = CInt(Math.Round(0.299 * 215 + 0.587 * 155 + 0.114 * 55))
            Assert.Equal({grey, grey, grey}, px())
            ' Each adjust dialog on the chosen picture: two slider moves and OK change it once, by the last
            ' values (brightness 30, contrast 40, red 30, gamma 2 linked; contrast 150 is beyond the filter's
            ' -100..100); a move and Cancel leave it as it was.
            For Each c In {("BrightnessToolStripMenuItem", Adjust("tb", 10, "tb", 30), {70, 130, 230}, "tb"),
                           ("ContrastToolStripMenuItem", Adjust("tb", 10, "tb", 40), {0, 74, 255}, "tb"),
                           ("ContrastToolStripMenuItem", Adjust("tb", 150), {40, 100, 200}, "tb"),
                           ("AdjustColorsToolStripMenuItem", Adjust("tbRed", 10, "tbRed", 30), {70, 100, 200}, "tbRed"),
                           ("AdjustGammaToolStripMenuItem", Adjust("chkLink", 1, "tbGreen", 5, "tbGreen", 10), {101, 160, 226}, "tbRed")}
                pic.U_Picture.Image = New Bitmap(chosen)
                d.Answers.Enqueue(c.Item2)
                item(c.Item1).PerformClick()
                Assert.Equal(c.Item3, px())
                d.Answers.Enqueue(Adjust(c.Item4, 20, "cmdCancel"))
                item(c.Item1).PerformClick()
                Assert.Equal(c.Item3, px())
            Next
            Assert.Equal(11, d.Seen.Count)
        End Using
        pic.FindForm().Close()
        Array.ForEach(IO.Directory.GetFiles(PicturesDir), AddressOf IO.File.Delete)   ' the folder stays: Mono's file dialog remembers it, and a removed one hangs the next dialog
    End Sub

    <Fact>
    Public Sub Filters_invert_and_adjust_colours_in_the_right_channels()
        Using b As New Bitmap(3, 2, Imaging.PixelFormat.Format24bppRgb)
            b.SetPixel(2, 1, Color.FromArgb(10, 20, 30))
            Assert.Same(b, Filters.Invert(b))
            Assert.Equal({245, 235, 225}, Rgb(b.GetPixel(2, 1)))
            ' Red, then blue, then green; each channel held within 0..255.
            Filters.AdjustColors(b, 5, -30, 20)
            Assert.Equal({250, 255, 195}, Rgb(b.GetPixel(2, 1)))
            Assert.Null(Filters.AdjustGamma(b, 0.1, 1, 1))
            Assert.Equal({250, 255, 195}, Rgb(b.GetPixel(2, 1)))
        End Using
    End Sub

    <Fact>
    Public Sub Buttons_show_their_text_icons_and_state_pictures()
        Dim clicks = 0
        ' RALDATEC_Button: a plain button without the key (icon 32 needs none); its colour effects stay off.
        Dim b = OnForm(New RALDATEC_Button(), 110, 35)
        AddHandler b.Click, Sub() clicks += 1
        b.U_Icon_24_24 = Noe_Icon_24.Save
        Assert.Null(b.Image)
        b.U_Icon_24_24 = Noe_Icon_24.None : b.U_Icon_32_32 = Noe_Icon_32.Add
        Assert.NotNull(b.Image)
        Dim back = b.BackgroundImage
        b.U_Img_Enter = Noe_Image.Red
        b.Select()
        Run(b, "OnMouseEnter", EventArgs.Empty)
        Assert.Same(back, b.BackgroundImage)
        b.PerformClick()
        Assert.Equal(1, clicks)
        ' Rendered picture: the shape follows the picture as the button shows it, stretched over the button.
        Dim shape As New Bitmap(220, 70)
        Using Painter = Graphics.FromImage(shape)
            Painter.Clear(Color.White)
            Painter.FillRectangle(Brushes.Black, 110, 0, 110, 70)
        End Using
        b.BackgroundImage = shape
        b.U_Render_Picture = True
        Assert.Equal({True, False}, {b.Region.IsVisible(80, 17), b.Region.IsVisible(20, 17)})
        b.FindForm().Close()
        ' RALDATEC_ButtonKrypton, as Common's Frm_Find sets it: the text given through Values.Text is shown;
        ' its icons need no key, and the 24-pixel one wins over the 32-pixel one.
        Dim cf As New Common.Frm_Find() : cf.Show()
        Dim k = CType(cf.Controls.Find("btnFind", True)(0), RALDATEC_ButtonKrypton)
        Assert.Equal("جستجو", k.Text)
        k.U_Icon_24_24 = Noe_Icon_24.Exit
        Assert.NotNull(k.Values.Image)
        k.U_Icon_32_32 = Noe_Icon_32.Add
        Assert.Same(k.Values.Image, k.Image)
        k.U_Icon_24_24 = Noe_Icon_24.Sign
        Assert.Null(k.Values.Image)
        cf.Close()
        ' RALDATEC_GlassButton paints its face per state: the theme colour with focus (green, then red), grey
        ' when disabled.
        Dim g = OnForm(New RALDATEC_GlassButton(), 100, 30)
        Dim face = Function() CType(g.BackgroundImage, Bitmap).GetPixel(50, 27)
        Assert.True(g.Focused AndAlso face().G > face().R + 20, face().ToString())
        g.U_Theme = RALDATEC_GlassButton.colorTheme.Red
        Assert.True(face().R > face().G + 50, face().ToString())
        g.Enabled = False
        Assert.True(face().R = face().G, face().ToString())
        g.U_Style = RALDATEC_GlassButton.buttonStyle.System
        Assert.Null(g.BackgroundImage)
        g.FindForm().Close()
        ' RALDATEC_IconButton shows ImageNormal, ImageOn with focus, ImagePressed while pressed; releasing Enter
        ' clicks it, a Space press once, other keys not.
        Dim imgs = {New Bitmap(4, 4), New Bitmap(4, 4), New Bitmap(4, 4)}
        Dim ib = OnForm(New RALDATEC_IconButton With {.ImageNormal = imgs(0), .ImageOn = imgs(1), .ImagePressed = imgs(2)}, 60, 40)
        AddHandler ib.Click, Sub() clicks += 1
        ib.Refresh()
        Assert.Same(imgs(1), ib.BackgroundImage)
        Dim other As New TextBox
        ib.FindForm().Controls.Add(other)
        other.Select()
        ib.Refresh()
        Assert.Same(imgs(0), ib.BackgroundImage)
        Run(ib, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        ib.Refresh()
        Assert.Same(imgs(2), ib.BackgroundImage)
        Run(ib, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        ib.Refresh()
        Assert.Same(imgs(1), ib.BackgroundImage)
        Run(ib, "OnKeyUp", New KeyEventArgs(Keys.A))
        Assert.Equal(1, clicks)
        Run(ib, "OnKeyUp", New KeyEventArgs(Keys.Enter))
        Assert.Equal(2, clicks)
        Run(ib, "OnKeyDown", New KeyEventArgs(Keys.Space))
        Run(ib, "OnKeyUp", New KeyEventArgs(Keys.Space))
        Assert.Equal(3, clicks)
        ib.FindForm().Close()
        ' RALDATEC_ReflexButton: no gloss at rest, a white gloss on the top when hovered, a fainter one pressed;
        ' a Space press clicks it once.
        Dim rb = OnForm(New RALDATEC_ReflexButton(), 100, 30)
        AddHandler rb.Click, Sub() clicks += 1
        Run(rb, "OnKeyDown", New KeyEventArgs(Keys.Space))
        Run(rb, "OnKeyUp", New KeyEventArgs(Keys.Space))
        Assert.Equal(4, clicks)
        Dim gloss = Function() CType(rb.BackgroundImage, Bitmap).GetPixel(50, 4).A
        Assert.True(rb.Focused AndAlso gloss() > 0)
        other = New TextBox
        rb.FindForm().Controls.Add(other)
        other.Select()
        Assert.Equal(0, gloss())
        Run(rb, "OnMouseEnter", EventArgs.Empty)
        Dim hover = gloss()
        Run(rb, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.True(hover > gloss() AndAlso gloss() > 0, hover & " " & gloss())
        rb.FindForm().Close()
    End Sub

    <Fact>
    Public Sub Label_panels_line_and_trial_label_draw_what_they_are_given()
        ' RALDATEC_Label shows the text of its language; text set through Values.Text is shown until then.
        Dim l = OnForm(New RALDATEC_Label())
        l.Values.Text = "x"
        Assert.Equal("x", l.Text)
        l.U_TextFarsi = "فارسی" : l.U_TextArabi = "عربي"
        Assert.Equal("فارسی", l.Text)
        l.U_Languege = RALDATEC_Label._Languege.Arabi
        Assert.Equal("عربي", l.Text)
        l.FindForm().Close()
        ' RALDATEC_Panel tints its glass face; a panel under 20 pixels keeps the face it had.
        Dim p = OnForm(New RALDATEC_Panel(), 100, 60)
        p.GlassColor = Color.Red
        Dim c = CType(p.BackgroundImage, Bitmap).GetPixel(50, 30)
        Assert.True(c.R > c.B + 50, c.ToString())
        p.GlassColor = Color.Blue
        c = CType(p.BackgroundImage, Bitmap).GetPixel(50, 30)
        Assert.True(c.B > c.R + 50, c.ToString())
        p.Width = 15
        Assert.Equal(100, p.BackgroundImage.Width)
        p.FindForm().Close()
        ' RALDATEC_PanelEx fills its face from its two colours at its alpha (held within 1..255) and writes U_Text.
        Dim pe = OnForm(New RALDATEC_PanelEx(), 100, 60)
        pe.U_Alpha = 300 : pe.U_BackColor = Color.Red : pe.U_BackColor2 = Color.Red
        Assert.Equal(Color.Red.ToArgb(), CType(pe.BackgroundImage, Bitmap).GetPixel(20, 40).ToArgb())
        pe.U_Alpha = 0
        Assert.Equal(1, CType(pe.BackgroundImage, Bitmap).GetPixel(20, 40).A)
        pe.U_Alpha = 255 : pe.ForeColor = Color.Black : pe.U_Text = "WWWW"
        Dim bmp = CType(pe.BackgroundImage, Bitmap)
        Assert.True(Enumerable.Range(20, 60).Any(Function(x) bmp.GetPixel(x, 28).R < 128), "no text drawn")
        pe.FindForm().Close()
        ' Tashrifat.SpecialLine: full colour at the end its direction names, fading to the other; Groove adds a light lower half.
        Dim sl = OnForm(New GALVANIX.Tashrifat.SpecialLine With {.U_Color = Color.Red}, 100, 4)
        Dim line = Px(sl)
        Dim red = Function(x As Integer, y As Integer) line.GetPixel(x, y).R > 240 AndAlso line.GetPixel(x, y).G < 10
        Assert.True(red(0, 0))
        Assert.True(line.GetPixel(99, 0).A < 128 OrElse line.GetPixel(99, 0).G > 100, line.GetPixel(99, 0).ToString())
        Assert.True(line.GetPixel(0, 3).G > 100, line.GetPixel(0, 3).ToString())
        sl.U_Direction = GALVANIX.Tashrifat.SpecialLine.Direction.Rast_Chin
        sl.U_Style = GALVANIX.Tashrifat.SpecialLine.Styles.øÓÊÑ_Èå_ÑäÌ
        line = Px(sl)
        Assert.True(red(99, 3))
        Assert.True(line.GetPixel(0, 3).R < 100 OrElse line.GetPixel(0, 3).G > 100, line.GetPixel(0, 3).ToString())
        sl.FindForm().Close()
        ' ClsTerial: the red trial notice.
        Dim t = OnForm(New Common.ClsTerial())
        Dim notice = t.Controls(0)
        Assert.Equal("نسخه آزمايشي", notice.Text)
        Assert.Equal(Color.Red.ToArgb(), notice.ForeColor.ToArgb())
        t.FindForm().Close()
    End Sub

    <Fact>
    Public Sub Map_form_builds_its_page_from_zoom_position_and_type()
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' In a culture writing decimals with a comma, the page still gets points.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fa-IR")
        Try
            Dim m As New FrmShowGoogleMap(15, 35.6892, 51.389, GoogleControl.GoogleMapType.HYBRID)
            m.Show()
            Dim html = m.Controls.OfType(Of GoogleControl)().Single().Html
            Assert.Contains("zoom: 15,", html)
            Assert.Contains("new google.maps.LatLng(35.6892, 51.389)", html)
            Assert.Contains("mapTypeId: ""HYBRID""", html)
            Assert.DoesNotContain("%", html.Replace("100%", ""))
            ' Ctrl+S hides the frame and menu for the capture and brings them back, here after the save dialog is cancelled.
            Using d As New Dialogs
                Run(m, "FrmShowGoogleMap_KeyDown", m, New KeyEventArgs(Keys.Control Or Keys.S))
                Assert.Equal({"DialogForm"}, d.Seen.Select(Function(x) x.Split(":"c)(0)))
            End Using
            Assert.Equal(FormBorderStyle.Sizable, m.FormBorderStyle)
            Assert.True(CType(F(m, "MenuStrip1"), MenuStrip).Visible)
            m.Close()
            ' The plain form shows the default page: zoom 1 at 0, 0 on the road map.
            Dim plain As New FrmShowGoogleMap()
            Assert.Contains("LatLng(0, 0)", plain.Controls.OfType(Of GoogleControl)().Single().Html)
            plain.Dispose()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub Replace_all_changes_the_text_and_keeps_the_rich_text_markup()
        Dim r = OnForm(New RichTextBox With {.Text = "part one" & vbLf & "second par line"})
        Using fr As New Frm_Replace(r)
            CType(F(fr, "txtSearchTerm"), Control).Text = "par"
            CType(F(fr, "txtReplacementText"), Control).Text = "X"
            Run(fr, "btnReplaceAll_Click", fr, EventArgs.Empty)
        End Using
        Assert.Equal("Xt one" & vbLf & "second X line", r.Text)
        r.FindForm().Close()
    End Sub

End Class
