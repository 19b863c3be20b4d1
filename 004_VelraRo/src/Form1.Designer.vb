<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.CbMotifs = New System.Windows.Forms.ComboBox()
        Me.CbSousMotif = New System.Windows.Forms.ComboBox()
        Me.CbDuree = New System.Windows.Forms.ComboBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.BtGUID = New System.Windows.Forms.Button()
        Me.txGUID = New System.Windows.Forms.TextBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.CbTypeArret = New System.Windows.Forms.ComboBox()
        Me.BtIcon = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.txbulkpatient = New System.Windows.Forms.TextBox()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.txTraitVerif = New System.Windows.Forms.TextBox()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.LRDV = New System.Windows.Forms.ListBox()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.Button28 = New System.Windows.Forms.Button()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1 : reimbursement history (HRi)
        '
        Me.Button1.Location = New System.Drawing.Point(12, 22)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(60, 29)
        Me.Button1.Text = "HRi"
        AddHandler Me.Button1.Click, AddressOf Me.Button1_Click
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(85, 22)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(60, 29)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "DMTi"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FloralWhite
        Me.Button3.Location = New System.Drawing.Point(343, 22)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(56, 29)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "CPS"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.LimeGreen
        Me.Button4.Location = New System.Drawing.Point(405, 22)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(100, 29)
        Me.Button4.TabIndex = 3
        Me.Button4.Text = "DMTi - IMTi"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(151, 22)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(66, 29)
        Me.Button5.TabIndex = 4
        Me.Button5.Text = "AATi"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'CbMotifs
        '
        Me.CbMotifs.FormattingEnabled = True
        Me.CbMotifs.Location = New System.Drawing.Point(12, 67)
        Me.CbMotifs.Name = "CbMotifs"
        Me.CbMotifs.Size = New System.Drawing.Size(296, 21)
        Me.CbMotifs.TabIndex = 5
        '
        'CbSousMotif
        '
        Me.CbSousMotif.FormattingEnabled = True
        Me.CbSousMotif.Location = New System.Drawing.Point(12, 107)
        Me.CbSousMotif.Name = "CbSousMotif"
        Me.CbSousMotif.Size = New System.Drawing.Size(296, 21)
        Me.CbSousMotif.TabIndex = 6
        '
        'CbDuree
        '
        Me.CbDuree.FormattingEnabled = True
        Me.CbDuree.Location = New System.Drawing.Point(12, 146)
        Me.CbDuree.Name = "CbDuree"
        Me.CbDuree.Size = New System.Drawing.Size(296, 21)
        Me.CbDuree.TabIndex = 7
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(12, 173)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(440, 155)
        Me.DataGridView1.TabIndex = 8
        '
        'TreeView1
        '
        Me.TreeView1.Location = New System.Drawing.Point(458, 173)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(77, 188)
        Me.TreeView1.TabIndex = 9
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(223, 22)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(85, 29)
        Me.Button6.TabIndex = 10
        Me.Button6.Text = "Http"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'BtGUID
        '
        Me.BtGUID.Location = New System.Drawing.Point(343, 65)
        Me.BtGUID.Name = "BtGUID"
        Me.BtGUID.Size = New System.Drawing.Size(371, 43)
        Me.BtGUID.TabIndex = 11
        Me.BtGUID.Text = "Demander GUID"
        Me.BtGUID.UseVisualStyleBackColor = True
        '
        'txGUID
        '
        Me.txGUID.Location = New System.Drawing.Point(343, 114)
        Me.txGUID.Name = "txGUID"
        Me.txGUID.Size = New System.Drawing.Size(371, 21)
        Me.txGUID.TabIndex = 12
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(12, 344)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(85, 39)
        Me.Button8.TabIndex = 14
        Me.Button8.Text = "Divers Test"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.Gold
        Me.Button9.Location = New System.Drawing.Point(511, 22)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(55, 29)
        Me.Button9.TabIndex = 15
        Me.Button9.Text = "ADRi"
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(458, 367)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(77, 89)
        Me.Button10.TabIndex = 16
        Me.Button10.Text = "FLUX ADR CNDA"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(103, 340)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(327, 69)
        Me.ListBox1.TabIndex = 17
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(867, 22)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(173, 29)
        Me.Button11.TabIndex = 19
        Me.Button11.Text = "Rapport Réclamation"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.Coral
        Me.Button12.Location = New System.Drawing.Point(572, 22)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(58, 29)
        Me.Button12.TabIndex = 20
        Me.Button12.Text = "AATi"
        Me.Button12.UseVisualStyleBackColor = False
        '
        'CbTypeArret
        '
        Me.CbTypeArret.BackColor = System.Drawing.Color.White
        Me.CbTypeArret.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbTypeArret.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CbTypeArret.ForeColor = System.Drawing.Color.OrangeRed
        Me.CbTypeArret.FormattingEnabled = True
        Me.CbTypeArret.Items.AddRange(New Object() {"Choix 1", "Choix 2"})
        Me.CbTypeArret.Location = New System.Drawing.Point(36, 456)
        Me.CbTypeArret.Name = "CbTypeArret"
        Me.CbTypeArret.Size = New System.Drawing.Size(272, 21)
        Me.CbTypeArret.TabIndex = 21
        '
        'BtIcon
        '
        Me.BtIcon.Location = New System.Drawing.Point(359, 501)
        Me.BtIcon.Name = "BtIcon"
        Me.BtIcon.Size = New System.Drawing.Size(92, 45)
        Me.BtIcon.TabIndex = 22
        Me.BtIcon.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.BackColor = System.Drawing.Color.OldLace
        Me.Button13.Location = New System.Drawing.Point(636, 22)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(58, 29)
        Me.Button13.TabIndex = 23
        Me.Button13.Text = "ALDi"
        Me.Button13.UseVisualStyleBackColor = False
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.Tan
        Me.Button7.Location = New System.Drawing.Point(710, 22)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(56, 29)
        Me.Button7.TabIndex = 24
        Me.Button7.Text = "MICA"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(867, 57)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(173, 29)
        Me.Button14.TabIndex = 25
        Me.Button14.Text = "MSSANTE ENVOYER"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(867, 92)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(173, 29)
        Me.Button15.TabIndex = 26
        Me.Button15.Text = "MSSANTE RECEVOIR"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(867, 164)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(173, 29)
        Me.Button16.TabIndex = 27
        Me.Button16.Text = "Chiffrer_FICFSE"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button17
        '
        Me.Button17.BackColor = System.Drawing.Color.PaleTurquoise
        Me.Button17.Location = New System.Drawing.Point(601, 291)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(56, 29)
        Me.Button17.TabIndex = 28
        Me.Button17.Text = "INSi"
        Me.Button17.UseVisualStyleBackColor = False
        '
        'txbulkpatient
        '
        Me.txbulkpatient.Location = New System.Drawing.Point(663, 299)
        Me.txbulkpatient.Name = "txbulkpatient"
        Me.txbulkpatient.Size = New System.Drawing.Size(270, 21)
        Me.txbulkpatient.TabIndex = 29
        Me.txbulkpatient.Text = "DE VINCI;LEONARDO;2014-02-01;M;"
        '
        'Button18
        '
        Me.Button18.BackColor = System.Drawing.Color.PaleTurquoise
        Me.Button18.Location = New System.Drawing.Point(939, 291)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(113, 29)
        Me.Button18.TabIndex = 30
        Me.Button18.Text = "Voir INS"
        Me.Button18.UseVisualStyleBackColor = False
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(867, 199)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(173, 29)
        Me.Button19.TabIndex = 31
        Me.Button19.Text = "Download LDAP Certs"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Button20
        '
        Me.Button20.BackColor = System.Drawing.Color.SeaShell
        Me.Button20.Location = New System.Drawing.Point(939, 326)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(113, 29)
        Me.Button20.TabIndex = 32
        Me.Button20.Text = "Voir INS CNDA"
        Me.Button20.UseVisualStyleBackColor = False
        '
        'txTraitVerif
        '
        Me.txTraitVerif.Location = New System.Drawing.Point(556, 379)
        Me.txTraitVerif.Name = "txTraitVerif"
        Me.txTraitVerif.Size = New System.Drawing.Size(617, 21)
        Me.txTraitVerif.TabIndex = 33
        Me.txTraitVerif.Text = "180032B020401;23;1.2.250.1.213.1.4.8;CORSE;ANTHONY;M;1980-03-02;2B020;"
        '
        'Button21
        '
        Me.Button21.BackColor = System.Drawing.Color.PaleTurquoise
        Me.Button21.Location = New System.Drawing.Point(556, 349)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(56, 29)
        Me.Button21.TabIndex = 34
        Me.Button21.Text = "VerifINSi"
        Me.Button21.UseVisualStyleBackColor = False
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(867, 129)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(173, 29)
        Me.Button22.TabIndex = 35
        Me.Button22.Text = "MSSANTE ANNUAIRE"
        Me.Button22.UseVisualStyleBackColor = True
        '
        'Button23
        '
        Me.Button23.Location = New System.Drawing.Point(1046, 164)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(173, 29)
        Me.Button23.TabIndex = 36
        Me.Button23.Text = "TEST ENVOI FSE AUTHENTIFIE"
        Me.Button23.UseVisualStyleBackColor = True
        '
        'Button24
        '
        Me.Button24.Location = New System.Drawing.Point(556, 406)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(173, 29)
        Me.Button24.TabIndex = 37
        Me.Button24.Text = "TEST MGRDV"
        Me.Button24.UseVisualStyleBackColor = True
        '
        'LRDV
        '
        Me.LRDV.FormattingEnabled = True
        Me.LRDV.Location = New System.Drawing.Point(556, 441)
        Me.LRDV.Name = "LRDV"
        Me.LRDV.Size = New System.Drawing.Size(617, 69)
        Me.LRDV.TabIndex = 38
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(735, 406)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(173, 29)
        Me.Button25.TabIndex = 39
        Me.Button25.Text = "TEST DOKILIKO"
        Me.Button25.UseVisualStyleBackColor = True
        '
        'Button26
        '
        Me.Button26.Location = New System.Drawing.Point(1046, 127)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(173, 29)
        Me.Button26.TabIndex = 40
        Me.Button26.Text = "TEST SendMessagerieWeb"
        Me.Button26.UseVisualStyleBackColor = True
        '
        'Button27
        '
        Me.Button27.Location = New System.Drawing.Point(1046, 199)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(173, 29)
        Me.Button27.TabIndex = 41
        Me.Button27.Text = "TEST ATTESTATION SHAMAN"
        Me.Button27.UseVisualStyleBackColor = True
        '
        'Button28
        '
        Me.Button28.Location = New System.Drawing.Point(1046, 234)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(173, 29)
        Me.Button28.TabIndex = 42
        Me.Button28.Text = "TEST RegisterSHAMANUser"
        Me.Button28.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1258, 610)
        Me.Controls.Add(Me.Button28)
        Me.Controls.Add(Me.Button27)
        Me.Controls.Add(Me.Button26)
        Me.Controls.Add(Me.Button25)
        Me.Controls.Add(Me.LRDV)
        Me.Controls.Add(Me.Button24)
        Me.Controls.Add(Me.Button23)
        Me.Controls.Add(Me.Button22)
        Me.Controls.Add(Me.Button21)
        Me.Controls.Add(Me.txTraitVerif)
        Me.Controls.Add(Me.Button20)
        Me.Controls.Add(Me.Button19)
        Me.Controls.Add(Me.Button18)
        Me.Controls.Add(Me.txbulkpatient)
        Me.Controls.Add(Me.Button17)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.BtIcon)
        Me.Controls.Add(Me.CbTypeArret)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.txGUID)
        Me.Controls.Add(Me.BtGUID)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.CbDuree)
        Me.Controls.Add(Me.CbSousMotif)
        Me.Controls.Add(Me.CbMotifs)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "Form1"
        Me.Text = "Form1"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents CbMotifs As System.Windows.Forms.ComboBox
    Friend WithEvents CbSousMotif As System.Windows.Forms.ComboBox
    Friend WithEvents CbDuree As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents BtGUID As System.Windows.Forms.Button
    Friend WithEvents txGUID As System.Windows.Forms.TextBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents CbTypeArret As System.Windows.Forms.ComboBox
    Friend WithEvents BtIcon As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents txbulkpatient As System.Windows.Forms.TextBox
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents txTraitVerif As System.Windows.Forms.TextBox
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents Button24 As System.Windows.Forms.Button
    Friend WithEvents LRDV As System.Windows.Forms.ListBox
    Friend WithEvents Button25 As System.Windows.Forms.Button
    Friend WithEvents Button26 As System.Windows.Forms.Button
    Friend WithEvents Button27 As System.Windows.Forms.Button
    Friend WithEvents Button28 As System.Windows.Forms.Button

End Class
