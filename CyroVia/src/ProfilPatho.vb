
''' <summary>
''' Profil thérapeutique du patient ouvert (Numpa) : pathologies (CIM10), allergies, traitements
''' chroniques, états physiologiques et textes libres, avec ses données morpho-physiologiques
''' (ViewPatient). Seul écran qui les écrit : X_PAT_VIDAL (DICO = ePathoType) pour les quatre
''' premiers types, ADMIN (DDR, ALLAITEMENT, HEPATIQUE, POIDS, TAILLE) pour l'état physiologique,
''' que Lire_Patient puis Lire_LesPathosDuPatient relisent. Rechercher, Ajouter, Supprimer et
''' Enregistrer travaillent sans que l'écran soit affiché.
''' </summary>
Public Class ProfilPatho

    ''' <summary>Ce que le patient a : la liste affichée, que Enregistrer écrit.</summary>
    Public LesPathos As New BindingList(Of PathoItem)
    ''' <summary>Eléments lus de la base puis retirés : Enregistrer les efface.</summary>
    Private Supprimes As New List(Of PathoItem)
    Public VuePatient As New ViewPatient
    ''' <summary>Rubrique de la dernière recherche, celle des lignes de DataGridRecherche.</summary>
    Private TypeRecherche As ePathoType
    Private Modifie, Annule As Boolean

    Public Sub New()
        InitializeComponent()
        ' Le code de chaque rubrique est la valeur ePathoType, rangée en DICO.
        CbType.Items.Add(New ValueDescription(ePathoType.pathologie, "Pathologie (CIM10)"))
        CbType.Items.Add(New ValueDescription(ePathoType.allergie, "Allergie"))
        CbType.Items.Add(New ValueDescription(ePathoType.chronique, "Traitement chronique"))
        CbType.Items.Add(New ValueDescription(ePathoType.etatphysio, "Etat physiologique"))
        CbType.Items.Add(New ValueDescription(ePathoType.textelibre, "Texte libre"))
        CbType.SelectedIndex = 0
        DataGridPatho.DataSource = LesPathos
        Charger()
    End Sub

    ''' <summary>Relit le profil du patient ouvert ; les modifications non enregistrées sont perdues.</summary>
    Public Sub Charger()
        LesPathos.Clear()
        Supprimes.Clear()
        Modifie = False
        Annule = False
        If GblShLAP Is Nothing Then Exit Sub
        If ConnexionBasePatient IsNot Nothing AndAlso Numpa > 0 Then Lire_LesPathosDuPatient()
        If LesPathosDuPatient IsNot Nothing Then
            For Each P As PathoItem In LesPathosDuPatient
                LesPathos.Add(P)
            Next
        End If
        With GblShLAP.ThePatient
            Me.Text = "Profil thérapeutique - " & .Nom & " " & .prenom
            If IsDate(.DateN) Then VuePatient.daten = CDate(.DateN)
            VuePatient.Poids = .Poids
            VuePatient.Taille = .Taille
            VuePatient.CreatinClerance = .Clairance
            ' HepaticInsufficiency vaut -1 (inconnu), 0, 1 ou 2 : les mêmes codes que ADMIN.HEPATIQUE.
            VuePatient.Hepatic = Math.Max(0, CInt(.hepatic))
        End With
        GrillePatient.SelectedObject = VuePatient
    End Sub

    ''' <summary>
    ''' Colonnes Code et Libellé. Nothing quand le texte est vide (sauf pour l'état physiologique,
    ''' dont la liste est fixe ; un texte date y ajoute la grossesse de DDR ce jour).
    ''' </summary>
    Public Function Rechercher(ByVal TypePatho As ePathoType, ByVal Texte As String) As DataTable
        Texte = Trim(Texte)
        If Texte = "" And TypePatho <> ePathoType.etatphysio Then Return Nothing
        Dim Resultat As New DataTable
        Resultat.Columns.Add("Code")
        Resultat.Columns.Add("Libellé")
        Select Case TypePatho
            Case ePathoType.pathologie
                ' Le code CIM10 est ce que les contrôles relisent (Cim10Service.SearchByCode).
                For Each R As DataRow In GblShLAP.GetCim10DataSet(0, Texte).Rows
                    Resultat.Rows.Add(R("Code"), R("Libellé CIM10"))
                Next
            Case ePathoType.allergie
                ' Les contrôles d'allergie (Verif_Allergies, GetPRODUIT_For_AllergieDataset) portent sur les
                ' codes de substances, dans les deux bases.
                For Each R As DataRow In GblShLAP.GetMoleculeDataSet(Texte).Rows
                    Resultat.Rows.Add(R("Id"), R("Nom"))
                Next
            Case ePathoType.chronique
                ' Les contrôles Vidal ajoutent ce code aux identifiants de produits.
                For Each R As DataRow In GblShLAP.GetMedListDataSet(Texte, "", "", "Nom ASC").Rows
                    Resultat.Rows.Add(R("Id"), R("Nom"))
                Next
            Case ePathoType.etatphysio
                ' Code "colonne:valeur" d'ADMIN ; Lire_LesPathosDuPatient les rebâtit en DDR, LAIT, HEPATIC.
                If IsDate(Texte) Then Resultat.Rows.Add("DDR:" & CDate(Texte).ToShortDateString, GROS_SA_LIB(Texte))
                Resultat.Rows.Add("LAIT:1", "Allaitement sans précision")
                Resultat.Rows.Add("HEPATIC:1", "Insuffisance hépatique modérée")
                Resultat.Rows.Add("HEPATIC:2", "Insuffisance hépatique sévère")
            Case Else
                Resultat.Rows.Add("TEXTE", Texte)
        End Select
        Return Resultat
    End Function

    ''' <summary>Ajoute au profil ; Nothing si la même ligne y est déjà.</summary>
    Public Function Ajouter(ByVal TypePatho As ePathoType, ByVal Code As String, ByVal Libelle As String) As PathoItem
        For Each P As PathoItem In LesPathos
            If P.pathotype = TypePatho AndAlso P.code = Code AndAlso P.libelle = Libelle Then Return Nothing
        Next
        ' Une seule insuffisance hépatique : la nouvelle remplace l'ancienne.
        If Code.StartsWith("HEPATIC") Then
            For Each P As PathoItem In LesPathos.ToList
                If P.code.StartsWith("HEPATIC") Then Supprimer(P)
            Next
            VuePatient.Hepatic = CInt(Mid(Code, 9))
        End If
        Dim Item As New PathoItem(Libelle, Code, TypePatho, 0)
        LesPathos.Add(Item)
        Modifie = True
        Return Item
    End Function

    Public Sub Supprimer(ByVal Item As PathoItem)
        If Not LesPathos.Remove(Item) Then Exit Sub
        ' compteur 0 : ajouté depuis le chargement, rien à effacer en base.
        If Item.compteur <> 0 Then Supprimes.Add(Item)
        If Item.code.StartsWith("HEPATIC") Then VuePatient.Hepatic = ViewPatient.TypeInsuffisance.aucune
        Modifie = True
    End Sub

    ''' <summary>Ecrit le profil du patient ouvert, puis le relit. False sans patient.</summary>
    Public Function Enregistrer() As Boolean
        If GblShLAP Is Nothing OrElse ConnexionBasePatient Is Nothing OrElse Numpa <= 0 Then Return False
        For Each P As PathoItem In Supprimes
            If P.pathotype = ePathoType.etatphysio Then
                Modifier_Admin(P.code, False)
            Else
                ExecuterSQL(ConnexionBasePatient, "DELETE FROM X_PAT_VIDAL WHERE COMPTEUR = ? AND NUMPA = ?;", P.compteur, Numpa)
            End If
        Next
        For Each P As PathoItem In LesPathos
            If P.compteur = 0 Then
                If P.pathotype = ePathoType.etatphysio Then
                    Modifier_Admin(P.code, True)
                Else
                    ExecuterSQL(ConnexionBasePatient, "INSERT INTO X_PAT_VIDAL (NUMPA, DICO, CODE, LIBELLE) VALUES (?, ?, ?, ?);", Numpa, CInt(P.pathotype), P.code, P.libelle)
                End If
            End If
        Next
        With GblShLAP.ThePatient
            If VuePatient.Poids <> .Poids Or VuePatient.Taille <> .Taille Then ExecuterSQL(ConnexionBasePatient, "UPDATE ADMIN SET POIDS = ?, TAILLE = ? WHERE NUMPA = ?;", VuePatient.Poids, VuePatient.Taille, Numpa)
            If VuePatient.Hepatic <> Math.Max(0, CInt(.hepatic)) Then ExecuterSQL(ConnexionBasePatient, "UPDATE ADMIN SET HEPATIQUE = ? WHERE NUMPA = ?;", CInt(VuePatient.Hepatic), Numpa)
        End With
        Lire_Patient()
        Charger()
        Return True
    End Function

    ''' <summary>DDR et allaitement ; l'insuffisance hépatique passe par VuePatient.Hepatic.</summary>
    Private Sub Modifier_Admin(ByVal Code As String, ByVal Present As Boolean)
        Select Case Strings.Left(Code, 3)
            Case "DDR"
                ExecuterSQL(ConnexionBasePatient, "UPDATE ADMIN SET DDR = ? WHERE NUMPA = ?;", If(Present, CObj(CDate(Mid(Code, 5))), DBNull.Value), Numpa)
            Case "LAI"
                ExecuterSQL(ConnexionBasePatient, "UPDATE ADMIN SET ALLAITEMENT = ? WHERE NUMPA = ?;", If(Present, 1, 0), Numpa)
        End Select
    End Sub

    Private Sub BtRechercher_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtRechercher.Click
        Dim Resultat As DataTable
        TypeRecherche = CInt(CType(CbType.SelectedItem, ValueDescription).Compteur)
        Resultat = Rechercher(TypeRecherche, txRecherche.Text)
        If Resultat Is Nothing Then
            MsgBox("Saisir le texte à rechercher !", MsgBoxStyle.Exclamation, "Recherche")
            Exit Sub
        End If
        DataGridRecherche.DataSource = Resultat
        If Resultat.Rows.Count = 0 Then MsgBox("Aucun résultat pour <" & txRecherche.Text & "> !", MsgBoxStyle.Information, "Recherche")
    End Sub

    Private Sub BtAjouter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAjouter.Click, DataGridRecherche.CellDoubleClick
        If DataGridRecherche.CurrentRow Is Nothing Then Exit Sub
        Dim Ligne As DataRowView = DataGridRecherche.CurrentRow.DataBoundItem
        Ajouter(TypeRecherche, Ligne("Code").ToString, Ligne("Libellé").ToString)
        GrillePatient.Refresh()
    End Sub

    Private Sub BtSupprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSupprimer.Click
        If DataGridPatho.CurrentRow Is Nothing Then Exit Sub
        Supprimer(DataGridPatho.CurrentRow.DataBoundItem)
        GrillePatient.Refresh()
    End Sub

    Private Sub BtAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnnuler.Click
        Annule = True
    End Sub

    Private Sub GrillePatient_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles GrillePatient.PropertyValueChanged
        Modifie = True
    End Sub

    ''' <summary>Chaque ouverture relit le profil : le même formulaire peut être réaffiché.</summary>
    Private Sub ProfilPatho_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Visible Then Charger()
    End Sub

    ''' <summary>A la fermeture le profil est enregistré, sauf sur Annuler.</summary>
    Private Sub ProfilPatho_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Modifie And Not Annule Then Enregistrer()
    End Sub
End Class
