<Assembly: TestFramework("CyroVia.Tests.CadreDeTest", "CyroVia.Tests")>
''' <summary>
''' What the tests share: the program's Job in either drug base, opened as the wrapper's InitVidal and
''' InitBCB open it, and a patient opened as OpenPatient opens one, on fresh copies of the shipped databases.
''' </summary>
Friend Module Banc

   Private JobVidal, JobBCB As Job

   ''' <summary>The folder of CyroVia.exe, where the native stand-ins and the data are (out/).</summary>
   Friend Function Sortie() As String
      Return Path.GetDirectoryName(GetType(Job).Assembly.Location)
   End Function

   Friend Function Vidal() As Job
      Return Ouvrir(BaseHAS.BaseVidalExpert, JobVidal)
   End Function

   Friend Function BCB() As Job
      Return Ouvrir(BaseHAS.BaseBCB, JobBCB)
   End Function

   Private Function Ouvrir(ByVal mode As BaseHAS, ByRef leJob As Job) As Job
      LaBaseHAS = mode
      If leJob Is Nothing Then
         GblShLAP = Nothing
         InitGblShLAP(mode)
         leJob = GblShLAP
      End If
      GblShLAP = leJob
      Return leJob
   End Function

   ''' <summary>
   ''' A prescription line as the screen adds one (PosologieSelect): the product picked (its id in VIDAL mode, 0 in BCB
   ''' mode where the CIP13 names it), Nombre tablets morning and evening for ten days.
   ''' </summary>
   Friend Sub Prescrire(ByVal CIP13 As String, ByVal Nom As String, Optional ByVal Nombre As Integer = 1, Optional ByVal ProduitId As Integer = 0)
      ProductID = ProduitId
      BCBCIP13 = CIP13
      NomProduit = Nom
      Call New RadVidalPrescrip.PosologieSelect(Nombre & " comprimé matin et soir", Nombre & ";10100000;000;J10;;", CIP13, Today).OnClick()
   End Sub

   ''' <summary>
   ''' Copies the shipped databases into a new folder that the OleDb stand-in reads (OLEDB_DATA), and opens
   ''' the patient there through the program's LAPWrapper, with the file names that TestMSG sends.
   ''' </summary>
   Friend Sub OuvrirPatient(ByVal numpa As Long)
      Dim dossier As String = Path.Combine(Path.GetTempPath(), "cyrovia-tests", Guid.NewGuid().ToString("N"))
      Directory.CreateDirectory(dossier)
      For Each f As String In Directory.GetFiles(Path.Combine(Sortie(), "data"))
         File.Copy(f, Path.Combine(dossier, Path.GetFileName(f)))
      Next
      Environment.SetEnvironmentVariable("OLEDB_DATA", dossier)
      ConnexionBasePatient = Nothing
      ConnexionOrdoDb = Nothing
      ExamDbName = "c:\Program files\Shaman\Examens.mdb"
      Call New LAPWrapper().OpenPatient(numpa, "991004219", 1, 0, "c:\Program files\Shaman\ordonnance.mdb", "c:\program files\shaman\patients.mdb")
   End Sub

End Module

''' <summary>
''' xunit's own test framework, started before any test: from then on this assembly stands in for the WPF assemblies
''' that Mono lacks (Wpf.vb), so that no test can load the prescription screen before (a failed load stays failed).
''' </summary>
Public Class CadreDeTest
   Inherits Xunit.Sdk.XunitTestFramework

   Public Sub New(ByVal Messages As Xunit.Abstractions.IMessageSink)
      MyBase.New(Messages)
      AddHandler AppDomain.CurrentDomain.AssemblyResolve,
         Function(s, e) If({"PresentationCore", "PresentationFramework", "WindowsFormsIntegration"}.Contains(New AssemblyName(e.Name).Name), GetType(Banc).Assembly, Nothing)
   End Sub

End Class
