<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class SVVitale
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
	Public WithEvents Check1 As System.Windows.Forms.CheckBox
	Public WithEvents _BAction_1 As System.Windows.Forms.Button
	Public WithEvents _BAction_0 As System.Windows.Forms.Button
	Public WithEvents BVitale As System.Windows.Forms.Button
	Public WithEvents VitaleNumSerie As System.Windows.Forms.Label
	Public WithEvents RTFVitale As System.Windows.Forms.RichTextBox
	Public WithEvents CbVitale As System.Windows.Forms.ComboBox
	Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents SSTab1 As System.Windows.Forms.TabControl
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SVVitale))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me._BAction_1 = New System.Windows.Forms.Button()
        Me._BAction_0 = New System.Windows.Forms.Button()
        Me.BVitale = New System.Windows.Forms.Button()
        Me.SSTab1 = New System.Windows.Forms.TabControl()
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.VitaleNumSerie = New System.Windows.Forms.Label()
        Me.RTFVitale = New System.Windows.Forms.RichTextBox()
        Me.CbVitale = New System.Windows.Forms.ComboBox()
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txCentre = New System.Windows.Forms.TextBox()
        Me.txCaisse = New System.Windows.Forms.TextBox()
        Me.txRegime = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txCleIdent = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txNumident = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txRang = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txDateNaissance = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txPrenom = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txNom = New System.Windows.Forms.TextBox()
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(8, 296)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(385, 25)
        Me.Check1.TabIndex = 9
        Me.Check1.Text = "Lire automatiquement la  lecture de la carte vitale dès l'affichage de l'écran."
        Me.Check1.UseVisualStyleBackColor = False
        '
        '_BAction_1
        '
        Me._BAction_1.BackColor = System.Drawing.SystemColors.Control
        Me._BAction_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._BAction_1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._BAction_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._BAction_1.Location = New System.Drawing.Point(312, 264)
        Me._BAction_1.Name = "_BAction_1"
        Me._BAction_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._BAction_1.Size = New System.Drawing.Size(81, 25)
        Me._BAction_1.TabIndex = 8
        Me._BAction_1.Text = "&Annuler"
        Me._BAction_1.UseVisualStyleBackColor = False
        '
        '_BAction_0
        '
        Me._BAction_0.BackColor = System.Drawing.SystemColors.Control
        Me._BAction_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._BAction_0.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._BAction_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._BAction_0.Location = New System.Drawing.Point(224, 264)
        Me._BAction_0.Name = "_BAction_0"
        Me._BAction_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._BAction_0.Size = New System.Drawing.Size(81, 25)
        Me._BAction_0.TabIndex = 7
        Me._BAction_0.Text = "&Ok"
        Me._BAction_0.UseVisualStyleBackColor = False
        '
        'BVitale
        '
        Me.BVitale.BackColor = System.Drawing.SystemColors.Control
        Me.BVitale.Cursor = System.Windows.Forms.Cursors.Default
        Me.BVitale.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BVitale.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BVitale.Location = New System.Drawing.Point(8, 264)
        Me.BVitale.Name = "BVitale"
        Me.BVitale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BVitale.Size = New System.Drawing.Size(177, 25)
        Me.BVitale.TabIndex = 6
        Me.BVitale.Text = "Lire la carte Vitale"
        Me.BVitale.UseVisualStyleBackColor = False
        '
        'SSTab1
        '
        Me.SSTab1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(0, 0)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(395, 253)
        Me.SSTab1.TabIndex = 0
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.Controls.Add(Me.Button1)
        Me._SSTab1_TabPage0.Controls.Add(Me.VitaleNumSerie)
        Me._SSTab1_TabPage0.Controls.Add(Me.RTFVitale)
        Me._SSTab1_TabPage0.Controls.Add(Me.CbVitale)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(387, 227)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "Synthèse"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(205, 22)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(142, 20)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "Echantillon"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'VitaleNumSerie
        '
        Me.VitaleNumSerie.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.VitaleNumSerie.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.VitaleNumSerie.Cursor = System.Windows.Forms.Cursors.Default
        Me.VitaleNumSerie.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VitaleNumSerie.ForeColor = System.Drawing.Color.Yellow
        Me.VitaleNumSerie.Location = New System.Drawing.Point(192, 224)
        Me.VitaleNumSerie.Name = "VitaleNumSerie"
        Me.VitaleNumSerie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VitaleNumSerie.Size = New System.Drawing.Size(201, 17)
        Me.VitaleNumSerie.TabIndex = 5
        Me.VitaleNumSerie.Text = "0000000000000000000000000"
        Me.VitaleNumSerie.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'RTFVitale
        '
        Me.RTFVitale.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RTFVitale.Location = New System.Drawing.Point(192, 56)
        Me.RTFVitale.Name = "RTFVitale"
        Me.RTFVitale.Size = New System.Drawing.Size(201, 169)
        Me.RTFVitale.TabIndex = 1
        Me.RTFVitale.Text = ""
        '
        'CbVitale
        '
        Me.CbVitale.BackColor = System.Drawing.SystemColors.Window
        Me.CbVitale.Cursor = System.Windows.Forms.Cursors.Default
        Me.CbVitale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.CbVitale.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CbVitale.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CbVitale.Location = New System.Drawing.Point(8, 32)
        Me.CbVitale.Name = "CbVitale"
        Me.CbVitale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CbVitale.Size = New System.Drawing.Size(177, 207)
        Me.CbVitale.TabIndex = 4
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(387, 227)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "Détails"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(471, 268)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(252, 28)
        Me.Button2.TabIndex = 10
        Me.Button2.Text = "Pas de Carte Vitale"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txCentre)
        Me.GroupBox1.Controls.Add(Me.txCaisse)
        Me.GroupBox1.Controls.Add(Me.txRegime)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txCleIdent)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txNumident)
        Me.GroupBox1.Location = New System.Drawing.Point(471, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(260, 109)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Assuré (Bloc101)"
        '
        'txCentre
        '
        Me.txCentre.Location = New System.Drawing.Point(101, 71)
        Me.txCentre.Name = "txCentre"
        Me.txCentre.Size = New System.Drawing.Size(47, 20)
        Me.txCentre.TabIndex = 7
        '
        'txCaisse
        '
        Me.txCaisse.Location = New System.Drawing.Point(47, 71)
        Me.txCaisse.Name = "txCaisse"
        Me.txCaisse.Size = New System.Drawing.Size(48, 20)
        Me.txCaisse.TabIndex = 6
        '
        'txRegime
        '
        Me.txRegime.Location = New System.Drawing.Point(6, 71)
        Me.txRegime.Name = "txRegime"
        Me.txRegime.Size = New System.Drawing.Size(32, 20)
        Me.txRegime.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(172, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Organisme  (régime.caisse.centre) :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(207, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Clé"
        '
        'txCleIdent
        '
        Me.txCleIdent.Location = New System.Drawing.Point(210, 32)
        Me.txCleIdent.Name = "txCleIdent"
        Me.txCleIdent.Size = New System.Drawing.Size(29, 20)
        Me.txCleIdent.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "NIR :"
        '
        'txNumident
        '
        Me.txNumident.Location = New System.Drawing.Point(6, 32)
        Me.txNumident.Name = "txNumident"
        Me.txNumident.Size = New System.Drawing.Size(202, 20)
        Me.txNumident.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txRang)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txDateNaissance)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txPrenom)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txNom)
        Me.GroupBox2.Location = New System.Drawing.Point(471, 127)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(260, 134)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Bénéficiaire :"
        '
        'txRang
        '
        Me.txRang.Location = New System.Drawing.Point(209, 106)
        Me.txRang.Name = "txRang"
        Me.txRang.Size = New System.Drawing.Size(30, 20)
        Me.txRang.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(206, 93)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(44, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "RANG :"
        '
        'txDateNaissance
        '
        Me.txDateNaissance.Location = New System.Drawing.Point(6, 109)
        Me.txDateNaissance.Name = "txDateNaissance"
        Me.txDateNaissance.Size = New System.Drawing.Size(130, 20)
        Me.txDateNaissance.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(124, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "DATE DE NAISSANCE :"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "PRENOM :"
        '
        'txPrenom
        '
        Me.txPrenom.Location = New System.Drawing.Point(6, 70)
        Me.txPrenom.Name = "txPrenom"
        Me.txPrenom.Size = New System.Drawing.Size(233, 20)
        Me.txPrenom.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "NOM :"
        '
        'txNom
        '
        Me.txNom.Location = New System.Drawing.Point(6, 32)
        Me.txNom.Name = "txNom"
        Me.txNom.Size = New System.Drawing.Size(233, 20)
        Me.txNom.TabIndex = 0
        '
        'SVVitale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(758, 323)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me._BAction_1)
        Me.Controls.Add(Me._BAction_0)
        Me.Controls.Add(Me.BVitale)
        Me.Controls.Add(Me.SSTab1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SVVitale"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Informations sur la Carte Vitale..."
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txNumident As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txCleIdent As System.Windows.Forms.TextBox
    Friend WithEvents txCentre As System.Windows.Forms.TextBox
    Friend WithEvents txCaisse As System.Windows.Forms.TextBox
    Friend WithEvents txRegime As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txRang As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txDateNaissance As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txPrenom As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txNom As System.Windows.Forms.TextBox
#End Region
End Class
