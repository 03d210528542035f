''' <summary>The rules, branches and error paths that the jobs rest on.</summary>
Public Class RuleTests

    <Fact>
    Sub ZoomStepsOutsideTheLimitsAreDropped()
        Dim small As Form1 = Open(Picture(40, 40))
        small.tbSmaller.PerformClick()
        ' 40 x 0.8 gives 32.
        Assert.Equal(New Size(32, 32), small.PIC1.Image.Size)
        small.tbSmaller.PerformClick()
        ' A second shrink would give 40 x 0.64 = 25.6, so the step is dropped and the picture
        ' stays 32 x 32.
        Assert.Equal(New Size(32, 32), small.PIC1.Image.Size)
        small.tbLarger.PerformClick()
        ' 40 x 0.8 x 1.2 = 38.4, shown as 38, so the dropped step left the scale at 0.8.
        Assert.Equal(New Size(38, 38), small.PIC1.Image.Size)
        Dim wide As Form1 = Open(Picture(14000, 40))
        wide.tbLarger.PerformClick()
        ' Enlarging 14000 by 1.2 would give 16800, so the step is dropped and the width stays.
        Assert.Equal(New Size(14000, 40), wide.PIC1.Image.Size)
    End Sub

    <Theory>
    <InlineData("角度入力")>
    <InlineData("361")>
    <InlineData("-361")>
    Sub AngleBoxRefusesOtherText(ByVal text As String)
        Dim f As Form1 = Open(Picture(400, 300))
        f.ToolStripTextBox1.Text = text
        Dim captions As New List(Of String)
        Answer(Close(DialogResult.OK, captions))
        f.ToolStripButton7.PerformClick()
        ' Text that is not a number, and any angle beyond 360 either way, is refused with one box
        ' captioned 角度エラー, and the picture is not turned.
        Assert.Equal({"角度エラー"}, captions)
        Assert.Equal(New Size(400, 300), f.PIC1.Image.Size)
    End Sub

    <Fact>
    Sub NegativeAngleTurnsAsItsClockwiseEqual()
        Dim f As Form1 = Open(Picture(400, 300))
        f.ToolStripTextBox1.Text = "-90"
        f.ToolStripButton7.PerformClick()
        Assert.Equal(New Size(300, 400), f.PIC1.Image.Size)
        ' A quarter turn to the left sends (x, y) to (y, 399 - x), so (105, 85) lands on (85,
        ' 294).
        Assert.True(IsYellow(f, 85, 294))
    End Sub

    <Fact>
    Sub AnyAngleGrowsThePictureOnBlack()
        Dim f As Form1 = Open(Picture(400, 300))
        f.ToolStripTextBox1.Text = "10"
        f.ToolStripButton7.PerformClick()
        ' The bounding box of 400 x 300 turned by 10 degrees is 400 cos 10 + 300 sin 10 ≈ 446 wide
        ' and 400 sin 10 + 300 cos 10 ≈ 365 high.
        Assert.Equal(New Size(446, 365), f.PIC1.Image.Size)
        ' Corners outside the turned picture are filled with black, while the centre stays blue.
        Assert.Equal(Color.Black.ToArgb(), Shown(f).GetPixel(2, 2).ToArgb())
        Assert.Equal(Color.Blue.ToArgb(), Shown(f).GetPixel(223, 182).ToArgb())
    End Sub

    <Fact>
    Sub FlipStillWorksAfterACrop()
        Dim f As Form1 = Open(Picture(400, 300))
        f.ToolStripButton8.PerformClick()
        Drag(f, New Point(90, 70), New Point(190, 110))
        Answer(Close(DialogResult.Yes))
        Release(f, New Point(190, 110))
        f.tbFlipX.PerformClick()
        ' The 100 x 40 crop from (90, 70) holds the mark at local x 10-19. Mirroring across the
        ' width moves it to x 80-89, so (85, 15) is yellow.
        Assert.True(IsYellow(f, 85, 15))
        f.tbRotateR.PerformClick()
        ' A right turn makes the 100 x 40 crop 40 x 100, so the cropped size has replaced the
        ' original.
        Assert.Equal(New Size(40, 100), f.PIC1.Image.Size)
    End Sub

    <Fact>
    Sub CropDraggedUpAndLeftAndRefusedKeepsThePicture()
        Dim f As Form1 = Open(Picture(400, 300))
        f.ToolStripButton8.PerformClick()
        Drag(f, New Point(140, 110), New Point(40, 30))
        ' A drag up and to the left is stored as the same rectangle, with its top-left corner and
        ' a positive size.
        Assert.Equal(New Rectangle(40, 30, 100, 80), f.PIC1.Controls.OfType(Of Label).Single().Bounds)
        Answer(Close(DialogResult.No))
        Release(f, New Point(40, 30))
        Assert.Equal(New Size(400, 300), f.PIC1.Image.Size)
        Assert.Empty(f.PIC1.Controls)
    End Sub

    <Theory>
    <InlineData(1, ".bmp", 0)>
    <InlineData(2, ".jpg", 100)>
    <InlineData(3, ".jpg", 75)>
    <InlineData(4, ".jpg", 60)>
    <InlineData(5, ".png", 0)>
    <InlineData(6, ".gif", 0)>
    Sub SaveUsesTheFormatOfTheChosenType(ByVal filterIndex As Integer, ByVal ext As String, ByVal quality As Integer)
        Dim f As Form1 = Open(Picture(200, 100))
        ' The target always ends in ".JPG", but each saved file is looked for under the chosen
        ' type's extension, so saving replaces the typed extension.
        Dim target As String = NewPath(".JPG")
        Answer(FileDialog(target, filterIndex))
        f.SO1.PerformClick()
        Dim saved As String = IO.Path.ChangeExtension(target, ext)
        Using written As Image = Image.FromFile(saved)
            Dim formats As New Dictionary(Of String, Imaging.ImageFormat) From {
                {".bmp", Imaging.ImageFormat.Bmp}, {".jpg", Imaging.ImageFormat.Jpeg},
                {".png", Imaging.ImageFormat.Png}, {".gif", Imaging.ImageFormat.Gif}}
            Assert.Equal(formats(ext).Guid, written.RawFormat.Guid)
        End Using
        If quality > 0 Then
            Dim expected As New IO.MemoryStream
            Dim parameters As New Imaging.EncoderParameters(1)
            parameters.Param(0) = New Imaging.EncoderParameter(Imaging.Encoder.Quality, quality)
            ' For the three JPEG types, the file must match byte for byte what the encoder writes
            ' at quality 100, 75 or 60.
            f.PIC1.Image.Save(expected, Imaging.ImageCodecInfo.GetImageEncoders().First(Function(c) c.MimeType = "image/jpeg"), parameters)
            Assert.Equal(expected.ToArray(), IO.File.ReadAllBytes(saved))
        End If
    End Sub

    <Fact>
    Sub SaveAsksBeforeOverwritingAndNoKeepsTheFile()
        Dim f As Form1 = Open(Picture(200, 100))
        Dim target As String = NewPath(".png")
        ' The existing file holds text, so any overwrite would change its contents.
        IO.File.WriteAllText(target, "kept")
        Dim captions As New List(Of String)
        ' The second answer closes the 上書き保存 box with No.
        Answer(FileDialog(target), Close(DialogResult.No, captions))
        f.SO1.PerformClick()
        Assert.Equal({"上書き保存"}, captions)
        Assert.Equal("kept", IO.File.ReadAllText(target))
    End Sub

    <Fact>
    Sub SaveReportsAFailure()
        Dim f As Form1 = Open(Picture(200, 100))
        Dim captions As New List(Of String)
        ' The name has no extension, and the one that saving adds names a folder.
        Dim target As String = NewPath("")
        ' Writing to a path that is a folder fails, and the failure must show one box captioned
        ' エラー.
        IO.Directory.CreateDirectory(target & ".png")
        Answer(FileDialog(target), Close(DialogResult.OK, captions))
        f.SO1.PerformClick()
        Assert.Equal({"エラー"}, captions)
    End Sub

    <Fact>
    Sub StampWithoutExifSaysSo()
        Dim captions As New List(Of String)
        ' A PNG has no EXIF, and a camera whose clock was never set writes a date that is no date.
        For Each path As String In {Picture(200, 100), PhotoTaken("0000:00:00 00:00:00")}
            Dim f As Form1 = Open(path)
            Answer(Close(DialogResult.OK, captions))
            f.ToolStripButton10.PerformClick()
        Next
        ' Each of the two files gives exactly one 日付エラー box.
        Assert.Equal({"日付エラー", "日付エラー"}, captions)
    End Sub

    <Fact>
    Sub SharpenClampsToTheChannelRange()
        Dim path As String = NewPath(".png")
        Using bmp As New Bitmap(40, 40), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.FromArgb(180, 180, 180))
            bmp.SetPixel(10, 10, Color.FromArgb(200, 200, 200))
            bmp.SetPixel(30, 30, Color.FromArgb(20, 20, 20))
            bmp.Save(path, Imaging.ImageFormat.Png)
        End Using
        Dim f As Form1 = Open(path)
        f.ToolStripButton5.PerformClick()
        ' The values fit a 3x3 sharpen with 9 at the centre and -1 around it. 9 x 200 - 8 x 180 =
        ' 360 is clamped to 255. At (11, 10), 9 x 180 - 7 x 180 - 200 = 160. At (30, 30), 9 x 20 -
        ' 8 x 180 = -1260 is clamped to 0.
        Assert.Equal(Color.FromArgb(255, 255, 255).ToArgb(), Shown(f).GetPixel(10, 10).ToArgb())
        Assert.Equal(Color.FromArgb(160, 160, 160).ToArgb(), Shown(f).GetPixel(11, 10).ToArgb())
        Assert.Equal(Color.FromArgb(0, 0, 0).ToArgb(), Shown(f).GetPixel(30, 30).ToArgb())
    End Sub
End Class
