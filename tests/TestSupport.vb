<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Pictures the tests make, Form1 opened on them as the open handler does it, and a user's answers to
''' the modal windows that a click opens.
''' </summary>
Module TestSupport
    ''' <summary>
    ''' A file in a new folder of its own: Mono's file dialog can hang on Save while it still makes
    ''' thumbnails of the pictures in the folder it shows.
    ''' </summary>
    Function NewPath(ByVal ext As String) As String
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Return IO.Path.Combine(folder, "picture" & ext)
    End Function

    ''' <summary>A w x h picture of one colour with a 10x10 yellow mark at (100, 80) when it fits.</summary>
    Function Picture(ByVal w As Integer, ByVal h As Integer, Optional ByVal back As Color = Nothing,
                     Optional ByVal ext As String = ".png") As String
        Dim path As String = NewPath(ext)
        Using bmp As New Bitmap(w, h), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(If(back.IsEmpty, Color.Blue, back))
            g.FillRectangle(Brushes.Yellow, 100, 80, 10, 10)
            bmp.Save(path, If(ext = ".jpg", Imaging.ImageFormat.Jpeg, Imaging.ImageFormat.Png))
        End Using
        Return path
    End Function

    Function Open(ByVal path As String) As Form1
        Dim f As New Form1
        GetType(Form1).GetField("m_path", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, path)
        f.InitializeImage()
        Return f
    End Function

    Function Shown(ByVal f As Form1) As Bitmap
        Return CType(f.PIC1.Image, Bitmap)
    End Function

    Function IsYellow(ByVal f As Form1, ByVal x As Integer, ByVal y As Integer) As Boolean
        Dim c As Color = Shown(f).GetPixel(x, y)
        Return c.R > 200 AndAlso c.G > 200 AndAlso c.B < 60
    End Function

    ''' <summary>
    ''' Runs each step, in order, on the modal window that is open when a timer ticks inside its loop.
    ''' </summary>
    Sub Answer(ByVal ParamArray steps As Action(Of Form)())
        Dim queue As New Queue(Of Action(Of Form))(steps)
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               Dim dialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(d) d.Modal)
                               If dialog Is Nothing Then Return
                               If queue.Count = 1 Then t.Stop()
                               dialog.BeginInvoke(queue.Dequeue(), dialog)
                           End Sub
        t.Start()
    End Sub

    Function Click(ByVal text As String) As Action(Of Form)
        Return Sub(d) d.Controls.OfType(Of Button).First(Function(b) b.Text = text).PerformClick()
    End Function

    ''' <summary>Closes a message box or dialog with result, keeping its caption in captions.</summary>
    Function Close(ByVal result As DialogResult, Optional ByVal captions As List(Of String) = Nothing) As Action(Of Form)
        Return Sub(d)
                   If captions IsNot Nothing Then captions.Add(d.Text)
                   d.DialogResult = result
               End Sub
    End Function

    ''' <summary>In a file dialog: picks the file type (1-based, 0 leaves it), types the name and accepts.</summary>
    Function FileDialog(ByVal name As String, Optional ByVal filterIndex As Integer = 0) As Action(Of Form)
        Return Sub(d)
                   Dim boxes = d.Controls.OfType(Of ComboBox).Where(Function(c) c.GetType() Is GetType(ComboBox)).ToArray()
                   If filterIndex > 0 Then boxes(0).SelectedIndex = filterIndex - 1
                   boxes(1).Text = name
                   d.AcceptButton.PerformClick()
               End Sub
    End Function

    ''' <summary>Presses the mouse on PIC1 at start and moves it to the end point.</summary>
    Sub Drag(ByVal f As Form1, ByVal start As Point, ByVal [end] As Point)
        Mouse(f, "OnMouseDown", start)
        Mouse(f, "OnMouseMove", [end])
    End Sub

    Sub Release(ByVal f As Form1, ByVal p As Point)
        Mouse(f, "OnMouseUp", p)
    End Sub

    Private Sub Mouse(ByVal f As Form1, ByVal name As String, ByVal p As Point)
        GetType(Control).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(f.PIC1, {New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
    End Sub

    ''' <summary>A 400x300 white JPEG whose EXIF block holds only DateTimeOriginal (0x9003).</summary>
    Function PhotoTaken(ByVal taken As String) As String
        Dim tiff As New IO.MemoryStream
        Dim w As New IO.BinaryWriter(tiff)
        w.Write(New Byte() {&H49, &H49, &H2A, 0}) : w.Write(8)
        ' IFD0 holds the pointer to the EXIF IFD at 26, which holds the date text at 44.
        w.Write(CUShort(1)) : w.Write(CUShort(&H8769)) : w.Write(CUShort(4)) : w.Write(1) : w.Write(26) : w.Write(0)
        w.Write(CUShort(1)) : w.Write(CUShort(&H9003)) : w.Write(CUShort(2)) : w.Write(20) : w.Write(44) : w.Write(0)
        w.Write(Text.Encoding.ASCII.GetBytes(taken & Chr(0)))
        Dim jpeg As New IO.MemoryStream
        Using bmp As New Bitmap(400, 300), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            bmp.Save(jpeg, Imaging.ImageFormat.Jpeg)
        End Using
        Dim body As Byte() = jpeg.ToArray()
        Dim length As Integer = 8 + CInt(tiff.Length)
        Dim path As String = NewPath(".jpg")
        Using file As New IO.FileStream(path, IO.FileMode.Create)
            file.Write(body, 0, 2)
            file.Write(New Byte() {&HFF, &HE1, CByte(length >> 8), CByte(length And &HFF)}, 0, 4)
            file.Write(Text.Encoding.ASCII.GetBytes("Exif" & Chr(0) & Chr(0)), 0, 6)
            tiff.WriteTo(file)
            file.Write(body, 2, body.Length - 2)
        End Using
        Return path
    End Function

    ''' <summary>The PDF files that the cups-pdf printer has written for this user.</summary>
    Function PdfCount() As Integer
        Dim folder As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        Return If(IO.Directory.Exists(folder), IO.Directory.GetFiles(folder, "*.pdf").Length, 0)
    End Function

    Sub WaitForPdf(ByVal count As Integer)
        For i As Integer = 1 To 120
            If PdfCount() >= count Then Return
            Threading.Thread.Sleep(500)
        Next
        Assert.Equal(count, PdfCount())
    End Sub
End Module
