
''' <summary>
''' The posology window (ProduitPosologie) through its own handlers, for the shipped product 301 in the
''' context that the prescription screen sets before opening it. The form is not shown: under Mono a
''' Qte.Value set on a hidden form leaves its text stale, so the quantity comes from the number buttons.
''' </summary>
Public Class PosologieTests

   Private Const Texte As String = "2 comprimés le matin avant le repas pendant 10 jours"

   ''' <summary>Product 301 chosen in a search, as the prescription screen sets it, and a new window.</summary>
   Private Shared Function Ouvrir(Optional ByVal Patient As Boolean = False) As ProduitPosologie
      Dim j As Job = Vidal()
      If Patient Then OuvrirPatient(1)
      ProductID = 301 : BCBCIP13 = "" : RechercheDCI = False : PosoUsercpt = 0
      NomProduit = j.GetProductName(301)
      Dim u() As String = j.GetProductUnits(301, False, "").Split(";"c)
      FormeGalenique = u(0) : UnitID = CInt(u(1))
      Quand = "00000000" : Repas = "000" : Duree = "0000"
      OrigineSelectionProduit = OrigineSelection.Origine_Recherche
      Return New ProduitPosologie
   End Function

   ''' <summary>Two, the morning, before the meal, for ten days: what the buttons build.</summary>
   Private Shared Sub Construire(ByVal f As ProduitPosologie)
      f.Nombre_Click(f.Opt5, EventArgs.Empty)
      f.Quand_Click(f.BQuand2, EventArgs.Empty)
      f.Repas_Click(f.BRepas1, EventArgs.Empty)
      f.DureeEnJours(10)
   End Sub

   <Fact>
   Sub PosologieConstruite()
      Using f = Ouvrir()
         Construire(f)
         f.CbMention.SelectedIndex = 0
         Assert.Equal(Texte & vbCrLf & "à avaler sans mâcher", f.txPosologie.Text)
         Assert.Equal("2;01000000;100;J10;;", f.PosologieBulk())
      End Using
   End Sub

   <Theory>
   <InlineData("BRAZ", "1 comprimé le matin avant le repas pendant 10 jours")>
   <InlineData("BQuandRAZ", "2 comprimés avant le repas pendant 10 jours")>
   <InlineData("BRepasRAZ", "2 comprimés le matin pendant 10 jours")>
   <InlineData("BDureeRAZ", "2 comprimés le matin avant le repas")>
   Sub RemiseAZero(ByVal Bouton As String, ByVal Attendu As String)
      Using f = Ouvrir()
         Construire(f)
         f.RAZ_Click(f.Controls.Find(Bouton, True)(0), EventArgs.Empty)
         ' The program leaves two spaces where a middle part is empty.
         Assert.Equal(Attendu, f.txPosologie.Text.Replace("  ", " "))
      End Using
   End Sub

   <Fact>
   Sub EnregistrerListerSupprimer()
      Using f = Ouvrir(True)
         Dim n As Integer = Lire_Posologies("3400930003015", True).Rows.Count
         Construire(f)
         f.BtSave_Click(f.BtSave, EventArgs.Empty)
         Dim Lu As DataRow = Lire_Posologies("3400930003015", True).Rows(0)
         Assert.Equal(Texte, Lu("Posologie"))
         Assert.Equal("2;01000000;100;J10;;", Lu("BULK"))
         ' Listed again, and taken back by choosing it in a new posology.
         f.BtNew_Click(f.BtNew, EventArgs.Empty)
         Assert.Equal(n + 1, f.CbPosologie.Items.Count)
         f.CbPosologie.SelectedIndex = 0
         Assert.Equal(Texte, f.txPosologie.Text)
         Assert.Equal("2;01000000;100;J10;;", f.PosologieBulk())
         f.BtDelete_Click(f.BtDelete, EventArgs.Empty)
         Assert.Equal(n, Lire_Posologies("3400930003015", True).Rows.Count)
         Assert.Equal(n, f.CbPosologie.Items.Count)
      End Using
   End Sub

   ' No prescription screen is open here, so LeRadVidalPrescrip is Nothing and Valid skips the list refresh and
   ' Verifier_OrdoEnCours.
   <Fact>
   Sub ValiderDepuisRecherche()
      Using f = Ouvrir()
         LesProduits.Clear()
         Construire(f)
         f.BValid_Click(f.BValid, EventArgs.Empty)
         Dim p As PrescriptionItem = LesProduits.Single()
         Assert.Equal(Texte, p.Posologie)
         Assert.Equal("2;01000000;100;J10;;", p.bulk)
         Assert.Equal(DateDeLaPrescription.AddDays(10), p.datefin)
         Assert.Equal("3400930003015", p.CIP13)
         LesProduits.Clear()
      End Using
   End Sub

   <Fact>
   Sub ValiderDepuisOrdonnance()
      Using f = Ouvrir()
         LesProduits.Clear()
         OrigineSelectionProduit = OrigineSelection.Origine_Ordonnance
         CurItem = New PrescriptionItem(NomProduit, "1 comprimé par jour", "", "", "", "", "", "", "", 301, 0, 1, 1, "1;00000010;000;0000;;", Today, "P", "", 0, "", 0, "3400930003015")
         Construire(f)
         f.BValid_Click(f.BValid, EventArgs.Empty)
         Assert.Equal(Texte, CurItem.Posologie)
         Assert.Equal("2;01000000;100;J10;;", CurItem.bulk)
         Assert.Equal(2.0F, CurItem.Dose)
         Assert.Equal(DateDeLaPrescription.AddDays(10), CurItem.datefin)
         Assert.Empty(LesProduits)
      End Using
   End Sub

   ''' <summary>A second step after "Puis", joined by " et ": the first step and its "puis" are written once.</summary>
   <Fact>
   Sub EtapeSuivante_JointeParEt()
      Using f = Ouvrir()
         Construire(f)
         f.Button21_Click(f.Button21, EventArgs.Empty)
         f.txPosologie.Text &= "1 comprimé le soir et "
         f.Quand_Click(f.BQuand2, EventArgs.Empty)
         Assert.StartsWith(Texte & vbCrLf & "<puis>" & vbCrLf & "1 comprimé le soir et ", f.txPosologie.Text)
         Assert.Equal(1, Split(f.txPosologie.Text, "<puis>").Length - 1)
      End Using
   End Sub

   ''' <summary>The posology in words, as the save writes it when asked: a decimal dose of two digits.</summary>
   <Fact>
   Sub PosologieEnLettre_NombreDecimal()
      Assert.Equal("douze virgule cinq ml le soir", PosologieEnLettre("12.5 ml le soir"))
   End Sub

End Class
