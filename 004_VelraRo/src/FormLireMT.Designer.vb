<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormLireMT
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
        Me.BtQuitter = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txIdMedecin = New System.Windows.Forms.TextBox()
        Me.txAdrMedecin = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.LPrenomMedecin = New System.Windows.Forms.Label()
        Me.LNomMedecin = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPageVitale = New System.Windows.Forms.TabPage()
        Me.LCentre = New System.Windows.Forms.Label()
        Me.LCaisse = New System.Windows.Forms.Label()
        Me.LRegime = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.LRangNaissance = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.LDateNaissance = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.LBeneficiaire = New System.Windows.Forms.Label()
        Me.LNirAssure = New System.Windows.Forms.Label()
        Me.LPrenomAssure = New System.Windows.Forms.Label()
        Me.LNomAssure = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPageBasePatient = New System.Windows.Forms.TabPage()
        Me.RecupVitale = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txRang = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txCentre = New System.Windows.Forms.TextBox()
        Me.txCaisse = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txRegime = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txCle = New System.Windows.Forms.TextBox()
        Me.txNIR = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txDateNaissance = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txPrenom = New System.Windows.Forms.TextBox()
        Me.txNom = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.BtLireMT = New System.Windows.Forms.Button()
        Me.LabelResultat = New System.Windows.Forms.Label()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPageVitale.SuspendLayout()
        Me.TabPageBasePatient.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtQuitter
        '
        Me.BtQuitter.BackColor = System.Drawing.Color.SteelBlue
        Me.BtQuitter.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtQuitter.ForeColor = System.Drawing.Color.White
        Me.BtQuitter.Location = New System.Drawing.Point(489, 395)
        Me.BtQuitter.Name = "BtQuitter"
        Me.BtQuitter.Size = New System.Drawing.Size(138, 50)
        Me.BtQuitter.TabIndex = 3
        Me.BtQuitter.Text = "&Fermer"
        Me.BtQuitter.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txIdMedecin)
        Me.GroupBox3.Controls.Add(Me.txAdrMedecin)
        Me.GroupBox3.Controls.Add(Me.Label24)
        Me.GroupBox3.Controls.Add(Me.LPrenomMedecin)
        Me.GroupBox3.Controls.Add(Me.LNomMedecin)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.OrangeRed
        Me.GroupBox3.Location = New System.Drawing.Point(11, 243)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(616, 146)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Identification du médecin traitant :"
        '
        'txIdMedecin
        '
        Me.txIdMedecin.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txIdMedecin.ForeColor = System.Drawing.Color.RoyalBlue
        Me.txIdMedecin.Location = New System.Drawing.Point(378, 31)
        Me.txIdMedecin.Multiline = True
        Me.txIdMedecin.Name = "txIdMedecin"
        Me.txIdMedecin.Size = New System.Drawing.Size(219, 61)
        Me.txIdMedecin.TabIndex = 14
        '
        'txAdrMedecin
        '
        Me.txAdrMedecin.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txAdrMedecin.ForeColor = System.Drawing.Color.RoyalBlue
        Me.txAdrMedecin.Location = New System.Drawing.Point(90, 66)
        Me.txAdrMedecin.Multiline = True
        Me.txAdrMedecin.Name = "txAdrMedecin"
        Me.txAdrMedecin.Size = New System.Drawing.Size(501, 62)
        Me.txAdrMedecin.TabIndex = 13
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(24, 63)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(63, 16)
        Me.Label24.TabIndex = 12
        Me.Label24.Text = "Adresse :"
        '
        'LPrenomMedecin
        '
        Me.LPrenomMedecin.AutoSize = True
        Me.LPrenomMedecin.ForeColor = System.Drawing.Color.RoyalBlue
        Me.LPrenomMedecin.Location = New System.Drawing.Point(93, 47)
        Me.LPrenomMedecin.Name = "LPrenomMedecin"
        Me.LPrenomMedecin.Size = New System.Drawing.Size(20, 16)
        Me.LPrenomMedecin.TabIndex = 10
        Me.LPrenomMedecin.Text = "..."
        '
        'LNomMedecin
        '
        Me.LNomMedecin.AutoSize = True
        Me.LNomMedecin.ForeColor = System.Drawing.Color.RoyalBlue
        Me.LNomMedecin.Location = New System.Drawing.Point(93, 31)
        Me.LNomMedecin.Name = "LNomMedecin"
        Me.LNomMedecin.Size = New System.Drawing.Size(20, 16)
        Me.LNomMedecin.TabIndex = 9
        Me.LNomMedecin.Text = "..."
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(297, 31)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 16)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Identifiants :"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(26, 47)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(61, 16)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Prénom :"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(44, 31)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 16)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Nom :"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TabControl1)
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.OrangeRed
        Me.GroupBox2.Location = New System.Drawing.Point(11, 9)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(616, 180)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Identification de l'assuré() et du bénéficiare :"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPageVitale)
        Me.TabControl1.Controls.Add(Me.TabPageBasePatient)
        Me.TabControl1.Location = New System.Drawing.Point(6, 22)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(604, 154)
        Me.TabControl1.TabIndex = 20
        '
        'TabPageVitale
        '
        Me.TabPageVitale.BackColor = System.Drawing.Color.Green
        Me.TabPageVitale.Controls.Add(Me.LCentre)
        Me.TabPageVitale.Controls.Add(Me.LCaisse)
        Me.TabPageVitale.Controls.Add(Me.LRegime)
        Me.TabPageVitale.Controls.Add(Me.Label14)
        Me.TabPageVitale.Controls.Add(Me.Label13)
        Me.TabPageVitale.Controls.Add(Me.Label12)
        Me.TabPageVitale.Controls.Add(Me.LRangNaissance)
        Me.TabPageVitale.Controls.Add(Me.Label11)
        Me.TabPageVitale.Controls.Add(Me.LDateNaissance)
        Me.TabPageVitale.Controls.Add(Me.Label10)
        Me.TabPageVitale.Controls.Add(Me.LBeneficiaire)
        Me.TabPageVitale.Controls.Add(Me.LNirAssure)
        Me.TabPageVitale.Controls.Add(Me.LPrenomAssure)
        Me.TabPageVitale.Controls.Add(Me.LNomAssure)
        Me.TabPageVitale.Controls.Add(Me.Label6)
        Me.TabPageVitale.Controls.Add(Me.Label5)
        Me.TabPageVitale.Controls.Add(Me.Label4)
        Me.TabPageVitale.Controls.Add(Me.Label3)
        Me.TabPageVitale.Controls.Add(Me.Label2)
        Me.TabPageVitale.Controls.Add(Me.Label1)
        Me.TabPageVitale.ForeColor = System.Drawing.Color.Yellow
        Me.TabPageVitale.Location = New System.Drawing.Point(4, 25)
        Me.TabPageVitale.Name = "TabPageVitale"
        Me.TabPageVitale.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageVitale.Size = New System.Drawing.Size(596, 125)
        Me.TabPageVitale.TabIndex = 0
        Me.TabPageVitale.Text = "Carte Vitale"
        '
        'LCentre
        '
        Me.LCentre.AutoSize = True
        Me.LCentre.ForeColor = System.Drawing.Color.Yellow
        Me.LCentre.Location = New System.Drawing.Point(318, 51)
        Me.LCentre.Name = "LCentre"
        Me.LCentre.Size = New System.Drawing.Size(20, 16)
        Me.LCentre.TabIndex = 39
        Me.LCentre.Text = "..."
        '
        'LCaisse
        '
        Me.LCaisse.AutoSize = True
        Me.LCaisse.ForeColor = System.Drawing.Color.Yellow
        Me.LCaisse.Location = New System.Drawing.Point(229, 51)
        Me.LCaisse.Name = "LCaisse"
        Me.LCaisse.Size = New System.Drawing.Size(20, 16)
        Me.LCaisse.TabIndex = 38
        Me.LCaisse.Text = "..."
        '
        'LRegime
        '
        Me.LRegime.AutoSize = True
        Me.LRegime.ForeColor = System.Drawing.Color.Yellow
        Me.LRegime.Location = New System.Drawing.Point(143, 51)
        Me.LRegime.Name = "LRegime"
        Me.LRegime.Size = New System.Drawing.Size(20, 16)
        Me.LRegime.TabIndex = 37
        Me.LRegime.Text = "..."
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.LemonChiffon
        Me.Label14.Location = New System.Drawing.Point(257, 51)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(55, 16)
        Me.Label14.TabIndex = 36
        Me.Label14.Text = "Centre :"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.LemonChiffon
        Me.Label13.Location = New System.Drawing.Point(169, 51)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 16)
        Me.Label13.TabIndex = 35
        Me.Label13.Text = "Caisse :"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.LemonChiffon
        Me.Label12.Location = New System.Drawing.Point(78, 51)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(60, 16)
        Me.Label12.TabIndex = 34
        Me.Label12.Text = "Régime :"
        '
        'LRangNaissance
        '
        Me.LRangNaissance.AutoSize = True
        Me.LRangNaissance.ForeColor = System.Drawing.Color.Yellow
        Me.LRangNaissance.Location = New System.Drawing.Point(406, 99)
        Me.LRangNaissance.Name = "LRangNaissance"
        Me.LRangNaissance.Size = New System.Drawing.Size(20, 16)
        Me.LRangNaissance.TabIndex = 33
        Me.LRangNaissance.Text = "..."
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.LemonChiffon
        Me.Label11.Location = New System.Drawing.Point(257, 99)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(125, 16)
        Me.Label11.TabIndex = 32
        Me.Label11.Text = "Rang de Naissance :"
        '
        'LDateNaissance
        '
        Me.LDateNaissance.AutoSize = True
        Me.LDateNaissance.ForeColor = System.Drawing.Color.Yellow
        Me.LDateNaissance.Location = New System.Drawing.Point(144, 99)
        Me.LDateNaissance.Name = "LDateNaissance"
        Me.LDateNaissance.Size = New System.Drawing.Size(20, 16)
        Me.LDateNaissance.TabIndex = 31
        Me.LDateNaissance.Text = "..."
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.LemonChiffon
        Me.Label10.Location = New System.Drawing.Point(16, 99)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(122, 16)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "Date de Naissance :"
        '
        'LBeneficiaire
        '
        Me.LBeneficiaire.AutoSize = True
        Me.LBeneficiaire.ForeColor = System.Drawing.Color.Yellow
        Me.LBeneficiaire.Location = New System.Drawing.Point(144, 83)
        Me.LBeneficiaire.Name = "LBeneficiaire"
        Me.LBeneficiaire.Size = New System.Drawing.Size(20, 16)
        Me.LBeneficiaire.TabIndex = 29
        Me.LBeneficiaire.Text = "..."
        '
        'LNirAssure
        '
        Me.LNirAssure.AutoSize = True
        Me.LNirAssure.ForeColor = System.Drawing.Color.Yellow
        Me.LNirAssure.Location = New System.Drawing.Point(143, 35)
        Me.LNirAssure.Name = "LNirAssure"
        Me.LNirAssure.Size = New System.Drawing.Size(20, 16)
        Me.LNirAssure.TabIndex = 28
        Me.LNirAssure.Text = "..."
        '
        'LPrenomAssure
        '
        Me.LPrenomAssure.AutoSize = True
        Me.LPrenomAssure.ForeColor = System.Drawing.Color.Yellow
        Me.LPrenomAssure.Location = New System.Drawing.Point(144, 19)
        Me.LPrenomAssure.Name = "LPrenomAssure"
        Me.LPrenomAssure.Size = New System.Drawing.Size(20, 16)
        Me.LPrenomAssure.TabIndex = 27
        Me.LPrenomAssure.Text = "..."
        '
        'LNomAssure
        '
        Me.LNomAssure.AutoSize = True
        Me.LNomAssure.ForeColor = System.Drawing.Color.Yellow
        Me.LNomAssure.Location = New System.Drawing.Point(144, 3)
        Me.LNomAssure.Name = "LNomAssure"
        Me.LNomAssure.Size = New System.Drawing.Size(20, 16)
        Me.LNomAssure.TabIndex = 26
        Me.LNomAssure.Text = "..."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.LemonChiffon
        Me.Label6.Location = New System.Drawing.Point(55, 83)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 16)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Bénéficiaire :"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.LemonChiffon
        Me.Label5.Location = New System.Drawing.Point(6, 67)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(111, 16)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "Le bénéficiaire :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.LemonChiffon
        Me.Label4.Location = New System.Drawing.Point(78, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 16)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "NIR/Clé :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.LemonChiffon
        Me.Label3.Location = New System.Drawing.Point(77, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 16)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Prénom :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.LemonChiffon
        Me.Label2.Location = New System.Drawing.Point(95, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 16)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Nom :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.LemonChiffon
        Me.Label1.Location = New System.Drawing.Point(6, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "L'assuré :"
        '
        'TabPageBasePatient
        '
        Me.TabPageBasePatient.BackColor = System.Drawing.Color.LemonChiffon
        Me.TabPageBasePatient.Controls.Add(Me.RecupVitale)
        Me.TabPageBasePatient.Controls.Add(Me.Label15)
        Me.TabPageBasePatient.Controls.Add(Me.txRang)
        Me.TabPageBasePatient.Controls.Add(Me.Label16)
        Me.TabPageBasePatient.Controls.Add(Me.Label17)
        Me.TabPageBasePatient.Controls.Add(Me.txCentre)
        Me.TabPageBasePatient.Controls.Add(Me.txCaisse)
        Me.TabPageBasePatient.Controls.Add(Me.Label18)
        Me.TabPageBasePatient.Controls.Add(Me.txRegime)
        Me.TabPageBasePatient.Controls.Add(Me.Label19)
        Me.TabPageBasePatient.Controls.Add(Me.txCle)
        Me.TabPageBasePatient.Controls.Add(Me.txNIR)
        Me.TabPageBasePatient.Controls.Add(Me.Label20)
        Me.TabPageBasePatient.Controls.Add(Me.Label21)
        Me.TabPageBasePatient.Controls.Add(Me.txDateNaissance)
        Me.TabPageBasePatient.Controls.Add(Me.Label22)
        Me.TabPageBasePatient.Controls.Add(Me.txPrenom)
        Me.TabPageBasePatient.Controls.Add(Me.txNom)
        Me.TabPageBasePatient.Controls.Add(Me.Label23)
        Me.TabPageBasePatient.Location = New System.Drawing.Point(4, 25)
        Me.TabPageBasePatient.Name = "TabPageBasePatient"
        Me.TabPageBasePatient.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageBasePatient.Size = New System.Drawing.Size(596, 125)
        Me.TabPageBasePatient.TabIndex = 1
        Me.TabPageBasePatient.Text = "Base Patient"
        '
        'RecupVitale
        '
        Me.RecupVitale.Location = New System.Drawing.Point(14, 75)
        Me.RecupVitale.Name = "RecupVitale"
        Me.RecupVitale.Size = New System.Drawing.Size(105, 44)
        Me.RecupVitale.TabIndex = 42
        Me.RecupVitale.Text = "RecupVitale"
        Me.RecupVitale.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(507, 41)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(50, 16)
        Me.Label15.TabIndex = 41
        Me.Label15.Text = "Rang :"
        '
        'txRang
        '
        Me.txRang.Location = New System.Drawing.Point(563, 38)
        Me.txRang.Name = "txRang"
        Me.txRang.Size = New System.Drawing.Size(27, 23)
        Me.txRang.TabIndex = 30
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(372, 80)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(61, 16)
        Me.Label16.TabIndex = 40
        Me.Label16.Text = "Centre :"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(264, 80)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(58, 16)
        Me.Label17.TabIndex = 39
        Me.Label17.Text = "Caisse :"
        '
        'txCentre
        '
        Me.txCentre.Location = New System.Drawing.Point(439, 77)
        Me.txCentre.MaxLength = 4
        Me.txCentre.Name = "txCentre"
        Me.txCentre.Size = New System.Drawing.Size(52, 23)
        Me.txCentre.TabIndex = 36
        '
        'txCaisse
        '
        Me.txCaisse.Location = New System.Drawing.Point(323, 77)
        Me.txCaisse.MaxLength = 3
        Me.txCaisse.Name = "txCaisse"
        Me.txCaisse.Size = New System.Drawing.Size(43, 23)
        Me.txCaisse.TabIndex = 35
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(125, 81)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(100, 16)
        Me.Label18.TabIndex = 38
        Me.Label18.Text = "Code Régime :"
        '
        'txRegime
        '
        Me.txRegime.Location = New System.Drawing.Point(231, 77)
        Me.txRegime.MaxLength = 2
        Me.txRegime.Name = "txRegime"
        Me.txRegime.Size = New System.Drawing.Size(27, 23)
        Me.txRegime.TabIndex = 33
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(189, 43)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(36, 16)
        Me.Label19.TabIndex = 37
        Me.Label19.Text = "Clé :"
        '
        'txCle
        '
        Me.txCle.Location = New System.Drawing.Point(231, 40)
        Me.txCle.MaxLength = 2
        Me.txCle.Name = "txCle"
        Me.txCle.Size = New System.Drawing.Size(27, 23)
        Me.txCle.TabIndex = 31
        '
        'txNIR
        '
        Me.txNIR.Location = New System.Drawing.Point(56, 40)
        Me.txNIR.MaxLength = 13
        Me.txNIR.Name = "txNIR"
        Me.txNIR.Size = New System.Drawing.Size(123, 23)
        Me.txNIR.TabIndex = 29
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(11, 43)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(39, 16)
        Me.Label20.TabIndex = 34
        Me.Label20.Text = "NIR :"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(271, 43)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(68, 16)
        Me.Label21.TabIndex = 32
        Me.Label21.Text = "Né(e) le :"
        '
        'txDateNaissance
        '
        Me.txDateNaissance.Location = New System.Drawing.Point(345, 40)
        Me.txDateNaissance.Name = "txDateNaissance"
        Me.txDateNaissance.Size = New System.Drawing.Size(135, 23)
        Me.txDateNaissance.TabIndex = 27
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(273, 13)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(66, 16)
        Me.Label22.TabIndex = 28
        Me.Label22.Text = "Prénom :"
        '
        'txPrenom
        '
        Me.txPrenom.Location = New System.Drawing.Point(345, 9)
        Me.txPrenom.Name = "txPrenom"
        Me.txPrenom.Size = New System.Drawing.Size(245, 23)
        Me.txPrenom.TabIndex = 26
        '
        'txNom
        '
        Me.txNom.Location = New System.Drawing.Point(56, 9)
        Me.txNom.Name = "txNom"
        Me.txNom.Size = New System.Drawing.Size(202, 23)
        Me.txNom.TabIndex = 24
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(6, 9)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(44, 16)
        Me.Label23.TabIndex = 25
        Me.Label23.Text = "Nom :"
        '
        'BtLireMT
        '
        Me.BtLireMT.BackColor = System.Drawing.Color.SteelBlue
        Me.BtLireMT.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtLireMT.ForeColor = System.Drawing.Color.White
        Me.BtLireMT.Location = New System.Drawing.Point(430, 187)
        Me.BtLireMT.Name = "BtLireMT"
        Me.BtLireMT.Size = New System.Drawing.Size(197, 50)
        Me.BtLireMT.TabIndex = 9
        Me.BtLireMT.Text = "Lire MT en Ligne"
        Me.BtLireMT.UseVisualStyleBackColor = False
        '
        'LabelResultat
        '
        Me.LabelResultat.AutoSize = True
        Me.LabelResultat.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelResultat.ForeColor = System.Drawing.Color.SteelBlue
        Me.LabelResultat.Location = New System.Drawing.Point(12, 202)
        Me.LabelResultat.Name = "LabelResultat"
        Me.LabelResultat.Size = New System.Drawing.Size(39, 33)
        Me.LabelResultat.TabIndex = 10
        Me.LabelResultat.Text = "..."
        '
        'FormLireMT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(639, 454)
        Me.Controls.Add(Me.LabelResultat)
        Me.Controls.Add(Me.BtLireMT)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.BtQuitter)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormLireMT"
        Me.Text = "Identification du Médecin Traitant (IMTi)"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPageVitale.ResumeLayout(False)
        Me.TabPageVitale.PerformLayout()
        Me.TabPageBasePatient.ResumeLayout(False)
        Me.TabPageBasePatient.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtQuitter As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents LPrenomMedecin As System.Windows.Forms.Label
    Friend WithEvents LNomMedecin As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPageVitale As System.Windows.Forms.TabPage
    Friend WithEvents LCentre As System.Windows.Forms.Label
    Friend WithEvents LCaisse As System.Windows.Forms.Label
    Friend WithEvents LRegime As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents LRangNaissance As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents LDateNaissance As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents LBeneficiaire As System.Windows.Forms.Label
    Friend WithEvents LNirAssure As System.Windows.Forms.Label
    Friend WithEvents LPrenomAssure As System.Windows.Forms.Label
    Friend WithEvents LNomAssure As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabPageBasePatient As System.Windows.Forms.TabPage
    Friend WithEvents BtLireMT As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txRang As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txCentre As System.Windows.Forms.TextBox
    Friend WithEvents txCaisse As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txRegime As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txCle As System.Windows.Forms.TextBox
    Friend WithEvents txNIR As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txDateNaissance As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txPrenom As System.Windows.Forms.TextBox
    Friend WithEvents txNom As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents LabelResultat As System.Windows.Forms.Label
    Friend WithEvents RecupVitale As System.Windows.Forms.Button
    Friend WithEvents txAdrMedecin As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txIdMedecin As System.Windows.Forms.TextBox
End Class
