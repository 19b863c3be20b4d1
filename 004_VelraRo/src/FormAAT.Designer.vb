Partial Class FormAAT
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormAAT))
        Me.BtQuitter = New System.Windows.Forms.Button
        Me.BtCerfa = New System.Windows.Forms.Button
        Me.BtEnvoi = New System.Windows.Forms.Button
        Me.MenuMotif = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PanelInformation = New System.Windows.Forms.Panel
        Me.BtConfig = New System.Windows.Forms.Button
        Me.BtReferentiel = New System.Windows.Forms.Button
        Me.PanelPatient = New System.Windows.Forms.Panel
        Me.LabelOrg = New System.Windows.Forms.Label
        Me.LabelO = New System.Windows.Forms.Label
        Me.LabelNumSS = New System.Windows.Forms.Label
        Me.LabelPrenom = New System.Windows.Forms.Label
        Me.LabelNom = New System.Windows.Forms.Label
        Me.LabelSS = New System.Windows.Forms.Label
        Me.LabelP = New System.Windows.Forms.Label
        Me.LabelN = New System.Windows.Forms.Label
        Me.GroupElementMedical = New System.Windows.Forms.GroupBox
        Me.GroupComplement = New System.Windows.Forms.GroupBox
        Me.txComplementMotif = New System.Windows.Forms.TextBox
        Me.BtAideGrossesse = New System.Windows.Forms.Button
        Me.BtAideAld = New System.Windows.Forms.Button
        Me.PanelModif = New System.Windows.Forms.Panel
        Me.BtAideElementMedical = New System.Windows.Forms.Button
        Me.LabelMotif = New System.Windows.Forms.Label
        Me.BtMotif = New System.Windows.Forms.Button
        Me.CbGrossesse = New System.Windows.Forms.ComboBox
        Me.CbALD = New System.Windows.Forms.ComboBox
        Me.GroupTypeArret = New System.Windows.Forms.GroupBox
        Me.PanelModalite = New System.Windows.Forms.Panel
        Me.CbTypeArret = New System.Windows.Forms.ComboBox
        Me.PanelModifiePar = New System.Windows.Forms.Panel
        Me.PanelAutreMed = New System.Windows.Forms.Panel
        Me.BtAnnuleAutreMed = New System.Windows.Forms.Button
        Me.txAutreMed = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.PanelListeMed = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.CbProlongePar = New System.Windows.Forms.ComboBox
        Me.GroupDuree = New System.Windows.Forms.GroupBox
        Me.PanelDureeIndicative = New System.Windows.Forms.Panel
        Me.LabelDureeIndicative = New System.Windows.Forms.LinkLabel
        Me.BtFermerTableau = New System.Windows.Forms.Button
        Me.CbDuree = New System.Windows.Forms.ComboBox
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.PanelDuree = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.CbNature = New System.Windows.Forms.ComboBox
        Me.LabelDureeJour = New System.Windows.Forms.Label
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.LabelDureeArret = New System.Windows.Forms.Label
        Me.DTFINARRET = New System.Windows.Forms.DateTimePicker
        Me.LabelDateFinArret = New System.Windows.Forms.Label
        Me.DTDEBUTARRET = New System.Windows.Forms.DateTimePicker
        Me.LabeldateDebutArret = New System.Windows.Forms.Label
        Me.GroupContexteArret = New System.Windows.Forms.GroupBox
        Me.PanelTempsPartiel = New System.Windows.Forms.Panel
        Me.CbTPALD = New System.Windows.Forms.ComboBox
        Me.LabelTPAld = New System.Windows.Forms.Label
        Me.PanelRepriseTempsPartiel = New System.Windows.Forms.Panel
        Me.BtDTFINTP = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.DTFINTP = New System.Windows.Forms.DateTimePicker
        Me.DTDEBUTTP = New System.Windows.Forms.DateTimePicker
        Me.Label4 = New System.Windows.Forms.Label
        Me.CbTempsPartiel = New System.Windows.Forms.ComboBox
        Me.PanelPension = New System.Windows.Forms.Panel
        Me.CbPensionGuerre = New System.Windows.Forms.ComboBox
        Me.PanelCure = New System.Windows.Forms.Panel
        Me.CbCureThermale = New System.Windows.Forms.ComboBox
        Me.PanelAccident = New System.Windows.Forms.Panel
        Me.BtDateAccident = New System.Windows.Forms.Button
        Me.CbAccident = New System.Windows.Forms.ComboBox
        Me.TxAideAccident = New System.Windows.Forms.TextBox
        Me.DTAccident = New System.Windows.Forms.DateTimePicker
        Me.GroupSortie = New System.Windows.Forms.GroupBox
        Me.PanelModifSortieException = New System.Windows.Forms.Panel
        Me.txaidesortie3 = New System.Windows.Forms.TextBox
        Me.txMotifSortieException = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.PanelSortieException = New System.Windows.Forms.Panel
        Me.CbRestrictionHoraire = New System.Windows.Forms.ComboBox
        Me.LabelDateSortieException = New System.Windows.Forms.Label
        Me.txaidesortie2 = New System.Windows.Forms.TextBox
        Me.DTSORTIEEXCEPTION = New System.Windows.Forms.DateTimePicker
        Me.PanelSortieOn = New System.Windows.Forms.Panel
        Me.txaidesortie1 = New System.Windows.Forms.TextBox
        Me.PanelSortie = New System.Windows.Forms.Panel
        Me.CbSortieAuto = New System.Windows.Forms.ComboBox
        Me.DTSORTIEAUTO = New System.Windows.Forms.DateTimePicker
        Me.LabelDateSortie = New System.Windows.Forms.Label
        Me.CheckAccord = New System.Windows.Forms.CheckBox
        Me.GroupSitPro = New System.Windows.Forms.GroupBox
        Me.PanelEmployeur = New System.Windows.Forms.Panel
        Me.txMailEmployeur = New System.Windows.Forms.TextBox
        Me.txTelEmployeur = New System.Windows.Forms.TextBox
        Me.txAdresseEmployeur1 = New System.Windows.Forms.TextBox
        Me.txRaisonSociale = New System.Windows.Forms.TextBox
        Me.LabelMail = New System.Windows.Forms.Label
        Me.LabelTel = New System.Windows.Forms.Label
        Me.LabelAdresse = New System.Windows.Forms.Label
        Me.LabelEmployeur = New System.Windows.Forms.Label
        Me.PanelActivite = New System.Windows.Forms.Panel
        Me.PanelSansEmploi = New System.Windows.Forms.Panel
        Me.CbSansEmploi = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.BtDTSE = New System.Windows.Forms.Button
        Me.DTSE = New System.Windows.Forms.DateTimePicker
        Me.LabelDateSE = New System.Windows.Forms.Label
        Me.CbStatut = New System.Windows.Forms.ComboBox
        Me.GroupAdresse = New System.Windows.Forms.GroupBox
        Me.TabAdresse = New System.Windows.Forms.TabControl
        Me.TabPageAdresseHabituelle = New System.Windows.Forms.TabPage
        Me.txAdresseHabituelle = New System.Windows.Forms.TextBox
        Me.TabPageAutreAdresse = New System.Windows.Forms.TabPage
        Me.PanelAdresse = New System.Windows.Forms.Panel
        Me.txAppartement = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txEtage = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txEscalier = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txBatiment = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txVoie = New System.Windows.Forms.TextBox
        Me.txCP = New System.Windows.Forms.TextBox
        Me.txTel = New System.Windows.Forms.TextBox
        Me.txVille = New System.Windows.Forms.TextBox
        Me.txCodeResidence = New System.Windows.Forms.TextBox
        Me.Labelcodeacces = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.LabelVille = New System.Windows.Forms.Label
        Me.LabelCP = New System.Windows.Forms.Label
        Me.BtAideTransmission = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanelInformation.SuspendLayout()
        Me.PanelPatient.SuspendLayout()
        Me.GroupElementMedical.SuspendLayout()
        Me.GroupComplement.SuspendLayout()
        Me.PanelModif.SuspendLayout()
        Me.GroupTypeArret.SuspendLayout()
        Me.PanelModalite.SuspendLayout()
        Me.PanelModifiePar.SuspendLayout()
        Me.PanelAutreMed.SuspendLayout()
        Me.PanelListeMed.SuspendLayout()
        Me.GroupDuree.SuspendLayout()
        Me.PanelDureeIndicative.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDuree.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupContexteArret.SuspendLayout()
        Me.PanelTempsPartiel.SuspendLayout()
        Me.PanelRepriseTempsPartiel.SuspendLayout()
        Me.PanelPension.SuspendLayout()
        Me.PanelCure.SuspendLayout()
        Me.PanelAccident.SuspendLayout()
        Me.GroupSortie.SuspendLayout()
        Me.PanelModifSortieException.SuspendLayout()
        Me.PanelSortieException.SuspendLayout()
        Me.PanelSortieOn.SuspendLayout()
        Me.PanelSortie.SuspendLayout()
        Me.GroupSitPro.SuspendLayout()
        Me.PanelEmployeur.SuspendLayout()
        Me.PanelActivite.SuspendLayout()
        Me.PanelSansEmploi.SuspendLayout()
        Me.GroupAdresse.SuspendLayout()
        Me.TabAdresse.SuspendLayout()
        Me.TabPageAdresseHabituelle.SuspendLayout()
        Me.TabPageAutreAdresse.SuspendLayout()
        Me.PanelAdresse.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtQuitter
        '
        Me.BtQuitter.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtQuitter.Location = New System.Drawing.Point(971, 715)
        Me.BtQuitter.Name = "BtQuitter"
        Me.BtQuitter.Size = New System.Drawing.Size(138, 41)
        Me.BtQuitter.TabIndex = 6
        Me.BtQuitter.Text = "&Fermer"
        Me.BtQuitter.UseVisualStyleBackColor = True
        '
        'BtCerfa
        '
        Me.BtCerfa.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtCerfa.Location = New System.Drawing.Point(720, 715)
        Me.BtCerfa.Name = "BtCerfa"
        Me.BtCerfa.Size = New System.Drawing.Size(245, 41)
        Me.BtCerfa.TabIndex = 5
        Me.BtCerfa.Text = "Générer uniquement le Cerfa"
        Me.BtCerfa.UseVisualStyleBackColor = True
        '
        'BtEnvoi
        '
        Me.BtEnvoi.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtEnvoi.Location = New System.Drawing.Point(476, 715)
        Me.BtEnvoi.Name = "BtEnvoi"
        Me.BtEnvoi.Size = New System.Drawing.Size(238, 41)
        Me.BtEnvoi.TabIndex = 4
        Me.BtEnvoi.Text = "Déclaration en Ligne"
        Me.BtEnvoi.UseVisualStyleBackColor = True
        '
        'MenuMotif
        '
        Me.MenuMotif.Name = "MenuMotif"
        Me.MenuMotif.Size = New System.Drawing.Size(61, 4)
        '
        'PanelInformation
        '
        Me.PanelInformation.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PanelInformation.Controls.Add(Me.BtConfig)
        Me.PanelInformation.Controls.Add(Me.BtReferentiel)
        Me.PanelInformation.Controls.Add(Me.PanelPatient)
        Me.PanelInformation.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelInformation.Location = New System.Drawing.Point(0, 0)
        Me.PanelInformation.Name = "PanelInformation"
        Me.PanelInformation.Size = New System.Drawing.Size(1159, 56)
        Me.PanelInformation.TabIndex = 2
        '
        'BtConfig
        '
        Me.BtConfig.Location = New System.Drawing.Point(1101, 3)
        Me.BtConfig.Name = "BtConfig"
        Me.BtConfig.Size = New System.Drawing.Size(50, 47)
        Me.BtConfig.TabIndex = 3
        Me.BtConfig.UseVisualStyleBackColor = True
        '
        'BtReferentiel
        '
        Me.BtReferentiel.Location = New System.Drawing.Point(642, 3)
        Me.BtReferentiel.Name = "BtReferentiel"
        Me.BtReferentiel.Size = New System.Drawing.Size(453, 47)
        Me.BtReferentiel.TabIndex = 2
        Me.BtReferentiel.Text = "..."
        Me.BtReferentiel.UseVisualStyleBackColor = True
        '
        'PanelPatient
        '
        Me.PanelPatient.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PanelPatient.Controls.Add(Me.LabelOrg)
        Me.PanelPatient.Controls.Add(Me.LabelO)
        Me.PanelPatient.Controls.Add(Me.LabelNumSS)
        Me.PanelPatient.Controls.Add(Me.LabelPrenom)
        Me.PanelPatient.Controls.Add(Me.LabelNom)
        Me.PanelPatient.Controls.Add(Me.LabelSS)
        Me.PanelPatient.Controls.Add(Me.LabelP)
        Me.PanelPatient.Controls.Add(Me.LabelN)
        Me.PanelPatient.Location = New System.Drawing.Point(6, 3)
        Me.PanelPatient.Name = "PanelPatient"
        Me.PanelPatient.Size = New System.Drawing.Size(631, 49)
        Me.PanelPatient.TabIndex = 1
        '
        'LabelOrg
        '
        Me.LabelOrg.AutoSize = True
        Me.LabelOrg.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelOrg.ForeColor = System.Drawing.Color.OrangeRed
        Me.LabelOrg.Location = New System.Drawing.Point(515, 29)
        Me.LabelOrg.Name = "LabelOrg"
        Me.LabelOrg.Size = New System.Drawing.Size(19, 14)
        Me.LabelOrg.TabIndex = 7
        Me.LabelOrg.Text = "..."
        '
        'LabelO
        '
        Me.LabelO.AutoSize = True
        Me.LabelO.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelO.ForeColor = System.Drawing.Color.Black
        Me.LabelO.Location = New System.Drawing.Point(320, 28)
        Me.LabelO.Name = "LabelO"
        Me.LabelO.Size = New System.Drawing.Size(199, 14)
        Me.LabelO.TabIndex = 6
        Me.LabelO.Text = "Code organisme de rattachement :"
        Me.LabelO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelNumSS
        '
        Me.LabelNumSS.AutoSize = True
        Me.LabelNumSS.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNumSS.ForeColor = System.Drawing.Color.OrangeRed
        Me.LabelNumSS.Location = New System.Drawing.Point(82, 29)
        Me.LabelNumSS.Name = "LabelNumSS"
        Me.LabelNumSS.Size = New System.Drawing.Size(19, 14)
        Me.LabelNumSS.TabIndex = 5
        Me.LabelNumSS.Text = "..."
        '
        'LabelPrenom
        '
        Me.LabelPrenom.AutoSize = True
        Me.LabelPrenom.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPrenom.ForeColor = System.Drawing.Color.OrangeRed
        Me.LabelPrenom.Location = New System.Drawing.Point(384, 12)
        Me.LabelPrenom.Name = "LabelPrenom"
        Me.LabelPrenom.Size = New System.Drawing.Size(19, 14)
        Me.LabelPrenom.TabIndex = 4
        Me.LabelPrenom.Text = "..."
        '
        'LabelNom
        '
        Me.LabelNom.AutoSize = True
        Me.LabelNom.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNom.ForeColor = System.Drawing.Color.OrangeRed
        Me.LabelNom.Location = New System.Drawing.Point(82, 12)
        Me.LabelNom.Name = "LabelNom"
        Me.LabelNom.Size = New System.Drawing.Size(19, 14)
        Me.LabelNom.TabIndex = 3
        Me.LabelNom.Text = "..."
        '
        'LabelSS
        '
        Me.LabelSS.AutoSize = True
        Me.LabelSS.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSS.ForeColor = System.Drawing.Color.Black
        Me.LabelSS.Location = New System.Drawing.Point(8, 28)
        Me.LabelSS.Name = "LabelSS"
        Me.LabelSS.Size = New System.Drawing.Size(68, 14)
        Me.LabelSS.TabIndex = 2
        Me.LabelSS.Text = "N° Immat :"
        Me.LabelSS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelP
        '
        Me.LabelP.AutoSize = True
        Me.LabelP.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelP.ForeColor = System.Drawing.Color.Black
        Me.LabelP.Location = New System.Drawing.Point(321, 11)
        Me.LabelP.Name = "LabelP"
        Me.LabelP.Size = New System.Drawing.Size(57, 14)
        Me.LabelP.TabIndex = 1
        Me.LabelP.Text = "Prénom :"
        Me.LabelP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelN
        '
        Me.LabelN.AutoSize = True
        Me.LabelN.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelN.ForeColor = System.Drawing.Color.Black
        Me.LabelN.Location = New System.Drawing.Point(36, 11)
        Me.LabelN.Name = "LabelN"
        Me.LabelN.Size = New System.Drawing.Size(40, 14)
        Me.LabelN.TabIndex = 0
        Me.LabelN.Text = "Nom :"
        Me.LabelN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupElementMedical
        '
        Me.GroupElementMedical.Controls.Add(Me.GroupComplement)
        Me.GroupElementMedical.Controls.Add(Me.BtAideGrossesse)
        Me.GroupElementMedical.Controls.Add(Me.BtAideAld)
        Me.GroupElementMedical.Controls.Add(Me.PanelModif)
        Me.GroupElementMedical.Controls.Add(Me.CbGrossesse)
        Me.GroupElementMedical.Controls.Add(Me.CbALD)
        Me.GroupElementMedical.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupElementMedical.ForeColor = System.Drawing.Color.IndianRed
        Me.GroupElementMedical.Location = New System.Drawing.Point(0, 106)
        Me.GroupElementMedical.Name = "GroupElementMedical"
        Me.GroupElementMedical.Size = New System.Drawing.Size(670, 200)
        Me.GroupElementMedical.TabIndex = 14
        Me.GroupElementMedical.TabStop = False
        Me.GroupElementMedical.Text = "Eléments d'ordre médical :"
        '
        'GroupComplement
        '
        Me.GroupComplement.Controls.Add(Me.txComplementMotif)
        Me.GroupComplement.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupComplement.Location = New System.Drawing.Point(3, 129)
        Me.GroupComplement.Name = "GroupComplement"
        Me.GroupComplement.Size = New System.Drawing.Size(664, 68)
        Me.GroupComplement.TabIndex = 12
        Me.GroupComplement.TabStop = False
        Me.GroupComplement.Text = "Complément d'information (100 car. max) :"
        '
        'txComplementMotif
        '
        Me.txComplementMotif.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txComplementMotif.Location = New System.Drawing.Point(3, 19)
        Me.txComplementMotif.MaxLength = 100
        Me.txComplementMotif.Multiline = True
        Me.txComplementMotif.Name = "txComplementMotif"
        Me.txComplementMotif.Size = New System.Drawing.Size(658, 46)
        Me.txComplementMotif.TabIndex = 1
        '
        'BtAideGrossesse
        '
        Me.BtAideGrossesse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtAideGrossesse.ForeColor = System.Drawing.Color.Transparent
        Me.BtAideGrossesse.Location = New System.Drawing.Point(628, 49)
        Me.BtAideGrossesse.Name = "BtAideGrossesse"
        Me.BtAideGrossesse.Size = New System.Drawing.Size(36, 36)
        Me.BtAideGrossesse.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.BtAideGrossesse, "Texte légal grossesse")
        Me.BtAideGrossesse.UseVisualStyleBackColor = True
        '
        'BtAideAld
        '
        Me.BtAideAld.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtAideAld.ForeColor = System.Drawing.Color.Transparent
        Me.BtAideAld.Location = New System.Drawing.Point(628, 11)
        Me.BtAideAld.Name = "BtAideAld"
        Me.BtAideAld.Size = New System.Drawing.Size(36, 36)
        Me.BtAideAld.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.BtAideAld, "Texte légal ALD")
        Me.BtAideAld.UseVisualStyleBackColor = True
        '
        'PanelModif
        '
        Me.PanelModif.Controls.Add(Me.BtAideElementMedical)
        Me.PanelModif.Controls.Add(Me.LabelMotif)
        Me.PanelModif.Controls.Add(Me.BtMotif)
        Me.PanelModif.Location = New System.Drawing.Point(6, 89)
        Me.PanelModif.Name = "PanelModif"
        Me.PanelModif.Size = New System.Drawing.Size(658, 39)
        Me.PanelModif.TabIndex = 0
        '
        'BtAideElementMedical
        '
        Me.BtAideElementMedical.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtAideElementMedical.ForeColor = System.Drawing.Color.Transparent
        Me.BtAideElementMedical.Location = New System.Drawing.Point(622, 2)
        Me.BtAideElementMedical.Name = "BtAideElementMedical"
        Me.BtAideElementMedical.Size = New System.Drawing.Size(36, 36)
        Me.BtAideElementMedical.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.BtAideElementMedical, "Texte légal élement médical")
        Me.BtAideElementMedical.UseVisualStyleBackColor = True
        '
        'LabelMotif
        '
        Me.LabelMotif.AutoSize = True
        Me.LabelMotif.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMotif.ForeColor = System.Drawing.Color.Black
        Me.LabelMotif.Location = New System.Drawing.Point(3, 12)
        Me.LabelMotif.Name = "LabelMotif"
        Me.LabelMotif.Size = New System.Drawing.Size(162, 16)
        Me.LabelMotif.TabIndex = 7
        Me.LabelMotif.Text = "Motif de l'arrêt de Travail :"
        '
        'BtMotif
        '
        Me.BtMotif.Location = New System.Drawing.Point(171, 0)
        Me.BtMotif.Name = "BtMotif"
        Me.BtMotif.Size = New System.Drawing.Size(450, 36)
        Me.BtMotif.TabIndex = 8
        Me.BtMotif.Text = "..."
        Me.BtMotif.UseVisualStyleBackColor = True
        '
        'CbGrossesse
        '
        Me.CbGrossesse.BackColor = System.Drawing.Color.White
        Me.CbGrossesse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbGrossesse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CbGrossesse.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CbGrossesse.ForeColor = System.Drawing.Color.OrangeRed
        Me.CbGrossesse.FormattingEnabled = True
        Me.CbGrossesse.Location = New System.Drawing.Point(6, 62)
        Me.CbGrossesse.Name = "CbGrossesse"
        Me.CbGrossesse.Size = New System.Drawing.Size(621, 22)
        Me.CbGrossesse.TabIndex = 5
        '
        'CbALD
        '
        Me.CbALD.BackColor = System.Drawing.Color.White
        Me.CbALD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbALD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CbALD.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CbALD.ForeColor = System.Drawing.Color.OrangeRed
        Me.CbALD.FormattingEnabled = True
        Me.CbALD.Items.AddRange(New Object() {""})
        Me.CbALD.Location = New System.Drawing.Point(6, 24)
        Me.CbALD.Name = "CbALD"
        Me.CbALD.Size = New System.Drawing.Size(621, 22)
        Me.CbALD.TabIndex = 3
        '
        'GroupTypeArret
        '
        Me.GroupTypeArret.Controls.Add(Me.PanelModalite)
        Me.GroupTypeArret.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupTypeArret.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupTypeArret.ForeColor = System.Drawing.Color.Red
        Me.GroupTypeArret.Location = New System.Drawing.Point(0, 56)
        Me.GroupTypeArret.Name = "GroupTypeArret"
        Me.GroupTypeArret.Size = New System.Drawing.Size(1159, 50)
        Me.GroupTypeArret.TabIndex = 16
        Me.GroupTypeArret.TabStop = False
        Me.GroupTypeArret.Text = "Type d'Arrêt :"
        '
        'PanelModalite
        '
        Me.PanelModalite.BackColor = System.Drawing.Color.Transparent
        Me.PanelModalite.Controls.Add(Me.CbTypeArret)
        Me.PanelModalite.Controls.Add(Me.PanelModifiePar)
        Me.PanelModalite.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelModalite.Location = New System.Drawing.Point(3, 18)
        Me.PanelModalite.Name = "PanelModalite"
        Me.PanelModalite.Size = New System.Drawing.Size(1153, 29)
        Me.PanelModalite.TabIndex = 14
        '
        'CbTypeArret
        '
        Me.CbTypeArret.BackColor = System.Drawing.Color.White
        Me.CbTypeArret.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbTypeArret.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CbTypeArret.ForeColor = System.Drawing.Color.OrangeRed
        Me.CbTypeArret.FormattingEnabled = True
        Me.CbTypeArret.Items.AddRange(New Object() {""})
        Me.CbTypeArret.Location = New System.Drawing.Point(3, 3)
        Me.CbTypeArret.Name = "CbTypeArret"
        Me.CbTypeArret.Size = New System.Drawing.Size(269, 22)
        Me.CbTypeArret.TabIndex = 15
        '
        'PanelModifiePar
        '
        Me.PanelModifiePar.BackColor = System.Drawing.Color.Silver
        Me.PanelModifiePar.Controls.Add(Me.PanelAutreMed)
        Me.PanelModifiePar.Controls.Add(Me.PanelListeMed)
        Me.PanelModifiePar.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelModifiePar.Location = New System.Drawing.Point(341, 0)
        Me.PanelModifiePar.Name = "PanelModifiePar"
        Me.PanelModifiePar.Size = New System.Drawing.Size(812, 29)
        Me.PanelModifiePar.TabIndex = 14
        Me.PanelModifiePar.Visible = False
        '
        'PanelAutreMed
        '
        Me.PanelAutreMed.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PanelAutreMed.Controls.Add(Me.BtAnnuleAutreMed)
        Me.PanelAutreMed.Controls.Add(Me.txAutreMed)
        Me.PanelAutreMed.Controls.Add(Me.Label1)
        Me.PanelAutreMed.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelAutreMed.Location = New System.Drawing.Point(0, 29)
        Me.PanelAutreMed.Name = "PanelAutreMed"
        Me.PanelAutreMed.Size = New System.Drawing.Size(812, 29)
        Me.PanelAutreMed.TabIndex = 6
        '
        'BtAnnuleAutreMed
        '
        Me.BtAnnuleAutreMed.Location = New System.Drawing.Point(676, 3)
        Me.BtAnnuleAutreMed.Name = "BtAnnuleAutreMed"
        Me.BtAnnuleAutreMed.Size = New System.Drawing.Size(133, 23)
        Me.BtAnnuleAutreMed.TabIndex = 20
        Me.BtAnnuleAutreMed.Text = "Retour Liste"
        Me.BtAnnuleAutreMed.UseVisualStyleBackColor = True
        '
        'txAutreMed
        '
        Me.txAutreMed.Location = New System.Drawing.Point(258, 2)
        Me.txAutreMed.MaxLength = 50
        Me.txAutreMed.Name = "txAutreMed"
        Me.txAutreMed.Size = New System.Drawing.Size(412, 22)
        Me.txAutreMed.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(3, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(252, 14)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Autre cas, précisez et indiquez le motif :"
        '
        'PanelListeMed
        '
        Me.PanelListeMed.BackColor = System.Drawing.Color.Gainsboro
        Me.PanelListeMed.Controls.Add(Me.Label2)
        Me.PanelListeMed.Controls.Add(Me.CbProlongePar)
        Me.PanelListeMed.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelListeMed.Location = New System.Drawing.Point(0, 0)
        Me.PanelListeMed.Name = "PanelListeMed"
        Me.PanelListeMed.Size = New System.Drawing.Size(812, 29)
        Me.PanelListeMed.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(3, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(123, 14)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Avis prolongé par :"
        '
        'CbProlongePar
        '
        Me.CbProlongePar.FormattingEnabled = True
        Me.CbProlongePar.Location = New System.Drawing.Point(132, 4)
        Me.CbProlongePar.Name = "CbProlongePar"
        Me.CbProlongePar.Size = New System.Drawing.Size(667, 22)
        Me.CbProlongePar.TabIndex = 5
        '
        'GroupDuree
        '
        Me.GroupDuree.Controls.Add(Me.PanelDureeIndicative)
        Me.GroupDuree.Controls.Add(Me.PanelDuree)
        Me.GroupDuree.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupDuree.ForeColor = System.Drawing.Color.IndianRed
        Me.GroupDuree.Location = New System.Drawing.Point(0, 304)
        Me.GroupDuree.Name = "GroupDuree"
        Me.GroupDuree.Size = New System.Drawing.Size(670, 150)
        Me.GroupDuree.TabIndex = 20
        Me.GroupDuree.TabStop = False
        Me.GroupDuree.Text = "Nature et Durée de l'Arrêt :"
        '
        'PanelDureeIndicative
        '
        Me.PanelDureeIndicative.BackColor = System.Drawing.Color.Cornsilk
        Me.PanelDureeIndicative.Controls.Add(Me.LabelDureeIndicative)
        Me.PanelDureeIndicative.Controls.Add(Me.BtFermerTableau)
        Me.PanelDureeIndicative.Controls.Add(Me.CbDuree)
        Me.PanelDureeIndicative.Controls.Add(Me.DataGridView1)
        Me.PanelDureeIndicative.Location = New System.Drawing.Point(3, 69)
        Me.PanelDureeIndicative.Name = "PanelDureeIndicative"
        Me.PanelDureeIndicative.Size = New System.Drawing.Size(661, 87)
        Me.PanelDureeIndicative.TabIndex = 18
        Me.PanelDureeIndicative.Visible = False
        '
        'LabelDureeIndicative
        '
        Me.LabelDureeIndicative.AutoSize = True
        Me.LabelDureeIndicative.Location = New System.Drawing.Point(7, 6)
        Me.LabelDureeIndicative.Name = "LabelDureeIndicative"
        Me.LabelDureeIndicative.Size = New System.Drawing.Size(200, 14)
        Me.LabelDureeIndicative.TabIndex = 64
        Me.LabelDureeIndicative.TabStop = True
        Me.LabelDureeIndicative.Text = "Tableau des durées indicatives :"
        '
        'BtFermerTableau
        '
        Me.BtFermerTableau.Location = New System.Drawing.Point(520, 5)
        Me.BtFermerTableau.Name = "BtFermerTableau"
        Me.BtFermerTableau.Size = New System.Drawing.Size(138, 23)
        Me.BtFermerTableau.TabIndex = 19
        Me.BtFermerTableau.Text = "Réduire le Tableau"
        Me.BtFermerTableau.UseVisualStyleBackColor = True
        Me.BtFermerTableau.Visible = False
        '
        'CbDuree
        '
        Me.CbDuree.FormattingEnabled = True
        Me.CbDuree.Location = New System.Drawing.Point(275, 3)
        Me.CbDuree.Name = "CbDuree"
        Me.CbDuree.Size = New System.Drawing.Size(343, 22)
        Me.CbDuree.TabIndex = 62
        Me.CbDuree.Visible = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.Location = New System.Drawing.Point(0, 30)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(661, 80)
        Me.DataGridView1.TabIndex = 61
        '
        'PanelDuree
        '
        Me.PanelDuree.BackColor = System.Drawing.Color.Transparent
        Me.PanelDuree.Controls.Add(Me.Label8)
        Me.PanelDuree.Controls.Add(Me.CbNature)
        Me.PanelDuree.Controls.Add(Me.LabelDureeJour)
        Me.PanelDuree.Controls.Add(Me.NumericUpDown1)
        Me.PanelDuree.Controls.Add(Me.LabelDureeArret)
        Me.PanelDuree.Controls.Add(Me.DTFINARRET)
        Me.PanelDuree.Controls.Add(Me.LabelDateFinArret)
        Me.PanelDuree.Controls.Add(Me.DTDEBUTARRET)
        Me.PanelDuree.Controls.Add(Me.LabeldateDebutArret)
        Me.PanelDuree.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelDuree.Location = New System.Drawing.Point(3, 18)
        Me.PanelDuree.Name = "PanelDuree"
        Me.PanelDuree.Size = New System.Drawing.Size(664, 51)
        Me.PanelDuree.TabIndex = 17
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(11, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(52, 14)
        Me.Label8.TabIndex = 62
        Me.Label8.Text = "Nature :"
        '
        'CbNature
        '
        Me.CbNature.BackColor = System.Drawing.Color.White
        Me.CbNature.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbNature.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CbNature.ForeColor = System.Drawing.Color.OrangeRed
        Me.CbNature.FormattingEnabled = True
        Me.CbNature.Items.AddRange(New Object() {""})
        Me.CbNature.Location = New System.Drawing.Point(12, 23)
        Me.CbNature.Name = "CbNature"
        Me.CbNature.Size = New System.Drawing.Size(260, 22)
        Me.CbNature.TabIndex = 26
        '
        'LabelDureeJour
        '
        Me.LabelDureeJour.AutoSize = True
        Me.LabelDureeJour.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDureeJour.ForeColor = System.Drawing.Color.Black
        Me.LabelDureeJour.Location = New System.Drawing.Point(356, 29)
        Me.LabelDureeJour.Name = "LabelDureeJour"
        Me.LabelDureeJour.Size = New System.Drawing.Size(43, 14)
        Me.LabelDureeJour.TabIndex = 61
        Me.LabelDureeJour.Text = "jour(s)"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(290, 23)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(60, 22)
        Me.NumericUpDown1.TabIndex = 60
        Me.NumericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'LabelDureeArret
        '
        Me.LabelDureeArret.AutoSize = True
        Me.LabelDureeArret.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDureeArret.ForeColor = System.Drawing.Color.Black
        Me.LabelDureeArret.Location = New System.Drawing.Point(287, 6)
        Me.LabelDureeArret.Name = "LabelDureeArret"
        Me.LabelDureeArret.Size = New System.Drawing.Size(48, 14)
        Me.LabelDureeArret.TabIndex = 59
        Me.LabelDureeArret.Text = "Durée :"
        '
        'DTFINARRET
        '
        Me.DTFINARRET.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTFINARRET.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTFINARRET.Location = New System.Drawing.Point(541, 25)
        Me.DTFINARRET.Name = "DTFINARRET"
        Me.DTFINARRET.Size = New System.Drawing.Size(117, 22)
        Me.DTFINARRET.TabIndex = 58
        '
        'LabelDateFinArret
        '
        Me.LabelDateFinArret.AutoSize = True
        Me.LabelDateFinArret.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDateFinArret.ForeColor = System.Drawing.Color.Black
        Me.LabelDateFinArret.Location = New System.Drawing.Point(538, 6)
        Me.LabelDateFinArret.Name = "LabelDateFinArret"
        Me.LabelDateFinArret.Size = New System.Drawing.Size(109, 14)
        Me.LabelDateFinArret.TabIndex = 57
        Me.LabelDateFinArret.Text = " Jusqu'au (inclus) :"
        '
        'DTDEBUTARRET
        '
        Me.DTDEBUTARRET.CalendarForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.DTDEBUTARRET.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTDEBUTARRET.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTDEBUTARRET.Location = New System.Drawing.Point(405, 25)
        Me.DTDEBUTARRET.Name = "DTDEBUTARRET"
        Me.DTDEBUTARRET.Size = New System.Drawing.Size(117, 22)
        Me.DTDEBUTARRET.TabIndex = 55
        '
        'LabeldateDebutArret
        '
        Me.LabeldateDebutArret.AutoSize = True
        Me.LabeldateDebutArret.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabeldateDebutArret.ForeColor = System.Drawing.Color.Black
        Me.LabeldateDebutArret.Location = New System.Drawing.Point(402, 8)
        Me.LabeldateDebutArret.Name = "LabeldateDebutArret"
        Me.LabeldateDebutArret.Size = New System.Drawing.Size(73, 14)
        Me.LabeldateDebutArret.TabIndex = 54
        Me.LabeldateDebutArret.Text = "A partir du :"
        '
        'GroupContexteArret
        '
        Me.GroupContexteArret.Controls.Add(Me.PanelTempsPartiel)
        Me.GroupContexteArret.Controls.Add(Me.PanelPension)
        Me.GroupContexteArret.Controls.Add(Me.PanelCure)
        Me.GroupContexteArret.Controls.Add(Me.PanelAccident)
        Me.GroupContexteArret.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupContexteArret.ForeColor = System.Drawing.Color.IndianRed
        Me.GroupContexteArret.Location = New System.Drawing.Point(674, 109)
        Me.GroupContexteArret.Name = "GroupContexteArret"
        Me.GroupContexteArret.Size = New System.Drawing.Size(480, 197)
        Me.GroupContexteArret.TabIndex = 21
        Me.GroupContexteArret.TabStop = False
        Me.GroupContexteArret.Text = "Contexte de l'Arrêt :"
        '
        'PanelTempsPartiel
        '
        Me.PanelTempsPartiel.BackColor = System.Drawing.Color.PaleGreen
        Me.PanelTempsPartiel.Controls.Add(Me.CbTPALD)
        Me.PanelTempsPartiel.Controls.Add(Me.LabelTPAld)
        Me.PanelTempsPartiel.Controls.Add(Me.PanelRepriseTempsPartiel)
        Me.PanelTempsPartiel.Controls.Add(Me.Label4)
        Me.PanelTempsPartiel.Controls.Add(Me.CbTempsPartiel)
        Me.PanelTempsPartiel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelTempsPartiel.Location = New System.Drawing.Point(3, 143)
        Me.PanelTempsPartiel.Name = "PanelTempsPartiel"
        Me.PanelTempsPartiel.Size = New System.Drawing.Size(474, 51)
        Me.PanelTempsPartiel.TabIndex = 18
        '
        'CbTPALD
        '
        Me.CbTPALD.BackColor = System.Drawing.Color.White
        Me.CbTPALD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbTPALD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CbTPALD.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CbTPALD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CbTPALD.FormattingEnabled = True
        Me.CbTPALD.Location = New System.Drawing.Point(386, 3)
        Me.CbTPALD.Name = "CbTPALD"
        Me.CbTPALD.Size = New System.Drawing.Size(80, 22)
        Me.CbTPALD.TabIndex = 67
        '
        'LabelTPAld
        '
        Me.LabelTPAld.AutoSize = True
        Me.LabelTPAld.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTPAld.ForeColor = System.Drawing.Color.Black
        Me.LabelTPAld.Location = New System.Drawing.Point(252, 6)
        Me.LabelTPAld.Name = "LabelTPAld"
        Me.LabelTPAld.Size = New System.Drawing.Size(128, 14)
        Me.LabelTPAld.TabIndex = 66
        Me.LabelTPAld.Text = "En rapport avec ALD :"
        '
        'PanelRepriseTempsPartiel
        '
        Me.PanelRepriseTempsPartiel.BackColor = System.Drawing.Color.YellowGreen
        Me.PanelRepriseTempsPartiel.Controls.Add(Me.BtDTFINTP)
        Me.PanelRepriseTempsPartiel.Controls.Add(Me.Label7)
        Me.PanelRepriseTempsPartiel.Controls.Add(Me.Label6)
        Me.PanelRepriseTempsPartiel.Controls.Add(Me.DTFINTP)
        Me.PanelRepriseTempsPartiel.Controls.Add(Me.DTDEBUTTP)
        Me.PanelRepriseTempsPartiel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelRepriseTempsPartiel.Location = New System.Drawing.Point(0, 26)
        Me.PanelRepriseTempsPartiel.Name = "PanelRepriseTempsPartiel"
        Me.PanelRepriseTempsPartiel.Size = New System.Drawing.Size(474, 25)
        Me.PanelRepriseTempsPartiel.TabIndex = 65
        '
        'BtDTFINTP
        '
        Me.BtDTFINTP.ForeColor = System.Drawing.Color.Red
        Me.BtDTFINTP.Location = New System.Drawing.Point(349, 1)
        Me.BtDTFINTP.Name = "BtDTFINTP"
        Me.BtDTFINTP.Size = New System.Drawing.Size(117, 23)
        Me.BtDTFINTP.TabIndex = 63
        Me.BtDTFINTP.Text = "Saisir la date !"
        Me.BtDTFINTP.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(235, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(109, 14)
        Me.Label7.TabIndex = 59
        Me.Label7.Text = " Jusqu'au (inclus) :"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(32, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(73, 14)
        Me.Label6.TabIndex = 58
        Me.Label6.Text = "A partir du :"
        '
        'DTFINTP
        '
        Me.DTFINTP.CalendarForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.DTFINTP.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTFINTP.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTFINTP.Location = New System.Drawing.Point(349, 2)
        Me.DTFINTP.Name = "DTFINTP"
        Me.DTFINTP.Size = New System.Drawing.Size(117, 22)
        Me.DTFINTP.TabIndex = 57
        '
        'DTDEBUTTP
        '
        Me.DTDEBUTTP.CalendarForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.DTDEBUTTP.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTDEBUTTP.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTDEBUTTP.Location = New System.Drawing.Point(111, 2)
        Me.DTDEBUTTP.Name = "DTDEBUTTP"
        Me.DTDEBUTTP.Size = New System.Drawing.Size(117, 22)
        Me.DTDEBUTTP.TabIndex = 56
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(3, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(142, 14)
        Me.Label4.TabIndex = 64
        Me.Label4.Text = "Reprise à Temps Partiel :"
        '
        'CbTempsPartiel
        '
        Me.CbTempsPartiel.BackColor = System.Drawing.Color.White
        Me.CbTempsPartiel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbTempsPartiel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CbTempsPartiel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CbTempsPartiel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CbTempsPartiel.FormattingEnabled = True
        Me.CbTempsPartiel.Location = New System.Drawing.Point(148, 3)
        Me.CbTempsPartiel.Name = "CbTempsPartiel"
        Me.CbTempsPartiel.Size = New System.Drawing.Size(80, 22)
        Me.CbTempsPartiel.TabIndex = 63
        '
        'PanelPension
        '
        Me.PanelPension.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.PanelPension.Controls.Add(Me.CbPensionGuerre)
        Me.PanelPension.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelPension.Location = New System.Drawing.Point(3, 118)
        Me.PanelPension.Name = "PanelPension"
        Me.PanelPension.Size = New System.Drawing.Size(474, 30)
        Me.PanelPension.TabIndex = 17
        '
        'CbPensionGuerre
        '
        Me.CbPensionGuerre.BackColor = System.Drawing.Color.White
        Me.CbPensionGuerre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbPensionGuerre.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CbPensionGuerre.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CbPensionGuerre.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CbPensionGuerre.FormattingEnabled = True
        Me.CbPensionGuerre.Location = New System.Drawing.Point(7, 4)
        Me.CbPensionGuerre.Name = "CbPensionGuerre"
        Me.CbPensionGuerre.Size = New System.Drawing.Size(461, 21)
        Me.CbPensionGuerre.TabIndex = 63
        '
        'PanelCure
        '
        Me.PanelCure.BackColor = System.Drawing.Color.Beige
        Me.PanelCure.Controls.Add(Me.CbCureThermale)
        Me.PanelCure.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelCure.Location = New System.Drawing.Point(3, 88)
        Me.PanelCure.Name = "PanelCure"
        Me.PanelCure.Size = New System.Drawing.Size(474, 30)
        Me.PanelCure.TabIndex = 16
        '
        'CbCureThermale
        '
        Me.CbCureThermale.BackColor = System.Drawing.Color.White
        Me.CbCureThermale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbCureThermale.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CbCureThermale.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CbCureThermale.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CbCureThermale.FormattingEnabled = True
        Me.CbCureThermale.Location = New System.Drawing.Point(7, 5)
        Me.CbCureThermale.Name = "CbCureThermale"
        Me.CbCureThermale.Size = New System.Drawing.Size(461, 21)
        Me.CbCureThermale.TabIndex = 62
        '
        'PanelAccident
        '
        Me.PanelAccident.BackColor = System.Drawing.Color.FloralWhite
        Me.PanelAccident.Controls.Add(Me.BtDateAccident)
        Me.PanelAccident.Controls.Add(Me.CbAccident)
        Me.PanelAccident.Controls.Add(Me.TxAideAccident)
        Me.PanelAccident.Controls.Add(Me.DTAccident)
        Me.PanelAccident.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelAccident.Location = New System.Drawing.Point(3, 18)
        Me.PanelAccident.Name = "PanelAccident"
        Me.PanelAccident.Size = New System.Drawing.Size(474, 70)
        Me.PanelAccident.TabIndex = 14
        '
        'BtDateAccident
        '
        Me.BtDateAccident.ForeColor = System.Drawing.Color.Red
        Me.BtDateAccident.Location = New System.Drawing.Point(351, 3)
        Me.BtDateAccident.Name = "BtDateAccident"
        Me.BtDateAccident.Size = New System.Drawing.Size(115, 23)
        Me.BtDateAccident.TabIndex = 62
        Me.BtDateAccident.Text = "Saisir la date !"
        Me.BtDateAccident.UseVisualStyleBackColor = True
        Me.BtDateAccident.Visible = False
        '
        'CbAccident
        '
        Me.CbAccident.BackColor = System.Drawing.Color.White
        Me.CbAccident.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbAccident.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CbAccident.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CbAccident.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CbAccident.FormattingEnabled = True
        Me.CbAccident.Location = New System.Drawing.Point(7, 6)
        Me.CbAccident.Name = "CbAccident"
        Me.CbAccident.Size = New System.Drawing.Size(338, 21)
        Me.CbAccident.TabIndex = 61
        '
        'TxAideAccident
        '
        Me.TxAideAccident.BackColor = System.Drawing.Color.NavajoWhite
        Me.TxAideAccident.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxAideAccident.Location = New System.Drawing.Point(7, 31)
        Me.TxAideAccident.Multiline = True
        Me.TxAideAccident.Name = "TxAideAccident"
        Me.TxAideAccident.ReadOnly = True
        Me.TxAideAccident.Size = New System.Drawing.Size(461, 34)
        Me.TxAideAccident.TabIndex = 57
        Me.TxAideAccident.Text = "Si votre arrêt de travail est consécutif à un accident causé par un tiers, vous ê" & _
            "tes tenu d’en informer votre organisme d’assurance maladie (art. L.376-1 du code" & _
            " de la Sécurité sociale)."
        '
        'DTAccident
        '
        Me.DTAccident.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTAccident.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTAccident.Location = New System.Drawing.Point(351, 3)
        Me.DTAccident.Name = "DTAccident"
        Me.DTAccident.Size = New System.Drawing.Size(117, 22)
        Me.DTAccident.TabIndex = 52
        '
        'GroupSortie
        '
        Me.GroupSortie.Controls.Add(Me.PanelModifSortieException)
        Me.GroupSortie.Controls.Add(Me.PanelSortieException)
        Me.GroupSortie.Controls.Add(Me.PanelSortieOn)
        Me.GroupSortie.Controls.Add(Me.PanelSortie)
        Me.GroupSortie.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupSortie.ForeColor = System.Drawing.Color.IndianRed
        Me.GroupSortie.Location = New System.Drawing.Point(0, 454)
        Me.GroupSortie.Name = "GroupSortie"
        Me.GroupSortie.Size = New System.Drawing.Size(670, 234)
        Me.GroupSortie.TabIndex = 22
        Me.GroupSortie.TabStop = False
        Me.GroupSortie.Text = "Autorisation de sorties :"
        '
        'PanelModifSortieException
        '
        Me.PanelModifSortieException.BackColor = System.Drawing.Color.Transparent
        Me.PanelModifSortieException.Controls.Add(Me.txaidesortie3)
        Me.PanelModifSortieException.Controls.Add(Me.txMotifSortieException)
        Me.PanelModifSortieException.Controls.Add(Me.Label3)
        Me.PanelModifSortieException.Location = New System.Drawing.Point(3, 160)
        Me.PanelModifSortieException.Name = "PanelModifSortieException"
        Me.PanelModifSortieException.Size = New System.Drawing.Size(664, 70)
        Me.PanelModifSortieException.TabIndex = 18
        '
        'txaidesortie3
        '
        Me.txaidesortie3.BackColor = System.Drawing.Color.NavajoWhite
        Me.txaidesortie3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txaidesortie3.Location = New System.Drawing.Point(9, 28)
        Me.txaidesortie3.Multiline = True
        Me.txaidesortie3.Name = "txaidesortie3"
        Me.txaidesortie3.ReadOnly = True
        Me.txaidesortie3.Size = New System.Drawing.Size(652, 38)
        Me.txaidesortie3.TabIndex = 59
        Me.txaidesortie3.Text = resources.GetString("txaidesortie3.Text")
        '
        'txMotifSortieException
        '
        Me.txMotifSortieException.Location = New System.Drawing.Point(55, 4)
        Me.txMotifSortieException.MaxLength = 60
        Me.txMotifSortieException.Name = "txMotifSortieException"
        Me.txMotifSortieException.Size = New System.Drawing.Size(606, 22)
        Me.txMotifSortieException.TabIndex = 56
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(9, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 14)
        Me.Label3.TabIndex = 55
        Me.Label3.Text = "Motif :"
        '
        'PanelSortieException
        '
        Me.PanelSortieException.BackColor = System.Drawing.Color.Transparent
        Me.PanelSortieException.Controls.Add(Me.CbRestrictionHoraire)
        Me.PanelSortieException.Controls.Add(Me.LabelDateSortieException)
        Me.PanelSortieException.Controls.Add(Me.txaidesortie2)
        Me.PanelSortieException.Controls.Add(Me.DTSORTIEEXCEPTION)
        Me.PanelSortieException.Location = New System.Drawing.Point(3, 92)
        Me.PanelSortieException.Name = "PanelSortieException"
        Me.PanelSortieException.Size = New System.Drawing.Size(664, 68)
        Me.PanelSortieException.TabIndex = 17
        Me.PanelSortieException.Visible = False
        '
        'CbRestrictionHoraire
        '
        Me.CbRestrictionHoraire.BackColor = System.Drawing.Color.White
        Me.CbRestrictionHoraire.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbRestrictionHoraire.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CbRestrictionHoraire.ForeColor = System.Drawing.Color.OrangeRed
        Me.CbRestrictionHoraire.FormattingEnabled = True
        Me.CbRestrictionHoraire.Location = New System.Drawing.Point(12, 4)
        Me.CbRestrictionHoraire.Name = "CbRestrictionHoraire"
        Me.CbRestrictionHoraire.Size = New System.Drawing.Size(254, 22)
        Me.CbRestrictionHoraire.TabIndex = 60
        '
        'LabelDateSortieException
        '
        Me.LabelDateSortieException.AutoSize = True
        Me.LabelDateSortieException.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDateSortieException.ForeColor = System.Drawing.Color.Black
        Me.LabelDateSortieException.Location = New System.Drawing.Point(302, 7)
        Me.LabelDateSortieException.Name = "LabelDateSortieException"
        Me.LabelDateSortieException.Size = New System.Drawing.Size(73, 14)
        Me.LabelDateSortieException.TabIndex = 59
        Me.LabelDateSortieException.Text = "A partir du :"
        '
        'txaidesortie2
        '
        Me.txaidesortie2.BackColor = System.Drawing.Color.NavajoWhite
        Me.txaidesortie2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txaidesortie2.Location = New System.Drawing.Point(8, 29)
        Me.txaidesortie2.Multiline = True
        Me.txaidesortie2.Name = "txaidesortie2"
        Me.txaidesortie2.ReadOnly = True
        Me.txaidesortie2.Size = New System.Drawing.Size(653, 38)
        Me.txaidesortie2.TabIndex = 58
        Me.txaidesortie2.Text = "Si pour des raisons médicales, vous prescrivez des sorties sans restriction d’hora" & _
            "ire, l’assuré n’a pas à respecter les heures de présence à domicile"
        '
        'DTSORTIEEXCEPTION
        '
        Me.DTSORTIEEXCEPTION.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTSORTIEEXCEPTION.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTSORTIEEXCEPTION.Location = New System.Drawing.Point(381, 2)
        Me.DTSORTIEEXCEPTION.Name = "DTSORTIEEXCEPTION"
        Me.DTSORTIEEXCEPTION.Size = New System.Drawing.Size(117, 22)
        Me.DTSORTIEEXCEPTION.TabIndex = 55
        '
        'PanelSortieOn
        '
        Me.PanelSortieOn.BackColor = System.Drawing.Color.Transparent
        Me.PanelSortieOn.Controls.Add(Me.txaidesortie1)
        Me.PanelSortieOn.Location = New System.Drawing.Point(3, 46)
        Me.PanelSortieOn.Name = "PanelSortieOn"
        Me.PanelSortieOn.Size = New System.Drawing.Size(664, 46)
        Me.PanelSortieOn.TabIndex = 16
        Me.PanelSortieOn.Visible = False
        '
        'txaidesortie1
        '
        Me.txaidesortie1.BackColor = System.Drawing.Color.NavajoWhite
        Me.txaidesortie1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txaidesortie1.Location = New System.Drawing.Point(8, 6)
        Me.txaidesortie1.Multiline = True
        Me.txaidesortie1.Name = "txaidesortie1"
        Me.txaidesortie1.ReadOnly = True
        Me.txaidesortie1.Size = New System.Drawing.Size(653, 36)
        Me.txaidesortie1.TabIndex = 56
        Me.txaidesortie1.Text = resources.GetString("txaidesortie1.Text")
        '
        'PanelSortie
        '
        Me.PanelSortie.BackColor = System.Drawing.Color.Transparent
        Me.PanelSortie.Controls.Add(Me.CbSortieAuto)
        Me.PanelSortie.Controls.Add(Me.DTSORTIEAUTO)
        Me.PanelSortie.Controls.Add(Me.LabelDateSortie)
        Me.PanelSortie.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSortie.Location = New System.Drawing.Point(3, 18)
        Me.PanelSortie.Name = "PanelSortie"
        Me.PanelSortie.Size = New System.Drawing.Size(664, 28)
        Me.PanelSortie.TabIndex = 15
        '
        'CbSortieAuto
        '
        Me.CbSortieAuto.BackColor = System.Drawing.Color.White
        Me.CbSortieAuto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbSortieAuto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CbSortieAuto.ForeColor = System.Drawing.Color.OrangeRed
        Me.CbSortieAuto.FormattingEnabled = True
        Me.CbSortieAuto.Location = New System.Drawing.Point(12, 3)
        Me.CbSortieAuto.Name = "CbSortieAuto"
        Me.CbSortieAuto.Size = New System.Drawing.Size(254, 22)
        Me.CbSortieAuto.TabIndex = 4
        '
        'DTSORTIEAUTO
        '
        Me.DTSORTIEAUTO.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTSORTIEAUTO.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTSORTIEAUTO.Location = New System.Drawing.Point(381, 3)
        Me.DTSORTIEAUTO.Name = "DTSORTIEAUTO"
        Me.DTSORTIEAUTO.Size = New System.Drawing.Size(117, 22)
        Me.DTSORTIEAUTO.TabIndex = 55
        '
        'LabelDateSortie
        '
        Me.LabelDateSortie.AutoSize = True
        Me.LabelDateSortie.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDateSortie.ForeColor = System.Drawing.Color.Black
        Me.LabelDateSortie.Location = New System.Drawing.Point(302, 6)
        Me.LabelDateSortie.Name = "LabelDateSortie"
        Me.LabelDateSortie.Size = New System.Drawing.Size(73, 14)
        Me.LabelDateSortie.TabIndex = 54
        Me.LabelDateSortie.Text = "A partir du :"
        '
        'CheckAccord
        '
        Me.CheckAccord.AutoSize = True
        Me.CheckAccord.Location = New System.Drawing.Point(9, 693)
        Me.CheckAccord.Name = "CheckAccord"
        Me.CheckAccord.Size = New System.Drawing.Size(975, 17)
        Me.CheckAccord.TabIndex = 23
        Me.CheckAccord.Text = resources.GetString("CheckAccord.Text")
        Me.CheckAccord.UseVisualStyleBackColor = True
        '
        'GroupSitPro
        '
        Me.GroupSitPro.Controls.Add(Me.PanelEmployeur)
        Me.GroupSitPro.Controls.Add(Me.PanelActivite)
        Me.GroupSitPro.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupSitPro.ForeColor = System.Drawing.Color.IndianRed
        Me.GroupSitPro.Location = New System.Drawing.Point(673, 484)
        Me.GroupSitPro.Name = "GroupSitPro"
        Me.GroupSitPro.Size = New System.Drawing.Size(486, 203)
        Me.GroupSitPro.TabIndex = 24
        Me.GroupSitPro.TabStop = False
        Me.GroupSitPro.Text = "Situation Professionnelle :"
        '
        'PanelEmployeur
        '
        Me.PanelEmployeur.Controls.Add(Me.txMailEmployeur)
        Me.PanelEmployeur.Controls.Add(Me.txTelEmployeur)
        Me.PanelEmployeur.Controls.Add(Me.txAdresseEmployeur1)
        Me.PanelEmployeur.Controls.Add(Me.txRaisonSociale)
        Me.PanelEmployeur.Controls.Add(Me.LabelMail)
        Me.PanelEmployeur.Controls.Add(Me.LabelTel)
        Me.PanelEmployeur.Controls.Add(Me.LabelAdresse)
        Me.PanelEmployeur.Controls.Add(Me.LabelEmployeur)
        Me.PanelEmployeur.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelEmployeur.Location = New System.Drawing.Point(3, 69)
        Me.PanelEmployeur.Name = "PanelEmployeur"
        Me.PanelEmployeur.Size = New System.Drawing.Size(480, 130)
        Me.PanelEmployeur.TabIndex = 17
        Me.PanelEmployeur.Visible = False
        '
        'txMailEmployeur
        '
        Me.txMailEmployeur.Location = New System.Drawing.Point(208, 104)
        Me.txMailEmployeur.MaxLength = 320
        Me.txMailEmployeur.Name = "txMailEmployeur"
        Me.txMailEmployeur.Size = New System.Drawing.Size(264, 22)
        Me.txMailEmployeur.TabIndex = 9
        '
        'txTelEmployeur
        '
        Me.txTelEmployeur.Location = New System.Drawing.Point(7, 104)
        Me.txTelEmployeur.MaxLength = 15
        Me.txTelEmployeur.Name = "txTelEmployeur"
        Me.txTelEmployeur.Size = New System.Drawing.Size(190, 22)
        Me.txTelEmployeur.TabIndex = 8
        '
        'txAdresseEmployeur1
        '
        Me.txAdresseEmployeur1.Location = New System.Drawing.Point(7, 62)
        Me.txAdresseEmployeur1.MaxLength = 80
        Me.txAdresseEmployeur1.Name = "txAdresseEmployeur1"
        Me.txAdresseEmployeur1.Size = New System.Drawing.Size(469, 22)
        Me.txAdresseEmployeur1.TabIndex = 7
        '
        'txRaisonSociale
        '
        Me.txRaisonSociale.Location = New System.Drawing.Point(7, 18)
        Me.txRaisonSociale.MaxLength = 60
        Me.txRaisonSociale.Name = "txRaisonSociale"
        Me.txRaisonSociale.Size = New System.Drawing.Size(469, 22)
        Me.txRaisonSociale.TabIndex = 6
        '
        'LabelMail
        '
        Me.LabelMail.AutoSize = True
        Me.LabelMail.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMail.ForeColor = System.Drawing.Color.Black
        Me.LabelMail.Location = New System.Drawing.Point(208, 87)
        Me.LabelMail.Name = "LabelMail"
        Me.LabelMail.Size = New System.Drawing.Size(41, 14)
        Me.LabelMail.TabIndex = 5
        Me.LabelMail.Text = "EMail :"
        '
        'LabelTel
        '
        Me.LabelTel.AutoSize = True
        Me.LabelTel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTel.ForeColor = System.Drawing.Color.Black
        Me.LabelTel.Location = New System.Drawing.Point(7, 87)
        Me.LabelTel.Name = "LabelTel"
        Me.LabelTel.Size = New System.Drawing.Size(54, 14)
        Me.LabelTel.TabIndex = 4
        Me.LabelTel.Text = "N° Tél. :"
        '
        'LabelAdresse
        '
        Me.LabelAdresse.AutoSize = True
        Me.LabelAdresse.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAdresse.ForeColor = System.Drawing.Color.Black
        Me.LabelAdresse.Location = New System.Drawing.Point(7, 43)
        Me.LabelAdresse.Name = "LabelAdresse"
        Me.LabelAdresse.Size = New System.Drawing.Size(58, 14)
        Me.LabelAdresse.TabIndex = 3
        Me.LabelAdresse.Text = "Adresse :"
        '
        'LabelEmployeur
        '
        Me.LabelEmployeur.AutoSize = True
        Me.LabelEmployeur.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelEmployeur.ForeColor = System.Drawing.Color.OrangeRed
        Me.LabelEmployeur.Location = New System.Drawing.Point(3, 2)
        Me.LabelEmployeur.Name = "LabelEmployeur"
        Me.LabelEmployeur.Size = New System.Drawing.Size(89, 14)
        Me.LabelEmployeur.TabIndex = 1
        Me.LabelEmployeur.Text = "L'employeur :"
        '
        'PanelActivite
        '
        Me.PanelActivite.BackColor = System.Drawing.Color.Transparent
        Me.PanelActivite.Controls.Add(Me.PanelSansEmploi)
        Me.PanelActivite.Controls.Add(Me.CbStatut)
        Me.PanelActivite.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelActivite.Location = New System.Drawing.Point(3, 18)
        Me.PanelActivite.Name = "PanelActivite"
        Me.PanelActivite.Size = New System.Drawing.Size(480, 51)
        Me.PanelActivite.TabIndex = 16
        '
        'PanelSansEmploi
        '
        Me.PanelSansEmploi.Controls.Add(Me.CbSansEmploi)
        Me.PanelSansEmploi.Controls.Add(Me.Label14)
        Me.PanelSansEmploi.Controls.Add(Me.BtDTSE)
        Me.PanelSansEmploi.Controls.Add(Me.DTSE)
        Me.PanelSansEmploi.Controls.Add(Me.LabelDateSE)
        Me.PanelSansEmploi.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelSansEmploi.Location = New System.Drawing.Point(203, 0)
        Me.PanelSansEmploi.Name = "PanelSansEmploi"
        Me.PanelSansEmploi.Size = New System.Drawing.Size(277, 51)
        Me.PanelSansEmploi.TabIndex = 19
        Me.PanelSansEmploi.Visible = False
        '
        'CbSansEmploi
        '
        Me.CbSansEmploi.BackColor = System.Drawing.Color.White
        Me.CbSansEmploi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbSansEmploi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CbSansEmploi.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CbSansEmploi.ForeColor = System.Drawing.Color.OrangeRed
        Me.CbSansEmploi.FormattingEnabled = True
        Me.CbSansEmploi.Location = New System.Drawing.Point(73, 27)
        Me.CbSansEmploi.Name = "CbSansEmploi"
        Me.CbSansEmploi.Size = New System.Drawing.Size(201, 22)
        Me.CbSansEmploi.TabIndex = 66
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(5, 30)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(63, 14)
        Me.Label14.TabIndex = 65
        Me.Label14.Text = "Situation :"
        '
        'BtDTSE
        '
        Me.BtDTSE.ForeColor = System.Drawing.Color.Red
        Me.BtDTSE.Location = New System.Drawing.Point(155, 1)
        Me.BtDTSE.Name = "BtDTSE"
        Me.BtDTSE.Size = New System.Drawing.Size(117, 23)
        Me.BtDTSE.TabIndex = 64
        Me.BtDTSE.Text = "Saisir la date !"
        Me.BtDTSE.UseVisualStyleBackColor = True
        '
        'DTSE
        '
        Me.DTSE.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DTSE.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTSE.Location = New System.Drawing.Point(155, 1)
        Me.DTSE.Name = "DTSE"
        Me.DTSE.Size = New System.Drawing.Size(117, 22)
        Me.DTSE.TabIndex = 53
        '
        'LabelDateSE
        '
        Me.LabelDateSE.AutoSize = True
        Me.LabelDateSE.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDateSE.ForeColor = System.Drawing.Color.Black
        Me.LabelDateSE.Location = New System.Drawing.Point(20, 6)
        Me.LabelDateSE.Name = "LabelDateSE"
        Me.LabelDateSE.Size = New System.Drawing.Size(129, 14)
        Me.LabelDateSE.TabIndex = 0
        Me.LabelDateSE.Text = "Date de fin d'activité :"
        '
        'CbStatut
        '
        Me.CbStatut.BackColor = System.Drawing.Color.White
        Me.CbStatut.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbStatut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CbStatut.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CbStatut.ForeColor = System.Drawing.Color.OrangeRed
        Me.CbStatut.FormattingEnabled = True
        Me.CbStatut.Location = New System.Drawing.Point(6, 14)
        Me.CbStatut.Name = "CbStatut"
        Me.CbStatut.Size = New System.Drawing.Size(191, 22)
        Me.CbStatut.TabIndex = 16
        '
        'GroupAdresse
        '
        Me.GroupAdresse.Controls.Add(Me.TabAdresse)
        Me.GroupAdresse.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupAdresse.ForeColor = System.Drawing.Color.IndianRed
        Me.GroupAdresse.Location = New System.Drawing.Point(671, 312)
        Me.GroupAdresse.Name = "GroupAdresse"
        Me.GroupAdresse.Size = New System.Drawing.Size(483, 171)
        Me.GroupAdresse.TabIndex = 25
        Me.GroupAdresse.TabStop = False
        Me.GroupAdresse.Text = "Adresse où le malade peut être consulté :"
        '
        'TabAdresse
        '
        Me.TabAdresse.Controls.Add(Me.TabPageAdresseHabituelle)
        Me.TabAdresse.Controls.Add(Me.TabPageAutreAdresse)
        Me.TabAdresse.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabAdresse.Location = New System.Drawing.Point(3, 18)
        Me.TabAdresse.Name = "TabAdresse"
        Me.TabAdresse.SelectedIndex = 0
        Me.TabAdresse.Size = New System.Drawing.Size(477, 150)
        Me.TabAdresse.TabIndex = 3
        '
        'TabPageAdresseHabituelle
        '
        Me.TabPageAdresseHabituelle.Controls.Add(Me.txAdresseHabituelle)
        Me.TabPageAdresseHabituelle.Location = New System.Drawing.Point(4, 23)
        Me.TabPageAdresseHabituelle.Name = "TabPageAdresseHabituelle"
        Me.TabPageAdresseHabituelle.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageAdresseHabituelle.Size = New System.Drawing.Size(469, 123)
        Me.TabPageAdresseHabituelle.TabIndex = 0
        Me.TabPageAdresseHabituelle.Text = "Adresse habituelle"
        Me.TabPageAdresseHabituelle.UseVisualStyleBackColor = True
        '
        'txAdresseHabituelle
        '
        Me.txAdresseHabituelle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txAdresseHabituelle.Location = New System.Drawing.Point(3, 3)
        Me.txAdresseHabituelle.Multiline = True
        Me.txAdresseHabituelle.Name = "txAdresseHabituelle"
        Me.txAdresseHabituelle.Size = New System.Drawing.Size(463, 117)
        Me.txAdresseHabituelle.TabIndex = 0
        Me.txAdresseHabituelle.Text = "Immeuble B, 3e niveau Logement n°21" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "12 avenue Exemple" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "99999 VILLE-EXEMPLE"
        Me.txAdresseHabituelle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TabPageAutreAdresse
        '
        Me.TabPageAutreAdresse.Controls.Add(Me.PanelAdresse)
        Me.TabPageAutreAdresse.Location = New System.Drawing.Point(4, 23)
        Me.TabPageAutreAdresse.Name = "TabPageAutreAdresse"
        Me.TabPageAutreAdresse.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageAutreAdresse.Size = New System.Drawing.Size(469, 123)
        Me.TabPageAutreAdresse.TabIndex = 1
        Me.TabPageAutreAdresse.Text = "Autre Adresse"
        Me.TabPageAutreAdresse.UseVisualStyleBackColor = True
        '
        'PanelAdresse
        '
        Me.PanelAdresse.BackColor = System.Drawing.Color.Gainsboro
        Me.PanelAdresse.Controls.Add(Me.txAppartement)
        Me.PanelAdresse.Controls.Add(Me.Label13)
        Me.PanelAdresse.Controls.Add(Me.txEtage)
        Me.PanelAdresse.Controls.Add(Me.Label12)
        Me.PanelAdresse.Controls.Add(Me.txEscalier)
        Me.PanelAdresse.Controls.Add(Me.Label11)
        Me.PanelAdresse.Controls.Add(Me.Label10)
        Me.PanelAdresse.Controls.Add(Me.txBatiment)
        Me.PanelAdresse.Controls.Add(Me.Label9)
        Me.PanelAdresse.Controls.Add(Me.txVoie)
        Me.PanelAdresse.Controls.Add(Me.txCP)
        Me.PanelAdresse.Controls.Add(Me.txTel)
        Me.PanelAdresse.Controls.Add(Me.txVille)
        Me.PanelAdresse.Controls.Add(Me.txCodeResidence)
        Me.PanelAdresse.Controls.Add(Me.Labelcodeacces)
        Me.PanelAdresse.Controls.Add(Me.Label5)
        Me.PanelAdresse.Controls.Add(Me.LabelVille)
        Me.PanelAdresse.Controls.Add(Me.LabelCP)
        Me.PanelAdresse.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelAdresse.Location = New System.Drawing.Point(3, 3)
        Me.PanelAdresse.Name = "PanelAdresse"
        Me.PanelAdresse.Size = New System.Drawing.Size(463, 117)
        Me.PanelAdresse.TabIndex = 4
        '
        'txAppartement
        '
        Me.txAppartement.Location = New System.Drawing.Point(410, 33)
        Me.txAppartement.Name = "txAppartement"
        Me.txAppartement.Size = New System.Drawing.Size(45, 22)
        Me.txAppartement.TabIndex = 17
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(336, 36)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(74, 14)
        Me.Label13.TabIndex = 21
        Me.Label13.Text = "N° Appart. :"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txEtage
        '
        Me.txEtage.Location = New System.Drawing.Point(288, 33)
        Me.txEtage.Name = "txEtage"
        Me.txEtage.Size = New System.Drawing.Size(44, 22)
        Me.txEtage.TabIndex = 16
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(236, 36)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(47, 14)
        Me.Label12.TabIndex = 19
        Me.Label12.Text = "Etage :"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txEscalier
        '
        Me.txEscalier.Location = New System.Drawing.Point(183, 33)
        Me.txEscalier.Name = "txEscalier"
        Me.txEscalier.Size = New System.Drawing.Size(47, 22)
        Me.txEscalier.TabIndex = 15
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(123, 36)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(54, 14)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "Escalier :"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(38, 36)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(29, 14)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Bât."
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txBatiment
        '
        Me.txBatiment.Location = New System.Drawing.Point(73, 33)
        Me.txBatiment.Name = "txBatiment"
        Me.txBatiment.Size = New System.Drawing.Size(44, 22)
        Me.txBatiment.TabIndex = 14
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(9, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(58, 14)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "Adresse :"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txVoie
        '
        Me.txVoie.Location = New System.Drawing.Point(73, 5)
        Me.txVoie.Name = "txVoie"
        Me.txVoie.Size = New System.Drawing.Size(382, 22)
        Me.txVoie.TabIndex = 13
        '
        'txCP
        '
        Me.txCP.Location = New System.Drawing.Point(86, 63)
        Me.txCP.Name = "txCP"
        Me.txCP.Size = New System.Drawing.Size(66, 22)
        Me.txCP.TabIndex = 18
        '
        'txTel
        '
        Me.txTel.Location = New System.Drawing.Point(319, 90)
        Me.txTel.Name = "txTel"
        Me.txTel.Size = New System.Drawing.Size(136, 22)
        Me.txTel.TabIndex = 21
        '
        'txVille
        '
        Me.txVille.Location = New System.Drawing.Point(203, 63)
        Me.txVille.Name = "txVille"
        Me.txVille.Size = New System.Drawing.Size(252, 22)
        Me.txVille.TabIndex = 19
        '
        'txCodeResidence
        '
        Me.txCodeResidence.Location = New System.Drawing.Point(140, 90)
        Me.txCodeResidence.Name = "txCodeResidence"
        Me.txCodeResidence.Size = New System.Drawing.Size(141, 22)
        Me.txCodeResidence.TabIndex = 20
        '
        'Labelcodeacces
        '
        Me.Labelcodeacces.AutoSize = True
        Me.Labelcodeacces.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labelcodeacces.ForeColor = System.Drawing.Color.Black
        Me.Labelcodeacces.Location = New System.Drawing.Point(36, 93)
        Me.Labelcodeacces.Name = "Labelcodeacces"
        Me.Labelcodeacces.Size = New System.Drawing.Size(98, 14)
        Me.Labelcodeacces.TabIndex = 8
        Me.Labelcodeacces.Text = "code résidence :"
        Me.Labelcodeacces.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(284, 93)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 14)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "tél. :"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelVille
        '
        Me.LabelVille.AutoSize = True
        Me.LabelVille.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelVille.ForeColor = System.Drawing.Color.Black
        Me.LabelVille.Location = New System.Drawing.Point(164, 66)
        Me.LabelVille.Name = "LabelVille"
        Me.LabelVille.Size = New System.Drawing.Size(36, 14)
        Me.LabelVille.TabIndex = 2
        Me.LabelVille.Text = "Ville :"
        Me.LabelVille.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelCP
        '
        Me.LabelCP.AutoSize = True
        Me.LabelCP.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCP.ForeColor = System.Drawing.Color.Black
        Me.LabelCP.Location = New System.Drawing.Point(3, 66)
        Me.LabelCP.Name = "LabelCP"
        Me.LabelCP.Size = New System.Drawing.Size(79, 14)
        Me.LabelCP.TabIndex = 1
        Me.LabelCP.Text = "Code Postal :"
        Me.LabelCP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtAideTransmission
        '
        Me.BtAideTransmission.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtAideTransmission.ForeColor = System.Drawing.Color.Transparent
        Me.BtAideTransmission.Location = New System.Drawing.Point(9, 714)
        Me.BtAideTransmission.Name = "BtAideTransmission"
        Me.BtAideTransmission.Size = New System.Drawing.Size(36, 36)
        Me.BtAideTransmission.TabIndex = 26
        Me.ToolTip1.SetToolTip(Me.BtAideTransmission, "Texte légal transmission")
        Me.BtAideTransmission.UseVisualStyleBackColor = True
        '
        'FormAAT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1159, 762)
        Me.Controls.Add(Me.BtAideTransmission)
        Me.Controls.Add(Me.GroupContexteArret)
        Me.Controls.Add(Me.GroupDuree)
        Me.Controls.Add(Me.GroupSitPro)
        Me.Controls.Add(Me.GroupAdresse)
        Me.Controls.Add(Me.CheckAccord)
        Me.Controls.Add(Me.GroupSortie)
        Me.Controls.Add(Me.GroupTypeArret)
        Me.Controls.Add(Me.PanelInformation)
        Me.Controls.Add(Me.BtCerfa)
        Me.Controls.Add(Me.BtQuitter)
        Me.Controls.Add(Me.BtEnvoi)
        Me.Controls.Add(Me.GroupElementMedical)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "FormAAT"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Avis d'Arrêt de Travail"
        Me.PanelInformation.ResumeLayout(False)
        Me.PanelPatient.ResumeLayout(False)
        Me.PanelPatient.PerformLayout()
        Me.GroupElementMedical.ResumeLayout(False)
        Me.GroupComplement.ResumeLayout(False)
        Me.GroupComplement.PerformLayout()
        Me.PanelModif.ResumeLayout(False)
        Me.PanelModif.PerformLayout()
        Me.GroupTypeArret.ResumeLayout(False)
        Me.PanelModalite.ResumeLayout(False)
        Me.PanelModifiePar.ResumeLayout(False)
        Me.PanelAutreMed.ResumeLayout(False)
        Me.PanelAutreMed.PerformLayout()
        Me.PanelListeMed.ResumeLayout(False)
        Me.PanelListeMed.PerformLayout()
        Me.GroupDuree.ResumeLayout(False)
        Me.PanelDureeIndicative.ResumeLayout(False)
        Me.PanelDureeIndicative.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDuree.ResumeLayout(False)
        Me.PanelDuree.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupContexteArret.ResumeLayout(False)
        Me.PanelTempsPartiel.ResumeLayout(False)
        Me.PanelTempsPartiel.PerformLayout()
        Me.PanelRepriseTempsPartiel.ResumeLayout(False)
        Me.PanelRepriseTempsPartiel.PerformLayout()
        Me.PanelPension.ResumeLayout(False)
        Me.PanelCure.ResumeLayout(False)
        Me.PanelAccident.ResumeLayout(False)
        Me.PanelAccident.PerformLayout()
        Me.GroupSortie.ResumeLayout(False)
        Me.PanelModifSortieException.ResumeLayout(False)
        Me.PanelModifSortieException.PerformLayout()
        Me.PanelSortieException.ResumeLayout(False)
        Me.PanelSortieException.PerformLayout()
        Me.PanelSortieOn.ResumeLayout(False)
        Me.PanelSortieOn.PerformLayout()
        Me.PanelSortie.ResumeLayout(False)
        Me.PanelSortie.PerformLayout()
        Me.GroupSitPro.ResumeLayout(False)
        Me.PanelEmployeur.ResumeLayout(False)
        Me.PanelEmployeur.PerformLayout()
        Me.PanelActivite.ResumeLayout(False)
        Me.PanelSansEmploi.ResumeLayout(False)
        Me.PanelSansEmploi.PerformLayout()
        Me.GroupAdresse.ResumeLayout(False)
        Me.TabAdresse.ResumeLayout(False)
        Me.TabPageAdresseHabituelle.ResumeLayout(False)
        Me.TabPageAdresseHabituelle.PerformLayout()
        Me.TabPageAutreAdresse.ResumeLayout(False)
        Me.PanelAdresse.ResumeLayout(False)
        Me.PanelAdresse.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
