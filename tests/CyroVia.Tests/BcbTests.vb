
''' <summary>
''' The jobs of the second drug base: the program's Job in BCB mode (Banc.BCB()) on the shipped data,
''' its results coming back through the program's clipboard channel.
''' </summary>
Public Class BcbTests

   ''' <summary>
   ''' CIP13 codes of products in the shipped demonstration data; the tests name products by these
   ''' and compare the Id column of results against them.
   ''' </summary>
   Private Const Paralgix As String = "3400930000014", Genlab As String = "3400930000021", Ibufen As String = "3400930000038"
   Private Const Aspirix As String = "3400930000045", Coumadex As String = "3400930000052", Morphal As String = "3400930000083"
   Private Const Ceftriax As String = "3400930000090", Calciglu As String = "3400930000106", Codalgix As String = "3400930000113"

   ''' <summary>
   ''' The ids are sorted so that each assertion compares which products came back, whatever order
   ''' the query returned them in.
   ''' </summary>
   Private Function Ids(ByVal Table As DataTable) As String()
      Return Table.Rows.Cast(Of DataRow).Select(Function(R) CStr(R("Id"))).OrderBy(Function(S) S).ToArray
   End Function

   <Fact>
   Public Sub Demarrage_OuvreLaBaseEtLitLesMoments()
      Dim J As Job = Banc.BCB()
      ' BCBInfoMoment is emptied first so the Contains check passes only if Base_HAS_Info fills it
      ' again, not because an earlier test's Job opening already did.
      BCBInfoMoment = Nothing
      Assert.Equal("Banque Claude Bernard Données de démonstration - Édition du : 15/01/2024", J.Base_HAS_Info())
      Assert.Contains("11@matin, midi et soir@3", BCBInfoMoment)
   End Sub

   <Theory>
   <InlineData("1100", New String() {Paralgix, Genlab})>
   <InlineData("1111", New String() {Paralgix, Genlab, "3400930000120"})>
   Public Sub RechercheParNom_DonnePrixEtGenerique(ByVal Commercialisation As String, ByVal Attendus() As String)
      Dim J As Job = Banc.BCB()
      FiltreCommercialisation = Commercialisation
      FiltreDelivrance = "10"
      Dim T As DataTable = J.GetMedListDataSet("para", "", "", "Nom ASC")
      ' The shared filter is put back before any assertion so that a failing assertion cannot
      ' leave a different filter for the tests that run afterwards.
      FiltreCommercialisation = "1100"
      Assert.Equal(Attendus, Ids(T))
      Dim R As DataRow = T.Select("Id = '" & Paralgix & "'")(0)
      Assert.Equal("PARALGIX 500 mg cp", R("Nom"))
      ' The last argument compares to two decimals, so a computed price such as 1.9500001 still
      ' passes.
      Assert.Equal(1.95, CDbl(R("Prix")), 2)
      Assert.Equal(0.12, CDbl(R("PrixDose")), 2)
      Assert.Equal("65%", R("TxRemb"))
      Assert.Equal("R", R("GENREF"))
      ' Paralgix carries "R" and Genlab "G" in GENREF, the column the test name ties to the
      ' generic mark.
      Assert.Equal("G", T.Select("Id = '" & Genlab & "'")(0)("GENREF"))
   End Sub

   <Fact>
   Public Sub RechercheParSubstance_DonneSesProduits()
      Dim J As Job = Banc.BCB()
      Dim Substances As DataTable = J.GetMoleculeDataSet("parac")
      Assert.Equal("PARACETAMOL", Substances.Rows.Cast(Of DataRow).Single()("Nom"))
      ' The substance search returns products containing paracetamol together with other
      ' substances too, such as CODALGIX.
      Assert.Equal({Paralgix, Genlab, Codalgix, "3400930000120"}, Ids(J.GetMedListByPrincipeActif(Substances.Rows(0)("Id"), "")))
   End Sub

   <Fact>
   Public Sub RechercheParClasse_ATCEtClasseBCB()
      Dim J As Job = Banc.BCB()
      ' The first argument is left empty and the label goes in the second; the Id of the first
      ' class found is then fed back with the "ATC" kind.
      Dim Classes As DataTable = J.GetATCDataSet("", "opioides")
      Assert.Equal("N02A", Classes.Rows(0)("Code"))
      Assert.Equal({Morphal, Codalgix}, Ids(J.GetMedListDataSet("", Classes.Rows(0)("Id"), "ATC", "")))
      ' The EPHMRA code N2B reaches the same two products as the ATC class N02A.
      Assert.Equal({Morphal, Codalgix}, Ids(J.GetMedListDataSet("", "N2B", "EPHMRA", "")))
      Dim Arbre As New TreeView
      ' GetEPHMRAArbre fills the TreeView under a node keyed "ROOT", whose direct children are the
      ' six top-level letters in this order.
      J.GetEPHMRAArbre(Arbre)
      Assert.Equal({"A : GASTRO-ENTÉROLOGIE", "B : HÉMATOLOGIE", "H : MÉTABOLISME", "J : INFECTIOLOGIE", "M : RHUMATOLOGIE", "N : NEUROLOGIE"},
                   Arbre.Nodes("ROOT").Nodes.Cast(Of TreeNode).Select(Function(N) N.Text).ToArray)
   End Sub

   <Fact>
   Public Sub RechercheSansResultat_TablesVides()
      Dim J As Job = Banc.BCB()
      ' Each search with no match must give an empty table, not Nothing, since reading Rows.Count
      ' on Nothing would throw.
      Assert.Equal(0, J.GetMedListDataSet("zzz", "", "", "").Rows.Count)
      Assert.Equal(0, J.GetMoleculeDataSet("zzz").Rows.Count)
      Assert.Equal(0, J.GetATCDataSet("", "zzz").Rows.Count)
   End Sub

   <Fact>
   Public Sub InformationsProduit_EtMonographie()
      Dim J As Job = Banc.BCB()
      ' In BCB mode each product call takes 0 as the product id and the CIP13 as the product.
      Assert.Equal("IBUFEN 400 mg cp pellic comprimé pelliculé 30 comprimé", J.GetProductUCDList(0, Ibufen))
      Assert.Equal("IBUPROFENE - 400 mg - comprimé pelliculé", J.GetProductDCI(0, Ibufen))
      Assert.Equal("LABORATOIRES ALPHA", J.GetProductCOMPANY(0, Ibufen))
      Assert.Equal({"IBUPROFENE/AP", "LACTOSE/EE"}, J.GetProductComposition(0, Ibufen).Select(Function(D) CStr(D.rubrique & "/" & D.valeur)).ToArray)
      Assert.Equal("OK;0;0;1;R;0;;", J.GetProductIDIcons(0, Ibufen))
      Assert.Equal("comprimé;1;", J.GetProductUnits(0, True, Ibufen))
      ' The returned path is rewritten with "/" so it matches what Path.Combine builds on a system
      ' whose separator is "/"; the page is written next to CyroVia.exe.
      Dim Page As String = J.GetProductMonographie(0, Ibufen).Replace("\", "/")
      Assert.Equal(Path.Combine(Sortie(), "monographie.htm"), Page)
      Assert.Contains("IBUFEN 400 mg cp pellic", File.ReadAllText(Page))
   End Sub

   <Fact>
   Public Sub Posologie_UnitesEtControle()
      Dim J As Job = Banc.BCB()
      Banc.OuvrirPatient(1)
      Assert.Equal("1", J.GetUnitBCBFromLibelle("Comprimé", Paralgix))
      Assert.StartsWith("Adulte : 1 à 2 comprimés", J.ProductPosologyInfo(0, Paralgix))
      ' The maximum is 8 tablets a day: 8 passes, while 10 gives the message.
      Assert.Equal("", J.CheckDailyPosologyByID(0, 8, 1, "J", Paralgix))
      Assert.Equal("Dose journalière supérieure à la dose maximale de 8 comprimé par jour", J.CheckDailyPosologyByID(0, 10, 1, "J", Paralgix))
      ' UnitID is a shared setting; 1 matches the unit that GetUnitBCBFromLibelle returned for
      ' "Comprimé".
      UnitID = 1
      Assert.Equal("", J.CheckTreatmentDurationByID(0, 30, "J", Paralgix))
      ' 30 days passes at the 30-day limit, but 5 weeks ("S") is 35 days and so exceeds it.
      Assert.Equal("Durée de traitement supérieure à la durée maximale de 30 jours", J.CheckTreatmentDurationByID(0, 5, "S", Paralgix))
      ' COUMADEX has no second intake unit: its label lookup fails, and the first unit is still used.
      BCBCIP13 = Coumadex
      Assert.Equal("Dose journalière supérieure à la dose maximale de 2 comprimé par jour", J.CheckDailyPosologyByIDWithDosage(0, 10, "comprimé", "J", Coumadex))
   End Sub

   ''' <summary>
   ''' Warfarin (4 tablets a day, at most 2) with aspirin, paracetamol twice, ceftriaxone with calcium, for patient 2 (allergy code 2,
   ''' aspirin; moderate hepatic insufficiency) or patient 1 (neither).
   ''' </summary>
   Private Function Ordonnance(ByVal Patient As Integer) As Job
      Dim J As Job = Banc.BCB()
      ' The patient must be opened before Lire_LesPathosDuPatient, which fills LesPathosDuPatient
      ' that the checks receive.
      Banc.OuvrirPatient(Patient)
      Lire_LesPathosDuPatient()
      ' These lists are shared module state: without clearing them, lines and alerts from earlier
      ' tests would add to this prescription.
      LesProduits.Clear()
      LesProduitsEnCours.Clear()
      lesAlertes.Clear()
      DateDeLaPrescription = Today
      Prescrire(Coumadex, "COUMADEX 5 mg cp séc", 2)
      Prescrire(Aspirix, "ASPIRIX 500 mg cp")
      Prescrire(Paralgix, "PARALGIX 500 mg cp")
      Prescrire(Codalgix, "CODALGIX 500 mg/30 mg cp")
      Prescrire(Ceftriax, "CEFTRIAX 1 g pdre sol inj")
      Prescrire(Calciglu, "CALCIGLU 10 % sol inj")
      Return J
   End Function

   <Fact>
   Public Sub Alertes_ControlesDeVerifierOrdoEnCours()
      Dim J As Job = Ordonnance(2)
      ' One line per Prescrire call, in call order, so index 1 is ASPIRIX.
      Assert.Equal(6, LesProduits.Count)
      Assert.Equal("* ACIDE ACETYLSALICYLIQUE (ASPIRIX 500 mg cp)" & vbCrLf, J.Verif_Allergies(LesProduits, LesPathosDuPatient))
      Dim Interactions As String = CheckInteractionPrescrip(LesProduits, True)
      Assert.Contains("* COUMADEX 5 mg cp séc et ASPIRIX 500 mg cp (WARFARINE - ACIDE ACETYLSALICYLIQUE)" & vbCrLf & " -> Contre-indication : Majoration du risque hémorragique", Interactions)
      ' The interaction check marks ASPIRIX, the second line, with alerte 1.
      Assert.Equal(1, LesProduits(1).alerte)
      Assert.Equal("* [absolue] Insuffisance hépatique sévère (COUMADEX 5 mg cp séc)" & vbCrLf & "* [absolue] Insuffisance hépatocellulaire sévère (PARALGIX 500 mg cp)" & vbCrLf, J.VerifCI_Or_Precaution(LesProduits, LesPathosDuPatient, "CI"))
      ' Patient 2's pathologies bring contraindications but no precaution for these six products.
      Assert.Equal("", J.VerifCI_Or_Precaution(LesProduits, LesPathosDuPatient, "PE"))
      Assert.StartsWith("* PARALGIX 500 mg cp et CODALGIX 500 mg/30 mg cp (PARACETAMOL)", J.Verif_Redondance(LesProduits, LesPathosDuPatient))
      Assert.StartsWith("* CEFTRIAX 1 g pdre sol inj et CALCIGLU 10 % sol inj (CEFTRIAXONE - GLUCONATE DE CALCIUM)", J.Verif_BCBPhysico(LesProduits, LesPathosDuPatient))
      ' CEFTRIAX has no price: it is ignored, and counted apart from the five evaluated lines.
      Assert.StartsWith("Nb lignes évaluées : 5/ Nb lignes ignorées :1", J.Verif_Cout(LesProduits))
      Assert.Contains("* COUMADEX 5 mg cp séc</i></b>" & vbCrLf & vbTab & "Dose journalière supérieure à la dose maximale de 2 comprimé par jour", J.Verif_AlertePosologieAndSurveillance(LesProduits, LesPathosDuPatient))
   End Sub

   ''' <summary>A precaution for a pathology of the patient: the line is flagged -1 by the precaution check only.</summary>
   <Fact>
   Public Sub Precaution_MarqueeParLeSeulControleDesPrecautions()
      Dim J As Job = Banc.BCB()
      Banc.OuvrirPatient(1)
      LesProduits.Clear()
      Prescrire("3400930000069", "AMOXICILLINE GENLAB 1 g cp disp")
      ' The pathology list is built here instead of read from the patient, so only this renal code
      ' is checked.
      Dim Pathos As New Collection(Of PathoItem) From {New PathoItem("Insuffisance rénale chronique", "104", ePathoType.pathologie, 0)}
      J.VerifCI_Or_Precaution(LesProduits, Pathos, "CI")
      ' The CI pass leaves the line at 0; only the PE pass sets it to -1.
      Assert.Equal(0, LesProduits(0).alerte)
      J.VerifCI_Or_Precaution(LesProduits, Pathos, "PE")
      Assert.Equal(-1, LesProduits(0).alerte)
   End Sub

   ''' <summary>A fractional age is counted in months before rounding: two and a half years is a child's 30 months.</summary>
   <Fact>
   Public Sub Patient_AgeFractionnaireEnMois()
      Dim J As Job = Banc.BCB()
      Banc.OuvrirPatient(1)
      ' 2.5 years times 12 gives AgeMois 30, which falls in the child terrain "E".
      J.ThePatient.Age = 2.5F
      J.Convert_PatientBCB()
      Assert.Equal(30, J.ThePatientBCB.AgeMois)
      Assert.Equal("E", J.ThePatientBCB.Terrain)
   End Sub

   ''' <summary>With and without an allergy or contraindication: a check that finds nothing gives "0", its button disabled.</summary>
   <Theory>
   <InlineData(2, "Allergies (1);Intéractions (3);Contre-Indications (2);Posologies (2);0;Redondance (1);Incompatibilités physico-chimique (1)")>
   <InlineData(1, "0;Intéractions (3);0;Posologies (2);0;Redondance (1);Incompatibilités physico-chimique (1)")>
   Public Sub AlertesHTML_PagesDeFormBCB(ByVal Patient As Integer, ByVal Attendus As String)
      Dim J As Job = Ordonnance(Patient)
      ' The third argument switches on all seven checks; the result holds one field per check,
      ' "label (count)" or "0", followed by the three empty trailing fields.
      Assert.Equal(Attendus & ";;;", J.Verif_AlerteHTML(LesProduits, LesPathosDuPatient, "1;1;1;1;1;1;1;;;"))
      ' Verif_AlerteHTML also writes interactions.htm and posologies.htm next to CyroVia.exe,
      ' which the following asserts read back.
      Assert.Contains("<b>COUMADEX 5 mg cp séc</b> et <b>ASPIRIX 500 mg cp</b>", File.ReadAllText(Path.Combine(Sortie(), "interactions.htm")))
      Dim Posologies As String = File.ReadAllText(Path.Combine(Sortie(), "posologies.htm"))
      Assert.Contains("<strong>CODALGIX 500 mg/30 mg cp</strong><BR>Durée de traitement supérieure", Posologies)
      Assert.Contains("<strong>COUMADEX 5 mg cp séc</strong><BR>Dose journalière supérieure", Posologies)
   End Sub

   ''' <summary>A line whose unit label is not found is checked with no unit, not with the unit of the line before, in both posology checks.</summary>
   <Fact>
   Public Sub AlertesHTML_PosologieSansLUniteDeLaLignePrecedente()
      Dim J As Job = Banc.BCB()
      Banc.OuvrirPatient(1)
      LesProduits.Clear()
      Prescrire("3400930000076", "OMEPRAX 20 mg gél")
      ' The first line is given a unit label that could leak into the next line if the unit were
      ' carried over.
      LesProduits(0).unitdosage = "gélule"
      Prescrire(Morphal, "MORPHAL 10 mg gél LP", 2)
      LesProduits(1).unitdosage = "comprimé"
      ' Only the fourth flag, posologies, is switched on, and it must find nothing.
      Assert.Equal("0;0;0;0;0;0;0;;;", J.Verif_AlerteHTML(LesProduits, LesPathosDuPatient, "0;0;0;1;0;0;0;;;"))
      Assert.DoesNotContain("MORPHAL", J.Verif_AlertePosologieAndSurveillance(LesProduits, LesPathosDuPatient))
   End Sub

End Class
