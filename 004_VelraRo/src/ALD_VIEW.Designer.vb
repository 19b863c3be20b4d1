<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ALD_VIEW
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PanelAdmin = New System.Windows.Forms.Panel()
        Me.LabelDateN = New System.Windows.Forms.Label()
        Me.LabelD = New System.Windows.Forms.Label()
        Me.LabelOrg = New System.Windows.Forms.Label()
        Me.LabelO = New System.Windows.Forms.Label()
        Me.LabelNumSS = New System.Windows.Forms.Label()
        Me.LabelPrenom = New System.Windows.Forms.Label()
        Me.LabelNom = New System.Windows.Forms.Label()
        Me.LabelSS = New System.Windows.Forms.Label()
        Me.LabelP = New System.Windows.Forms.Label()
        Me.LabelN = New System.Windows.Forms.Label()
        Me.PanelALD = New System.Windows.Forms.Panel()
        Me.DataGridALD = New System.Windows.Forms.DataGridView()
        Me.Libelle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CIM10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateFin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Etat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PanelALDTitle = New System.Windows.Forms.Panel()
        Me.LabelInfoOrgDiff = New System.Windows.Forms.Label()
        Me.LabelLibelleCR = New System.Windows.Forms.Label()
        Me.LabelC2 = New System.Windows.Forms.Label()
        Me.LabelCodeCR = New System.Windows.Forms.Label()
        Me.LabelC1 = New System.Windows.Forms.Label()
        Me.LabelT = New System.Windows.Forms.Label()
        Me.PanelInfo = New System.Windows.Forms.Panel()
        Me.LabelDateFinNulle = New System.Windows.Forms.Label()
        Me.LabelInfo2 = New System.Windows.Forms.Label()
        Me.LabelInfo1 = New System.Windows.Forms.Label()
        Me.BtQuitter = New System.Windows.Forms.Button()
        Me.CheckAlarmes = New System.Windows.Forms.CheckBox()
        Me.CheckTP = New System.Windows.Forms.CheckBox()
        Me.PanelAdmin.SuspendLayout()
        Me.PanelALD.SuspendLayout()
        CType(Me.DataGridALD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelALDTitle.SuspendLayout()
        Me.PanelInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelAdmin
        '
        Me.PanelAdmin.BackColor = System.Drawing.Color.OldLace
        Me.PanelAdmin.Controls.Add(Me.LabelDateN)
        Me.PanelAdmin.Controls.Add(Me.LabelD)
        Me.PanelAdmin.Controls.Add(Me.LabelOrg)
        Me.PanelAdmin.Controls.Add(Me.LabelO)
        Me.PanelAdmin.Controls.Add(Me.LabelNumSS)
        Me.PanelAdmin.Controls.Add(Me.LabelPrenom)
        Me.PanelAdmin.Controls.Add(Me.LabelNom)
        Me.PanelAdmin.Controls.Add(Me.LabelSS)
        Me.PanelAdmin.Controls.Add(Me.LabelP)
        Me.PanelAdmin.Controls.Add(Me.LabelN)
        Me.PanelAdmin.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelAdmin.Location = New System.Drawing.Point(0, 0)
        Me.PanelAdmin.Name = "PanelAdmin"
        Me.PanelAdmin.Size = New System.Drawing.Size(924, 58)
        Me.PanelAdmin.TabIndex = 0
        '
        'LabelDateN
        '
        Me.LabelDateN.AutoSize = True
        Me.LabelDateN.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDateN.ForeColor = System.Drawing.Color.OrangeRed
        Me.LabelDateN.Location = New System.Drawing.Point(659, 21)
        Me.LabelDateN.Name = "LabelDateN"
        Me.LabelDateN.Size = New System.Drawing.Size(19, 14)
        Me.LabelDateN.TabIndex = 17
        Me.LabelDateN.Text = "..."
        '
        'LabelD
        '
        Me.LabelD.AutoSize = True
        Me.LabelD.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelD.ForeColor = System.Drawing.Color.Black
        Me.LabelD.Location = New System.Drawing.Point(593, 19)
        Me.LabelD.Name = "LabelD"
        Me.LabelD.Size = New System.Drawing.Size(60, 14)
        Me.LabelD.TabIndex = 16
        Me.LabelD.Text = "Né(e) le :"
        Me.LabelD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelOrg
        '
        Me.LabelOrg.AutoSize = True
        Me.LabelOrg.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelOrg.ForeColor = System.Drawing.Color.OrangeRed
        Me.LabelOrg.Location = New System.Drawing.Point(659, 38)
        Me.LabelOrg.Name = "LabelOrg"
        Me.LabelOrg.Size = New System.Drawing.Size(19, 14)
        Me.LabelOrg.TabIndex = 15
        Me.LabelOrg.Text = "..."
        '
        'LabelO
        '
        Me.LabelO.AutoSize = True
        Me.LabelO.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelO.ForeColor = System.Drawing.Color.Black
        Me.LabelO.Location = New System.Drawing.Point(454, 36)
        Me.LabelO.Name = "LabelO"
        Me.LabelO.Size = New System.Drawing.Size(199, 14)
        Me.LabelO.TabIndex = 14
        Me.LabelO.Text = "Code organisme de rattachement :"
        Me.LabelO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelNumSS
        '
        Me.LabelNumSS.AutoSize = True
        Me.LabelNumSS.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNumSS.ForeColor = System.Drawing.Color.OrangeRed
        Me.LabelNumSS.Location = New System.Drawing.Point(95, 38)
        Me.LabelNumSS.Name = "LabelNumSS"
        Me.LabelNumSS.Size = New System.Drawing.Size(19, 14)
        Me.LabelNumSS.TabIndex = 13
        Me.LabelNumSS.Text = "..."
        '
        'LabelPrenom
        '
        Me.LabelPrenom.AutoSize = True
        Me.LabelPrenom.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPrenom.ForeColor = System.Drawing.Color.OrangeRed
        Me.LabelPrenom.Location = New System.Drawing.Point(383, 22)
        Me.LabelPrenom.Name = "LabelPrenom"
        Me.LabelPrenom.Size = New System.Drawing.Size(19, 14)
        Me.LabelPrenom.TabIndex = 12
        Me.LabelPrenom.Text = "..."
        '
        'LabelNom
        '
        Me.LabelNom.AutoSize = True
        Me.LabelNom.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNom.ForeColor = System.Drawing.Color.OrangeRed
        Me.LabelNom.Location = New System.Drawing.Point(95, 21)
        Me.LabelNom.Name = "LabelNom"
        Me.LabelNom.Size = New System.Drawing.Size(19, 14)
        Me.LabelNom.TabIndex = 11
        Me.LabelNom.Text = "..."
        '
        'LabelSS
        '
        Me.LabelSS.AutoSize = True
        Me.LabelSS.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSS.ForeColor = System.Drawing.Color.Black
        Me.LabelSS.Location = New System.Drawing.Point(21, 36)
        Me.LabelSS.Name = "LabelSS"
        Me.LabelSS.Size = New System.Drawing.Size(68, 14)
        Me.LabelSS.TabIndex = 10
        Me.LabelSS.Text = "N° Immat :"
        Me.LabelSS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelP
        '
        Me.LabelP.AutoSize = True
        Me.LabelP.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelP.ForeColor = System.Drawing.Color.Black
        Me.LabelP.Location = New System.Drawing.Point(320, 19)
        Me.LabelP.Name = "LabelP"
        Me.LabelP.Size = New System.Drawing.Size(57, 14)
        Me.LabelP.TabIndex = 9
        Me.LabelP.Text = "Prénom :"
        Me.LabelP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelN
        '
        Me.LabelN.AutoSize = True
        Me.LabelN.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelN.ForeColor = System.Drawing.Color.Black
        Me.LabelN.Location = New System.Drawing.Point(49, 19)
        Me.LabelN.Name = "LabelN"
        Me.LabelN.Size = New System.Drawing.Size(40, 14)
        Me.LabelN.TabIndex = 8
        Me.LabelN.Text = "Nom :"
        Me.LabelN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PanelALD
        '
        Me.PanelALD.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PanelALD.Controls.Add(Me.DataGridALD)
        Me.PanelALD.Controls.Add(Me.PanelALDTitle)
        Me.PanelALD.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelALD.Location = New System.Drawing.Point(0, 58)
        Me.PanelALD.Name = "PanelALD"
        Me.PanelALD.Size = New System.Drawing.Size(924, 361)
        Me.PanelALD.TabIndex = 1
        '
        'DataGridALD
        '
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridALD.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridALD.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DataGridALD.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Sunken
        Me.DataGridALD.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridALD.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Libelle, Me.CIM10, Me.DateFin, Me.Etat})
        Me.DataGridALD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridALD.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridALD.Location = New System.Drawing.Point(0, 68)
        Me.DataGridALD.Name = "DataGridALD"
        Me.DataGridALD.ReadOnly = True
        Me.DataGridALD.Size = New System.Drawing.Size(924, 293)
        Me.DataGridALD.TabIndex = 1
        '
        'Libelle
        '
        Me.Libelle.DataPropertyName = "Libelle"
        Me.Libelle.HeaderText = "Libellé"
        Me.Libelle.Name = "Libelle"
        Me.Libelle.ReadOnly = True
        Me.Libelle.Width = 500
        '
        'CIM10
        '
        Me.CIM10.DataPropertyName = "CIM10"
        Me.CIM10.HeaderText = "CIM10"
        Me.CIM10.Name = "CIM10"
        Me.CIM10.ReadOnly = True
        '
        'DateFin
        '
        Me.DateFin.DataPropertyName = "DateFin"
        Me.DateFin.HeaderText = "Date de Fin"
        Me.DateFin.Name = "DateFin"
        Me.DateFin.ReadOnly = True
        Me.DateFin.Width = 150
        '
        'Etat
        '
        Me.Etat.DataPropertyName = "Etat"
        Me.Etat.HeaderText = "Etat"
        Me.Etat.Name = "Etat"
        Me.Etat.ReadOnly = True
        '
        'PanelALDTitle
        '
        Me.PanelALDTitle.BackColor = System.Drawing.Color.AliceBlue
        Me.PanelALDTitle.Controls.Add(Me.LabelInfoOrgDiff)
        Me.PanelALDTitle.Controls.Add(Me.LabelLibelleCR)
        Me.PanelALDTitle.Controls.Add(Me.LabelC2)
        Me.PanelALDTitle.Controls.Add(Me.LabelCodeCR)
        Me.PanelALDTitle.Controls.Add(Me.LabelC1)
        Me.PanelALDTitle.Controls.Add(Me.LabelT)
        Me.PanelALDTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelALDTitle.Location = New System.Drawing.Point(0, 0)
        Me.PanelALDTitle.Name = "PanelALDTitle"
        Me.PanelALDTitle.Size = New System.Drawing.Size(924, 68)
        Me.PanelALDTitle.TabIndex = 0
        '
        'LabelInfoOrgDiff
        '
        Me.LabelInfoOrgDiff.AutoSize = True
        Me.LabelInfoOrgDiff.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelInfoOrgDiff.ForeColor = System.Drawing.Color.Brown
        Me.LabelInfoOrgDiff.Location = New System.Drawing.Point(59, 26)
        Me.LabelInfoOrgDiff.Name = "LabelInfoOrgDiff"
        Me.LabelInfoOrgDiff.Size = New System.Drawing.Size(767, 16)
        Me.LabelInfoOrgDiff.TabIndex = 17
        Me.LabelInfoOrgDiff.Text = "Les informations relatives à l'ALD proviennent d'un régime/caisse/centre différent" & _
    "(s) de celui issu de la carte vitale."
        Me.LabelInfoOrgDiff.Visible = False
        '
        'LabelLibelleCR
        '
        Me.LabelLibelleCR.AutoSize = True
        Me.LabelLibelleCR.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLibelleCR.ForeColor = System.Drawing.Color.OrangeRed
        Me.LabelLibelleCR.Location = New System.Drawing.Point(383, 5)
        Me.LabelLibelleCR.Name = "LabelLibelleCR"
        Me.LabelLibelleCR.Size = New System.Drawing.Size(19, 14)
        Me.LabelLibelleCR.TabIndex = 16
        Me.LabelLibelleCR.Text = "..."
        '
        'LabelC2
        '
        Me.LabelC2.AutoSize = True
        Me.LabelC2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelC2.ForeColor = System.Drawing.Color.Black
        Me.LabelC2.Location = New System.Drawing.Point(329, 3)
        Me.LabelC2.Name = "LabelC2"
        Me.LabelC2.Size = New System.Drawing.Size(48, 14)
        Me.LabelC2.TabIndex = 15
        Me.LabelC2.Text = "Libellé :"
        Me.LabelC2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelCodeCR
        '
        Me.LabelCodeCR.AutoSize = True
        Me.LabelCodeCR.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCodeCR.ForeColor = System.Drawing.Color.OrangeRed
        Me.LabelCodeCR.Location = New System.Drawing.Point(95, 5)
        Me.LabelCodeCR.Name = "LabelCodeCR"
        Me.LabelCodeCR.Size = New System.Drawing.Size(19, 14)
        Me.LabelCodeCR.TabIndex = 14
        Me.LabelCodeCR.Text = "..."
        '
        'LabelC1
        '
        Me.LabelC1.AutoSize = True
        Me.LabelC1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelC1.ForeColor = System.Drawing.Color.Black
        Me.LabelC1.Location = New System.Drawing.Point(28, 3)
        Me.LabelC1.Name = "LabelC1"
        Me.LabelC1.Size = New System.Drawing.Size(61, 14)
        Me.LabelC1.TabIndex = 9
        Me.LabelC1.Text = "Code CR :"
        Me.LabelC1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelT
        '
        Me.LabelT.AutoSize = True
        Me.LabelT.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabelT.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelT.Location = New System.Drawing.Point(0, 52)
        Me.LabelT.Name = "LabelT"
        Me.LabelT.Size = New System.Drawing.Size(344, 16)
        Me.LabelT.TabIndex = 1
        Me.LabelT.Text = "Liste des Affections Longue Durée pour ce patient :"
        '
        'PanelInfo
        '
        Me.PanelInfo.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PanelInfo.Controls.Add(Me.LabelDateFinNulle)
        Me.PanelInfo.Controls.Add(Me.LabelInfo2)
        Me.PanelInfo.Controls.Add(Me.LabelInfo1)
        Me.PanelInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelInfo.Location = New System.Drawing.Point(0, 419)
        Me.PanelInfo.Name = "PanelInfo"
        Me.PanelInfo.Size = New System.Drawing.Size(924, 72)
        Me.PanelInfo.TabIndex = 2
        '
        'LabelDateFinNulle
        '
        Me.LabelDateFinNulle.AutoSize = True
        Me.LabelDateFinNulle.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDateFinNulle.ForeColor = System.Drawing.Color.Brown
        Me.LabelDateFinNulle.Location = New System.Drawing.Point(21, 10)
        Me.LabelDateFinNulle.Name = "LabelDateFinNulle"
        Me.LabelDateFinNulle.Size = New System.Drawing.Size(804, 16)
        Me.LabelDateFinNulle.TabIndex = 2
        Me.LabelDateFinNulle.Text = "* Les informations relatives à l'ALD du patient sont anciennes et peuvent justifie" & _
    "r l'actualisation de son protocole de soins"
        Me.LabelDateFinNulle.Visible = False
        '
        'LabelInfo2
        '
        Me.LabelInfo2.AutoSize = True
        Me.LabelInfo2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelInfo2.Location = New System.Drawing.Point(21, 45)
        Me.LabelInfo2.Name = "LabelInfo2"
        Me.LabelInfo2.Size = New System.Drawing.Size(776, 16)
        Me.LabelInfo2.TabIndex = 1
        Me.LabelInfo2.Text = "Le libellé de l'ALD fourni par le service peut ne pas être celui qui a été utilisé " & _
    "par le médecin traitant pour remplir le protocole de soins"
        '
        'LabelInfo1
        '
        Me.LabelInfo1.AutoSize = True
        Me.LabelInfo1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelInfo1.Location = New System.Drawing.Point(21, 29)
        Me.LabelInfo1.Name = "LabelInfo1"
        Me.LabelInfo1.Size = New System.Drawing.Size(433, 16)
        Me.LabelInfo1.TabIndex = 0
        Me.LabelInfo1.Text = "La liste des ALD retournées peut ne pas être exhaustive dans certains cas."
        '
        'BtQuitter
        '
        Me.BtQuitter.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtQuitter.Location = New System.Drawing.Point(773, 497)
        Me.BtQuitter.Name = "BtQuitter"
        Me.BtQuitter.Size = New System.Drawing.Size(138, 41)
        Me.BtQuitter.TabIndex = 7
        Me.BtQuitter.Text = "&Fermer"
        Me.BtQuitter.UseVisualStyleBackColor = True
        '
        'CheckAlarmes
        '
        Me.CheckAlarmes.AutoSize = True
        Me.CheckAlarmes.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckAlarmes.Location = New System.Drawing.Point(24, 497)
        Me.CheckAlarmes.Name = "CheckAlarmes"
        Me.CheckAlarmes.Size = New System.Drawing.Size(244, 18)
        Me.CheckAlarmes.TabIndex = 8
        Me.CheckAlarmes.Text = "Actualiser les Alarmes du dossier patient"
        Me.CheckAlarmes.UseVisualStyleBackColor = True
        '
        'CheckTP
        '
        Me.CheckTP.AutoSize = True
        Me.CheckTP.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckTP.Location = New System.Drawing.Point(24, 520)
        Me.CheckTP.Name = "CheckTP"
        Me.CheckTP.Size = New System.Drawing.Size(295, 18)
        Me.CheckTP.TabIndex = 9
        Me.CheckTP.Text = "Actualiser le Profil Thérapeutique  Dossier Patient"
        Me.CheckTP.UseVisualStyleBackColor = True
        '
        'ALD_VIEW
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(924, 545)
        Me.Controls.Add(Me.CheckTP)
        Me.Controls.Add(Me.CheckAlarmes)
        Me.Controls.Add(Me.BtQuitter)
        Me.Controls.Add(Me.PanelInfo)
        Me.Controls.Add(Me.PanelALD)
        Me.Controls.Add(Me.PanelAdmin)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ALD_VIEW"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Téléservice Affection Longue Durée - ALDi"
        Me.PanelAdmin.ResumeLayout(False)
        Me.PanelAdmin.PerformLayout()
        Me.PanelALD.ResumeLayout(False)
        CType(Me.DataGridALD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelALDTitle.ResumeLayout(False)
        Me.PanelALDTitle.PerformLayout()
        Me.PanelInfo.ResumeLayout(False)
        Me.PanelInfo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelAdmin As System.Windows.Forms.Panel
    Friend WithEvents PanelALD As System.Windows.Forms.Panel
    Friend WithEvents PanelInfo As System.Windows.Forms.Panel
    Friend WithEvents LabelDateFinNulle As System.Windows.Forms.Label
    Friend WithEvents LabelInfo2 As System.Windows.Forms.Label
    Friend WithEvents LabelInfo1 As System.Windows.Forms.Label
    Friend WithEvents LabelDateN As System.Windows.Forms.Label
    Friend WithEvents LabelD As System.Windows.Forms.Label
    Friend WithEvents LabelOrg As System.Windows.Forms.Label
    Friend WithEvents LabelO As System.Windows.Forms.Label
    Friend WithEvents LabelNumSS As System.Windows.Forms.Label
    Friend WithEvents LabelPrenom As System.Windows.Forms.Label
    Friend WithEvents LabelNom As System.Windows.Forms.Label
    Friend WithEvents LabelSS As System.Windows.Forms.Label
    Friend WithEvents LabelP As System.Windows.Forms.Label
    Friend WithEvents LabelN As System.Windows.Forms.Label
    Friend WithEvents PanelALDTitle As System.Windows.Forms.Panel
    Friend WithEvents LabelT As System.Windows.Forms.Label
    Friend WithEvents DataGridALD As System.Windows.Forms.DataGridView
    Friend WithEvents BtQuitter As System.Windows.Forms.Button
    Friend WithEvents Libelle As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CIM10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DateFin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Etat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LabelLibelleCR As System.Windows.Forms.Label
    Friend WithEvents LabelC2 As System.Windows.Forms.Label
    Friend WithEvents LabelCodeCR As System.Windows.Forms.Label
    Friend WithEvents LabelC1 As System.Windows.Forms.Label
    Friend WithEvents LabelInfoOrgDiff As System.Windows.Forms.Label
    Friend WithEvents CheckAlarmes As System.Windows.Forms.CheckBox
    Friend WithEvents CheckTP As System.Windows.Forms.CheckBox
End Class
