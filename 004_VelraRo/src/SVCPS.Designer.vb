<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SVCPS
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents RTFCPS As System.Windows.Forms.RichTextBox
	Public WithEvents CbSituation As System.Windows.Forms.ComboBox
	Public WithEvents BOk As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SVCPS))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.RTFCPS = New System.Windows.Forms.RichTextBox
		Me.CbSituation = New System.Windows.Forms.ComboBox
		Me.BOk = New System.Windows.Forms.Button
		Me.Label1 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		Me.RTFCPS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.RTFCPS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.RTFCPS.Location = New System.Drawing.Point(12, 12)
		Me.RTFCPS.Name = "RTFCPS"
		Me.RTFCPS.Size = New System.Drawing.Size(320, 187)
		Me.RTFCPS.TabIndex = 6
		Me.RTFCPS.Text = ""
		Me.CbSituation.BackColor = System.Drawing.SystemColors.Window
		Me.CbSituation.Cursor = System.Windows.Forms.Cursors.Default
		Me.CbSituation.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CbSituation.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CbSituation.Location = New System.Drawing.Point(137, 208)
		Me.CbSituation.Name = "CbSituation"
		Me.CbSituation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CbSituation.Size = New System.Drawing.Size(81, 21)
		Me.CbSituation.TabIndex = 2
		Me.BOk.BackColor = System.Drawing.SystemColors.Control
		Me.BOk.Cursor = System.Windows.Forms.Cursors.Default
		Me.BOk.Enabled = False
		Me.BOk.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.BOk.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BOk.Location = New System.Drawing.Point(224, 205)
		Me.BOk.Name = "BOk"
		Me.BOk.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BOk.Size = New System.Drawing.Size(108, 36)
		Me.BOk.TabIndex = 0
		Me.BOk.Text = "&Ok"
		Me.BOk.UseVisualStyleBackColor = False
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(12, 211)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(129, 17)
		Me.Label1.TabIndex = 1
		Me.Label1.Text = "Situation de facturation :"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(341, 246)
		Me.ControlBox = False
		Me.Controls.Add(Me.RTFCPS)
		Me.Controls.Add(Me.CbSituation)
		Me.Controls.Add(Me.BOk)
		Me.Controls.Add(Me.Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "SVCPS"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Informations sur la Carte CPS"
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
