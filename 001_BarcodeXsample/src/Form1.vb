' A Windows Forms form that drives a BarcodeX ActiveX control. On load it fills the text box and
' the two lists, whose change handlers then push those values into the control, and it sets both
' checkboxes from the control's own state. After that, each edit in the text box, lists,
' checkboxes or font dialog is written straight back to the control. Buttons copy the barcode,
' save it as an image file, print it, or open its property pages.
Imports System.Drawing.Printing

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Changing bartext.Text or a SelectedIndex here raises that control's change handler, which
    ''' writes the value into AxBarcodeX1. CheckBox2 shows only the fit bit of Flags.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bartext.Text = "012345678"
        bartype.SelectedIndex = 0
        rot.SelectedIndex = 0
        CheckBox1.Checked = AxBarcodeX1.ShowText
        CheckBox2.Checked = (AxBarcodeX1.Flags And BARCODEXLib.bcxOptions.bcxFitBarcode) <> 0
    End Sub

    ''' <summary>
    ''' Called by PrintDocument.Print for each page. The image is drawn at a fixed 100,100 and the
    ''' caption at the left margin, 500 down. Setting HasMorePages to False ends the job after one
    ''' page.
    ''' </summary>
    Private Sub pd_PrintPage(ByVal sender As System.Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)

        Dim leftMargin As Single = ev.MarginBounds.Left
        Dim topMargin As Single = ev.MarginBounds.Top

        ev.Graphics.DrawImage(AxBarcodeX1.Picture, 100, 100)
        Dim printFont As New System.Drawing.Font("Arial", 12)
        Dim strFormat As New StringFormat

        ev.Graphics.DrawString("BarcodeX sample text", printFont, Brushes.Black, leftMargin, 500, strFormat)

        ev.HasMorePages = False
        printFont.Dispose()
        strFormat.Dispose()

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' No print dialog is shown, so the document prints with its default printer settings.
        Dim pd As New System.Drawing.Printing.PrintDocument
        AddHandler pd.PrintPage, AddressOf pd_PrintPage
        pd.Print()
        pd.Dispose()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        AxBarcodeX1.Copy()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        SaveFileDialog1.DefaultExt = "bmp"
        SaveFileDialog1.Filter = "Bitmap files (*.bmp)|*.bmp|Windows metafile (*.emf)|*.emf|PNG files (*.png)|*.png|All files (*.*)|*.*"
        SaveFileDialog1.Title = "Save barcode image as..."
        SaveFileDialog1.AddExtension = True
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            ' The match ignores case, and a name ending in none of these suffixes writes no
            ' file.
            If SaveFileDialog1.FileName.EndsWith("bmp", StringComparison.OrdinalIgnoreCase) Then
                AxBarcodeX1.CreateBMP(SaveFileDialog1.FileName, AxBarcodeX1.Width, AxBarcodeX1.Height)
            End If
            If SaveFileDialog1.FileName.EndsWith("emf", StringComparison.OrdinalIgnoreCase) Then
                AxBarcodeX1.CreateEMF(SaveFileDialog1.FileName)
            End If
            If SaveFileDialog1.FileName.EndsWith("png", StringComparison.OrdinalIgnoreCase) Then
                AxBarcodeX1.CreatePNG(SaveFileDialog1.FileName, AxBarcodeX1.Width, AxBarcodeX1.Height)
            End If
        End If
    End Sub

    ''' <summary>
    ''' On Error Resume Next swallows any error the control raises while the caption is assigned, so
    ''' typing is never interrupted.
    ''' </summary>
    Private Sub bartext_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bartext.TextChanged
        On Error Resume Next
        AxBarcodeX1.Caption = bartext.Text
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        AxBarcodeX1.ShowProperties()
    End Sub
    ' Attention: please use AxBarcodeX1.BarcodeType property in order to display the
    ' new barcode symbology and Caption together!
    Private Sub bartype_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bartype.SelectedIndexChanged
        ' The list index is passed through unchanged, so the order of the list items must match
        ' the control's type numbering.
        AxBarcodeX1.BarcodeType = bartype.SelectedIndex
    End Sub
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        AxBarcodeX1.ShowText = CheckBox1.Checked
    End Sub
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        ' This replaces all of Flags with either the fit bit alone or 0.
        AxBarcodeX1.Flags = IIf(CheckBox2.Checked, BARCODEXLib.bcxOptions.bcxFitBarcode, 0)
    End Sub
    Private Sub rot_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rot.SelectedIndexChanged
        ' The index is scaled by 900, so index 2 gives an Orientation of 1800.
        AxBarcodeX1.Orientation = rot.SelectedIndex * 900
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' The dialog starts from the current font, and cancelling leaves the control unchanged.
        FontDialog1.Font = AxBarcodeX1.Font
        If FontDialog1.ShowDialog() = DialogResult.OK Then
            AxBarcodeX1.Font = FontDialog1.Font
        End If
    End Sub

    ''' <summary>
    ''' A double-click opens the same property pages as Button4.
    ''' </summary>
    Private Sub AxBarcodeX1_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxBarcodeX1.DblClick
        AxBarcodeX1.ShowProperties()
    End Sub
End Class
