''' <summary>One test for each job of the program, through Form1 as the program builds it.</summary>
Public Class JobTests

    <Fact>
    Sub StartOpensTheMainWindow()
        Dim title As String = ""
        ' MyApplication.Main runs the message loop and does not return until its main window
        ' closes. This timer ticks inside that loop every 300 ms, which is how the test can read
        ' the window's title and then end the run.
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               Dim main As Form1 = Application.OpenForms.OfType(Of Form1).FirstOrDefault(Function(m) m.Visible)
                               ' Ticks that come before a visible Form1 exists do nothing, and the
                               ' timer keeps polling.
                               If main Is Nothing Then Return
                               t.Stop()
                               title = main.Text
                               ' Closing the main window ends the loop, so Main returns and the
                               ' assert can run.
                               main.Close()
                           End Sub
        t.Start()
        Global.WindowsApplication1.My.MyApplication.Main({})
        Assert.Equal("簡易写真編集ソフト", title)
    End Sub

    <Fact>
    Sub OpenShowsTheChosenFileAtScaleOne()
        ' NewPath makes a fresh, empty folder, so the two pictures moved into it are the only
        ' files the dialog can list.
        Dim folder As String = IO.Path.GetDirectoryName(NewPath(""))
        Dim png As String = IO.Path.Combine(folder, "b.png")
        IO.File.Move(Picture(120, 90), png)
        ' The second file is a JPEG, so seeing both names in the list shows that the chosen filter
        ' does not limit the list to one type.
        IO.File.Move(Picture(60, 40, ext:=".jpg"), IO.Path.Combine(folder, "a.jpg"))
        Dim f As New Form1
        f.OpenFileDialog1.InitialDirectory = folder
        Dim listed As String() = Nothing
        ' The user picks すべてのファイル, then b.png from the list, then 開く.
        Answer(Sub(d) d.Controls.OfType(Of ComboBox).First().SelectedIndex = 1,
               Sub(d) listed = d.Controls.OfType(Of ListView).First().Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray(),
               FileDialog("b.png"))
        f.ToolStripButton9.PerformClick()
        Assert.Equal({"a.jpg", "b.png"}, listed.OrderBy(Function(s) s))
        ' At scale one, the shown image keeps the file's own 120 x 90 size.
        Assert.Equal(New Size(120, 90), f.PIC1.Image.Size)
    End Sub

    <Fact>
    Sub UndoRereadsTheFile()
        Dim f As Form1 = Open(Picture(400, 300))
        f.tbLarger.PerformClick()
        f.tbRotateR.PerformClick()
        f.ToolStripButton1.PerformClick()
        f.tbReload.PerformClick()
        ' The reload undoes all three edits: the size is 400 x 300 again, the yellow mark is back
        ' at its place, and the background is exact blue, not brightened.
        Assert.Equal(New Size(400, 300), f.PIC1.Image.Size)
        Assert.True(IsYellow(f, 105, 85))
        Assert.Equal(Color.Blue.ToArgb(), Shown(f).GetPixel(10, 10).ToArgb())
    End Sub

    <Fact>
    Sub SaveWritesThePictureInTheOpenFilesFormat()
        Dim f As Form1 = Open(Picture(200, 100))
        ' The typed name has no extension, and the file is then read with ".png" added, which is
        ' the format of the opened picture.
        Dim target As String = NewPath("")
        Answer(FileDialog(target))
        f.TS2.PerformClick()
        Using saved As New Bitmap(target & ".png")
            Assert.Equal(Imaging.ImageFormat.Png.Guid, saved.RawFormat.Guid)
            Assert.Equal(New Size(200, 100), saved.Size)
        End Using
    End Sub

    <Fact>
    Sub ZoomInAndOut()
        Dim f As Form1 = Open(Picture(100, 50))
        f.tbLarger.PerformClick()
        Assert.Equal(New Size(120, 60), f.PIC1.Image.Size)
        f.tbSmaller.PerformClick()
        ' 96 x 48 is 120 x 60 times 0.8, which is the original 100 x 50 times 0.96.
        Assert.Equal(New Size(96, 48), f.PIC1.Image.Size)
    End Sub

    <Fact>
    Sub TurnRightThenLeft()
        Dim f As Form1 = Open(Picture(400, 300))
        f.tbRotateR.PerformClick()
        Assert.Equal(New Size(300, 400), f.PIC1.Image.Size)
        ' A clockwise quarter turn sends (x, y) to (299 - y, x) in the 300 x 400 result, so the
        ' mark's centre (105, 85) lands on (214, 105).
        Assert.True(IsYellow(f, 214, 105))
        f.tbRotateL.PerformClick()
        Assert.Equal(New Size(400, 300), f.PIC1.Image.Size)
        Assert.True(IsYellow(f, 105, 85))
    End Sub

    <Fact>
    Sub TurnByTheTypedAngle()
        Dim f As Form1 = Open(Picture(400, 300))
        f.ToolStripTextBox1.Text = "180"
        f.ToolStripButton7.PerformClick()
        Assert.Equal(New Size(400, 300), f.PIC1.Image.Size)
        ' A half turn sends (105, 85) to (399 - 105, 299 - 85) = (294, 214) and leaves the size
        ' unchanged.
        Assert.True(IsYellow(f, 294, 214))
        ' Turned while shrunk, the picture zooms on from the size shown.
        f.tbSmaller.PerformClick()
        f.ToolStripButton7.PerformClick()
        f.tbLarger.PerformClick()
        ' 縮小 gives 320 x 240, and 拡大 then gives 384 x 288, which is 320 x 240 times 1.2.
        Assert.Equal(New Size(384, 288), f.PIC1.Image.Size)
    End Sub

    <Fact>
    Sub FlipBothWays()
        Dim f As Form1 = Open(Picture(400, 300))
        f.tbFlipX.PerformClick()
        ' Mirroring left to right sends x 105 to 399 - 105 = 294 and keeps y at 85.
        Assert.True(IsYellow(f, 294, 85))
        f.tbFlipY.PerformClick()
        ' The vertical flip acts on the already mirrored picture and sends y 85 to 299 - 85 = 214.
        Assert.True(IsYellow(f, 294, 214))
    End Sub

    <Fact>
    Sub BrightenAndDarken()
        Dim f As Form1 = Open(Picture(50, 50, Color.FromArgb(100, 100, 100)))
        f.ToolStripButton1.PerformClick()
        ' Grey 100 must come out between 125 and 135 when brightened, and between 75 and 85 when
        ' darkened.
        Assert.InRange(Shown(f).GetPixel(5, 5).R, 125, 135)
        ' Reloading first makes darkening start from grey 100 again, not from the brightened
        ' picture.
        f.tbReload.PerformClick()
        f.ToolStripButton2.PerformClick()
        Assert.InRange(Shown(f).GetPixel(5, 5).R, 75, 85)
    End Sub

    <Fact>
    Sub SepiaTintsGrey()
        Dim f As Form1 = Open(Picture(50, 50, Color.FromArgb(100, 100, 100)))
        f.ToolStripButton3.PerformClick()
        Dim c As Color = Shown(f).GetPixel(5, 5)
        ' Sepia turns grey 100 into roughly (135, 120, 94), and each channel may be off by 2.
        Assert.InRange(c.R, 133, 137)
        Assert.InRange(c.G, 118, 122)
        Assert.InRange(c.B, 92, 96)
    End Sub

    <Fact>
    Sub MonochromeAveragesTheChannels()
        Dim f As Form1 = Open(Picture(50, 50, Color.Red))
        f.ToolStripButton4.PerformClick()
        Dim c As Color = Shown(f).GetPixel(5, 5)
        ' Pure red (255, 0, 0) averages to 255 / 3 = 85, and the range allows 1 for rounding.
        Assert.InRange(c.R, 84, 86)
        Assert.Equal(c.R, c.G)
        Assert.Equal(c.R, c.B)
    End Sub

    <Fact>
    Sub SharpenAndBlurKeepAFlatColourInsideAClearFrame()
        Dim f As Form1 = Open(Picture(60, 40, Color.FromArgb(90, 120, 150)))
        For Each button As ToolStripButton In {f.ToolStripButton5, f.ToolStripButton6}
            f.tbReload.PerformClick()
            button.PerformClick()
            Assert.Equal(Color.FromArgb(90, 120, 150).ToArgb(), Shown(f).GetPixel(30, 20).ToArgb())
            ' (58, 38) is the last pixel inside the border, so the flat colour passes each filter
            ' unchanged up to a frame one pixel wide.
            Assert.Equal(Color.FromArgb(90, 120, 150).ToArgb(), Shown(f).GetPixel(58, 38).ToArgb())
            Assert.Equal(0, Shown(f).GetPixel(59, 39).A)
            Assert.Equal(0, Shown(f).GetPixel(0, 0).A)
        Next
    End Sub

    <Fact>
    Sub CropTheDraggedRectangle()
        Dim f As Form1 = Open(Picture(400, 300))
        f.ToolStripButton8.PerformClick()
        Drag(f, New Point(40, 30), New Point(140, 110))
        Dim selection As Control = f.PIC1.Controls.OfType(Of Label).Single()
        ' During the drag, the selection is a Label on PIC1 whose bounds are the dragged
        ' rectangle.
        Assert.Equal(New Rectangle(40, 30, 100, 80), selection.Bounds)
        Dim captions As New List(Of String)
        ' Releasing the mouse asks for confirmation in a box captioned トリミング, and Yes accepts the
        ' crop.
        Answer(Close(DialogResult.Yes, captions))
        Release(f, New Point(140, 110))
        Assert.Equal({"トリミング"}, captions)
        Assert.Equal(New Size(100, 80), f.PIC1.Image.Size)
        ' The crop origin (40, 30) moves the mark's centre from (105, 85) to (65, 55).
        Assert.True(IsYellow(f, 65, 55))
        Assert.Empty(f.PIC1.Controls)
        ' Cropped while zoomed, the picture is shown at the size selected.
        f.tbReload.PerformClick()
        f.tbLarger.PerformClick()
        Drag(f, New Point(40, 30), New Point(140, 110))
        Answer(Close(DialogResult.Yes))
        Release(f, New Point(140, 110))
        ' At zoom 1.2, the selected 100 x 80 still yields exactly 100 x 80 pixels.
        Assert.Equal(New Size(100, 80), f.PIC1.Image.Size)
    End Sub

    <Fact>
    Sub StampTheShootingDate()
        Dim f As Form1 = Open(PhotoTaken("2021:05:06 07:08:09"))
        ' At scale 1 and after 縮小, the text lies in the lower right of the picture shown.
        For Each shrunk As Boolean In {False, True}
            If shrunk Then
                f.tbReload.PerformClick()
                f.tbSmaller.PerformClick()
            End If
            f.ToolStripButton10.PerformClick()
            Dim red As Integer = 0
            ' The searched area is the right 3/16 and bottom 1/25 of the picture: x 325-399 and y
            ' 288-299 at 400 x 300, and x 260-319 and y 230-239 at 320 x 240.
            For x As Integer = Shown(f).Width * 13 \ 16 To Shown(f).Width - 1
                For y As Integer = Shown(f).Height * 24 \ 25 To Shown(f).Height - 1
                    Dim c As Color = Shown(f).GetPixel(x, y)
                    ' The photo is plain white, so strongly red pixels can only come from the
                    ' stamped text.
                    If c.R > 150 AndAlso c.G < 100 AndAlso c.B < 100 Then red += 1
                Next
            Next
            Assert.True(red > 10)
        Next
        f.tbLarger.PerformClick()
        ' 384 x 288 is the shrunk 320 x 240 times 1.2.
        Assert.Equal(New Size(384, 288), f.PIC1.Image.Size)
    End Sub

    <Fact>
    Sub PageSetupThenPrint()
        Dim f As Form1 = Open(Picture(200, 100))
        ' Existing PDFs are counted first, so the wait below is for exactly one new file.
        Dim printed As Integer = PdfCount()
        Dim landscape As Boolean
        ' The page handler records the orientation that the page is actually printed with.
        AddHandler f.PrintDocument1.PrintPage, Sub(s, e) landscape = e.PageSettings.Landscape
        Answer(Sub(d)
                   d.Controls.Find("radio_landscape", True).OfType(Of RadioButton).Single().Checked = True
                   Click("OK")(d)
               End Sub)
        f.TS6.PerformClick()
        WaitForPdf(printed + 1)
        Assert.True(landscape)
    End Sub

    <Fact>
    Sub PrintPreviewShowsThePage()
        Dim f As Form1 = Open(Picture(200, 100))
        Dim drawn As Integer = 0
        ' The preview renders pages through the same PrintDocument, so each rendered page raises
        ' this event.
        AddHandler f.PrintDocument1.PrintPage, Sub() drawn += 1
        Answer(Close(DialogResult.Cancel))
        f.TS3.PerformClick()
        Assert.True(drawn > 0)
    End Sub

    <Fact>
    Sub PrintThePicture()
        Dim f As Form1 = Open(Picture(200, 100))
        Answer(Close(DialogResult.Cancel))
        f.TS3.PerformClick()
        Dim printed As Integer = PdfCount()
        Dim copies As Short
        ' Copies is read while a page prints, so it holds the value the print dialog set for this
        ' job.
        AddHandler f.PrintDocument1.PrintPage, Sub() copies = f.PrintDocument1.PrinterSettings.Copies
        Answer(Sub(d)
                   ' Inside the print dialog's group boxes, the copies box is the only
                   ' NumericUpDown.
                   d.Controls.OfType(Of GroupBox).SelectMany(Function(g) g.Controls.OfType(Of NumericUpDown)).Single().Value = 2
                   Click("OK")(d)
               End Sub)
        f.TS4.PerformClick()
        WaitForPdf(printed + 1)
        Assert.Equal(2S, copies)
    End Sub

    <Fact>
    Sub VersionInformation()
        Dim f As New Form1
        Dim texts As String() = Nothing
        Answer(Sub(d)
                   texts = d.Controls.OfType(Of Label).Select(Function(l) l.Text).ToArray()
                   Click("OK")(d)
               End Sub)
        f.TS7.PerformClick()
        Dim info = GetType(Form1).Assembly.GetName()
        ' One label must be exactly the assembly name, and another must contain its version.
        Assert.Contains(info.Name, texts)
        Assert.Contains(texts, Function(t) t.Contains(info.Version.ToString()))
    End Sub

    <Fact>
    Sub ExitClosesTheWindow()
        Dim f As New Form1
        f.Show()
        f.TS5.PerformClick()
        ' Closing a shown form disposes it, so IsDisposed proves that TS5 closed the window.
        Assert.True(f.IsDisposed)
    End Sub
End Class
