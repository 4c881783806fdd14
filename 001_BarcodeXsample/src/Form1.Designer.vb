Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents AxBarcodeX1 As AxBARCODEXLib.AxBarcodeX
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents bartext As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents bartype As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents rot As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.bartext = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.bartype = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Button4 = New System.Windows.Forms.Button
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.rot = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Button5 = New System.Windows.Forms.Button
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.AxBarcodeX1 = New AxBARCODEXLib.AxBarcodeX
        CType(Me.AxBarcodeX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(7, 318)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(81, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Copy"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(102, 318)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(81, 23)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "Save as"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(205, 318)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(73, 23)
        Me.Button3.TabIndex = 3
        Me.Button3.Text = "Print"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.FileName = "doc1"
        '
        'bartext
        '
        Me.bartext.Location = New System.Drawing.Point(7, 30)
        Me.bartext.Name = "bartext"
        Me.bartext.Size = New System.Drawing.Size(176, 20)
        Me.bartext.TabIndex = 4
        Me.bartext.Text = "1234567890"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(7, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 22)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Caption:"
        '
        'bartype
        '
        Me.bartype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.bartype.Items.AddRange(New Object() {"EAN-13", "EAN-8", "EAN-5", "EAN-2", "UPC-A", "UPC-E", "Code39", "Code39Ext", "Code128", "Code128A", "Code128B", "Code128C", "EAN-128", "ISSN", "ISBN", "Codebar", "Custom", "Interleaved 2of5", "Code 25", "POSTNet", "Post2/5", "Code93", "Plessey", "MSI Plessey", "PDF417", "Code11", "PLANET", "4-state", "ITF-14", "EAN-14", "DataMatrix", "IATA", "USPSIntelligentMail"})
        Me.bartype.Location = New System.Drawing.Point(197, 30)
        Me.bartype.Name = "bartype"
        Me.bartype.Size = New System.Drawing.Size(139, 21)
        Me.bartype.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(197, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(132, 22)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Barcode type"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(336, 30)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(22, 23)
        Me.Button4.TabIndex = 8
        Me.Button4.Text = "..."
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(7, 61)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(132, 22)
        Me.CheckBox1.TabIndex = 9
        Me.CheckBox1.Text = "Show readable"
        '
        'CheckBox2
        '
        Me.CheckBox2.Location = New System.Drawing.Point(146, 61)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(95, 22)
        Me.CheckBox2.TabIndex = 10
        Me.CheckBox2.Text = "Fit barcode"
        Me.CheckBox2.Visible = False
        '
        'rot
        '
        Me.rot.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.rot.Items.AddRange(New Object() {"0", "90", "180", "270"})
        Me.rot.Location = New System.Drawing.Point(365, 30)
        Me.rot.Name = "rot"
        Me.rot.Size = New System.Drawing.Size(59, 21)
        Me.rot.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(365, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 22)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Rotation"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(263, 61)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(73, 22)
        Me.Button5.TabIndex = 13
        Me.Button5.Text = "Font"
        '
        'AxBarcodeX1
        '
        Me.AxBarcodeX1.Enabled = True
        Me.AxBarcodeX1.Location = New System.Drawing.Point(10, 104)
        Me.AxBarcodeX1.Name = "AxBarcodeX1"
        Me.AxBarcodeX1.OcxState = CType(resources.GetObject("AxBarcodeX1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxBarcodeX1.Size = New System.Drawing.Size(414, 180)
        Me.AxBarcodeX1.TabIndex = 14
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(445, 432)
        Me.Controls.Add(Me.AxBarcodeX1)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.rot)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.bartype)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bartext)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Name = "Form1"
        Me.Text = "VB.NET BarcodeX sample"
        CType(Me.AxBarcodeX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
