Imports System.Drawing.Printing
Imports System.Reflection

''' <summary>
''' Each test opens its own Form1 through Started and disposes it at the end of a Using block, so no
''' test sees another test's caption, type or rotation.
''' </summary>
Public Class Form1Tests
    ' Opens Form1 as the program does; its Load pushes the first caption, type and rotation.
    Private Function Started() As Form1
        Dim form As New Form1()
        ' Show raises Load, and DoEvents then works off the messages that are waiting, so the
        ' control has drawn its first picture before any assertion reads it.
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ' The text of the one barcode of the given symbology in the picture, or Nothing.
    Private Function Decoded(picture As Image, format As BarcodeFormat) As String
        Dim reader As New BarcodeReader()
        ' Limiting the reader to the one expected symbology stops a picture from passing as some
        ' other format that happens to decode. TryHarder makes the reader search more thoroughly.
        reader.Options.PossibleFormats = {format}
        reader.Options.TryHarder = True
        ' The cast throws if the picture is not a Bitmap. A missing or unreadable code gives a
        ' Nothing result rather than an exception.
        Dim result = reader.Decode(CType(picture, Bitmap))
        Return If(result Is Nothing, Nothing, result.Text)
    End Function

    ' One row of the picture, "1" where there is ink.
    Private Function Row(picture As Bitmap, y As Integer) As String
        ' Only the red channel is tested, with 128 as the cut between ink and paper. Every pixel
        ' of the row is read through GetPixel, so the helper is slow on large pictures.
        Return String.Concat(Enumerable.Range(0, picture.Width).Select(Function(x) If(picture.GetPixel(x, y).R < 128, "1", "0")))
    End Function

    ' How many rows are drawn like the top row: the bars of a 1D code, without the readable line.
    Private Function BarRows(picture As Bitmap) As Integer
        Dim top = Row(picture, 0)
        ' The rows are compared with the top row wherever they lie, not only as an unbroken run. A
        ' rotation that puts text at the top therefore changes what gets counted.
        Return Enumerable.Range(0, picture.Height).Count(Function(y) Row(picture, y) = top)
    End Function

    <Fact>
    Public Sub StartDrawsEan13Of012345678()
        Using form = Started()
            Assert.Equal("VB.NET BarcodeX sample", form.Text)
            Assert.Equal(0, form.AxBarcodeX1.Orientation)
            ' The caption 012345678 is padded with leading zeros to twelve digits, 000012345678.
            ' The EAN-13 check digit follows from the weights 1,3,1,3 and so on: 16 + 3×20 = 76,
            ' so the check digit is 4.
            Assert.Equal("0000123456784", Decoded(form.AxBarcodeX1.Picture, BarcodeFormat.EAN_13))
        End Using
    End Sub

    <Fact>
    Public Sub TypingACaptionRedrawsTheBarcode()
        Using form = Started()
            form.bartext.Text = "5901234123457"
            Assert.Equal("5901234123457", Decoded(form.AxBarcodeX1.Picture, BarcodeFormat.EAN_13))
        End Using
    End Sub

    <Fact>
    Public Sub ACaptionTheTypeCannotTakeIsIgnoredAndTypingGoesOn()
        Using form = Started()
            form.bartext.Text = "abc"
            Assert.Equal("abc", form.bartext.Text)
            ' The letters stay in the text box, but the control keeps its previous caption and
            ' picture.
            Assert.Equal("012345678", form.AxBarcodeX1.Caption)
            Assert.Equal("0000123456784", Decoded(form.AxBarcodeX1.Picture, BarcodeFormat.EAN_13))
        End Using
    End Sub

    <Fact>
    Public Sub TheListIndexIsTheTypeThatIsDrawn()
        Using form = Started()
            ' The list index is passed through unchanged as BarcodeType: index 8 reads back as
            ' type 8 and draws Code 128, and index 30 draws Data Matrix.
            form.bartype.SelectedIndex = 8
            form.bartext.Text = "Hello"
            Assert.Equal(8, form.AxBarcodeX1.BarcodeType)
            Assert.Equal("Hello", Decoded(form.AxBarcodeX1.Picture, BarcodeFormat.CODE_128))
            form.bartype.SelectedIndex = 30
            Assert.Equal("Hello", Decoded(form.AxBarcodeX1.Picture, BarcodeFormat.DATA_MATRIX))
        End Using
    End Sub

    <Fact>
    Public Sub FixedLengthTypesFillTheirDigitsWithLeadingZeros()
        Using form = Started()
            form.bartext.Text = "12345"
            ' The text is set first, so the new type must redraw with the caption that is already
            ' there. EAN-8 pads 12345 to seven digits, 0012345, and its check digit is 10 − (3×0 +
            ' 0 + 3×1 + 2 + 3×3 + 4 + 3×5) mod 10 = 10 − 33 mod 10 = 7.
            form.bartype.SelectedIndex = 1
            Assert.Equal("00123457", Decoded(form.AxBarcodeX1.Picture, BarcodeFormat.EAN_8))
            form.bartype.SelectedIndex = 17
            ' ITF encodes digits in pairs, so the five digits get one leading zero to make six.
            Assert.Equal("012345", Decoded(form.AxBarcodeX1.Picture, BarcodeFormat.ITF))
        End Using
    End Sub

    <Fact>
    Public Sub TypesWithoutAWriterAndCaptionsTheTypeCannotTakeDrawTheCaptionAlone()
        Using form = Started()
            form.bartype.SelectedIndex = 2
            form.bartext.Text = "Hello"
            ' Type 2 has no writer, and type 0 cannot take the letters of Hello. In both cases an
            ' empty top row together with ink somewhere below means only the caption text was
            ' drawn.
            For Each type In {2, 0}
                form.bartype.SelectedIndex = type
                Dim picture As Bitmap = form.AxBarcodeX1.Picture
                Assert.DoesNotContain("1", Row(picture, 0))
                Assert.Contains(Enumerable.Range(0, picture.Height), Function(y) Row(picture, y).Contains("1"))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Rotation90TurnsTheBarcodeAQuarter()
        Using form = Started()
            form.rot.SelectedIndex = 1
            Assert.Equal(900, form.AxBarcodeX1.Orientation)
            ' Turned back a quarter clockwise, the bars stand upright from the top again.
            Dim picture As Bitmap = form.AxBarcodeX1.Picture
            picture.RotateFlip(RotateFlipType.Rotate90FlipNone)
            ' After turning it back, more than half the rows must match the top row, which is true
            ' only when the bars run vertically again.
            Assert.True(BarRows(picture) > picture.Height \ 2)
            Assert.Equal("0000123456784", Decoded(picture, BarcodeFormat.EAN_13))
        End Using
    End Sub

    <Fact>
    Public Sub Rotation180PutsTheReadableLineOnTop()
        Using form = Started()
            form.rot.SelectedIndex = 2
            Dim picture As Bitmap = form.AxBarcodeX1.Picture
            ' The middle row lies in the bars. The bottom row matches it and the top row does not,
            ' which places the readable line at the top.
            Dim bars = Row(picture, picture.Height \ 2)
            Assert.Equal(bars, Row(picture, picture.Height - 1))
            Assert.NotEqual(bars, Row(picture, 0))
        End Using
    End Sub

    <Fact>
    Public Sub ShowReadableShowsOrHidesTheReadableLine()
        Using form = Started()
            Assert.True(form.CheckBox1.Checked)
            Dim picture As Bitmap = form.AxBarcodeX1.Picture
            Assert.True(BarRows(picture) < picture.Height)
            form.CheckBox1.Checked = False
            ' With the readable line hidden, every row repeats the bar pattern.
            Assert.Equal(picture.Height, BarRows(form.AxBarcodeX1.Picture))
        End Using
    End Sub

    <Fact>
    Public Sub FitBarcodeStretchesTheBarcodeOverTheControl()
        Using form = Started()
            Assert.False(form.CheckBox2.Checked)
            ' By default the picture starts with paper at its left edge. After fitting, ink
            ' reaches both the left and the right edge.
            Assert.StartsWith("0", Row(form.AxBarcodeX1.Picture, 0))
            form.CheckBox2.Checked = True
            ' Flags must be exactly bcxFitBarcode, so checking the box sets no other option bit.
            Assert.Equal(BARCODEXLib.bcxOptions.bcxFitBarcode, CType(form.AxBarcodeX1.Flags, BARCODEXLib.bcxOptions))
            Assert.StartsWith("1", Row(form.AxBarcodeX1.Picture, 0))
            Assert.EndsWith("1", Row(form.AxBarcodeX1.Picture, 0))
        End Using
    End Sub

    <Fact>
    Public Sub TheFontSetsTheReadableLine()
        Using form = Started()
            Dim small = BarRows(form.AxBarcodeX1.Picture)
            form.AxBarcodeX1.Font = New Font(form.AxBarcodeX1.Font.FontFamily, 30)
            ' A 30-point font must take more than 20 rows away from the bars.
            Assert.True(BarRows(form.AxBarcodeX1.Picture) < small - 20)
        End Using
    End Sub

    <Fact>
    Public Sub CopyPutsTheBarcodeOnTheClipboard()
        Using form = Started()
            ' Mono's clipboard keeps the image but hands it out neither to this process nor to others.
            Clipboard.Clear()
            form.Button1.PerformClick()
            Assert.True(Clipboard.ContainsImage())
        End Using
    End Sub

    <Fact>
    Public Sub SaveAsWritesBmpPngAndEmfFiles()
        Using form = Started()
            Dim ax = form.AxBarcodeX1
            Dim folder = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
            ax.CreateBMP(IO.Path.Combine(folder, "x.bmp"), ax.Width, ax.Height)
            ax.CreatePNG(IO.Path.Combine(folder, "x.png"), ax.Width, ax.Height)
            ' The EMF call takes no size, unlike the BMP and PNG calls. The size is checked inside
            ' the file below.
            ax.CreateEMF(IO.Path.Combine(folder, "x.emf"))
            For Each name In {"x.bmp", "x.png"}
                Using picture = Image.FromFile(IO.Path.Combine(folder, name))
                    Assert.Equal("0000123456784", Decoded(picture, BarcodeFormat.EAN_13))
                End Using
            Next
            ' The header record with its " EMF" signature and the file's size, then the picture as
            ' EMR_STRETCHDIBITS (81) at the control's size, then EMR_EOF (14) last.
            Dim emf = IO.File.ReadAllBytes(IO.Path.Combine(folder, "x.emf"))
            Assert.Equal(1, BitConverter.ToInt32(emf, 0))
            ' The header is read as 88 bytes long, so the second record starts at offset 88. Its
            ' destination width and height sit 72 and 76 bytes into that record.
            Assert.Equal(&H464D4520, BitConverter.ToInt32(emf, 40))
            Assert.Equal(emf.Length, BitConverter.ToInt32(emf, 48))
            Assert.Equal(81, BitConverter.ToInt32(emf, 88))
            Assert.Equal({ax.Width, ax.Height}, {BitConverter.ToInt32(emf, 88 + 72), BitConverter.ToInt32(emf, 88 + 76)})
            ' EMR_EOF is 20 bytes long, so it must start exactly 20 bytes before the end of the
            ' file.
            Assert.Equal(14, BitConverter.ToInt32(emf, emf.Length - 20))
        End Using
    End Sub

    <Fact>
    Public Sub PrintDrawsThePictureAndTheSampleText()
        ' The bitmap stands in for an 850 by 1100 page, with margins of 100 on every side.
        Using form = Started(), page As New Bitmap(850, 1100)
            Dim args As PrintPageEventArgs
            Using g = Graphics.FromImage(page)
                g.Clear(Color.White)
                args = New PrintPageEventArgs(g, New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), Nothing)
                ' The handler is non-public, so it is reached by reflection, with the form passed
                ' as the sender.
                GetType(Form1).GetMethod("pd_PrintPage", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {form, args})
            End Using
            Assert.Equal("0000123456784", Decoded(page, BarcodeFormat.EAN_13))
            ' Ink must appear in row 510, somewhere between x = 100 and x = 299.
            Assert.Contains("1", Row(page, 510).Substring(100, 200))
            Assert.False(args.HasMorePages)
        End Using
    End Sub

    <Fact>
    Public Sub DotsButtonAndDoubleClickOpenThePropertiesDialog()
        ' The timer ticks on the UI thread inside the modal dialog's message loop. This lets it
        ' close each dialog while the click or double-click is still blocked waiting for it.
        Using form = Started(), closer As New Timer With {.Interval = 300}
            ' The first child of the wrapper control is the object that both ways of opening are
            ' expected to show in the grid.
            Dim ocx = form.AxBarcodeX1.Controls(0)
            Dim shown As New List(Of Object)
            AddHandler closer.Tick,
                Sub()
                    ' The list of open forms is copied first, because closing a dialog changes
                    ' that collection during the loop.
                    For Each dialog In Application.OpenForms.Cast(Of Form)().ToArray()
                        For Each grid In dialog.Controls.OfType(Of PropertyGrid)()
                            shown.Add(grid.SelectedObject)
                            dialog.Close()
                        Next
                    Next
                End Sub
            closer.Start()
            form.Button4.PerformClick()
            ' OnDoubleClick is protected, so it is invoked by reflection to raise DoubleClick on
            ' the inner control itself.
            GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ocx, {EventArgs.Empty})
            ' The two openings must each show the inner control, in order, so exactly two dialogs
            ' were seen.
            Assert.Equal({ocx, ocx}, shown)
        End Using
    End Sub
End Class
