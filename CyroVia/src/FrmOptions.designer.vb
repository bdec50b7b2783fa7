<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOptions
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
        Me.BtFermer = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioPerso = New System.Windows.Forms.RadioButton()
        Me.RadioAuto = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckVoletAlerte = New System.Windows.Forms.CheckBox()
        Me.CheckObSoletePoso = New System.Windows.Forms.CheckBox()
        Me.CheckDCINomCommercial = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RadioDemande = New System.Windows.Forms.RadioButton()
        Me.RadioPredicitive = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtFermer
        '
        Me.BtFermer.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtFermer.Location = New System.Drawing.Point(195, 321)
        Me.BtFermer.Name = "BtFermer"
        Me.BtFermer.Size = New System.Drawing.Size(110, 30)
        Me.BtFermer.TabIndex = 2
        Me.BtFermer.Text = "Fermer"
        Me.BtFermer.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioPerso)
        Me.GroupBox1.Controls.Add(Me.RadioAuto)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(293, 70)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Organisation des volets :"
        '
        'RadioPerso
        '
        Me.RadioPerso.AutoSize = True
        Me.RadioPerso.Checked = Global.CyroVia.My.MySettings.Default.CustomLayout
        Me.RadioPerso.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Global.CyroVia.My.MySettings.Default, "CustomLayout", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.RadioPerso.Location = New System.Drawing.Point(25, 43)
        Me.RadioPerso.Name = "RadioPerso"
        Me.RadioPerso.Size = New System.Drawing.Size(91, 17)
        Me.RadioPerso.TabIndex = 5
        Me.RadioPerso.TabStop = True
        Me.RadioPerso.Text = "Personnalisée"
        Me.RadioPerso.UseVisualStyleBackColor = True
        '
        'RadioAuto
        '
        Me.RadioAuto.AutoSize = True
        Me.RadioAuto.Location = New System.Drawing.Point(25, 20)
        Me.RadioAuto.Name = "RadioAuto"
        Me.RadioAuto.Size = New System.Drawing.Size(204, 17)
        Me.RadioAuto.TabIndex = 4
        Me.RadioAuto.TabStop = True
        Me.RadioAuto.Text = "Automatique (présentation standard)"
        Me.RadioAuto.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBox1)
        Me.GroupBox2.Controls.Add(Me.CheckVoletAlerte)
        Me.GroupBox2.Controls.Add(Me.CheckObSoletePoso)
        Me.GroupBox2.Controls.Add(Me.CheckDCINomCommercial)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 88)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(293, 134)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Automatismes :"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = Global.CyroVia.My.MySettings.Default.DCIParDefaut
        Me.CheckBox1.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Global.CyroVia.My.MySettings.Default, "DCIParDefaut", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CheckBox1.Location = New System.Drawing.Point(25, 43)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(172, 17)
        Me.CheckBox1.TabIndex = 3
        Me.CheckBox1.Text = "Prescription en DCI par défaut"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckVoletAlerte
        '
        Me.CheckVoletAlerte.AutoSize = True
        Me.CheckVoletAlerte.Checked = Global.CyroVia.My.MySettings.Default.VoletAlerte
        Me.CheckVoletAlerte.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckVoletAlerte.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Global.CyroVia.My.MySettings.Default, "VoletAlerte", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CheckVoletAlerte.Location = New System.Drawing.Point(25, 100)
        Me.CheckVoletAlerte.Name = "CheckVoletAlerte"
        Me.CheckVoletAlerte.Size = New System.Drawing.Size(220, 17)
        Me.CheckVoletAlerte.TabIndex = 2
        Me.CheckVoletAlerte.Text = "Présenter le volet surgissant des Alertes"
        Me.CheckVoletAlerte.UseVisualStyleBackColor = True
        '
        'CheckObSoletePoso
        '
        Me.CheckObSoletePoso.AutoSize = True
        Me.CheckObSoletePoso.Checked = Global.CyroVia.My.MySettings.Default.ShowObSoletePoso
        Me.CheckObSoletePoso.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckObSoletePoso.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Global.CyroVia.My.MySettings.Default, "ShowObSoletePoso", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CheckObSoletePoso.Location = New System.Drawing.Point(25, 77)
        Me.CheckObSoletePoso.Name = "CheckObSoletePoso"
        Me.CheckObSoletePoso.Size = New System.Drawing.Size(194, 17)
        Me.CheckObSoletePoso.TabIndex = 1
        Me.CheckObSoletePoso.Text = "Conserver les posologies obsolètes"
        Me.CheckObSoletePoso.UseVisualStyleBackColor = True
        '
        'CheckDCINomCommercial
        '
        Me.CheckDCINomCommercial.AutoSize = True
        Me.CheckDCINomCommercial.Checked = Global.CyroVia.My.MySettings.Default.DCIPlusNomCommercial
        Me.CheckDCINomCommercial.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckDCINomCommercial.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Global.CyroVia.My.MySettings.Default, "DCIPlusNomCommercial", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CheckDCINomCommercial.Location = New System.Drawing.Point(25, 20)
        Me.CheckDCINomCommercial.Name = "CheckDCINomCommercial"
        Me.CheckDCINomCommercial.Size = New System.Drawing.Size(213, 17)
        Me.CheckDCINomCommercial.TabIndex = 0
        Me.CheckDCINomCommercial.Text = "Ajouter le nom commercial après la DCI"
        Me.CheckDCINomCommercial.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadioDemande)
        Me.GroupBox3.Controls.Add(Me.RadioPredicitive)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 228)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(293, 70)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Mode de Recherche des produits :"
        '
        'RadioDemande
        '
        Me.RadioDemande.AutoSize = True
        Me.RadioDemande.Location = New System.Drawing.Point(25, 43)
        Me.RadioDemande.Name = "RadioDemande"
        Me.RadioDemande.Size = New System.Drawing.Size(259, 17)
        Me.RadioDemande.TabIndex = 5
        Me.RadioDemande.Text = "à la demande (saisie puis validation par [Entrée])"
        Me.RadioDemande.UseVisualStyleBackColor = True
        '
        'RadioPredicitive
        '
        Me.RadioPredicitive.AutoSize = True
        Me.RadioPredicitive.Checked = Global.CyroVia.My.MySettings.Default.RecherchePredictive
        Me.RadioPredicitive.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Global.CyroVia.My.MySettings.Default, "RecherchePredictive", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.RadioPredicitive.Location = New System.Drawing.Point(25, 20)
        Me.RadioPredicitive.Name = "RadioPredicitive"
        Me.RadioPredicitive.Size = New System.Drawing.Size(242, 17)
        Me.RadioPredicitive.TabIndex = 4
        Me.RadioPredicitive.TabStop = True
        Me.RadioPredicitive.Text = "prédictive (à partir du 5ième caractère entré)"
        Me.RadioPredicitive.UseVisualStyleBackColor = True
        '
        'FrmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(313, 363)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtFermer)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FrmOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Paramètres d'affichage"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtFermer As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioAuto As System.Windows.Forms.RadioButton
    Friend WithEvents RadioPerso As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckDCINomCommercial As System.Windows.Forms.CheckBox
    Friend WithEvents CheckObSoletePoso As System.Windows.Forms.CheckBox
    Friend WithEvents CheckVoletAlerte As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioDemande As System.Windows.Forms.RadioButton
    Friend WithEvents RadioPredicitive As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
End Class
