
''' <summary>
''' The therapeutic profile (command 1) through ProfilPatho's own code, on shipped patient 1: what its searches
''' find is added, a line is removed, the profile is saved and read back from X_PAT_VIDAL and ADMIN.
''' </summary>
Public Class ProfilPathoTests

   <Fact>
   Sub Profil_AjoutsEtSuppressionEnregistresPuisRelus()
      Vidal()
      OuvrirPatient(1)
      Using Profil As New ProfilPatho()
         Dim Patho As DataRow = Profil.Rechercher(ePathoType.pathologie, "estomac").Rows(0)
         Dim Allergie As DataRow = Profil.Rechercher(ePathoType.allergie, "warfarine").Rows(0)
         Profil.Ajouter(ePathoType.pathologie, Patho("Code"), Patho("Libellé"))
         Profil.Ajouter(ePathoType.allergie, Allergie("Code"), Allergie("Libellé"))
         Profil.Ajouter(ePathoType.etatphysio, "LAIT:1", "Allaitement sans précision")
         Profil.Supprimer(Profil.LesPathos.First(Function(P) P.code = "K21"))
         Assert.True(Profil.Enregistrer())
      End Using
      Lire_Patient()
      Lire_LesPathosDuPatient()
      Assert.Equal({"14 LAIT", "10 5", "11 I80", "11 K25", "10 3"}, LesPathosDuPatient.Select(Function(P) P.pathotype & " " & P.code))
   End Sub

   <Fact>
   Sub Rechercher_TexteVide_RienNEstCherche()
      Vidal()
      Using Profil As New ProfilPatho()
         Assert.Null(Profil.Rechercher(ePathoType.pathologie, "  "))
      End Using
   End Sub

End Class
