<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormBCB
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormBCB))
        Me.PanelCMD = New System.Windows.Forms.Panel
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.RTFPatient = New System.Windows.Forms.RichTextBox
        Me.BtCout = New System.Windows.Forms.Button
        Me.BtPhysico = New System.Windows.Forms.Button
        Me.BtPoso = New System.Windows.Forms.Button
        Me.BtRedondance = New System.Windows.Forms.Button
        Me.BtPE = New System.Windows.Forms.Button
        Me.BtCI = New System.Windows.Forms.Button
        Me.BtInter = New System.Windows.Forms.Button
        Me.BtAllergies = New System.Windows.Forms.Button
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.PicVigilance = New System.Windows.Forms.PictureBox
        Me.PicToxique = New System.Windows.Forms.PictureBox
        Me.PicRestreint = New System.Windows.Forms.PictureBox
        Me.PicDopant = New System.Windows.Forms.PictureBox
        Me.LabelPicto = New System.Windows.Forms.Label
        Me.web = New System.Windows.Forms.WebBrowser
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContexMenuCI = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AfficherCI = New System.Windows.Forms.ToolStripMenuItem
        Me.AfficherGrossesse = New System.Windows.Forms.ToolStripMenuItem
        Me.PanelCMD.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.PicVigilance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicToxique, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicRestreint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicDopant, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContexMenuCI.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelCMD
        '
        Me.PanelCMD.Controls.Add(Me.TableLayoutPanel1)
        Me.PanelCMD.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelCMD.Location = New System.Drawing.Point(0, 0)
        Me.PanelCMD.Name = "PanelCMD"
        Me.PanelCMD.Size = New System.Drawing.Size(1013, 150)
        Me.PanelCMD.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Controls.Add(Me.RTFPatient, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.BtCout, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.BtPhysico, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.BtPoso, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.BtRedondance, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.BtPE, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.BtCI, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.BtInter, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.BtAllergies, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 2, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1013, 150)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'RTFPatient
        '
        Me.RTFPatient.BackColor = System.Drawing.Color.PowderBlue
        Me.TableLayoutPanel1.SetColumnSpan(Me.RTFPatient, 3)
        Me.RTFPatient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RTFPatient.Location = New System.Drawing.Point(3, 3)
        Me.RTFPatient.Name = "RTFPatient"
        Me.RTFPatient.Size = New System.Drawing.Size(1007, 31)
        Me.RTFPatient.TabIndex = 18
        Me.RTFPatient.Text = ""
        '
        'BtCout
        '
        Me.BtCout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BtCout.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtCout.Location = New System.Drawing.Point(340, 114)
        Me.BtCout.Name = "BtCout"
        Me.BtCout.Size = New System.Drawing.Size(331, 33)
        Me.BtCout.TabIndex = 7
        Me.BtCout.Text = "Coût du Traitement"
        Me.BtCout.UseVisualStyleBackColor = True
        '
        'BtPhysico
        '
        Me.BtPhysico.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BtPhysico.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtPhysico.Location = New System.Drawing.Point(3, 114)
        Me.BtPhysico.Name = "BtPhysico"
        Me.BtPhysico.Size = New System.Drawing.Size(331, 33)
        Me.BtPhysico.TabIndex = 6
        Me.BtPhysico.Text = "Incompatibilité physico-chimique"
        Me.BtPhysico.UseVisualStyleBackColor = True
        '
        'BtPoso
        '
        Me.BtPoso.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BtPoso.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtPoso.Location = New System.Drawing.Point(677, 77)
        Me.BtPoso.Name = "BtPoso"
        Me.BtPoso.Size = New System.Drawing.Size(333, 31)
        Me.BtPoso.TabIndex = 5
        Me.BtPoso.Text = "Posologie"
        Me.BtPoso.UseVisualStyleBackColor = True
        '
        'BtRedondance
        '
        Me.BtRedondance.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BtRedondance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtRedondance.Location = New System.Drawing.Point(340, 77)
        Me.BtRedondance.Name = "BtRedondance"
        Me.BtRedondance.Size = New System.Drawing.Size(331, 31)
        Me.BtRedondance.TabIndex = 4
        Me.BtRedondance.Text = "Redondance"
        Me.BtRedondance.UseVisualStyleBackColor = True
        '
        'BtPE
        '
        Me.BtPE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BtPE.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtPE.Location = New System.Drawing.Point(3, 77)
        Me.BtPE.Name = "BtPE"
        Me.BtPE.Size = New System.Drawing.Size(331, 31)
        Me.BtPE.TabIndex = 3
        Me.BtPE.Text = "Précautions"
        Me.BtPE.UseVisualStyleBackColor = True
        '
        'BtCI
        '
        Me.BtCI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BtCI.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtCI.Location = New System.Drawing.Point(677, 40)
        Me.BtCI.Name = "BtCI"
        Me.BtCI.Size = New System.Drawing.Size(333, 31)
        Me.BtCI.TabIndex = 2
        Me.BtCI.Text = "Contre-Indications"
        Me.BtCI.UseVisualStyleBackColor = True
        '
        'BtInter
        '
        Me.BtInter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BtInter.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtInter.Location = New System.Drawing.Point(340, 40)
        Me.BtInter.Name = "BtInter"
        Me.BtInter.Size = New System.Drawing.Size(331, 31)
        Me.BtInter.TabIndex = 1
        Me.BtInter.Text = "Intéractions"
        Me.BtInter.UseVisualStyleBackColor = True
        '
        'BtAllergies
        '
        Me.BtAllergies.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BtAllergies.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtAllergies.Location = New System.Drawing.Point(3, 40)
        Me.BtAllergies.Name = "BtAllergies"
        Me.BtAllergies.Size = New System.Drawing.Size(331, 31)
        Me.BtAllergies.TabIndex = 0
        Me.BtAllergies.Text = "Allergies"
        Me.BtAllergies.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 5
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.PicVigilance, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.PicToxique, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.PicRestreint, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.PicDopant, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.LabelPicto, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(677, 114)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(333, 33)
        Me.TableLayoutPanel2.TabIndex = 8
        '
        'PicVigilance
        '
        Me.PicVigilance.Dock = System.Windows.Forms.DockStyle.Right
        Me.PicVigilance.Image = CType(resources.GetObject("PicVigilance.Image"), System.Drawing.Image)
        Me.PicVigilance.Location = New System.Drawing.Point(306, 3)
        Me.PicVigilance.Name = "PicVigilance"
        Me.PicVigilance.Size = New System.Drawing.Size(24, 27)
        Me.PicVigilance.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PicVigilance.TabIndex = 3
        Me.PicVigilance.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicVigilance, "Risque Vigilance !")
        Me.PicVigilance.Visible = False
        '
        'PicToxique
        '
        Me.PicToxique.Dock = System.Windows.Forms.DockStyle.Right
        Me.PicToxique.Image = CType(resources.GetObject("PicToxique.Image"), System.Drawing.Image)
        Me.PicToxique.Location = New System.Drawing.Point(271, 3)
        Me.PicToxique.Name = "PicToxique"
        Me.PicToxique.Size = New System.Drawing.Size(24, 27)
        Me.PicToxique.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PicToxique.TabIndex = 2
        Me.PicToxique.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicToxique, "Produit(s) Toxique(s) !")
        Me.PicToxique.Visible = False
        '
        'PicRestreint
        '
        Me.PicRestreint.Dock = System.Windows.Forms.DockStyle.Right
        Me.PicRestreint.Image = CType(resources.GetObject("PicRestreint.Image"), System.Drawing.Image)
        Me.PicRestreint.Location = New System.Drawing.Point(238, 3)
        Me.PicRestreint.Name = "PicRestreint"
        Me.PicRestreint.Size = New System.Drawing.Size(24, 27)
        Me.PicRestreint.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PicRestreint.TabIndex = 1
        Me.PicRestreint.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicRestreint, "Produit(s) en Prescription Restreinte !")
        Me.PicRestreint.Visible = False
        '
        'PicDopant
        '
        Me.PicDopant.Dock = System.Windows.Forms.DockStyle.Right
        Me.PicDopant.Image = CType(resources.GetObject("PicDopant.Image"), System.Drawing.Image)
        Me.PicDopant.Location = New System.Drawing.Point(205, 3)
        Me.PicDopant.Name = "PicDopant"
        Me.PicDopant.Size = New System.Drawing.Size(24, 27)
        Me.PicDopant.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PicDopant.TabIndex = 0
        Me.PicDopant.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicDopant, "Produit(s) Dopant(s) !")
        Me.PicDopant.Visible = False
        '
        'LabelPicto
        '
        Me.LabelPicto.AutoSize = True
        Me.LabelPicto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelPicto.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPicto.ForeColor = System.Drawing.Color.DarkRed
        Me.LabelPicto.Location = New System.Drawing.Point(3, 0)
        Me.LabelPicto.Name = "LabelPicto"
        Me.LabelPicto.Size = New System.Drawing.Size(193, 33)
        Me.LabelPicto.TabIndex = 4
        Me.LabelPicto.Text = "Rappel en présence dans cette prescription :"
        Me.LabelPicto.Visible = False
        '
        'web
        '
        Me.web.Dock = System.Windows.Forms.DockStyle.Fill
        Me.web.Location = New System.Drawing.Point(0, 150)
        Me.web.MinimumSize = New System.Drawing.Size(20, 20)
        Me.web.Name = "web"
        Me.web.Size = New System.Drawing.Size(1013, 422)
        Me.web.TabIndex = 1
        Me.web.WebBrowserShortcutsEnabled = False
        '
        'ContexMenuCI
        '
        Me.ContexMenuCI.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AfficherCI, Me.AfficherGrossesse})
        Me.ContexMenuCI.Name = "ContexMenuCI"
        Me.ContexMenuCI.Size = New System.Drawing.Size(192, 48)
        '
        'AfficherCI
        '
        Me.AfficherCI.Name = "AfficherCI"
        Me.AfficherCI.Size = New System.Drawing.Size(191, 22)
        Me.AfficherCI.Text = "Contre-Indications"
        '
        'AfficherGrossesse
        '
        Me.AfficherGrossesse.Name = "AfficherGrossesse"
        Me.AfficherGrossesse.Size = New System.Drawing.Size(191, 22)
        Me.AfficherGrossesse.Text = "Grossesse-Allaitement"
        '
        'FormBCB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1013, 572)
        Me.Controls.Add(Me.web)
        Me.Controls.Add(Me.PanelCMD)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "FormBCB"
        Me.Text = "FormBCB"
        Me.PanelCMD.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.PicVigilance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicToxique, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicRestreint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicDopant, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContexMenuCI.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelCMD As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BtCout As System.Windows.Forms.Button
    Friend WithEvents BtPhysico As System.Windows.Forms.Button
    Friend WithEvents BtPoso As System.Windows.Forms.Button
    Friend WithEvents BtRedondance As System.Windows.Forms.Button
    Friend WithEvents BtPE As System.Windows.Forms.Button
    Friend WithEvents BtCI As System.Windows.Forms.Button
    Friend WithEvents BtInter As System.Windows.Forms.Button
    Friend WithEvents BtAllergies As System.Windows.Forms.Button
    Friend WithEvents web As System.Windows.Forms.WebBrowser
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PicDopant As System.Windows.Forms.PictureBox
    Friend WithEvents PicVigilance As System.Windows.Forms.PictureBox
    Friend WithEvents PicToxique As System.Windows.Forms.PictureBox
    Friend WithEvents PicRestreint As System.Windows.Forms.PictureBox
    Friend WithEvents LabelPicto As System.Windows.Forms.Label
    Friend WithEvents ContexMenuCI As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AfficherCI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AfficherGrossesse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RTFPatient As System.Windows.Forms.RichTextBox
End Class
