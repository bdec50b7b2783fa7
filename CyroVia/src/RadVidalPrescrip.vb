' Partial form definition for a prescription window built on a Telerik RadForm, declaring the drug
' search, history, treatment-type and favorites controls along with a few private fields for the
' current search. The constructor only runs InitializeComponent, and Dispose releases the
' components container before handing off to the base form. Most control fields are declared
' WithEvents so that methods can attach to their events with Handles clauses. The CyroVia control
' fields PrescripView1, DrugDetail1, DrugIcons2 and DrugDetail2 are plain fields, so their events
' need AddHandler instead.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Public Class RadVidalPrescrip
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Construction is only the InitializeComponent call, so any extra setup added here must come
    ''' after it to run once it has finished.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form's Dispose runs even if disposing the
        ' component container throws.
        Try
            ' When disposing is False the call comes from finalization, so the managed container
            ' is left alone; components can also be Nothing when nothing was ever added to it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Without WithEvents, Handles clauses cannot refer to this field's events, so subscribing to
    ''' them takes AddHandler; the same holds for DrugDetail1, DrugIcons2 and DrugDetail2.
    ''' </summary>
    Friend PrescripView1 As CyroVia.PrescripView
    Friend DrugDetail1 As CyroVia.DrugDetail
    Friend DrugIcons2 As CyroVia.DrugIcons
    Friend WithEvents BtRenouv As System.Windows.Forms.Button
    Friend WithEvents CbIndication As System.Windows.Forms.ComboBox
    Friend WithEvents RadDropButtonRecherche As Telerik.WinControls.UI.RadDropDownButton
    Friend WithEvents txRecherche As System.Windows.Forms.TextBox
    Friend WithEvents DataGridHistoList As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewImageColumn4 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents TabHisto As System.Windows.Forms.TabControl
    Friend WithEvents TabPageHisto1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPageHisto2 As System.Windows.Forms.TabPage
    Friend WithEvents OptNom As System.Windows.Forms.RadioButton
    Friend WithEvents OptDCI As System.Windows.Forms.RadioButton
    Friend WithEvents ContextMenuProduit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DataGridRecherche As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewImageColumn5 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents RadDropButtonDate As Telerik.WinControls.UI.RadDropDownButton
    Friend WithEvents CbHisto As System.Windows.Forms.ComboBox
    Friend WithEvents RadMenuItemDatePrescription As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemChronique As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemProduit As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemDCI As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemCodeATC As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemLIBATC As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents RadMenuItemPrincipeActif As Telerik.WinControls.UI.RadMenuItem
    Friend WithEvents ContextMenuHistorique As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents HistoriqueRenouvellement As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HistoriqueSelectionner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnLettre As Telerik.WinControls.UI.CommandBarToggleButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConvertirEnDCIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModeDCIMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModeSPECIAMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BtHistorique As System.Windows.Forms.Button
    Friend DrugDetail2 As CyroVia.DrugDetail
    Friend WithEvents CbDoc As System.Windows.Forms.ComboBox
    Friend WithEvents BtAffichage As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents TabPageTrtType As System.Windows.Forms.TabPage
    Friend WithEvents CbTrtType As System.Windows.Forms.ComboBox
    Friend WithEvents PanelTrtType As System.Windows.Forms.Panel
    Friend WithEvents BtTrtTypeApply As System.Windows.Forms.Button
    Friend WithEvents DataGridTrtType As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewImageColumn6 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents BtTrtTypeDelete As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Visual Basic accepts the accented letter in this identifier, so every Handles clause or
    ''' reference to this item must spell it exactly the same way.
    ''' </summary>
    Friend WithEvents DéfinirCommeTraitementTypeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CbFavoris As System.Windows.Forms.ComboBox
    Friend WithEvents BtFavoris As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CommandBarButton1 As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents BtAnnulePrescription As Telerik.WinControls.UI.CommandBarButton

    ''' <summary>
    ''' These are hand-written state fields rather than designer controls; each string field stays
    ''' Nothing until code assigns it.
    ''' </summary>
    Private CurRechercheName As String
    Private CurATCId, CurTypeID, CurTri As String
    ''' <summary>
    ''' As an Integer field it holds 0 until a value is assigned.
    ''' </summary>
    Private CurMoleculeId As Integer
End Class
