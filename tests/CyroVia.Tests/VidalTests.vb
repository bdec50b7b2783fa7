
''' <summary>
''' The VIDAL jobs of the program's Job class, on the drug-engine stand-in and its shipped data (dorroro.dat):
''' start, searches, product sheet, posology, the prescription alert check and the interactions.
''' </summary>
Public Class VidalTests

   Private Shared Function Noms(ByVal t As DataTable) As String
      Return String.Join("|", t.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Nom"))))
   End Function

   ''' <summary>
   ''' The first pack that a name search finds, prescribed as the prescription screen adds it: the grid's
   ''' Nom and Id, a "P" line, one unit a day (or Dose) for a month, the CIP13 of the product.
   ''' </summary>
   Private Shared Function Ligne(ByVal Recherche As String, Optional ByVal Dose As Single = 1) As PrescriptionItem
      Dim j As Job = Vidal()
      Dim r As DataRow = j.GetMedListDataSet(Recherche, "", "", "").Rows(0)
      Dim id As Integer = CInt(r("Id"))
      Return New PrescriptionItem(CStr(r("Nom")), "1 comprimé le matin pendant 1 mois", "", "", "", "", "", "", "", id, 0, 1, Dose,
                                  "1;10000000;000;0010;", Today.AddMonths(1), "P", "0", 0, "", 0, j.GetProductCIP13(id, ""))
   End Function

   <Fact>
   Sub Demarrage_LaLigneDeProduitsEstChargee()
      Assert.Matches("^Base médicamenteuse de démonstration \S.* - Édition du : .*2024$", Vidal().Base_HAS_Info())
   End Sub

   <Fact>
   Sub RechercheParNom_TrouveLesBoitesDesTypesCochesOuRien()
      Dim j As Job = Vidal()
      Assert.Equal("PARACÉTAMOL EXEMPLE 500 mg cp, boîte de 16|PARACÉTAMOL EXEMPLE 1 g cp, boîte de 8|PARACÉTAMOL DÉMO 500 mg cp, boîte de 16|PARACÉTAMOL DÉMO 500 mg cp, boîte de 100",
                   Noms(j.GetMedListDataSet("parac", "", "", "")))
      Assert.Equal(0, j.GetMedListDataSet("introuvable", "", "", "").Rows.Count)
      ' FiltreVidal's product types: a type is searched only where its flag is "1" (all boxes are medicines).
      Try
         FiltreProduit = "01000000"
         Assert.Equal(0, j.GetMedListDataSet("parac", "", "", "").Rows.Count)
         FiltreProduit = "11000000"
         Assert.Equal(4, j.GetMedListDataSet("parac", "", "", "").Rows.Count)
      Finally
         FiltreProduit = "10000000"
      End Try
   End Sub

   <Fact>
   Sub RechercheParSubstance_DCIEtPrincipeActif()
      Dim j As Job = Vidal()
      Assert.Equal("paracétamol 500 mg comprimé|paracétamol 1 g comprimé", Noms(j.GetDCIDataSet("paracé")))
      Dim m As DataRow = j.GetMoleculeDataSet("warf").Rows.Cast(Of DataRow)().Single()
      Assert.Equal("WARFARINE EXEMPLE 5 mg cp sécable", Noms(j.GetMedListByPrincipeActif(m("Id"), "")))
   End Sub

   <Fact>
   Sub RechercheParClasseATC_DuCodeAuxProduits()
      Dim j As Job = Vidal()
      Dim atc As DataRow = j.GetATCDataSet("B01AA", "").Rows.Cast(Of DataRow)().Single()
      Assert.Equal("Warfarine", atc("Classe ATC"))
      Assert.Equal("WARFARINE EXEMPLE 5 mg cp sécable, boîte de 20", Noms(j.GetMedListDataSet("", atc(0), "ATC", "")))
   End Sub

   ''' <summary>
   ''' A classification tree as BtClassification loads it; the class of product 301 that the product's
   ''' path names is a node whose click (its Tag, the tree's mode) finds 301.
   ''' </summary>
   <Theory>
   <InlineData("ATC", "Warfarine")>
   <InlineData("EPHMRA", "Antagonistes de la vitamine K")>
   <InlineData("VIDAL", "Anticoagulants oraux")>
   Sub ArbreDesClasses_LaClasseDuProduitLeRetrouve(ByVal Arbre As String, ByVal Classe As String)
      Dim j As Job = Vidal()
      Dim tv As New TreeView, Chemin As String
      Select Case Arbre
         Case "ATC" : j.GetATCArbre(tv) : Chemin = j.GetProductATCArbo("301", New TreeView)
         Case "EPHMRA" : j.GetEPHMRAArbre(tv) : Chemin = j.GetProductEPHMRAArbo("301", New TreeView)
         Case Else : j.GetVIDALArbre(tv) : Chemin = j.GetProductVidalArbo("301", New TreeView)
      End Select
      Dim c() As String = Chemin.Split(";"c)
      Assert.Equal(Classe, c(0))
      Dim Noeud As TreeNode = tv.Nodes.Find(c(1), True).Single()
      Assert.Equal("WARFARINE EXEMPLE 5 mg cp sécable, boîte de 20", Noms(j.GetMedListDataSet("", CStr(Noeud.Tag), Arbre, "")))
   End Sub

   <Fact>
   Sub RechercheParIndication()
      Dim j As Job = Vidal()
      Dim ind As DataRow = j.GetIndicationDataSet("fièv").Rows.Cast(Of DataRow)().Single()
      Assert.Equal("Fièvre", ind("Nom"))
      Dim t As String = Noms(j.GetMedListDataSet("", CStr(ind("Id")), "INDICATION", ""))
      Assert.Equal(5, t.Split("|"c).Length)
      Assert.Contains("ACIDE ACÉTYLSALICYLIQUE EXEMPLE 500 mg cp, boîte de 20", t)
   End Sub

   <Fact>
   Sub FicheProduit()
      Dim j As Job = Vidal()
      Assert.Equal("Laboratoire Gamma" & vbCrLf, j.GetProductCOMPANY(301, ""))
      Assert.Equal("3400930003015", j.GetProductCIP13(301, ""))
      Assert.Equal("3000301", j.GetProductCIP7_By_CIP13("3400930003015"))
      Assert.Equal("warfarine=AP|lactose monohydraté=EA", String.Join("|", j.GetProductComposition(301, "").Select(Function(d) d.rubrique & "=" & d.valeur)))
      ' Commercialisé, non dopant, non stupéfiant, vigilance 2, référent, prescription restreinte.
      Assert.Equal("OK;0;0;2;R;1;", j.GetProductIDIcons(301, ""))
      Assert.Contains("<h1>WARFARINE EXEMPLE 5 mg</h1>", j.GetProductMonographie(301, ""))
   End Sub

   ''' <summary>FiltreVidal's single-type and single-status settings, and all boxes unchecked (read as all).</summary>
   <Fact>
   Sub FiltresGeneriqueEtCommercialisation_UnSeulType()
      Dim j As Job = Vidal()
      Try
         FiltreGenerique = "100"
         Assert.Equal("PARACÉTAMOL EXEMPLE 500 mg cp", Noms(j.GetMedListByPrincipeActif("1", "")))
         FiltreGenerique = "010"
         Assert.Equal("PARACÉTAMOL DÉMO 500 mg cp", Noms(j.GetMedListByPrincipeActif("1", "")))
         FiltreGenerique = "111"
         FiltreCommercialisation = "0100"
         Assert.Equal(0, j.GetMedListByPrincipeActif("1", "").Rows.Count)
         Assert.Equal(0, j.GetProductEquivalentDataSet(103).Rows.Count)
         FiltreCommercialisation = "0000"
         Assert.Equal(3, j.GetMedListByPrincipeActif("1", "").Rows.Count)
         Assert.Equal(2, j.GetProductEquivalentDataSet(103).Rows.Count)
         Assert.Equal(1, j.GetMedListByATC_DataSet(CStr(j.GetATCDataSet("B01AA", "").Rows(0)(0)), "").Rows.Count)
      Finally
         FiltreGenerique = "111"
         FiltreCommercialisation = "1100"
      End Try
   End Sub

   <Fact>
   Sub FicheProduit_GroupeGeneriqueEtEquivalents()
      Dim j As Job = Vidal()
      Assert.Equal("PARACÉTAMOL EXEMPLE 500 mg cp|PARACÉTAMOL DÉMO 500 mg cp", Noms(j.GetProductGENERIQUESDataSET(101)))
      Assert.Equal("PARACÉTAMOL EXEMPLE 500 mg cp|PARACÉTAMOL DÉMO 500 mg cp", Noms(j.GetProductEquivalentDataSet(103)))
   End Sub

   <Fact>
   Sub ProduitInconnu_IconesVidesEtPasDeMonographie()
      Dim j As Job = Vidal()
      Assert.Equal(";0;0;;;;", j.GetProductIDIcons(999, ""))
      Assert.Equal("", j.GetProductMonographie(999, ""))
   End Sub

   <Fact>
   Sub Posologie_UnitesDosesEtTexte()
      Dim j As Job = Vidal()
      Assert.Equal("comprimé;1;" & vbCrLf & "mg;3;" & vbCrLf, j.GetProductUnits(101, False, ""))
      Dim d As String = j.searchPosologieDescription(101, "")
      Assert.Contains("maxdose;dose maximale;8;comprimé" & vbCrLf, d)
      Assert.Contains("posotexte;Adulte et enfant de plus de 50 kg", d)
      Assert.Contains("dose maximale de 8", j.CheckDailyPosologyByID(101, 10, 1, "J", ""))
      Assert.Equal("", j.CheckDailyPosologyByID(101, 4, 1, "J", ""))
   End Sub

   ''' <summary>
   ''' What Verifier_OrdoEnCours runs for aspirin, warfarin and paracetamol at 10 tablets a day (at most 8): the
   ''' interactions rubric names aspirin and warfarin, the summary flags raise the interactions flag, the cost counts
   ''' the lines, the posology rubric names paracetamol.
   ''' </summary>
   <Fact>
   Sub VerificationOrdonnance_AspirineWarfarineEtParacetamolEnExces()
      Dim j As Job = Vidal()
      OuvrirPatient(2) : Lire_LesPathosDuPatient()
      LesProduitsEnCours.Clear()
      Dim P As New Collection(Of PrescriptionItem) From {Ligne("acide acétyl"), Ligne("warfarine"), Ligne("parac", 10)}
      Assert.Contains("* ACIDE ACÉTYLSALICYLIQUE EXEMPLE 500 mg cp et WARFARINE EXEMPLE 5 mg cp sécable", CheckInteractionPrescrip(P, True))
      Assert.Equal("1", j.Verif_Alertes2Flag(P, LesPathosDuPatient).Split(";"c)(1))
      Assert.StartsWith("Nb lignes évaluées : 3/", j.Verif_Cout(P))
      Assert.Contains("* PARACÉTAMOL EXEMPLE 500 mg cp</i></b>" & vbCrLf & " ! Posologie", j.Verif_AlertePosologieAndSurveillance(P, LesPathosDuPatient))
   End Sub

   ''' <summary>A precaution for a pathology of the patient: the line is flagged -1.</summary>
   <Fact>
   Sub Precaution_PourUnePathologieDuPatient()
      Dim j As Job = Vidal()
      OuvrirPatient(2)
      Dim P As New Collection(Of PrescriptionItem) From {Ligne("acide acétyl")}
      j.VerifCI_Or_Precaution(P, New Collection(Of PathoItem) From {New PathoItem("Maladie rénale chronique", "N18", ePathoType.pathologie, 0)}, "PE")
      Assert.Equal(-1, P(0).alerte)
   End Sub

   ''' <summary>Between the products and between their common names, only the interacting pair, with its risk.</summary>
   <Fact>
   Sub Interactions_EntreLesProduitsDeLOrdonnance()
      Dim j As Job = Vidal()
      Dim P As New Collection(Of PrescriptionItem) From {Ligne("warfarine"), Ligne("oméprazole"), Ligne("acide acétyl")}
      Assert.Equal("* WARFARINE EXEMPLE 5 mg cp sécable et ACIDE ACÉTYLSALICYLIQUE EXEMPLE 500 mg cp" & vbCrLf &
                   "* warfarine 5 mg comprimé sécable et acide acétylsalicylique 500 mg comprimé" & vbCrLf &
                   "Majoration du risque hémorragique (anticoagulant oral et acide acétylsalicylique)." & vbCrLf,
                   j.Verif_Interactions(P, New Collection(Of PathoItem)))
   End Sub

End Class
