Imports System.Reflection
Imports Common
Imports Common.CLS_Main

' RSS reader, update check and download, update page, help, INI settings, licence check, date/number/text helpers.
Public Class MiscTests

    ''' <summary>
    ''' While alive, closes each modal window the code opens (its messages and error dialogs) and
    ''' keeps "caption|message" of each; Mono's file dialog gets SaveAs typed in and Save pressed.
    ''' </summary>
    Private NotInheritable Class Modals
        Implements IDisposable
        Public ReadOnly Seen As New List(Of String)
        Public SaveAs As String
        Public Answer As String
        Public Leave As String   ' the caption of a window that closes itself: recorded, left open
        Private ReadOnly Done As New HashSet(Of Form)
        Private WithEvents T As New Timer With {.Interval = 20}
        Sub New()
            T.Start()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            T.Dispose()
        End Sub
        Private Shared Function AllText(C As Control) As String
            Return C.Text & String.Concat(C.Controls.Cast(Of Control).Select(Function(K) "|" & AllText(K)))
        End Function
        Private Sub T_Tick(sender As Object, e As EventArgs) Handles T.Tick
            For Each F In Application.OpenForms.Cast(Of Form).Where(Function(X) X.Modal AndAlso Not Done.Contains(X)).ToList
                Done.Add(F)
                If Leave IsNot Nothing AndAlso F.Text = Leave Then Seen.Add(F.Text) : Continue For
                If F.GetType.Name = "DialogForm" AndAlso SaveAs IsNot Nothing Then
                    F.Controls.OfType(Of ComboBox).Where(Function(X) X.GetType Is GetType(ComboBox)).OrderBy(Function(X) X.TabIndex).First.Text = SaveAs
                    F.Controls.OfType(Of Button).First(Function(X) X.Text = "Save").PerformClick()
                    Continue For
                End If
                If Answer IsNot Nothing AndAlso F.Controls.OfType(Of TextBox).Any Then
                    F.Controls.OfType(Of TextBox).First.Text = Answer
                    F.AcceptButton.PerformClick()
                    Continue For
                End If
                Dim Box = F.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Seen.Add(If(Box Is Nothing, AllText(F), F.Text & "|" & CStr(Box.GetValue(F))))
                F.Close()
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Serves Files (path to bytes) on 127.0.0.1 for at most 20 requests; disposing stops it.
    ''' </summary>
    Private NotInheritable Class Server
        Implements IDisposable
        Public ReadOnly Url As String = "http://127.0.0.1:" & FreePort() & "/"
        Private ReadOnly L As New Net.HttpListener
        Sub New(Files As Dictionary(Of String, Byte()))
            L.Prefixes.Add(Url)
            L.Start()
            Dim Th As New Threading.Thread(
                Sub()
                    Try
                        For I = 1 To 20
                            Dim C = L.GetContext(), B As Byte() = Nothing
                            Try
                                Threading.Thread.Sleep(300)   ' a remote server's answer takes a while
                                If Files.TryGetValue(C.Request.Url.AbsolutePath, B) Then
                                    C.Response.ContentLength64 = B.Length
                                    ' In pieces with pauses, so that a large file takes a while (its progress window stays to be seen).
                                    For P = 0 To B.Length - 1 Step 1000000
                                        C.Response.OutputStream.Write(B, P, Math.Min(1000000, B.Length - P))
                                        Threading.Thread.Sleep(20)
                                    Next
                                Else
                                    C.Response.StatusCode = 404
                                End If
                                C.Response.Close()
                            Catch ' the client left before the whole file (UpdateNeed reads only the length)
                            End Try
                        Next
                        L.Close()
                    Catch ' closed
                    End Try
                End Sub) With {.IsBackground = True}
            Th.Start()
        End Sub
        Public Shared Function FreePort() As Integer
            Dim T As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            T.Start()
            FreePort = CType(T.LocalEndpoint, Net.IPEndPoint).Port
            T.Stop()
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
            L.Close()
        End Sub
    End Class

    <Fact>
    Public Sub RSS_Go_loads_feed_titles_with_links_and_a_dead_address_leaves_tree_empty()
        Dim Feed = Text.Encoding.UTF8.GetBytes("<?xml version=""1.0""?><rss><channel><title>T</title>" &
            "<item><title> One" & vbLf & "</title><link>http://a/1</link></item><item><title>Two</title><link>http://a/2</link></item></channel></rss>")
        Using M As New Modals, S As New Server(New Dictionary(Of String, Byte()) From {{"/feed.xml", Feed}}), F As New Frm_RSS
            Dim Bar = CType(F.Controls.Find("toolStrip1", True)(0), ToolStrip), Tree = CType(F.Controls.Find("TR1", True)(0), TreeView)
            Bar.Items("tsRssLocation").Text = S.Url & "feed.xml"
            Bar.Items("tsRssGo").PerformClick()
            Assert.Equal({"One", "Two"}, Tree.Nodes.Cast(Of TreeNode).Select(Function(N) N.Text))
            Assert.Equal("http://a/2", Tree.Nodes(1).Nodes(0).Text)
            Assert.Empty(M.Seen)
            Bar.Items("tsRssLocation").Text = "http://127.0.0.1:" & Server.FreePort() & "/feed.xml"
            Bar.Items("tsRssGo").PerformClick()
            Assert.Equal(0, Tree.Nodes.Count)
            Assert.Single(M.Seen)   ' the error dialog of ShowError_Handle
        End Using
    End Sub

    <Fact>
    Public Sub RSS_feeds_are_added_to_T_CODING_listed_and_deleted()
        Db.Connect()
        Using M As New Modals With {.Answer = "http://a/f'1"}, F As New Frm_RSS
            Dim Bar = CType(F.Controls.Find("toolStrip1", True)(0), ToolStrip), Feeds = CType(Bar.Items("tsCboFeeds"), ToolStripComboBox)
            F.InsertItem()
            M.Answer = "  "
            F.InsertItem()
            Assert.Equal({"http://a/f'1"}, Feeds.Items.Cast(Of String))
            Assert.Equal(CStr(Noe_Record.RSS.GetHashCode), Get_return_Sql("select noe from T_CODING where name1 = 'http://a/f''1'"))
            ' Ctrl+Delete on the list (its question closed, not answered No): the last feed leaves T_CODING and the list.
            Feeds.SelectedIndex = 0
            F.GetType.GetMethod("tsCboFeeds_KeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F, {Feeds, New KeyEventArgs(Keys.Control Or Keys.Delete)})
            Assert.Empty(Feeds.Items)
            Assert.Equal("0", Get_return_Sql("select count(*) from T_CODING where noe = " & Noe_Record.RSS.GetHashCode & " and deleted = 0"))
        End Using
    End Sub

    <Fact>
    Public Sub Licence_Is_Run_refuses_an_empty_and_a_tampered_syslock()
        Db.Connect()
        Using M As New Modals
            Assert.False(Is_Run())
            Run_Sql("insert into syslock (r, l, cn, cntr, x, p1) values ('r', 'l', 'cn', 'cntr', 5, 'p1')", True, True)
            Assert.False(Is_Run())
            Assert.Single(M.Seen)   ' the tampering message
            Assert.Equal("cntr", Get_return_Sql("select cntr from syslock"))
        End Using
    End Sub

    <Fact>
    Public Sub Update_downloads_a_larger_served_file_with_its_progress_window_and_a_dead_address_takes_the_error_paths()
        ' In a folder of its own: Mono's file dialog lists (and draws) what the folder holds.
        Dim Dir = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString("N"))).FullName
        Dim Old = IO.Path.Combine(Dir, "old.exe"), Dest = Old & ".new", NewExe(16000000) As Byte
        Call New Random(1).NextBytes(NewExe)
        IO.File.WriteAllText(Old, "old")
        Using M As New Modals With {.SaveAs = Dest, .Leave = "Downloading"}, S As New Server(New Dictionary(Of String, Byte()) From {{"/new.exe", NewExe}})
            [Update].OldFile = Old
            [Update].NewFile = S.Url & "new.exe"
            [Update].PathToSaveFile = Nothing
            Assert.True([Update].PathIsWeb([Update].NewFile))
            Assert.True([Update].UpdateNeed())
            ' Also on a machine behind UTC, where the missing file's creation time falls in the year 1600.
            Dim Tz = Environment.GetEnvironmentVariable("TZ")
            Environment.SetEnvironmentVariable("TZ", "America/New_York") : TimeZoneInfo.ClearCachedData()
            Try
                Assert.True([Update].UpdateNeed())
            Finally
                Environment.SetEnvironmentVariable("TZ", Tz) : TimeZoneInfo.ClearCachedData()
            End Try
            Assert.Equal(NewExe.Length, [Update].NewFileLength)
            Assert.Empty(M.Seen)
            Assert.True([Update].Do_Update([Update].NewFile))
            Assert.Equal(Dest, [Update].PathToSaveFile)
            Assert.True(NewExe.SequenceEqual(IO.File.ReadAllBytes(Dest)))
            Assert.Equal({"Downloading", "...|دانلود با موفقیت انجام شد"}, M.Seen)   ' the progress window, closed by itself, then the code's message
            Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(F) F.Text = "Downloading")
            M.Seen.Clear()
            [Update].PathToSaveFile = Nothing   ' Do_Update downloads once per chosen path
            M.SaveAs = Old & ".dead"
            [Update].NewFile = "http://127.0.0.1:" & Server.FreePort() & "/new.exe"
            Assert.False([Update].Do_Update([Update].NewFile))
            Assert.StartsWith("Aborted|دانلود قطع شد", M.Seen.Last)
            Assert.False([Update].UpdateNeed())
            Assert.StartsWith("Error|An error occurred while downloading file", M.Seen.Last)
        End Using
        Array.ForEach(IO.Directory.GetFiles(Dir), AddressOf IO.File.Delete)   ' the folder stays: Mono's file dialog remembers it, and a removed one hangs the next dialog
    End Sub

    <Fact>
    Public Sub Update_page_opens_and_hands_its_address_to_Explorer()
        Dim Log = IO.Path.Combine(Db.Root, "out", "explorer.log"), Url = "http://127.0.0.1:1/update?v=" & Guid.NewGuid.ToString("N")
        Using F As New Frm_Update(Url)
            F.Show()
            For I = 1 To 100
                If IO.File.Exists(Log) AndAlso IO.File.ReadAllLines(Log).Contains(Url) Then Exit For
                Threading.Thread.Sleep(50)
            Next
            Assert.Contains(Url, IO.File.ReadAllLines(Log))
        End Using
    End Sub

    <Fact>
    Public Sub Help_looks_for_module_chm_beside_program_and_says_when_missing()
        Dim Dir = IO.Path.GetDirectoryName(GetType(CLS_Main).Assembly.Location), Chm = IO.Path.Combine(Dir, "HelpTestMod.chm")
        IO.File.Delete(Chm)
        Using M As New Modals
            Dim H As New Frm_Help With {.Tag = "HelpTestMod|Frm_X|x.dll"}
            H.Show()
            Assert.True(H.IsDisposed)
            Assert.Equal("|فایل زیر پیدا نشد" & vbCr & vbCr & Dir & "\HelpTestMod.chm", M.Seen.Single)
            IO.File.WriteAllText(Chm, "")
            Call New Frm_Help With {.Tag = "HelpTestMod"}.Show()   ' found: Help.ShowHelp (does nothing under Mono)
            Assert.Single(M.Seen)
        End Using
        IO.File.Delete(Chm)
    End Sub

    <Fact>
    Public Sub INI_write_then_read_round_trips_keys_in_two_sections_and_a_missing_key_gives_the_default()
        ' Named as the code names it ("...\Setting.ini", which MONO_IOMAP maps); Write_INI_File writes beside the program unless the file exists.
        Dim Dir = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString("N"))).FullName
        Dim Ini = Dir & "\Setting.ini", V As String = ""
        IO.File.WriteAllText(IO.Path.Combine(Dir, "Setting.ini"), "")
        Using M As New Modals
            Assert.True(Write_INI_File(Noe_Part_INI.DataBase, Noe_Key_INI.Server, "127.0.0.1", Ini))
            Assert.True(Write_INI_File(Noe_Part_INI.Info, Noe_Key_INI.Name_Noe, "Galvan", Ini))
            Assert.True(Write_INI_File(Noe_Part_INI.DataBase, Noe_Key_INI.Server, "127.0.0.1,1433", Ini))
            Assert.True(Read_INI_File(Noe_Part_INI.DataBase, Noe_Key_INI.Server, V, Ini))
            Assert.Equal("127.0.0.1,1433", V)
            Assert.True(Read_INI_File(Noe_Part_INI.Info, Noe_Key_INI.Name_Noe, V, Ini))
            Assert.Equal("Galvan", V)
            Assert.True(Read_INI_File(Noe_Part_INI.Info, Noe_Key_INI.Server, V, Ini, "none"))
            Assert.Equal("none", V)
            Assert.Empty(M.Seen)
        End Using
        IO.Directory.Delete(Dir, True)
    End Sub

    <Fact>
    Public Sub Licence_C_L_3_refuses_unlicensed_and_missing_Setting_ini()
        Dim Ini = IO.Path.GetTempFileName()
        IO.File.WriteAllText(Ini, "[Lock]" & vbCrLf & "Key=1234-ABCDWD-123" & vbCrLf & "Serial=0" & vbCrLf & "Chek_Sum=0" & vbCrLf)
        Using M As New Modals
            Assert.False(C_L_3(Ini & ".none", Noe_HashMethod.MD5))
            Assert.Empty(M.Seen)
            Assert.False(C_L_3(Ini, Noe_HashMethod.MD5))
            Assert.Equal("قفل نرم افزار S |بروز خطای داخلی در اجرای برنامه", M.Seen.Single)   ' the serial read from the file is refused
            Assert.False(Lock.ExistProgram(Noe_Program.MSA, False))
        End Using
        IO.File.Delete(Ini)
    End Sub

    <Fact>
    Public Sub Jalali_date_helpers_of_both_parts()
        Dim Pc As New Globalization.PersianCalendar, D = Now
        Dim Today = Pc.GetYear(D) & "/" & Pc.GetMonth(D).ToString("00") & "/" & Pc.GetDayOfMonth(D).ToString("00")
        Assert.Equal(Today, f_date(False, True))
        Assert.Equal(Today, CLS_Main.Date.GetDateShamsi(False, True, True))
        Assert.Equal(Today.Substring(2), GALVANIX.CLS_FUNCTIONS.f_date(False))
        Assert.Equal(GALVANIX.CLS_FUNCTIONS.d_o_w(Weekday(D, FirstDayOfWeek.Sunday)) & Today, GALVANIX.CLS_FUNCTIONS.f_date(True, True))
        Assert.Matches("^\d\d:\d\d:\d\d$", CLS_Main.Date.Gettime(True, False))
        For Each Check As Func(Of String, Boolean) In {Function(S) is_date(S), Function(S) GALVANIX.CLS_FUNCTIONS.is_date(S), Function(S) GALVANIX.CLS_F1.is_date(S)}
            Assert.True(Check("05/06/31") And Check("05/12/30") And Check("  /  /  "))
            Assert.False(Check("05/13/01") Or Check("05/07/31") Or Check("05/00/10") Or Check("00/01/01"))
        Next
        Assert.True(IS_FREE_DATE("  /  /  "))
        Assert.Equal("05/01/03", SET_OK_DATE(" 5/ 1/ 3"))
        Assert.Equal("", SET_OK_DATE("05/13/03"))
        ' The date check on a box, called late-bound as the grid's date cell calls it: an impossible date is
        ' refused after its message, a valid one kept and padded, in a masked box and in a plain one.
        Using M As New Modals
            For Each Box As Object In {New MaskedTextBox, New TextBox}
                Box.Text = "05/13/01"
                Assert.False(GALVANIX.CLS_FUNCTIONS.Chek_Date(Box, False))
                Box.Text = " 5/ 1/ 3"
                Assert.True(GALVANIX.CLS_FUNCTIONS.Chek_Date(Box, False))
                Assert.Equal("05/01/03", Box.Text)
            Next
            Assert.Equal(2, M.Seen.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Number_and_text_helpers_of_both_parts()
        For Each Fmt As Func(Of String, String) In {Function(S) MyFormat(S), Function(S) GALVANIX.CLS_FUNCTIONS.MyFormat(S), Function(S) GALVANIX.CLS_F1.MyFormat(S)}
            Assert.Equal({"1,234,567", "1,234,568", ""}, {Fmt("1234567"), Fmt("1,234,567.6"), Fmt("abc")})
        Next
        ' Amounts in words: an amount's fraction is dropped, not spelled as more digits.
        For Each Words As Func(Of String, String) In {Function(S) FZS(S), Function(S) GALVANIX.CLS_F1.FZS(S)}
            Assert.Equal({Words("1"), Words("250")}, {Words("1.5"), Words("250.75")})
        Next
        Assert.Equal({"1234567", "1234567", "1234567"}, {MyVal("1,234,567"), GALVANIX.CLS_FUNCTIONS.MyVal("1,234,567"), GALVANIX.CLS_F1.MyVal("1,234,567")})
        ' A cell's number cut to its integer and decimal widths, also when the integer part fills the width.
        Assert.Equal({"123.60", "12.50"}, {GALVANIX.CLS_FUNCTIONS.MyFormat_Ashar("12345.6", 3, 2), GALVANIX.CLS_FUNCTIONS.MyFormat_Ashar("12.5", 3, 2)})
        ' Key filters: True = key swallowed. Common's drops "." and "-", GALVANIX's CLS_FUNCTIONS lets them through.
        Dim Keys = Function(F As Func(Of KeyPressEventArgs, Object)) String.Concat("5a.".Select(Function(C) If(CBool(F(New KeyPressEventArgs(C))), "1", "0")))
        Assert.Equal("011", Keys(Function(E) Is_number(E)))
        Assert.Equal("010", Keys(Function(E) GALVANIX.CLS_FUNCTIONS.Is_number(E)))
        Assert.Equal("011", Keys(Function(E) GALVANIX.CLS_F1.Is_number(E)))
        Dim GKey = GetType(GALVANIX.CLS_FUNCTIONS).Assembly.GetType("GALVANIX.Module1").GetMethod("Fun_Get_Key")
        Assert.Equal({"25", "", "Mod", "25"}, {Fun_Get_Key(1, "10-25-300"), Fun_Get_Key(3, "10-25-300"), Fun_Get_Key(0, "Mod|Frm", "|"), GKey.Invoke(Nothing, {1, "10-25-300", "-"})})
        Assert.Equal({3, 2}, {Fun_Get_Tedad_Level2("10-25-300"), Fun_Get_Tedad_Level2("Mod|Frm", "|")})
        Assert.Equal({"0-MD5", "1-SHA1", "2-SHA384"}, GetEnumName(GetType(Noe_HashMethod), Noe_GetEnumName.نام_و_مقدار).Cast(Of String))
    End Sub

    <Fact>
    Public Sub Key_code_number_filter_takes_Backspace_and_edits_before_full_decimals()
        Using F As New Form
            Dim T As New TextBox With {.Text = "1.25"}
            F.Controls.Add(T)
            ' Backspace selects the whole text (which it then deletes) and passes.
            Assert.Equal(8S, Is_number(T, 2, 8))
            Assert.Equal(4, T.SelectionLength)
            ' Two decimals are full: a digit before the point passes, one after it is refused.
            T.SelectionLength = 0 : T.SelectionStart = 0
            Assert.Equal(CShort(AscW("7"c)), Is_number(T, 2, AscW("7"c)))
            T.SelectionStart = 4
            Assert.Equal(0S, Is_number(T, 2, AscW("7"c)))
        End Using
    End Sub

    <Fact>
    Public Sub Grid_number_filter_takes_digits_of_a_value_with_separators_and_decimals()
        ' A grid cell tagged N2 edits "1,234,567.5": a second decimal and a digit in the integer part pass.
        Using F As New Form
            Dim T As New ComponentFactory.Krypton.Toolkit.KryptonDataGridViewMaskedTextBoxEditingControl With {.Text = "1,234,567.5"}
            F.Controls.Add(T)
            T.SelectionStart = T.Text.Length
            Assert.Equal("1", Is_numberMask(T, 15, 2, "1"c, False))
            T.SelectionStart = 1
            Assert.Equal("1", Is_numberMask(T, 15, 2, "1"c, False))
            ' "12.5": the integer part is limited by the 15 digits, not by the 2 decimals.
            T.Text = "12.5" : T.SelectionStart = 0
            Assert.Equal("1", Is_numberMask(T, 15, 2, "1"c, False))
        End Using
    End Sub

    <Fact>
    Public Sub Password_hash_and_IsNumeric_with_allowed_characters()
        Dim Enc = Function(Text As String, Pass As String) CLSHash.Encrypt(Text, Pass, "s@1tValue", "SHA1", 2, "@1B2c3D4e5F6g7H8", 256)
        Assert.Equal(Enc("secret", "Pas5pr@se"), Enc("secret", "Pas5pr@se"))
        Assert.NotEqual(Enc("secret", "Pas5pr@se"), Enc("secret", "other"))
        Assert.NotEqual(Enc("secret", "Pas5pr@se"), Enc("secret2", "Pas5pr@se"))
        Assert.True(CLS_Main.IsNumeric("12-3", "1234567890-. "))
        Assert.False(CLS_Main.IsNumeric("12a", "1234567890-. "))
        Assert.False(CLS_Main.IsNumeric("", "1234567890-. "))
    End Sub

End Class
