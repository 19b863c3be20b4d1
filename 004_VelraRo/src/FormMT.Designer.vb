<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMT
    Inherits System.Windows.Forms.Form

    'Form-Beschreibung überschreibt Löschvorgang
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMT))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SSMT = New AxFPSpread.AxvaSpread()
        Me.BtEnvoi = New System.Windows.Forms.Button()
        Me.BtCerfa = New System.Windows.Forms.Button()
        Me.BtQuitter = New System.Windows.Forms.Button()
        Me.BtLireMT = New System.Windows.Forms.Button()
        Me.BtLireADR = New System.Windows.Forms.Button()
        Me.AbsenceVitale = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        CType(Me.SSMT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.SSMT)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(733, 330)
        Me.Panel1.TabIndex = 0
        '
        'SSMT
        '
        Me.SSMT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SSMT.Location = New System.Drawing.Point(0, 0)
        Me.SSMT.Name = "SSMT"
        Me.SSMT.OcxState = CType(resources.GetObject("SSMT.OcxState"), System.Windows.Forms.AxHost.State)
        Me.SSMT.Size = New System.Drawing.Size(733, 330)
        Me.SSMT.TabIndex = 0
        '
        'BtEnvoi
        '
        Me.BtEnvoi.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtEnvoi.Location = New System.Drawing.Point(12, 353)
        Me.BtEnvoi.Name = "BtEnvoi"
        Me.BtEnvoi.Size = New System.Drawing.Size(238, 41)
        Me.BtEnvoi.TabIndex = 1
        Me.BtEnvoi.Text = "Déclaration en Ligne"
        Me.BtEnvoi.UseVisualStyleBackColor = True
        '
        'BtCerfa
        '
        Me.BtCerfa.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtCerfa.Location = New System.Drawing.Point(265, 353)
        Me.BtCerfa.Name = "BtCerfa"
        Me.BtCerfa.Size = New System.Drawing.Size(245, 41)
        Me.BtCerfa.TabIndex = 2
        Me.BtCerfa.Text = "Générer uniquement le Cerfa"
        Me.BtCerfa.UseVisualStyleBackColor = True
        '
        'BtQuitter
        '
        Me.BtQuitter.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtQuitter.Location = New System.Drawing.Point(572, 353)
        Me.BtQuitter.Name = "BtQuitter"
        Me.BtQuitter.Size = New System.Drawing.Size(138, 41)
        Me.BtQuitter.TabIndex = 3
        Me.BtQuitter.Text = "&Fermer"
        Me.BtQuitter.UseVisualStyleBackColor = True
        '
        'BtLireMT
        '
        Me.BtLireMT.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtLireMT.Location = New System.Drawing.Point(508, 422)
        Me.BtLireMT.Name = "BtLireMT"
        Me.BtLireMT.Size = New System.Drawing.Size(202, 41)
        Me.BtLireMT.TabIndex = 4
        Me.BtLireMT.Text = "Lire MT en Ligne"
        Me.BtLireMT.UseVisualStyleBackColor = True
        '
        'BtLireADR
        '
        Me.BtLireADR.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtLireADR.Location = New System.Drawing.Point(12, 422)
        Me.BtLireADR.Name = "BtLireADR"
        Me.BtLireADR.Size = New System.Drawing.Size(238, 41)
        Me.BtLireADR.TabIndex = 5
        Me.BtLireADR.Text = "Lire ADR"
        Me.BtLireADR.UseVisualStyleBackColor = True
        '
        'AbsenceVitale
        '
        Me.AbsenceVitale.AutoSize = True
        Me.AbsenceVitale.Location = New System.Drawing.Point(274, 431)
        Me.AbsenceVitale.Name = "AbsenceVitale"
        Me.AbsenceVitale.Size = New System.Drawing.Size(117, 17)
        Me.AbsenceVitale.TabIndex = 6
        Me.AbsenceVitale.Text = "Pas de Carte Vitale"
        Me.AbsenceVitale.UseVisualStyleBackColor = True
        '
        'FormMT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(733, 402)
        Me.Controls.Add(Me.AbsenceVitale)
        Me.Controls.Add(Me.BtLireADR)
        Me.Controls.Add(Me.BtLireMT)
        Me.Controls.Add(Me.BtQuitter)
        Me.Controls.Add(Me.BtCerfa)
        Me.Controls.Add(Me.BtEnvoi)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormMT"
        Me.Text = "Déclaration de choix de Médecin Traitant"
        Me.Panel1.ResumeLayout(False)
        CType(Me.SSMT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SSMT As AxFPSpread.AxvaSpread
    Friend WithEvents BtEnvoi As System.Windows.Forms.Button
    Friend WithEvents BtCerfa As System.Windows.Forms.Button
    Friend WithEvents BtQuitter As System.Windows.Forms.Button
    Friend WithEvents BtLireMT As System.Windows.Forms.Button
    Friend WithEvents BtLireADR As System.Windows.Forms.Button
    Friend WithEvents AbsenceVitale As System.Windows.Forms.CheckBox
End Class
