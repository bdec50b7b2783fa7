
''' <summary>
''' The prescription screen (RadVidalPrescrip) through its own code, in VIDAL mode on shipped patient 1 (allergic to
''' amoxicillin, chronic warfarin); its WPF views are the tests' stand-in (Wpf.vb).
''' </summary>
Public Class EcranPrescriptionTests
   Implements IDisposable

   Private Const Amoxicilline As String = "3400930005019", Aspirine As String = "3400930002018"

   Public Sub Dispose() Implements IDisposable.Dispose
      LesProduits.Clear()
      LesProduitsEnCours.Clear()
   End Sub

   ''' <summary>Runs Action, answering Yes to the modal box (MsgBox) that it shows, from the message loop of the box.</summary>
   Private Shared Sub RepondreOui(ByVal Action As Action)
      Using T As New Timer With {.Interval = 50}
         AddHandler T.Tick, Sub()
                               For Each F As Form In Application.OpenForms
                                  If F.Modal Then F.DialogResult = DialogResult.Yes : Exit For
                               Next
                            End Sub
         T.Start()
         Action()
      End Using
   End Sub

   ''' <summary>The screen as command 2 shows it, keeping the current treatments it is shown with; its own loading is not run.</summary>
   Private Class EcranMontre
      Inherits RadVidalPrescrip
      Public ReadOnly EnCours As New List(Of PrescriptionItem)

      Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
         If value Then EnCours.AddRange(LesProduitsEnCours)
      End Sub
   End Class

   ''' <summary>Command 2: the screen opens with the patient's current treatments, which the checks of a new line meet.</summary>
   <Fact>
   Sub Prescription_LesTraitementsEnCoursSontPosesAvantLEcran()
      Vidal()
      OuvrirPatient(1)
      Dim Ecran As New EcranMontre
      LeRadVidalPrescrip = Ecran
      Try
         Assert.Equal("3;;0;", New LAPWrapper().InterfacePrescription(ExamDbName, "Médicaments", 3))
      Finally
         Ecran.Dispose()
         LeRadVidalPrescrip = Nothing
      End Try
      Assert.Equal({"3400930003015"}, Ecran.EnCours.Select(Function(P) P.CIP13))
      For Each P As PrescriptionItem In Ecran.EnCours
         LesProduitsEnCours.Add(P)
      Next
      Prescrire(Aspirine, GblShLAP.GetProductName(201), ProduitId:=201)
      Assert.Contains("WARFARINE EXEMPLE 5 mg cp sécable", CheckInteractionPrescrip(LesProduits, True))
   End Sub

   ''' <summary>A posology picked in the product's menu: the line keeps the posology as the menu holds it, to be saved.</summary>
   <Fact>
   Sub PosologieDuMenu_LaLigneGardeSaPosologie()
      Vidal()
      LesProduits.Clear()
      Prescrire(Aspirine, GblShLAP.GetProductName(201), ProduitId:=201)
      Assert.Equal("1;10100000;000;J10;;", LesProduits.Single.bulk)
   End Sub

   ''' <summary>
   ''' "Reprendre la dernière prescription": today's saved line comes back as its own product, whatever was picked last,
   ''' so that the allergy check names it.
   ''' </summary>
   <Fact>
   Sub ReprendreLaDernierePrescription_ChaqueLigneEstSonProduit()
      Dim J As Job = Vidal()
      OuvrirPatient(1) : Lire_LesPathosDuPatient()
      LesProduits.Clear()
      Prescrire(Amoxicilline, GblShLAP.GetProductName(501), ProduitId:=501)
      Poser_LesProduits(Today, False, False)
      LesProduits.Clear()
      ProductID = 0
      Using Ecran As New RadVidalPrescrip
         RepondreOui(AddressOf Ecran.TotalRecall)
      End Using
      Assert.Equal({"501 " & Amoxicilline}, LesProduits.Select(Function(P) P.ProductId & " " & P.CIP13))
      Assert.Contains("AMOXICILLINE", J.Verif_Allergies(LesProduits, LesPathosDuPatient))
   End Sub

   ''' <summary>
   ''' A name search shown in the screen's default order (by name, set by the first search): each row carries the
   ''' marker of its own box. Enter in the grid before any search, or in the grid of a substance search that found
   ''' nothing, picks nothing.
   ''' </summary>
   <Fact>
   Sub RechercheParNom_MarqueurGeneriqueOuReferentDeChaqueLigne()
      Vidal()
      Using Ecran As New RadVidalPrescrip
         GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Ecran.DataGridMedList, {New KeyEventArgs(Keys.Enter)})
         Ecran.txMolecule.Text = "zzz"
         GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Ecran.txMolecule, {New KeyEventArgs(Keys.Z)})
         GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Ecran.DataGridMolecule, {New KeyEventArgs(Keys.Enter)})
         Ecran.Charger_MedListDataSet("parac", "", 0, "")
         Ecran.Charger_MedListDataSet("parac", "", 0, "")
         Assert.Equal({"PARACÉTAMOL DÉMO 500 mg cp, boîte de 100 R", "PARACÉTAMOL DÉMO 500 mg cp, boîte de 16 R", "PARACÉTAMOL EXEMPLE 1 g cp, boîte de 8 0", "PARACÉTAMOL EXEMPLE 500 mg cp, boîte de 16 G"},
                      Ecran.DataGridMedList.Rows.Cast(Of DataGridViewRow).Select(Function(R) R.Cells(1).Value & " " & R.Cells(6).Tag).ToArray)
      End Using
   End Sub

End Class
