Public Class Form1Tests
    ' Opens Form1 as the program does; its Load pushes the first caption, type and rotation.
    Private Function Started() As Form1
        Dim form As New Form1()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ' The text of the one barcode of the given symbology in the picture, or Nothing.
    Private Function Decoded(picture As Image, format As BarcodeFormat) As String
        Dim reader As New BarcodeReader()
        reader.Options.PossibleFormats = {format}
        reader.Options.TryHarder = True
        Dim result = reader.Decode(CType(picture, Bitmap))
        Return If(result Is Nothing, Nothing, result.Text)
    End Function

    <Fact>
    Public Sub StartDrawsEan13Of012345678()
        Using form = Started()
            Assert.Equal("VB.NET BarcodeX sample", form.Text)
            Assert.Equal(0, form.AxBarcodeX1.Orientation)
            Assert.Equal("0000123456784", Decoded(form.AxBarcodeX1.Picture, BarcodeFormat.EAN_13))
        End Using
    End Sub
End Class
