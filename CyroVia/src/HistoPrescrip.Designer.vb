<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HistoPrescrip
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PanelDate = New System.Windows.Forms.Panel()
        Me.FilterButton = New System.Windows.Forms.Button()
        Me.LabelDate2 = New System.Windows.Forms.Label()
        Me.Dt1 = New System.Windows.Forms.DateTimePicker()
        Me.LabelDateSearch = New System.Windows.Forms.Label()
        Me.Dt2 = New System.Windows.Forms.DateTimePicker()
        Me.CbHisto = New System.Windows.Forms.ComboBox()
        Me.DataGridHistoList = New System.Windows.Forms.DataGridView()
        Me.DataGridViewImageColumn4 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.PanelDate.SuspendLayout()
        CType(Me.DataGridHistoList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.PanelDate)
        Me.Panel1.Controls.Add(Me.CbHisto)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(880, 53)
        Me.Panel1.TabIndex = 0
        '
        'PanelDate
        '
        Me.PanelDate.Controls.Add(Me.FilterButton)
        Me.PanelDate.Controls.Add(Me.LabelDate2)
        Me.PanelDate.Controls.Add(Me.Dt1)
        Me.PanelDate.Controls.Add(Me.LabelDateSearch)
        Me.PanelDate.Controls.Add(Me.Dt2)
        Me.PanelDate.Location = New System.Drawing.Point(12, 14)
        Me.PanelDate.Name = "PanelDate"
        Me.PanelDate.Size = New System.Drawing.Size(329, 25)
        Me.PanelDate.TabIndex = 52
        '
        'FilterButton
        '
        Me.FilterButton.Location = New System.Drawing.Point(239, 0)
        Me.FilterButton.Name = "FilterButton"
        Me.FilterButton.Size = New System.Drawing.Size(87, 25)
        Me.FilterButton.TabIndex = 56
        Me.FilterButton.Text = "Afficher"
        Me.FilterButton.UseVisualStyleBackColor = True
        '
        'LabelDate2
        '
        Me.LabelDate2.AutoSize = True
        Me.LabelDate2.Location = New System.Drawing.Point(118, 7)
        Me.LabelDate2.Name = "LabelDate2"
        Me.LabelDate2.Size = New System.Drawing.Size(26, 13)
        Me.LabelDate2.TabIndex = 55
        Me.LabelDate2.Text = "au :"
        '
        'Dt1
        '
        Me.Dt1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Dt1.Location = New System.Drawing.Point(29, 3)
        Me.Dt1.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.Dt1.Name = "Dt1"
        Me.Dt1.Size = New System.Drawing.Size(86, 21)
        Me.Dt1.TabIndex = 54
        '
        'LabelDateSearch
        '
        Me.LabelDateSearch.AutoSize = True
        Me.LabelDateSearch.Location = New System.Drawing.Point(3, 7)
        Me.LabelDateSearch.Name = "LabelDateSearch"
        Me.LabelDateSearch.Size = New System.Drawing.Size(26, 13)
        Me.LabelDateSearch.TabIndex = 53
        Me.LabelDateSearch.Text = "du :"
        '
        'Dt2
        '
        Me.Dt2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Dt2.Location = New System.Drawing.Point(147, 3)
        Me.Dt2.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.Dt2.Name = "Dt2"
        Me.Dt2.Size = New System.Drawing.Size(86, 21)
        Me.Dt2.TabIndex = 52
        '
        'CbHisto
        '
        Me.CbHisto.FormattingEnabled = True
        Me.CbHisto.Location = New System.Drawing.Point(531, 18)
        Me.CbHisto.Name = "CbHisto"
        Me.CbHisto.Size = New System.Drawing.Size(337, 21)
        Me.CbHisto.TabIndex = 1
        '
        'DataGridHistoList
        '
        Me.DataGridHistoList.AllowUserToAddRows = False
        Me.DataGridHistoList.AllowUserToDeleteRows = False
        Me.DataGridHistoList.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridHistoList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        Me.DataGridHistoList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridHistoList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewImageColumn4})
        Me.DataGridHistoList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridHistoList.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridHistoList.Location = New System.Drawing.Point(0, 53)
        Me.DataGridHistoList.Name = "DataGridHistoList"
        Me.DataGridHistoList.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.DataGridHistoList.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.DataGridHistoList.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.DataGridHistoList.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridHistoList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridHistoList.Size = New System.Drawing.Size(880, 557)
        Me.DataGridHistoList.TabIndex = 10
        Me.DataGridHistoList.Visible = False
        '
        'DataGridViewImageColumn4
        '
        Me.DataGridViewImageColumn4.HeaderText = "-"
        Me.DataGridViewImageColumn4.Name = "DataGridViewImageColumn4"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(385, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 13)
        Me.Label1.TabIndex = 53
        Me.Label1.Text = "Ordonnances mémorisées  :"
        '
        'HistoPrescrip
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(880, 610)
        Me.Controls.Add(Me.DataGridHistoList)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "HistoPrescrip"
        Me.Text = "Historique des prescriptions"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelDate.ResumeLayout(False)
        Me.PanelDate.PerformLayout()
        CType(Me.DataGridHistoList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents DataGridHistoList As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewImageColumn4 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents CbHisto As System.Windows.Forms.ComboBox
    Friend WithEvents PanelDate As System.Windows.Forms.Panel
    Friend WithEvents FilterButton As System.Windows.Forms.Button
    Friend WithEvents LabelDate2 As System.Windows.Forms.Label
    Friend WithEvents Dt1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents LabelDateSearch As System.Windows.Forms.Label
    Friend WithEvents Dt2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
