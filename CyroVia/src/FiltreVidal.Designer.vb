<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FiltreVidal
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FiltreVidal))
        Me.RadPageView1 = New Telerik.WinControls.UI.RadPageView()
        Me.Page1 = New Telerik.WinControls.UI.RadPageViewPage()
        Me.BtSpeciaPage1 = New System.Windows.Forms.Button()
        Me.BtTousPage1 = New System.Windows.Forms.Button()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Page2 = New Telerik.WinControls.UI.RadPageViewPage()
        Me.BUniquePage2 = New System.Windows.Forms.Button()
        Me.BTousPage2 = New System.Windows.Forms.Button()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.CheckBox10 = New System.Windows.Forms.CheckBox()
        Me.CheckBox11 = New System.Windows.Forms.CheckBox()
        Me.Page3 = New Telerik.WinControls.UI.RadPageViewPage()
        Me.BUniquePage3 = New System.Windows.Forms.Button()
        Me.BTousPage3 = New System.Windows.Forms.Button()
        Me.CheckBox13 = New System.Windows.Forms.CheckBox()
        Me.CheckBox14 = New System.Windows.Forms.CheckBox()
        Me.Page4 = New Telerik.WinControls.UI.RadPageViewPage()
        Me.CheckBox16 = New System.Windows.Forms.CheckBox()
        Me.BUniquePage4 = New System.Windows.Forms.Button()
        Me.BTousPage4 = New System.Windows.Forms.Button()
        Me.CheckBox17 = New System.Windows.Forms.CheckBox()
        Me.CheckBox18 = New System.Windows.Forms.CheckBox()
        Me.CheckBox19 = New System.Windows.Forms.CheckBox()
        Me.Page5 = New Telerik.WinControls.UI.RadPageViewPage()
        Me.CheckBox20 = New System.Windows.Forms.CheckBox()
        Me.CheckBox15 = New System.Windows.Forms.CheckBox()
        Me.CheckBox24 = New System.Windows.Forms.CheckBox()
        Me.CheckBox22 = New System.Windows.Forms.CheckBox()
        Me.CheckBox21 = New System.Windows.Forms.CheckBox()
        Me.CheckBox12 = New System.Windows.Forms.CheckBox()
        Me.BUniquePage5 = New System.Windows.Forms.Button()
        Me.BTousAlertes = New System.Windows.Forms.Button()
        Me.BtFermer = New System.Windows.Forms.Button()
        CType(Me.RadPageView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadPageView1.SuspendLayout()
        Me.Page1.SuspendLayout()
        Me.Page2.SuspendLayout()
        Me.Page3.SuspendLayout()
        Me.Page4.SuspendLayout()
        Me.Page5.SuspendLayout()
        Me.SuspendLayout()
        '
        'RadPageView1
        '
        Me.RadPageView1.Controls.Add(Me.Page1)
        Me.RadPageView1.Controls.Add(Me.Page2)
        Me.RadPageView1.Controls.Add(Me.Page3)
        Me.RadPageView1.Controls.Add(Me.Page4)
        Me.RadPageView1.Controls.Add(Me.Page5)
        Me.RadPageView1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadPageView1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadPageView1.Location = New System.Drawing.Point(0, 0)
        Me.RadPageView1.Name = "RadPageView1"
        Me.RadPageView1.SelectedPage = Me.Page1
        Me.RadPageView1.Size = New System.Drawing.Size(316, 337)
        Me.RadPageView1.TabIndex = 0
        Me.RadPageView1.Text = "Type de générique"
        Me.RadPageView1.ThemeName = "Office2010Blue"
        Me.RadPageView1.ViewMode = Telerik.WinControls.UI.PageViewMode.Stack
        '
        'Page1
        '
        Me.Page1.Controls.Add(Me.BtSpeciaPage1)
        Me.Page1.Controls.Add(Me.BtTousPage1)
        Me.Page1.Controls.Add(Me.CheckBox8)
        Me.Page1.Controls.Add(Me.CheckBox7)
        Me.Page1.Controls.Add(Me.CheckBox6)
        Me.Page1.Controls.Add(Me.CheckBox5)
        Me.Page1.Controls.Add(Me.CheckBox4)
        Me.Page1.Controls.Add(Me.CheckBox3)
        Me.Page1.Controls.Add(Me.CheckBox2)
        Me.Page1.Controls.Add(Me.CheckBox1)
        Me.Page1.Location = New System.Drawing.Point(5, 29)
        Me.Page1.Name = "Page1"
        Me.Page1.Size = New System.Drawing.Size(306, 149)
        Me.Page1.Text = "Type de produit"
        '
        'BtSpeciaPage1
        '
        Me.BtSpeciaPage1.Location = New System.Drawing.Point(70, 0)
        Me.BtSpeciaPage1.Name = "BtSpeciaPage1"
        Me.BtSpeciaPage1.Size = New System.Drawing.Size(217, 27)
        Me.BtSpeciaPage1.TabIndex = 10
        Me.BtSpeciaPage1.Text = "Spécialités humaines"
        Me.BtSpeciaPage1.UseVisualStyleBackColor = True
        '
        'BtTousPage1
        '
        Me.BtTousPage1.Location = New System.Drawing.Point(5, 0)
        Me.BtTousPage1.Name = "BtTousPage1"
        Me.BtTousPage1.Size = New System.Drawing.Size(59, 27)
        Me.BtTousPage1.TabIndex = 9
        Me.BtTousPage1.Text = "Tous"
        Me.BtTousPage1.UseVisualStyleBackColor = True
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Location = New System.Drawing.Point(135, 111)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(56, 17)
        Me.CheckBox8.TabIndex = 8
        Me.CheckBox8.Tag = "8"
        Me.CheckBox8.Text = "Divers"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Location = New System.Drawing.Point(5, 111)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(82, 17)
        Me.CheckBox7.TabIndex = 7
        Me.CheckBox7.Tag = "4"
        Me.CheckBox7.Text = "Accessoires"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(135, 88)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(78, 17)
        Me.CheckBox6.TabIndex = 6
        Me.CheckBox6.Tag = "7"
        Me.CheckBox6.Text = "Vétérinaire"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(5, 88)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(97, 17)
        Me.CheckBox5.TabIndex = 5
        Me.CheckBox5.Tag = "3"
        Me.CheckBox5.Text = "Parapharmacie"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(135, 65)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(75, 17)
        Me.CheckBox4.TabIndex = 4
        Me.CheckBox4.Tag = "6"
        Me.CheckBox4.Text = "Diététique"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(5, 65)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(89, 17)
        Me.CheckBox3.TabIndex = 3
        Me.CheckBox3.Tag = "2"
        Me.CheckBox3.Text = "Homéopathie"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(135, 42)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(85, 17)
        Me.CheckBox2.TabIndex = 2
        Me.CheckBox2.Tag = "5"
        Me.CheckBox2.Text = "Thermalisme"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(5, 42)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(124, 17)
        Me.CheckBox1.TabIndex = 1
        Me.CheckBox1.Tag = "1"
        Me.CheckBox1.Text = "Spécialités humaines"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Page2
        '
        Me.Page2.Controls.Add(Me.BUniquePage2)
        Me.Page2.Controls.Add(Me.BTousPage2)
        Me.Page2.Controls.Add(Me.CheckBox9)
        Me.Page2.Controls.Add(Me.CheckBox10)
        Me.Page2.Controls.Add(Me.CheckBox11)
        Me.Page2.Location = New System.Drawing.Point(13, 27)
        Me.Page2.Name = "Page2"
        Me.Page2.Size = New System.Drawing.Size(290, 162)
        Me.Page2.Text = "Type de générique"
        '
        'BUniquePage2
        '
        Me.BUniquePage2.Location = New System.Drawing.Point(70, 3)
        Me.BUniquePage2.Name = "BUniquePage2"
        Me.BUniquePage2.Size = New System.Drawing.Size(217, 27)
        Me.BUniquePage2.TabIndex = 15
        Me.BUniquePage2.Text = "Uniquement les autres"
        Me.BUniquePage2.UseVisualStyleBackColor = True
        '
        'BTousPage2
        '
        Me.BTousPage2.Location = New System.Drawing.Point(5, 3)
        Me.BTousPage2.Name = "BTousPage2"
        Me.BTousPage2.Size = New System.Drawing.Size(59, 27)
        Me.BTousPage2.TabIndex = 14
        Me.BTousPage2.Text = "Tous"
        Me.BTousPage2.UseVisualStyleBackColor = True
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Location = New System.Drawing.Point(5, 68)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(74, 17)
        Me.CheckBox9.TabIndex = 13
        Me.CheckBox9.Tag = "2"
        Me.CheckBox9.Text = "Référents"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'CheckBox10
        '
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.Location = New System.Drawing.Point(5, 91)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(58, 17)
        Me.CheckBox10.TabIndex = 12
        Me.CheckBox10.Tag = "3"
        Me.CheckBox10.Text = "Autres"
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.Location = New System.Drawing.Point(5, 45)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(80, 17)
        Me.CheckBox11.TabIndex = 11
        Me.CheckBox11.Tag = "1"
        Me.CheckBox11.Text = "Génériques"
        Me.CheckBox11.UseVisualStyleBackColor = True
        '
        'Page3
        '
        Me.Page3.Controls.Add(Me.BUniquePage3)
        Me.Page3.Controls.Add(Me.BTousPage3)
        Me.Page3.Controls.Add(Me.CheckBox13)
        Me.Page3.Controls.Add(Me.CheckBox14)
        Me.Page3.Location = New System.Drawing.Point(13, 27)
        Me.Page3.Name = "Page3"
        Me.Page3.Size = New System.Drawing.Size(290, 162)
        Me.Page3.Text = "Délivrance du produit"
        '
        'BUniquePage3
        '
        Me.BUniquePage3.Location = New System.Drawing.Point(69, 3)
        Me.BUniquePage3.Name = "BUniquePage3"
        Me.BUniquePage3.Size = New System.Drawing.Size(218, 27)
        Me.BUniquePage3.TabIndex = 20
        Me.BUniquePage3.Text = "Uniquement en Pharmacie"
        Me.BUniquePage3.UseVisualStyleBackColor = True
        '
        'BTousPage3
        '
        Me.BTousPage3.Location = New System.Drawing.Point(4, 3)
        Me.BTousPage3.Name = "BTousPage3"
        Me.BTousPage3.Size = New System.Drawing.Size(59, 27)
        Me.BTousPage3.TabIndex = 19
        Me.BTousPage3.Text = "Tous"
        Me.BTousPage3.UseVisualStyleBackColor = True
        '
        'CheckBox13
        '
        Me.CheckBox13.AutoSize = True
        Me.CheckBox13.Location = New System.Drawing.Point(4, 68)
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.Size = New System.Drawing.Size(59, 17)
        Me.CheckBox13.TabIndex = 17
        Me.CheckBox13.Tag = "2"
        Me.CheckBox13.Text = "Hopital"
        Me.CheckBox13.UseVisualStyleBackColor = True
        '
        'CheckBox14
        '
        Me.CheckBox14.AutoSize = True
        Me.CheckBox14.Location = New System.Drawing.Point(4, 45)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.Size = New System.Drawing.Size(75, 17)
        Me.CheckBox14.TabIndex = 16
        Me.CheckBox14.Tag = "1"
        Me.CheckBox14.Text = "Pharmacie"
        Me.CheckBox14.UseVisualStyleBackColor = True
        '
        'Page4
        '
        Me.Page4.Controls.Add(Me.CheckBox16)
        Me.Page4.Controls.Add(Me.BUniquePage4)
        Me.Page4.Controls.Add(Me.BTousPage4)
        Me.Page4.Controls.Add(Me.CheckBox17)
        Me.Page4.Controls.Add(Me.CheckBox18)
        Me.Page4.Controls.Add(Me.CheckBox19)
        Me.Page4.Location = New System.Drawing.Point(13, 27)
        Me.Page4.Name = "Page4"
        Me.Page4.Size = New System.Drawing.Size(290, 162)
        Me.Page4.Text = "Disponibilité sur le marché"
        '
        'CheckBox16
        '
        Me.CheckBox16.AutoSize = True
        Me.CheckBox16.Location = New System.Drawing.Point(4, 116)
        Me.CheckBox16.Name = "CheckBox16"
        Me.CheckBox16.Size = New System.Drawing.Size(191, 17)
        Me.CheckBox16.TabIndex = 27
        Me.CheckBox16.Tag = "4"
        Me.CheckBox16.Text = "Supprimés pour pharmacovigilance"
        Me.CheckBox16.UseVisualStyleBackColor = True
        '
        'BUniquePage4
        '
        Me.BUniquePage4.Location = New System.Drawing.Point(69, 2)
        Me.BUniquePage4.Name = "BUniquePage4"
        Me.BUniquePage4.Size = New System.Drawing.Size(218, 27)
        Me.BUniquePage4.TabIndex = 26
        Me.BUniquePage4.Text = "Uniquement les disponibles"
        Me.BUniquePage4.UseVisualStyleBackColor = True
        '
        'BTousPage4
        '
        Me.BTousPage4.Location = New System.Drawing.Point(4, 2)
        Me.BTousPage4.Name = "BTousPage4"
        Me.BTousPage4.Size = New System.Drawing.Size(59, 27)
        Me.BTousPage4.TabIndex = 25
        Me.BTousPage4.Text = "Tous"
        Me.BTousPage4.UseVisualStyleBackColor = True
        '
        'CheckBox17
        '
        Me.CheckBox17.AutoSize = True
        Me.CheckBox17.Location = New System.Drawing.Point(4, 92)
        Me.CheckBox17.Name = "CheckBox17"
        Me.CheckBox17.Size = New System.Drawing.Size(228, 17)
        Me.CheckBox17.TabIndex = 24
        Me.CheckBox17.Tag = "3"
        Me.CheckBox17.Text = "Supprimés pour arrêt de commercialisation"
        Me.CheckBox17.UseVisualStyleBackColor = True
        '
        'CheckBox18
        '
        Me.CheckBox18.AutoSize = True
        Me.CheckBox18.Location = New System.Drawing.Point(4, 67)
        Me.CheckBox18.Name = "CheckBox18"
        Me.CheckBox18.Size = New System.Drawing.Size(75, 17)
        Me.CheckBox18.TabIndex = 23
        Me.CheckBox18.Tag = "2"
        Me.CheckBox18.Text = "Nouveaux"
        Me.CheckBox18.UseVisualStyleBackColor = True
        '
        'CheckBox19
        '
        Me.CheckBox19.AutoSize = True
        Me.CheckBox19.Location = New System.Drawing.Point(4, 44)
        Me.CheckBox19.Name = "CheckBox19"
        Me.CheckBox19.Size = New System.Drawing.Size(79, 17)
        Me.CheckBox19.TabIndex = 22
        Me.CheckBox19.Tag = "1"
        Me.CheckBox19.Text = "Disponibles"
        Me.CheckBox19.UseVisualStyleBackColor = True
        '
        'Page5
        '
        Me.Page5.Controls.Add(Me.CheckBox20)
        Me.Page5.Controls.Add(Me.CheckBox15)
        Me.Page5.Controls.Add(Me.CheckBox24)
        Me.Page5.Controls.Add(Me.CheckBox22)
        Me.Page5.Controls.Add(Me.CheckBox21)
        Me.Page5.Controls.Add(Me.CheckBox12)
        Me.Page5.Controls.Add(Me.BUniquePage5)
        Me.Page5.Controls.Add(Me.BTousAlertes)
        Me.Page5.Location = New System.Drawing.Point(5, 29)
        Me.Page5.Name = "Page5"
        Me.Page5.Size = New System.Drawing.Size(306, 149)
        Me.Page5.Text = "Automatismes - Alertes"
        '
        'CheckBox20
        '
        Me.CheckBox20.AutoSize = True
        Me.CheckBox20.Location = New System.Drawing.Point(3, 105)
        Me.CheckBox20.Name = "CheckBox20"
        Me.CheckBox20.Size = New System.Drawing.Size(259, 17)
        Me.CheckBox20.TabIndex = 20
        Me.CheckBox20.Tag = "6"
        Me.CheckBox20.Text = "Dopants, prescription restreinte, risque conduite"
        Me.CheckBox20.UseVisualStyleBackColor = True
        '
        'CheckBox15
        '
        Me.CheckBox15.AutoSize = True
        Me.CheckBox15.Location = New System.Drawing.Point(132, 82)
        Me.CheckBox15.Name = "CheckBox15"
        Me.CheckBox15.Size = New System.Drawing.Size(84, 17)
        Me.CheckBox15.TabIndex = 19
        Me.CheckBox15.Tag = "5"
        Me.CheckBox15.Text = "Sécurisation"
        Me.CheckBox15.UseVisualStyleBackColor = True
        '
        'CheckBox24
        '
        Me.CheckBox24.AutoSize = True
        Me.CheckBox24.Location = New System.Drawing.Point(3, 82)
        Me.CheckBox24.Name = "CheckBox24"
        Me.CheckBox24.Size = New System.Drawing.Size(109, 17)
        Me.CheckBox24.TabIndex = 18
        Me.CheckBox24.Tag = "4"
        Me.CheckBox24.Text = "Physico-Chimique"
        Me.CheckBox24.UseVisualStyleBackColor = True
        '
        'CheckBox22
        '
        Me.CheckBox22.AutoSize = True
        Me.CheckBox22.Location = New System.Drawing.Point(132, 59)
        Me.CheckBox22.Name = "CheckBox22"
        Me.CheckBox22.Size = New System.Drawing.Size(91, 17)
        Me.CheckBox22.TabIndex = 16
        Me.CheckBox22.Tag = "3"
        Me.CheckBox22.Text = "Redondances"
        Me.CheckBox22.UseVisualStyleBackColor = True
        '
        'CheckBox21
        '
        Me.CheckBox21.AutoSize = True
        Me.CheckBox21.Location = New System.Drawing.Point(3, 59)
        Me.CheckBox21.Name = "CheckBox21"
        Me.CheckBox21.Size = New System.Drawing.Size(123, 17)
        Me.CheckBox21.TabIndex = 15
        Me.CheckBox21.Tag = "2"
        Me.CheckBox21.Text = "Précautions d'emploi"
        Me.CheckBox21.UseVisualStyleBackColor = True
        '
        'CheckBox12
        '
        Me.CheckBox12.AutoSize = True
        Me.CheckBox12.Checked = True
        Me.CheckBox12.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox12.Location = New System.Drawing.Point(3, 36)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Size = New System.Drawing.Size(284, 17)
        Me.CheckBox12.TabIndex = 12
        Me.CheckBox12.Tag = "1"
        Me.CheckBox12.Text = "Allergies, Intéractions, Contre-Indications, Posologies"
        Me.CheckBox12.UseVisualStyleBackColor = True
        '
        'BUniquePage5
        '
        Me.BUniquePage5.Location = New System.Drawing.Point(68, 3)
        Me.BUniquePage5.Name = "BUniquePage5"
        Me.BUniquePage5.Size = New System.Drawing.Size(219, 27)
        Me.BUniquePage5.TabIndex = 11
        Me.BUniquePage5.Text = "Obligatoires uniquement"
        Me.BUniquePage5.UseVisualStyleBackColor = True
        '
        'BTousAlertes
        '
        Me.BTousAlertes.Location = New System.Drawing.Point(3, 3)
        Me.BTousAlertes.Name = "BTousAlertes"
        Me.BTousAlertes.Size = New System.Drawing.Size(59, 27)
        Me.BTousAlertes.TabIndex = 10
        Me.BTousAlertes.Text = "Toutes"
        Me.BTousAlertes.UseVisualStyleBackColor = True
        '
        'BtFermer
        '
        Me.BtFermer.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtFermer.Location = New System.Drawing.Point(190, 355)
        Me.BtFermer.Name = "BtFermer"
        Me.BtFermer.Size = New System.Drawing.Size(110, 30)
        Me.BtFermer.TabIndex = 1
        Me.BtFermer.Text = "Fermer"
        Me.BtFermer.UseVisualStyleBackColor = True
        '
        'FiltreVidal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(316, 397)
        Me.ControlBox = False
        Me.Controls.Add(Me.BtFermer)
        Me.Controls.Add(Me.RadPageView1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FiltreVidal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Filtres sur les produits et automatismes"
        CType(Me.RadPageView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadPageView1.ResumeLayout(False)
        Me.Page1.ResumeLayout(False)
        Me.Page1.PerformLayout()
        Me.Page2.ResumeLayout(False)
        Me.Page2.PerformLayout()
        Me.Page3.ResumeLayout(False)
        Me.Page3.PerformLayout()
        Me.Page4.ResumeLayout(False)
        Me.Page4.PerformLayout()
        Me.Page5.ResumeLayout(False)
        Me.Page5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RadPageView1 As Telerik.WinControls.UI.RadPageView
    Friend WithEvents Page1 As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents Page2 As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents Page3 As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents Page4 As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents BtSpeciaPage1 As System.Windows.Forms.Button
    Friend WithEvents BtTousPage1 As System.Windows.Forms.Button
    Friend WithEvents BUniquePage2 As System.Windows.Forms.Button
    Friend WithEvents BTousPage2 As System.Windows.Forms.Button
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents BtFermer As System.Windows.Forms.Button
    Friend WithEvents BUniquePage3 As System.Windows.Forms.Button
    Friend WithEvents BTousPage3 As System.Windows.Forms.Button
    Friend WithEvents CheckBox13 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox14 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox16 As System.Windows.Forms.CheckBox
    Friend WithEvents BUniquePage4 As System.Windows.Forms.Button
    Friend WithEvents BTousPage4 As System.Windows.Forms.Button
    Friend WithEvents CheckBox17 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox18 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox19 As System.Windows.Forms.CheckBox
    Friend WithEvents Page5 As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents BTousAlertes As System.Windows.Forms.Button
    Friend WithEvents BUniquePage5 As System.Windows.Forms.Button
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox21 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox22 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox24 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox20 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox15 As System.Windows.Forms.CheckBox
End Class
