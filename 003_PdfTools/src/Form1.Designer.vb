<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.PdfWorker = New System.ComponentModel.BackgroundWorker
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.RT1 = New System.Windows.Forms.RichTextBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button11 = New System.Windows.Forms.Button
        Me.Button12 = New System.Windows.Forms.Button
        Me.Button13 = New System.Windows.Forms.Button
        Me.Button14 = New System.Windows.Forms.Button
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(3, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(121, 28)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Image to Pdf"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(3, 37)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(121, 32)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Concatenation"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'PdfWorker
        '
        Me.PdfWorker.WorkerSupportsCancellation = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(5, 75)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(119, 28)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "RTF To PDF"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(131, 82)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(119, 27)
        Me.Button4.TabIndex = 3
        Me.Button4.Text = "RRtfIText"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(130, 6)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(113, 23)
        Me.Button5.TabIndex = 4
        Me.Button5.Text = "Faire PDF"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(249, 6)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(112, 25)
        Me.Button6.TabIndex = 5
        Me.Button6.Text = "FairePdf2"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(131, 46)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(112, 23)
        Me.Button7.TabIndex = 6
        Me.Button7.Text = "Signer PDF"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(249, 46)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(109, 30)
        Me.Button8.TabIndex = 7
        Me.Button8.Text = "SignerDoc"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(254, 82)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(116, 33)
        Me.Button9.TabIndex = 8
        Me.Button9.Text = "ParsePdf"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'RT1
        '
        Me.RT1.Location = New System.Drawing.Point(12, 115)
        Me.RT1.Name = "RT1"
        Me.RT1.Size = New System.Drawing.Size(358, 195)
        Me.RT1.TabIndex = 9
        Me.RT1.Text = ""
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(376, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(302, 411)
        Me.PictureBox1.TabIndex = 10
        Me.PictureBox1.TabStop = False
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(12, 316)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(116, 33)
        Me.Button10.TabIndex = 11
        Me.Button10.Text = "PdfToImages"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(150, 316)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(93, 35)
        Me.Button11.TabIndex = 12
        Me.Button11.Text = "Add Image"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(5, 364)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(124, 34)
        Me.Button12.TabIndex = 13
        Me.Button12.Text = "B2Enrichi)"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(135, 364)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(119, 34)
        Me.Button13.TabIndex = 14
        Me.Button13.Text = "DiscoverPDFFields"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(260, 364)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(119, 34)
        Me.Button14.TabIndex = 15
        Me.Button14.Text = "FillPDFFields"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(690, 436)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.RT1)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Name = "Form1"
        Me.Text = "Form1"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents PdfWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents RT1 As System.Windows.Forms.RichTextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button

End Class
