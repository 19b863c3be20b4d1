<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMTConfirm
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
    'Elle peut êter modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMTConfirm))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckInform = New System.Windows.Forms.CheckBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LBeneficiaire = New System.Windows.Forms.Label()
        Me.LNirAssure = New System.Windows.Forms.Label()
        Me.LPrenomAssure = New System.Windows.Forms.Label()
        Me.LNomAssure = New System.Windows.Forms.Label()
        Me.CheckAccept = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.LAdeliMedecin = New System.Windows.Forms.Label()
        Me.LPrenomMedecin = New System.Windows.Forms.Label()
        Me.LNomMedecin = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.BtOk = New System.Windows.Forms.Button()
        Me.BtCancel = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckInform)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.OrangeRed
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(616, 250)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Important"
        '
        'CheckInform
        '
        Me.CheckInform.ForeColor = System.Drawing.Color.Black
        Me.CheckInform.Location = New System.Drawing.Point(6, 199)
        Me.CheckInform.Name = "CheckInform"
        Me.CheckInform.Size = New System.Drawing.Size(598, 37)
        Me.CheckInform.TabIndex = 1
        Me.CheckInform.Text = "J'ai informé mon patient de la réalisation de la présente déclaration par mes soin" & _
            "s et il est averti qu'il peut modifier son choix à tout moment."
        Me.CheckInform.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.Black
        Me.TextBox1.Location = New System.Drawing.Point(6, 20)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(598, 173)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = resources.GetString("TextBox1.Text")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LBeneficiaire)
        Me.GroupBox2.Controls.Add(Me.LNirAssure)
        Me.GroupBox2.Controls.Add(Me.LPrenomAssure)
        Me.GroupBox2.Controls.Add(Me.LNomAssure)
        Me.GroupBox2.Controls.Add(Me.CheckAccept)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.OrangeRed
        Me.GroupBox2.Location = New System.Drawing.Point(12, 268)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(616, 262)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Identification de l'assuré() et du bénéficiare"
        '
        'LBeneficiaire
        '
        Me.LBeneficiaire.AutoSize = True
        Me.LBeneficiaire.ForeColor = System.Drawing.Color.RoyalBlue
        Me.LBeneficiaire.Location = New System.Drawing.Point(195, 149)
        Me.LBeneficiaire.Name = "LBeneficiaire"
        Me.LBeneficiaire.Size = New System.Drawing.Size(20, 16)
        Me.LBeneficiaire.TabIndex = 9
        Me.LBeneficiaire.Text = "..."
        '
        'LNirAssure
        '
        Me.LNirAssure.AutoSize = True
        Me.LNirAssure.ForeColor = System.Drawing.Color.RoyalBlue
        Me.LNirAssure.Location = New System.Drawing.Point(195, 96)
        Me.LNirAssure.Name = "LNirAssure"
        Me.LNirAssure.Size = New System.Drawing.Size(20, 16)
        Me.LNirAssure.TabIndex = 8
        Me.LNirAssure.Text = "..."
        '
        'LPrenomAssure
        '
        Me.LPrenomAssure.AutoSize = True
        Me.LPrenomAssure.ForeColor = System.Drawing.Color.RoyalBlue
        Me.LPrenomAssure.Location = New System.Drawing.Point(195, 71)
        Me.LPrenomAssure.Name = "LPrenomAssure"
        Me.LPrenomAssure.Size = New System.Drawing.Size(20, 16)
        Me.LPrenomAssure.TabIndex = 7
        Me.LPrenomAssure.Text = "..."
        '
        'LNomAssure
        '
        Me.LNomAssure.AutoSize = True
        Me.LNomAssure.ForeColor = System.Drawing.Color.RoyalBlue
        Me.LNomAssure.Location = New System.Drawing.Point(195, 43)
        Me.LNomAssure.Name = "LNomAssure"
        Me.LNomAssure.Size = New System.Drawing.Size(20, 16)
        Me.LNomAssure.TabIndex = 6
        Me.LNomAssure.Text = "..."
        '
        'CheckAccept
        '
        Me.CheckAccept.ForeColor = System.Drawing.Color.Black
        Me.CheckAccept.Location = New System.Drawing.Point(6, 178)
        Me.CheckAccept.Name = "CheckAccept"
        Me.CheckAccept.Size = New System.Drawing.Size(598, 68)
        Me.CheckAccept.TabIndex = 2
        Me.CheckAccept.Text = resources.GetString("CheckAccept.Text")
        Me.CheckAccept.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(106, 149)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 16)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Bénéficiaire :"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(28, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(111, 16)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Le bénéficiaire :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(152, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 16)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "NIR :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(128, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Prénom :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(146, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Nom :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(28, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "L'assuré :"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.LAdeliMedecin)
        Me.GroupBox3.Controls.Add(Me.LPrenomMedecin)
        Me.GroupBox3.Controls.Add(Me.LNomMedecin)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.OrangeRed
        Me.GroupBox3.Location = New System.Drawing.Point(12, 536)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(616, 117)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Identification du médecin traitant"
        '
        'LAdeliMedecin
        '
        Me.LAdeliMedecin.AutoSize = True
        Me.LAdeliMedecin.ForeColor = System.Drawing.Color.RoyalBlue
        Me.LAdeliMedecin.Location = New System.Drawing.Point(195, 83)
        Me.LAdeliMedecin.Name = "LAdeliMedecin"
        Me.LAdeliMedecin.Size = New System.Drawing.Size(20, 16)
        Me.LAdeliMedecin.TabIndex = 11
        Me.LAdeliMedecin.Text = "..."
        '
        'LPrenomMedecin
        '
        Me.LPrenomMedecin.AutoSize = True
        Me.LPrenomMedecin.ForeColor = System.Drawing.Color.RoyalBlue
        Me.LPrenomMedecin.Location = New System.Drawing.Point(195, 58)
        Me.LPrenomMedecin.Name = "LPrenomMedecin"
        Me.LPrenomMedecin.Size = New System.Drawing.Size(20, 16)
        Me.LPrenomMedecin.TabIndex = 10
        Me.LPrenomMedecin.Text = "..."
        '
        'LNomMedecin
        '
        Me.LNomMedecin.AutoSize = True
        Me.LNomMedecin.ForeColor = System.Drawing.Color.RoyalBlue
        Me.LNomMedecin.Location = New System.Drawing.Point(195, 31)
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
        Me.Label9.Location = New System.Drawing.Point(6, 83)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(183, 16)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Numéro d'Assurance Maladie :"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(128, 58)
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
        Me.Label7.Location = New System.Drawing.Point(146, 31)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 16)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Nom :"
        '
        'BtOk
        '
        Me.BtOk.BackColor = System.Drawing.Color.SteelBlue
        Me.BtOk.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtOk.ForeColor = System.Drawing.Color.White
        Me.BtOk.Location = New System.Drawing.Point(210, 668)
        Me.BtOk.Name = "BtOk"
        Me.BtOk.Size = New System.Drawing.Size(291, 54)
        Me.BtOk.TabIndex = 3
        Me.BtOk.Text = "Transmettre"
        Me.BtOk.UseVisualStyleBackColor = False
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.SteelBlue
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtCancel.ForeColor = System.Drawing.Color.White
        Me.BtCancel.Location = New System.Drawing.Point(518, 668)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(110, 54)
        Me.BtCancel.TabIndex = 4
        Me.BtCancel.Text = "Annuler"
        Me.BtCancel.UseVisualStyleBackColor = False
        '
        'FormMTConfirm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(640, 735)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.BtOk)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FormMTConfirm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Déclaration en Ligne de choix de Médecin Traitant"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckInform As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CheckAccept As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LNomAssure As System.Windows.Forms.Label
    Friend WithEvents LBeneficiaire As System.Windows.Forms.Label
    Friend WithEvents LNirAssure As System.Windows.Forms.Label
    Friend WithEvents LPrenomAssure As System.Windows.Forms.Label
    Friend WithEvents LAdeliMedecin As System.Windows.Forms.Label
    Friend WithEvents LPrenomMedecin As System.Windows.Forms.Label
    Friend WithEvents LNomMedecin As System.Windows.Forms.Label
    Friend WithEvents BtOk As System.Windows.Forms.Button
    Friend WithEvents BtCancel As System.Windows.Forms.Button
End Class
