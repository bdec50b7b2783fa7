
''' <summary>
''' The host's databases: each job of the data layer on fresh copies of the shipped
''' databases, through the program's routines and SQL, then read back. Patient 1 is DUPONT Marie,
''' with a chronic WARFARINE line (3400930003015) from an earlier prescription of 2024-01-15.
''' The SQL rewrites they rest on: #date# (DateJet_FinDeTraitementComprise, the history's filter),
''' &amp; with a NULL (Historique_ListeLesDatesEtChargeLaPremiere), TOP (DernieresPosologies_LesSeptPlusRecentes).
''' </summary>
Public Class DonneesTests
   Implements IDisposable

   Private Const Warfarine As String = "3400930003015", Omeprazole As String = "3400930006016", Paracetamol As String = "3400930001011"

   Public Sub Dispose() Implements IDisposable.Dispose
      LesProduits.Clear()
   End Sub

   Private Shared Function Patient(ByVal numpa As Long) As Job
      Dim J As Job = Vidal()
      OuvrirPatient(numpa)
      LesProduits.Clear()
      PosoUsercpt = 0
      Return J
   End Function

   ''' <summary>A product line as the prescription screen builds it from a BULK string.</summary>
   Private Shared Function Ligne(ByVal J As Job, ByVal Med As String, ByVal Poso As String, ByVal Cip As String, ByVal Bulk As String, ByVal Indic As String, ByVal Chronique As Integer) As PrescriptionItem
      Dim P() As String = (Bulk & ";;;;;;").Split(";"c)
      Return New PrescriptionItem(Med, Poso, "", "", "", "", "", "", Indic, J.GetProductId(Cip), 0, 0, CalculDoseJ(P(0)), Bulk, CalculFinTraitement(P(3), Today), "P", "0", Chronique, P(4), 0, Cip)
   End Function

   ''' <summary>The history's read of one prescription date (the program's own SQL).</summary>
   Private Shared Function Prescription(ByVal D As Date) As DataTable
      Return Lire_PRESCRIP_SQL("SELECT * FROM PRESCRIP WHERE DateP = " & DateSQL(D) & " AND [USER] = " & UserBanqueMed.ToString & " AND Numpa = " & Numpa.ToString & " ORDER BY COMPTEUR;")
   End Function

   Private Shared Function Colonne(ByVal T As DataTable, ByVal Nom As String) As String()
      Return T.Rows.Cast(Of DataRow).Select(Function(R) R(Nom).ToString).ToArray
   End Function

#Region "Command 0 and 3: the patient and the connections"

   <Fact>
   Public Sub OpenPatient_LitLePatientPuisSesPathologies()
      Dim J As Job = Patient(1)
      Dim Naissance As New Date(1958, 4, 12)
      With J.ThePatient
         Assert.Equal({"DUPONT", "Marie", Naissance.ToShortDateString}, {.Nom, .prenom, .DateN})
         Assert.Equal(DorroRo.Domain.Gender.GENDER_FEMALE, .Gender)
         Assert.Equal(CSng(Today.Year - 1958 + If(Today < Naissance.AddYears(Today.Year - 1958), -1, 0)), .Age)
         Assert.Equal(68.0F, .Poids)
         Assert.Equal(165, .Taille)
      End With
      ' The screen's Charger_PathoList reads X_PAT_VIDAL once the patient is set.
      Lire_LesPathosDuPatient()
      Assert.Equal({"5:10", "I80:11", "K21:11"}, LesPathosDuPatient.Select(Function(P) P.code & ":" & CInt(P.pathotype)).ToArray)
   End Sub

   ''' <summary>SQL Server mode: the DSN's server and base come from the registry (Mono's, shipped in out/registry).</summary>
   <Fact>
   Public Sub OpenPatient_ModeSQL_ServeurEtBaseDuDSN()
      Dim J As Job = Patient(2)
      Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Sortie(), "registry"))
      ConnexionBasePatient = Nothing
      Try
         Call New LAPWrapper().OpenPatient(1, "991004219", 1, 1, "DSN=SHAMAN", "c:\program files\shaman\patients.mdb")
         Assert.Equal({"SRVSHAMAN", "ordonnance", "DUPONT"}, {ServeurSQL, LaBase, J.ThePatient.Nom})
      Finally
         ConnexionBasePatient = Nothing
      End Try
   End Sub

   <Fact>
   Public Sub OpenPatient_PatientInconnu_LeverSurRows0EtGarderLePrecedent()
      Dim J As Job = Patient(2)
      Assert.Throws(Of IndexOutOfRangeException)(Sub() OuvrirPatient(99))
      Assert.Equal(99L, Numpa)
      Assert.Equal("MARTIN", J.ThePatient.Nom)
   End Sub

   <Fact>
   Public Sub CloseBases_FermeLesDeuxConnexionsQueLaRequeteSuivanteRouvre()
      Patient(1)
      Liste_TrtType()
      Assert.Equal(ConnectionState.Open, ConnexionOrdoDb.State)
      Call New LAPWrapper().CloseBases()
      Assert.Equal(ConnectionState.Closed, ConnexionBasePatient.State)
      Assert.Equal(ConnectionState.Closed, ConnexionOrdoDb.State)
      Assert.Equal(1, Lire_ORDOCHRONIQUE().Rows.Count)
   End Sub

#End Region

#Region "The prescription screen: save, renew, stop, history, and the #date# literal they compare"

   <Fact>
   Public Sub Enregistrer_EcritLesLignesEtLeTraitementChronique()
      Dim J As Job = Patient(1)
      LesProduits.Add(Ligne(J, "PARACÉTAMOL EXEMPLE 500 mg cp", "2 comprimés 3 fois par jour pendant 7 jours", Paracetamol, "2;10101000;000;7000;1", "", 0))
      LesProduits.Add(Ligne(J, "OMÉPRAZOLE EXEMPLE 20 mg gél gastrorésistante", "1 gélule le soir pendant 1 mois", Omeprazole, "1;00100000;000;0010;1", "Reflux", 1))
      Assert.Equal("Reflux", Poser_LesProduits(Today, False, False))
      Dim T As DataTable = Prescription(Today)
      Assert.Equal({Paracetamol, Omeprazole}, Colonne(T, "CIP13"))
      Assert.Equal({"0", "1"}, Colonne(T, "CHRONIQUE"))
      Assert.Equal({"1", "1"}, Colonne(T, "OUVERTE"))
      Assert.Equal(Today.AddDays(30), CDate(T.Rows(1)("DATEF")))
      Dim C As DataTable = Lire_ORDOCHRONIQUE()
      Assert.Equal({Omeprazole, Warfarine}, Colonne(C, "CIP13"))
      Assert.Equal("Reflux", C.Rows(0)("LIBELLE"))
   End Sub

   ''' <summary>A line after a chronic one keeps an empty chronic label; the label returned to the host stays.</summary>
   <Fact>
   Public Sub Enregistrer_LigneApresUneLigneChronique()
      Dim J As Job = Patient(1)
      LesProduits.Add(Ligne(J, "OMÉPRAZOLE EXEMPLE 20 mg gél gastrorésistante", "1 gélule le soir pendant 1 mois", Omeprazole, "1;00100000;000;0010;1", "Reflux", 1))
      LesProduits.Add(Ligne(J, "PARACÉTAMOL EXEMPLE 500 mg cp", "2 comprimés 3 fois par jour pendant 7 jours", Paracetamol, "2;10101000;000;7000;1", "", 0))
      Assert.Equal("Reflux", Poser_LesProduits(Today, False, False))
      Assert.Equal({"Reflux", ""}, Colonne(Prescription(Today), "ORDOCHRONIQUE"))
   End Sub

   <Fact>
   Public Sub Renouveler_RemplaceLaLigneChronique()
      Dim J As Job = Patient(1)
      Dim R As DataRow = Lire_ORDOCHRONIQUE().Rows(0)
      LesProduits.Add(Ligne(J, R("MED"), R("POSOTEXTE"), R("CIP13"), R("BULK"), R("INDICATION"), 1))
      Poser_LesProduits(Today, False, False)
      Dim C As DataTable = Lire_ORDOCHRONIQUE()
      Assert.Equal(1, C.Rows.Count)
      Assert.NotEqual(R("COMPTEUR"), C.Rows(0)("COMPTEUR"))
      Assert.Equal(Today.AddDays(30), CDate(C.Rows(0)("DATEF")))
      Assert.Equal({"Phlébite"}, Colonne(Prescription(Today), "ORDOCHRONIQUE"))
   End Sub

   ''' <summary>BtArret's statements for a current line and a chronic one, then Charger_TrtEnCours' reads.</summary>
   <Fact>
   Public Sub Arreter_UneLigneEnCoursEtUneLigneChronique()
      Patient(1)
      ' A line the host has closed (OUVERTE = 0) is a current treatment until its end date.
      ConnexionBasePatient_ExecuteSQL("UPDATE PRESCRIP SET OUVERTE = 0 WHERE CIP13 = '" & Paracetamol & "';")
      Dim Cours As DataRow = Lire_PRESCRIP_EnCours(New Date(2024, 1, 20)).Rows(0)
      Dim Chro As DataRow = Lire_ORDOCHRONIQUE().Rows(0)
      ConnexionBasePatient_ExecuteSQL("UPDATE PRESCRIP SET ARRET = 1, DateF = " & DateSQL(New Date(2024, 1, 20)) & " WHERE Compteur in (" & Cours("COMPTEUR").ToString & ");")
      ConnexionBasePatient_ExecuteSQL("DELETE FROM ORDOCHRONIQUE WHERE Compteur in (" & Chro("COMPTEUR").ToString & ");")
      ConnexionBasePatient_ExecuteSQL("DELETE FROM X_PAT_CHRONIQUE WHERE CIP in ('" & pSQL(Chro("CIP13")) & "') AND NUMPA = " & Numpa.ToString & ";")
      Assert.Equal(0, Lire_PRESCRIP_EnCours(New Date(2024, 1, 1)).Rows.Count)
      Assert.Equal(0, Lire_ORDOCHRONIQUE().Rows.Count)
      Dim T As DataTable = Prescription(New Date(2024, 1, 15))
      Assert.Equal({"0", "1"}, Colonne(T, "ARRET"))
      Assert.Equal(New Date(2024, 1, 20), CDate(T.Rows(1)("DATEF")))
   End Sub

   ''' <summary>
   ''' HistoPrescrip lists one entry per date and chronic label (DateP &amp; Space(1) &amp; ORDOCHRONIQUE,
   ''' where a NULL label reads as ""), and its first entry loads that date's lines.
   ''' </summary>
   <Fact>
   Public Sub Historique_ListeLesDatesEtChargeLaPremiere()
      Patient(1)
      Using F As New HistoPrescrip
         F.Show()
         Dim Infos As String() = Colonne(CType(F.CbHisto.DataSource, DataTable), "INFO")
         Array.Sort(Infos)
         Assert.Equal({"2024-01-15 ", "2024-01-15 Phlébite"}, Infos)
         Dim Lignes As DataTable = F.DataGridHistoList.DataSource
         Assert.Equal({"WARFARINE EXEMPLE 5 mg cp sécable", "PARACÉTAMOL EXEMPLE 500 mg cp"}, Colonne(Lignes, "Produit"))
         ' The filter button: DateP BETWEEN two dates, both included.
         F.Dt1.Value = New Date(2024, 1, 16)
         F.FilterButton.PerformClick()
         Assert.Equal(0, CType(F.DataGridHistoList.DataSource, DataTable).Rows.Count)
         F.Dt1.Value = New Date(2024, 1, 10)
         F.Dt2.Value = New Date(2024, 1, 15)
         F.FilterButton.PerformClick()
         Assert.Equal(2, CType(F.DataGridHistoList.DataSource, DataTable).Rows.Count)
      End Using
   End Sub

   ''' <summary>Lire_PRESCRIP_EnCours keeps a line up to and including its end date (Not (DateF &lt; #MM/DD/YYYY#)).</summary>
   <Fact>
   Public Sub DateJet_FinDeTraitementComprise()
      Patient(1)
      ConnexionBasePatient_ExecuteSQL("UPDATE PRESCRIP SET OUVERTE = 0;")
      Assert.Equal(1, Lire_PRESCRIP_EnCours(New Date(2024, 1, 22)).Rows.Count)
      Assert.Equal(0, Lire_PRESCRIP_EnCours(New Date(2024, 1, 23)).Rows.Count)
   End Sub

#End Region

#Region "Templates (TRTTYPE)"

   ''' <summary>The screen's "Définir comme traitement type": delete the label, insert each line.</summary>
   <Fact>
   Public Sub TraitementType_Enregistrer()
      Dim J As Job = Patient(1)
      Dim I As PrescriptionItem = Ligne(J, "OMÉPRAZOLE EXEMPLE 20 mg gél gastrorésistante", "1 gélule le soir", Omeprazole, "1;00100000;000;0010;1", "", 0)
      ConnexionOrdoDb_ExecuteSQL("DELETE FROM TRTTYPE WHERE LIBELLE ='" & pSQL("Reflux d'été") & "' AND [USER]=" & UserBanqueMed.ToString & ";")
      ConnexionOrdoDb_ExecuteSQL("INSERT INTO TRTTYPE (Libelle,ATC,CIP13,MED,POSOTEXTE,DCI,LABO,[BULK],[USER]) VALUES ('" & pSQL("Reflux d'été") & "','" & pSQL(J.GetProductATC(I.ProductId, I.CIP13).Split(";"c)(0)) & "','" & pSQL(J.GetProductCIP13(I.ProductId, I.CIP13)) & "','" & pSQL(I.ProduitPresentation) & "','" & pSQL(I.Posologie) & "','" & pSQL(J.GetProductDCI(I.ProductId, I.CIP13)) & "','" & pSQL(J.GetProductCOMPANY(I.ProductId, I.CIP13)) & "','" & pSQL(I.bulk) & "'," & UserBanqueMed.ToString & ");")
      Assert.Equal({"Phlébite", "Reflux d'été"}, Colonne(Liste_TrtType(), "Libelle").OrderBy(Function(S) S).ToArray)
      Dim T As DataTable = Contenu_TrtType("Reflux d'été")
      Assert.Equal({Omeprazole}, Colonne(T, "CIP13"))
      Assert.Equal("A02BC01", T.Rows(0)("ATC"))
   End Sub

   ''' <summary>Choosing a template: CIP13 completed from CIP, then its lines in order.</summary>
   <Fact>
   Public Sub TraitementType_Contenu()
      Patient(1)
      ConnexionOrdoDb_ExecuteSQL("UPDATE TRTTYPE SET CIP = CIP13, CIP13 = NULL WHERE COMPTEUR = 2;")
      ConnexionOrdoDb_ExecuteSQL("UPDATE TRTTYPE SET CIP13 = CIP WHERE CIP13 IS NULL  AND [USER] = " & UserBanqueMed.ToString & ";")
      Dim T As DataTable = Contenu_TrtType("phlébite")
      Assert.Equal({Warfarine, Omeprazole}, Colonne(T, "CIP13"))
      Assert.Equal("1 comprimé le matin pendant 1 mois", T.Rows(0)("POSOTEXTE"))
   End Sub

   <Fact>
   Public Sub TraitementType_Supprimer()
      Patient(1)
      ConnexionOrdoDb_ExecuteSQL("DELETE FROM TRTTYPE WHERE LIBELLE = '" & pSQL("Phlébite") & "' and [User] = " & UserBanqueMed.ToString & ";")
      Assert.Equal(0, Liste_TrtType().Rows.Count)
      Assert.Equal(0, Contenu_TrtType("Phlébite").Rows.Count)
   End Sub

#End Region

#Region "Favourites and last posologies (MEDICAMENT)"

   <Fact>
   Public Sub Favoris_ListeUneLignePourChaqueProduit()
      Patient(1)
      Assert.Equal({"PARACÉTAMOL EXEMPLE 500 mg cp", "WARFARINE EXEMPLE 5 mg cp sécable"}, Colonne(Liste_Favoris(), "LIBELLE"))
   End Sub

   ''' <summary>FrmFavoris: Ctrl+E adds the typed term (its code from the new Compteur), Ctrl+S deletes it.</summary>
   <Fact>
   Public Sub Favoris_AjouterPuisSupprimer()
      Patient(1)
      Using F As New FrmFavoris
         F.CbFavoris.Text = "Mon favori"
         Touche(F, Keys.Control Or Keys.E)
         Dim T As DataTable = Liste_Favoris()
         Assert.Equal("CIP0004", T.Rows.Cast(Of DataRow).Single(Function(R) R("LIBELLE") = "Mon favori")("CIP"))
         F.CbFavoris.SelectedIndex = 0
         Touche(F, Keys.Control Or Keys.S)
         Assert.Equal(2, Liste_Favoris().Rows.Count)
      End Using
   End Sub

   ''' <summary>Sends a key to the favourites box; the posology InputBox that Ctrl+E opens is cancelled.</summary>
   Private Shared Sub Touche(ByVal F As FrmFavoris, ByVal K As Keys)
      Using Minuterie As New Timer With {.Interval = 200}
         AddHandler Minuterie.Tick, Sub()
                                       For Each Fenetre As Form In Application.OpenForms.Cast(Of Form).ToArray
                                          If Fenetre.Modal Then Fenetre.Close()
                                       Next
                                    End Sub
         Minuterie.Start()
         GetType(FrmFavoris).GetMethod("CbFavoris_KeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F, {F.CbFavoris, New KeyEventArgs(K)})
      End Using
   End Sub

   ''' <summary>The product menu's last posologies: the 7 most recent of the product, by CIP13 or CIP (TOP 7).</summary>
   <Fact>
   Public Sub DernieresPosologies_LesSeptPlusRecentes()
      Patient(1)
      For I As Integer = 1 To 6
         ConnexionOrdoDb_ExecuteSQL("INSERT INTO MEDICAMENT (LIB, POSOLOGIE, CIP, USER) VALUES ('W', 'poso " & I & "', '3000301', 1);")
      Next
      Dim T As DataTable = Lire_Posologies(Warfarine, False)
      Assert.Equal({"poso 6", "poso 5", "poso 4", "poso 3", "poso 2", "poso 1", "1 comprimé matin et soir pendant 1 mois"}, Colonne(T, "Posologie"))
   End Sub

#End Region

#Region "The exam database (command 2)"

   <Fact>
   Public Sub BaseExamens_ModelesDuClasseurEtFormes()
      Patient(1)
      CurClasseur = "Médicaments"
      Assert.Equal({"Ordonnance bizone", "Ordonnance simple"}, Colonne(Lire_Modeles(), "NOM"))
      Assert.Equal({"comprimé", "gélule", "sachet"}, Colonne(Lire_COMPRIME(), "Libelle"))
   End Sub

#End Region

End Class
