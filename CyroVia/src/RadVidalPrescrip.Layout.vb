' Manages the prescription form's layout and toolbar: startup, saving and restoring the docking
' layout, themes, the history and search mode menus, and panel sizing. On load it wires the menu
' and theme handlers and applies site switches from a semicolon-separated settings string. It then
' fills combo boxes from data tables and runs the date history mode directly, so the history combo
' starts filled. The docking layout is written to an XML file in the local folder on every close.
' It is read back in the Shown handler only when the dock was hidden at load. Every form or dock
' resize and splitter move goes through ResizePanels, which sizes panels and grids from their
' neighbours' current sizes.
Imports ADODB
Imports System.IO
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Themes

Partial Public Class RadVidalPrescrip
    Inherits telerik.WinControls.UI.RadForm

#Region "Declaration"

#End Region

#Region "Gestion toolbar"

    ''' <summary>
    ''' Fills the history combo for the chosen mode: distinct prescription dates, or chronic
    ''' prescription labels, for the current patient and user. sender must be a RadMenuItem with a
    ''' Tag, because its Text and Tag are read unchecked. During rebinding the combo's Tag holds
    ''' NONSELECT, and only afterwards the mode name, so code that reads the Tag meanwhile sees no
    ''' mode. Tags other than DATE and CHRONIQUE leave the combo's data as it was but still copy the
    ''' Tag.
    ''' </summary>
    Private Sub ModeHisto_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        TabHisto.Height = 52
        Dim freem As Telerik.WinControls.UI.RadMenuItem = TryCast(sender, Telerik.WinControls.UI.RadMenuItem)
        Me.RadDropButtonDate.Text = freem.Text

        RadDropButtonDate.Tag = freem.Tag
        Dim requete As String = ""
        Select Case RadDropButtonDate.Tag.ToString
            Case "DATE"
                ' Clears the grid so rows from the previous history choice do not stay beside the
                ' new list.
                DataGridHistoList.DataSource = Nothing
                DataGridHistoList.Refresh()
                ' The default query uses & and Space(). When IsSQL it is replaced by a T-SQL form,
                ' where CONVERT style 103 gives dd/mm/yyyy and User is bracketed. Grouping by date
                ' and chronic label yields one INFO row per distinct pair, newest date first.
                requete = "SELECT PRESCRIP.DateP & Space (1)  & PRESCRIP.ORDOCHRONIQUE AS INFO From PRESCRIP GROUP BY PRESCRIP.DateP, PRESCRIP.ORDOCHRONIQUE, PRESCRIP.NumPa, PRESCRIP.User HAVING (((PRESCRIP.NumPa)=" & Numpa.ToString & ") AND (PRESCRIP.User =" & UserBanqueMed.ToString & ")) ORDER BY PRESCRIP.DateP DESC;"
                If IsSQL Then
                    requete = "SELECT CONVERT(varchar,DateP,103) + ' ' + ordochronique AS INFO From PRESCRIP GROUP BY DateP, ORDOCHRONIQUE, NumPa, [User] HAVING (((NumPa)=" & Numpa.ToString & ") AND ([User] =" & UserBanqueMed.ToString & ")) ORDER BY PRESCRIP.DateP DESC;"
                End If
                Me.CbHisto.Tag = "NONSELECT"
                Dim Mesdonneeshisto As DataTable = Liste_Historique(requete)
                CbHisto.DataSource = Mesdonneeshisto
                CbHisto.DisplayMember = "INFO"
                CbHisto.Refresh()
            Case "CHRONIQUE"
                DataGridHistoList.DataSource = Nothing
                DataGridHistoList.Refresh()
                ' One row per distinct Libelle for this patient and user, with no ordering.
                requete = "SELECT Libelle From ORDOCHRONIQUE GROUP BY LIBELLE, [USER], NUMPA HAVING (NUMPA =" & Numpa.ToString & " AND [user] =" & UserBanqueMed.ToString & ");"
                Dim Mesdonneeshisto As DataTable = Liste_Historique(requete)
                Me.CbHisto.Tag = "NONSELECT"
                CbHisto.DataSource = Mesdonneeshisto
                CbHisto.DisplayMember = "Libelle"
                CbHisto.Refresh()
        End Select
        Me.CbHisto.Tag = RadDropButtonDate.Tag.ToString
    End Sub

    ''' <summary>
    ''' Switches the search mode and focuses the search box with its text selected, so typing
    ''' replaces the previous query. The ATC code, ATC label and molecule modes enlarge TabHisto to
    ''' 150. Every other mode puts it back to the 52 that the history handler also uses.
    ''' </summary>
    Private Sub ModeRecherche_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim freem As Telerik.WinControls.UI.RadMenuItem = TryCast(sender, Telerik.WinControls.UI.RadMenuItem)
        Me.RadDropButtonRecherche.Text = freem.Text
        RadDropButtonRecherche.Tag = freem.Tag
        txRecherche.Select()
        txRecherche.SelectAll()
        Select Case RadDropButtonRecherche.Tag.ToString
            Case "CODEATC", "LIBATC", "MOLECULE"
                TabHisto.Height = 150
            Case Else
                TabHisto.Height = 52
        End Select
    End Sub
#End Region

#Region "Form"

    ''' <summary>
    ''' Order matters here. Handlers are wired first, patient data is shown before the pathology
    ''' list loads, and the Numpa check disables patient tabs before the history handler runs.
    ''' </summary>
    Private Sub RadVidalPrescrip_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AddHandler Office2010Black.Click, AddressOf changeTheme_Click
        AddHandler Office2010Blue.Click, AddressOf changeTheme_Click
        AddHandler office2010SilverButton.Click, AddressOf changeTheme_Click
        AddHandler ControlDefault.Click, AddressOf changeTheme_Click
        AddHandler telerikButton.Click, AddressOf changeTheme_Click
        AddHandler Me.FormClosing, AddressOf RadVidalPrescrip_FormClosing
        AddHandler Me.Shown, AddressOf RadVidalPrescrip_Shown
        AddHandler PrescripView1.Selection, AddressOf PrescripView1_Selection
        AddHandler RadMenuItemCodeATC.Click, AddressOf ModeRecherche_Click
        AddHandler RadMenuItemLIBATC.Click, AddressOf ModeRecherche_Click
        AddHandler RadMenuItemPrincipeActif.Click, AddressOf ModeRecherche_Click
        AddHandler RadMenuItemDCI.Click, AddressOf ModeRecherche_Click
        AddHandler RadMenuItemProduit.Click, AddressOf ModeRecherche_Click
        AddHandler RadMenuItemDatePrescription.Click, AddressOf ModeHisto_Click
        AddHandler RadMenuItemChronique.Click, AddressOf ModeHisto_Click


        Try
            ' A custom layout keeps the dock hidden, so the Shown handler can load the saved
            ' layout before anything is displayed.
            If My.Settings.CustomLayout = True Then
                RadDock1.Visible = False
            Else
                RadDock1.Visible = True
            End If

            ' Each item is compared in lower case, so "VoletAlerte=1;RecherchePredictive=0" turns
            ' VoletAlerte on and RecherchePredictive off. Unknown items are ignored, and a later
            ' duplicate overrides an earlier one. Any exception is shown in a message box, and
            ' loading goes on.
            If Not My.Settings.CentreSetting = "" Then

                Dim lesarg() As String = My.Settings.CentreSetting.Split(CChar(";"))
                For Each leval As String In lesarg
                    If LCase(leval) = "voletalerte=0" Then My.Settings.VoletAlerte = False
                    If LCase(leval) = "voletalerte=1" Then My.Settings.VoletAlerte = True
                    If LCase(leval) = "dciplusnomcommercial=0" Then My.Settings.DCIPlusNomCommercial = False
                    If LCase(leval) = "dciplusnomcommercial=1" Then My.Settings.DCIPlusNomCommercial = True
                    If LCase(leval) = "recherchepredictive=0" Then My.Settings.RecherchePredictive = False
                    If LCase(leval) = "recherchepredictive=1" Then My.Settings.RecherchePredictive = True

                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message.ToString, MsgBoxStyle.Critical, "Problème d'installation")
        End Try

        DéfinirLindicationToolStripMenuItem.Text = "Définir le motif ou l'indication.."
        RadioVIDAL.Visible = (LaBaseHAS = BaseHAS.BaseVidalExpert)
        If LaBaseHAS = BaseHAS.BaseBCB Then
            RadioEphMRA.Text = "BCB"
        End If

        CbRubrique.Items.Clear()
        ' The base version text is fetched only when it is still empty, and then appears in the
        ' title.
        If VersionBanqueVidal = "" Then VersionBanqueVidal = GblShLAP.Base_HAS_Info()
        Me.Text = "Liaison SHAMAN v " & VersionInterface & " - " & VersionBanqueVidal
        Patient_Affiche()
        ' With no pathologies, the list is first loaded with one temporary item and then reloaded
        ' after clearing it, so the grid is bound once with a row before it is bound empty.
        If LesPathosDuPatient.Count = 0 Then
            LesPathosDuPatient.Add(New PathoItem("Aallergie", "1", 0, 500))
            Charger_PathoList()
            LesPathosDuPatient.Clear()
        End If
        Charger_PathoList()

        ' The model combo is filled only when a classeur, a positive model number and an exam
        ' database name are all present. Tag INIT marks the binding and preselection, and it is
        ' cleared afterwards.
        If CurClasseur <> "" And CurModele > 0 And ExamDbName <> "" Then
            Dim MesDonneesModeles As DataTable = Lire_Modeles()
            CbDoc.Tag = "INIT"
            CbDoc.DataSource = MesDonneesModeles
            CbDoc.DisplayMember = "NOM"
            CbDoc.ValueMember = "COMPTEUR"
            CbDoc.Refresh()
            CbDoc.SelectedValue = CurModele
            CbDoc.Tag = ""
        End If

        ' A Numpa of zero or less means there is no patient, so the history, profile, patient tab
        ' and save controls are disabled.
        If Numpa <= 0 Then
            TabHisto.Enabled = False
            BtProfilPatho.Enabled = False
            TabPatient.Enabled = False
            Me.Enregistrer.Enabled = False
        End If
        TabModeRecherche.Height = 76
        TabHisto.Height = 52
        ' Runs the history handler directly to start in date mode. It still runs when the history
        ' tab is disabled.
        ModeHisto_Click(Me.RadMenuItemDatePrescription, System.EventArgs.Empty)

        VidalArbo.Tag = "ATC"
        OptATCCode.Checked = True
        DT1.Value = Today
        Charger_Favoris()
        Charger_TrtEnCours("*")
        txMed.Select()
        DCI.Opacity = 0.2
        BtAnnulePrescription.Visibility = Telerik.WinControls.ElementVisibility.Visible


        ' Copies the saved sort and filters into the form's fields before TotalRecall runs.
        With My.Settings
            CurTri = .CurTri
            FiltreCommercialisation = .FiltreCommercialisation
            FiltreDelivrance = .FiltreDelivrance
            FiltreGenerique = .FiltreGenerique
            FiltreProduit = .FiltreProduit
            FiltreAlertes = .FiltreAlertes
            If .PosoEnLettre Then
                EnLettre.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
            End If
        End With
        Dim dim1 As New DrugIconItem("0", "0", "0", "", "0", "0", "0")
        DrugIcons2.DataContext = dim1


        TotalRecall()
        'récup thème précédent
        Select Case My.Settings.ThemeName
            Case Office2007SilverTheme1.ThemeName
                ThemeResolutionService.ApplicationThemeName = Office2007SilverTheme1.ThemeName
                ChangePageViewHeaderImage(Office2007SilverTheme1.ThemeName)
                Me.ThemeName = Office2007SilverTheme1.ThemeName
            Case Office2010BlackTheme1.ThemeName
                ThemeResolutionService.ApplicationThemeName = Office2010BlackTheme1.ThemeName
                ChangePageViewHeaderImage(Office2010BlackTheme1.ThemeName)
                Me.ThemeName = Office2010BlackTheme1.ThemeName
            Case TelerikMetroTheme1.ThemeName
                ThemeResolutionService.ApplicationThemeName = TelerikMetroTheme1.ThemeName
                ChangePageViewHeaderImage(TelerikMetroTheme1.ThemeName)
                Me.ThemeName = TelerikMetroTheme1.ThemeName
            Case Office2010BlueTheme1.ThemeName
                ThemeResolutionService.ApplicationThemeName = Office2010BlueTheme1.ThemeName
                ChangePageViewHeaderImage(Office2010BlueTheme1.ThemeName)
                Me.ThemeName = Office2010BlueTheme1.ThemeName
        End Select

        Dim dtTrtType As DataTable = Liste_TrtType()
        CbTrtType.DataSource = dtTrtType
        CbTrtType.DisplayMember = "Libelle"
        CbTrtType.Refresh()

    End Sub

    Private Sub RadVidalPrescrip_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' The layout is saved on every close, whatever CustomLayout says. The file name must match
        ' the one read in RadVidalPrescrip_Shown.
        RadDock1.SaveToXml(GblShLAP.CheminLocal() & "\prescriplayaout.xml")
    End Sub


    ''' <summary>
    ''' Acts only when the dock was hidden at load, which is the CustomLayout case. The dock stays
    ''' hidden while the XML layout loads and the panels are resized. It is then shown, and the
    ''' pathology list and patient display are reloaded and focus returns to the drug box. Without a
    ''' saved file, the dock is simply shown.
    ''' </summary>
    Private Sub RadVidalPrescrip_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not RadDock1.Visible Then
            If File.Exists(GblShLAP.CheminLocal() & "\prescriplayaout.xml") Then
                RadDock1.Visible = False
                RadDock1.LoadFromXml(GblShLAP.CheminLocal() & "\prescriplayaout.xml")
                ResizePanels()
                RadDock1.Visible = True
                Charger_PathoList()
                Patient_Affiche()
                txMed.Select()
            Else
                RadDock1.Visible = True
            End If
        End If

    End Sub

#End Region


#Region "Theme"

    ''' <summary>
    ''' The button's Text is used as the theme name. It is applied to the whole application and
    ''' stored in settings, so the Load handler restores it next time. sender must be a
    ''' CommandBarButton.
    ''' </summary>
    Private Sub changeTheme_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim btn As Telerik.WinControls.UI.CommandBarButton = TryCast(sender, Telerik.WinControls.UI.CommandBarButton)
        ThemeResolutionService.ApplicationThemeName = btn.Text

        ChangePageViewHeaderImage(btn.Text)
        My.Settings.ThemeName = btn.Text
    End Sub

    ''' <summary>
    ''' Picks a close button image by theme name, with "Telerik" reusing the Silver image. Unmatched
    ''' names leave the image Nothing, which is then set on the buttons. In each document window's
    ''' split container, every panel's first control is read as a RadPageView whose stack element's
    ''' Tag holds the button.
    ''' </summary>
    Private Sub ChangePageViewHeaderImage(ByVal newThemeName As String)

        Dim img As System.Drawing.Image = Nothing
        Select Case newThemeName
            Case "Office2010Silver"
                img = My.Resources.closeButtonOffice2010Silver
            Case "Office2010Blue"
                img = My.Resources.closeButtonOffice2010blue
            Case "Office2010Black"
                img = My.Resources.closeButtonOffice2010black
            Case "ControlDefault"
                img = My.Resources.closeButtonControlDefault
            Case "Telerik"
                img = My.Resources.closeButtonOffice2010Silver
        End Select

        For Each window As Telerik.WinControls.UI.Docking.DockWindow In RadDock1.DockWindows
            If TypeOf window Is Telerik.WinControls.UI.Docking.DocumentWindow Then
                Dim container As RadSplitContainer = Me.GetSplitContainer(TryCast(window, Telerik.WinControls.UI.Docking.DocumentWindow))

                If Not container Is Nothing Then
                    For Each panel As Telerik.WinControls.UI.SplitPanel In container.SplitPanels
                        Dim view As RadPageView = TryCast(panel.Controls(0), RadPageView)

                        Dim stack As RadPageViewStackElement = TryCast(view.ViewElement, RadPageViewStackElement)
                        Dim btnAutoHide As RadButtonElement = TryCast(stack.Tag, RadButtonElement)
                        btnAutoHide.Image = img
                    Next
                End If
            End If
        Next
        RadDesktopAlert1.ThemeName = newThemeName
    End Sub

    ''' <summary>
    ''' Returns the first direct child that is a RadSplitContainer, or Nothing. Deeper controls are
    ''' not searched.
    ''' </summary>
    Private Function GetSplitContainer(ByVal window As Telerik.WinControls.UI.Docking.DocumentWindow) As RadSplitContainer
        For Each child As Control In window.Controls
            If TypeOf child Is RadSplitContainer Then
                Dim splitContainer As RadSplitContainer = TryCast(child, RadSplitContainer)
                Return splitContainer
            End If
        Next
        Return Nothing
    End Function
#End Region

#Region "Module"

    ''' <summary>
    ''' Derives sizes from neighbouring controls, so it can run on any resize event. The rubric and
    ''' preview panels take the product toolbar's height minus the product panel's height.
    ''' </summary>
    Private Sub ResizePanels()

        PanelRubrique.Height = ToolProduit.Height - PanelProduit.Height
        PanelApercu.Height = ToolProduit.Height - PanelProduit.Height

        ' Raises the patient pane to at least 200 pixels below the therapeutic profile label, so
        ' the pathology grid is never shorter than 200.
        If VoletPatient.Height < LabelProfilTherapeutique.Top + LabelProfilTherapeutique.Height + 200 Then
            VoletPatient.Height = LabelProfilTherapeutique.Top + LabelProfilTherapeutique.Height + 200
        End If
        ' With VoletPatient 520, Top 300 and Height 20, this gives 520 - (300 + 20) = 200.
        DataGridPathoList.Height = VoletPatient.Height - (LabelProfilTherapeutique.Top + LabelProfilTherapeutique.Height)
        DataGridPathoList.Width = TabPatient.Width
        DataGridEnCours.Left = 0
        ' Leaves 100 pixels under BtSel's bottom edge. With the pane at 520 and BtSel at top 40
        ' and height 30, the grid gets 520 - 170 = 350.
        DataGridEnCours.Height = VoletPatient.Height - (BtSel.Top + BtSel.Height + 100)
        DataGridEnCours.Width = TabPatient.Width
        ' Stretches CbDoc to 10 pixels short of the right edge of OrdoEnCours, then right-aligns
        ' BtAlerte with CbDoc. For example, a width of 400 and a left of 50 give CbDoc 340, and a
        ' 30-pixel button then sits at left 360.
        CbDoc.Width = OrdoEnCours.Width - (CbDoc.Left + 10)
        BtAlerte.Left = CbDoc.Left + CbDoc.Width - BtAlerte.Width

    End Sub

    ''' <summary>
    ''' The form's Resize event and the dock's Resize, SizeChanged and SplitterMoved events all
    ''' recompute the layout through ResizePanels.
    ''' </summary>
    Private Sub RadVidalPrescrip_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ResizePanels()
    End Sub

    Private Sub RadDock1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadDock1.Resize
        ResizePanels()
    End Sub

    Private Sub RadDock1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadDock1.SizeChanged
        ResizePanels()
    End Sub

    Private Sub RadDock1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles RadDock1.SplitterMoved
        ResizePanels()

    End Sub


#End Region

End Class
