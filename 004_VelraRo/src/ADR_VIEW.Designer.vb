<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ADR_VIEW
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
        Me.PanelTop = New System.Windows.Forms.Panel
        Me.Label11 = New System.Windows.Forms.Label
        Me.txRang = New System.Windows.Forms.TextBox
        Me.AbsenceVitale = New System.Windows.Forms.CheckBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txFichier = New System.Windows.Forms.TextBox
        Me.BtADR = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txCentre = New System.Windows.Forms.TextBox
        Me.txCaisse = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txRegime = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txCle = New System.Windows.Forms.TextBox
        Me.txNIR = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txDateNaissance = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txPrenom = New System.Windows.Forms.TextBox
        Me.txNom = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.DateRef = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Web1 = New System.Windows.Forms.WebBrowser
        Me.PanelTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelTop
        '
        Me.PanelTop.BackColor = System.Drawing.Color.LightYellow
        Me.PanelTop.Controls.Add(Me.Label11)
        Me.PanelTop.Controls.Add(Me.txRang)
        Me.PanelTop.Controls.Add(Me.AbsenceVitale)
        Me.PanelTop.Controls.Add(Me.Label10)
        Me.PanelTop.Controls.Add(Me.txFichier)
        Me.PanelTop.Controls.Add(Me.BtADR)
        Me.PanelTop.Controls.Add(Me.Label9)
        Me.PanelTop.Controls.Add(Me.Label8)
        Me.PanelTop.Controls.Add(Me.txCentre)
        Me.PanelTop.Controls.Add(Me.txCaisse)
        Me.PanelTop.Controls.Add(Me.Label7)
        Me.PanelTop.Controls.Add(Me.txRegime)
        Me.PanelTop.Controls.Add(Me.Label6)
        Me.PanelTop.Controls.Add(Me.txCle)
        Me.PanelTop.Controls.Add(Me.txNIR)
        Me.PanelTop.Controls.Add(Me.Label5)
        Me.PanelTop.Controls.Add(Me.Label4)
        Me.PanelTop.Controls.Add(Me.txDateNaissance)
        Me.PanelTop.Controls.Add(Me.Label3)
        Me.PanelTop.Controls.Add(Me.txPrenom)
        Me.PanelTop.Controls.Add(Me.txNom)
        Me.PanelTop.Controls.Add(Me.Label2)
        Me.PanelTop.Controls.Add(Me.DateRef)
        Me.PanelTop.Controls.Add(Me.Label1)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(744, 138)
        Me.PanelTop.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(236, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(39, 13)
        Me.Label11.TabIndex = 23
        Me.Label11.Text = "Rang :"
        '
        'txRang
        '
        Me.txRang.Location = New System.Drawing.Point(239, 65)
        Me.txRang.Name = "txRang"
        Me.txRang.Size = New System.Drawing.Size(27, 21)
        Me.txRang.TabIndex = 5
        '
        'AbsenceVitale
        '
        Me.AbsenceVitale.Appearance = System.Windows.Forms.Appearance.Button
        Me.AbsenceVitale.BackColor = System.Drawing.Color.ForestGreen
        Me.AbsenceVitale.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AbsenceVitale.ForeColor = System.Drawing.Color.Yellow
        Me.AbsenceVitale.Location = New System.Drawing.Point(6, 48)
        Me.AbsenceVitale.Name = "AbsenceVitale"
        Me.AbsenceVitale.Size = New System.Drawing.Size(109, 38)
        Me.AbsenceVitale.TabIndex = 21
        Me.AbsenceVitale.Text = "Pas de Carte Vitale"
        Me.AbsenceVitale.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.AbsenceVitale.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(121, 98)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(112, 13)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "Injection Fichier XML :"
        '
        'txFichier
        '
        Me.txFichier.Location = New System.Drawing.Point(124, 114)
        Me.txFichier.Name = "txFichier"
        Me.txFichier.Size = New System.Drawing.Size(454, 21)
        Me.txFichier.TabIndex = 19
        '
        'BtADR
        '
        Me.BtADR.Location = New System.Drawing.Point(583, 9)
        Me.BtADR.Name = "BtADR"
        Me.BtADR.Size = New System.Drawing.Size(148, 77)
        Me.BtADR.TabIndex = 18
        Me.BtADR.Text = "Lire ADR"
        Me.BtADR.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(526, 49)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 13)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Centre :"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(469, 49)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Caisse :"
        '
        'txCentre
        '
        Me.txCentre.Location = New System.Drawing.Point(525, 65)
        Me.txCentre.MaxLength = 4
        Me.txCentre.Name = "txCentre"
        Me.txCentre.Size = New System.Drawing.Size(52, 21)
        Me.txCentre.TabIndex = 9
        '
        'txCaisse
        '
        Me.txCaisse.Location = New System.Drawing.Point(468, 65)
        Me.txCaisse.MaxLength = 3
        Me.txCaisse.Name = "txCaisse"
        Me.txCaisse.Size = New System.Drawing.Size(52, 21)
        Me.txCaisse.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(433, 49)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(30, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Rég."
        '
        'txRegime
        '
        Me.txRegime.Location = New System.Drawing.Point(435, 65)
        Me.txRegime.MaxLength = 2
        Me.txRegime.Name = "txRegime"
        Me.txRegime.Size = New System.Drawing.Size(27, 21)
        Me.txRegime.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(400, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Clé :"
        '
        'txCle
        '
        Me.txCle.Location = New System.Drawing.Point(402, 65)
        Me.txCle.MaxLength = 2
        Me.txCle.Name = "txCle"
        Me.txCle.Size = New System.Drawing.Size(27, 21)
        Me.txCle.TabIndex = 6
        '
        'txNIR
        '
        Me.txNIR.Location = New System.Drawing.Point(284, 65)
        Me.txNIR.MaxLength = 13
        Me.txNIR.Name = "txNIR"
        Me.txNIR.Size = New System.Drawing.Size(112, 21)
        Me.txNIR.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(281, 49)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "NIR :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(121, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Né(e) le :"
        '
        'txDateNaissance
        '
        Me.txDateNaissance.Location = New System.Drawing.Point(121, 65)
        Me.txDateNaissance.Name = "txDateNaissance"
        Me.txDateNaissance.Size = New System.Drawing.Size(112, 21)
        Me.txDateNaissance.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(350, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Prénom :"
        '
        'txPrenom
        '
        Me.txPrenom.Location = New System.Drawing.Point(352, 25)
        Me.txPrenom.Name = "txPrenom"
        Me.txPrenom.Size = New System.Drawing.Size(225, 21)
        Me.txPrenom.TabIndex = 3
        '
        'txNom
        '
        Me.txNom.Location = New System.Drawing.Point(121, 25)
        Me.txNom.Name = "txNom"
        Me.txNom.Size = New System.Drawing.Size(225, 21)
        Me.txNom.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(118, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Nom :"
        '
        'DateRef
        '
        Me.DateRef.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateRef.Location = New System.Drawing.Point(6, 25)
        Me.DateRef.Name = "DateRef"
        Me.DateRef.Size = New System.Drawing.Size(109, 21)
        Me.DateRef.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Date de Référence :"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Web1
        '
        Me.Web1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Web1.Location = New System.Drawing.Point(0, 138)
        Me.Web1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.Web1.Name = "Web1"
        Me.Web1.Size = New System.Drawing.Size(744, 312)
        Me.Web1.TabIndex = 1
        '
        'ADR_VIEW
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(744, 450)
        Me.Controls.Add(Me.Web1)
        Me.Controls.Add(Me.PanelTop)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ADR_VIEW"
        Me.Text = "ADRi - Acquisition des DRoits"
        Me.PanelTop.ResumeLayout(False)
        Me.PanelTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txCle As System.Windows.Forms.TextBox
    Friend WithEvents txNIR As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txDateNaissance As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txPrenom As System.Windows.Forms.TextBox
    Friend WithEvents txNom As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DateRef As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txCentre As System.Windows.Forms.TextBox
    Friend WithEvents txCaisse As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txRegime As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txFichier As System.Windows.Forms.TextBox
    Friend WithEvents BtADR As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents AbsenceVitale As System.Windows.Forms.CheckBox
    Friend WithEvents txRang As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Web1 As System.Windows.Forms.WebBrowser
End Class
