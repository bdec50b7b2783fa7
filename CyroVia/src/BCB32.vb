' Declares the managed entry points through which the program calls the native bcb32.dll and the
' Windows MessageBox function, and defines two string-only holders for dosage values. Each import
' is a bodiless Function whose DllImport attribute binds it to the export named by EntryPoint. The
' runtime loads the library on the first call and marshals arguments strictly by position, so
' every declaration must match its native export in order and width. Every import returns an
' Integer, and every Html-suffixed import also takes a file name and a CSS file name.
' Type_Posologie and Type_PosoDec compute nothing; they only carry values that callers pass
' through their constructors.
Imports System.Runtime.InteropServices

''' <summary>
''' Procedures declared without an access modifier in a Module are Public and implicitly Shared, so
''' each import can be called from anywhere in the project without qualifying it. The module itself
''' has no modifier and is therefore Friend, which keeps all of this inside the assembly. Because
''' the Unicode MessageBox import does not set ExactSpelling, the runtime resolves it to the
''' wide-character MessageBoxW export.
''' </summary>
Module BCB32
    '8/5 msgbox avec code retour
    <DllImport("user32.dll", CharSet:=CharSet.Unicode, EntryPoint:="MessageBox")> Public Function MessageBox(ByVal hwnd As IntPtr, ByVal t As String, ByVal caption As String, ByVal t2 As UInt32) As Integer
    End Function


    ''' <summary>
    ''' No import here sets CallingConvention or SetLastError, so each uses the platform default
    ''' Winapi convention and no Win32 error code is kept after the call. If bcb32.dll cannot be
    ''' located when one of these imports is first called, the runtime throws DllNotFoundException.
    ''' An export that is absent from the library throws EntryPointNotFoundException instead.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="ActiveCIP13_Bcb")> Function ActiveCIP13_Bcb(ByVal Valeur As Integer) As Integer
    End Function
    ''' <summary>
    ''' Same single-Integer shape as ActiveCIP13_Bcb. The value crosses by value as a 32-bit int, so
    ''' a Long argument narrows implicitly. A value outside the Integer range, for example
    ''' 3000000000, raises OverflowException before the native code runs.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="ActiveHospitaliers_Bcb")> Function ActiveHospitaliers_Bcb(ByVal Valeur As Integer) As Integer
    End Function

    ''' <summary>
    ''' FileName is converted to a null-terminated ANSI copy in the system code page before the
    ''' call. Characters that code page cannot represent are replaced by best-fit or placeholder
    ''' characters, so such a path may not match the file on disk. Passing Nothing sends a null
    ''' pointer, not an empty string.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="Connection_Bcb")> Function Connection_Bcb(ByVal FileName As String, ByVal Mode_Programme As Integer, ByVal Type_Retour As Integer) As Integer
    End Function

    ''' <summary>
    ''' The duration, age, weight and height are 32-bit Integer and Sexe is a String. Quantite is a
    ''' Single, so a Double such as 0.1 narrows implicitly and is passed as the nearest Single,
    ''' 0.100000001.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="CheckPosologie2_Bcb")> Function CheckPosologie2_Bcb(ByVal CodeCIP As String, ByVal Quantite As Single, ByVal CodeUP As Integer, ByVal Pendant As Integer, ByVal CodeDuree As Integer, ByVal Terrain As String, ByVal Sexe As String, ByVal Age As Integer, ByVal Poids As Integer, ByVal Taille As Integer, ByVal MessageDuree As String, ByVal MessageQuantite As String) As Integer
    End Function
    ' GESTION DE VARIABLES
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="PosoDurees_Bcb")> Function PosoDurees_Bcb(ByVal Var As String) As Integer
    End Function
    ''' <summary>
    ''' Same one-String, one-Integer shape as PosoDurees_Bcb above and PosoUnitesPrise_Bcb below.
    ''' The three differ only in the export each binds to, so calling the wrong one still compiles.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="PosoMoments_Bcb")> Function PosoMoments_Bcb(ByVal Var As String) As Integer
    End Function
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="PosoUnitesPrise_Bcb")> Function PosoUnitesPrise_Bcb(ByVal Var As String) As Integer
    End Function

    ''' <summary>
    ''' Long is 64-bit in VB, and ByRef passes the address of that 8-byte variable. Whatever the
    ''' native code stores there is copied back into the caller's variable when the call returns.
    ''' The Integer result comes back separately from that value.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="Version_Bcb")> Function Version_Bcb(ByRef Version As Long) As Integer
    End Function

    ''' <summary>
    ''' SetString_Bcb, GetString_Bcb and GetLenString_Bcb are declared together and deal in one
    ''' String or one length. This one passes its argument the same by-value ANSI way as the other
    ''' plain String parameters in this module.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="SetString_Bcb")> Function SetString_Bcb(ByVal Var As String) As Integer
    End Function
    ''' <summary>
    ''' VBByRefStr gives the native code a buffer exactly as long as Var's current content, then
    ''' copies that buffer back into Var afterwards. The caller must therefore size Var before the
    ''' call, for instance with Space(n). An empty Var yields a zero-length buffer that nothing can
    ''' be written into.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="GetString_Bcb")> Function GetString_Bcb(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef Var As String) As Integer
    End Function
    ''' <summary>
    ''' Takes no arguments, so its Integer result can depend only on state held inside the library,
    ''' which ties its meaning to earlier calls made in the same process.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="GetLenString_Bcb")> Function GetLenString_Bcb() As Integer
    End Function

    ''' <summary>
    ''' Arguments go in as String, String, Integer, String, Integer. Swapping Specialite and Nombre
    ''' still compiles because both are Integer, so each call has to be checked against this order.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="RechercheProduitParPas_Bcb")> Function RechercheProduitParPas_Bcb(ByVal Chaine As String, ByVal var As String, ByVal Specialite As Integer, ByVal Posit As String, ByVal Nombre As Integer) As Integer
    End Function

    ''' <summary>
    ''' Like the other Html-suffixed imports, it takes a file name and a CSS file name as ANSI
    ''' strings. These paths are subject to the same code-page conversion described for
    ''' Connection_Bcb's FileName.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="MonographieHtml_Bcb")> Function MonographieHtml_Bcb(ByVal CIP As String, ByVal FileName As String, ByVal FileCss As String) As Integer
    End Function
    ''' <summary>
    ''' Age is a String here but an Integer in ContreIndicationsProfil3Html_Bcb and in
    ''' Interactions2_Bcb. Each call must supply the type its own declaration names.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="Interactions2Html_Bcb")> Function Interactions2Html_Bcb(ByVal CIP As String, ByVal PAtho As String, ByVal Qualifiants As String, ByVal Age As String, ByVal Poids As Integer, ByVal Grossesse As Integer, ByVal Allaitement As Integer, ByVal PtrSexe As String, ByVal CheminFichier As String, ByVal FileCss As String) As Integer
    End Function

    ''' <summary>
    ''' Retour follows the same pre-sized VBByRefStr buffer rule as GetString_Bcb. CheminBCB is an
    ''' ordinary by-value ANSI string.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="Info_Bcb")> Function Info_Bcb(ByVal CheminBCB As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Retour As String) As Integer
    End Function
    ''' <summary>
    ''' Economique_Bcb and NombreUCDParCIP_Bcb both take the CIP string followed by one more String.
    ''' Their shapes are identical, so the compiler cannot catch one being called in place of the
    ''' other.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="Economique_Bcb")> Function Economique_Bcb(ByVal CIP As String, ByVal var As String) As Integer
    End Function
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="NombreUCDParCIP_Bcb")> Function NombreUCDParCIP_Bcb(ByVal CIP As String, ByVal var As String) As Integer
    End Function
    ''' <summary>
    ''' ProduitGenerique_Bcb, ProduitReferent_Bcb and ProduitDopant_Bcb take only the CIP string.
    ''' The Integer result is the sole value each one returns to managed code.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="ProduitGenerique_Bcb")> Function ProduitGenerique_Bcb(ByVal CIP As String) As Integer
    End Function
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="ProduitReferent_Bcb")> Function ProduitReferent_Bcb(ByVal CIP As String) As Integer
    End Function
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="ProduitDopant_Bcb")> Function ProduitDopant_Bcb(ByVal CIP As String) As Integer
    End Function
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="ProduitDCI_Bcb")> Function ProduitDCI_Bcb(ByVal CIP As String, ByVal Var As String) As Integer
    End Function
    ''' <summary>
    ''' Takes three further Strings after the CIP, where ProduitDCI_Bcb and ProduitExcipient_Bcb
    ''' take just one. Because all four are String, a misplaced argument is not flagged at compile
    ''' time.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="ProduitPA_Bcb")> Function ProduitPA_Bcb(ByVal CIP As String, ByVal Var As String, ByVal Var2 As String, ByVal var3 As String) As Integer
    End Function
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="ProduitExcipient_Bcb")> Function ProduitExcipient_Bcb(ByVal CIP As String, ByVal Var As String) As Integer
    End Function
    ''' <summary>
    ''' Unlike the product lookups above, this one is keyed by an Integer Code_PA rather than a
    ''' String. A code held as text must be converted first: implicitly, "12" becomes 12, while a
    ''' non-numeric string raises InvalidCastException.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="PAProduits_Bcb")> Function PAProduits_Bcb(ByVal Code_PA As Integer, ByVal Var As String) As Integer
    End Function

    ''' <summary>
    ''' Shares the Chaine, Var, Var2, Nb layout with the CIM10, AMM, DicoPatho and MedDC ParPas
    ''' searches further down. In all of them the single Integer comes last.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="RecherchePAParPas_Bcb")> Function RecherchePAParPas_Bcb(ByVal Chaine As String, ByVal Var As String, ByVal Var2 As String, ByVal Nb As Integer) As Integer
    End Function
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="ClasseATCProduits_Bcb")> Function ClasseATCProduits_Bcb(ByVal Code_ATC As String, ByVal Var As String) As Integer
    End Function
    ''' <summary>
    ''' RechercheClasseATC_Bcb and RechercheClasse_Bcb share the String, String, Integer Qui layout.
    ''' ProduitTexteAMM_Bcb, ProduitTexteAMMPlus_Bcb and ProduitAMM_Bcb also end with an Integer
    ''' Qui.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="RechercheClasseATC_Bcb")> Function RechercheClasseATC_Bcb(ByVal Code_ATC As String, ByVal Var As String, ByVal Qui As Integer) As Integer
    End Function
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="RechercheClasse_Bcb")> Function RechercheClasse_Bcb(ByVal Code_Classe As String, ByVal Var As String, ByVal Qui As Integer) As Integer
    End Function
    ''' <summary>
    ''' Both trailing arguments are Strings and there is no Qui. The search text leads and the code
    ''' comes last, which is the reverse of RechercheClasseATC_Bcb, where the code leads.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="RechercheClasseATCLexico_Bcb")> Function RechercheClasseATCLexico_Bcb(ByVal Chaine As String, ByVal Var As String, ByVal CodeAtc As String) As Integer
    End Function
    ''' <summary>
    ''' Type_Dico sits between the two Strings, so the Integer is the second argument here, not the
    ''' last as in the class searches just above.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="RechercheIndicationProduits_Bcb")> Function RechercheIndicationProduits_Bcb(ByVal Code_Indication As String, ByVal Type_Dico As Integer, ByVal Var As String) As Integer
    End Function
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="ProduitTexteAMM_Bcb")> Function ProduitTexteAMM_Bcb(ByVal CIP As String, ByVal Type_Texte As String, ByVal Qui As Integer) As Integer
    End Function
    ''' <summary>
    ''' Has exactly the same parameter list as ProduitTexteAMM_Bcb. Only the export named by
    ''' EntryPoint tells the two apart.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="ProduitTexteAMMPlus_Bcb")> Function ProduitTexteAMMPlus_Bcb(ByVal CIP As String, ByVal Type_Texte As String, ByVal Qui As Integer) As Integer
    End Function
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="IdentifiantProduit2_Bcb")> Function IdentifiantProduit2_Bcb(ByVal CIP As String, ByVal Type_Identifiant As String) As Integer
    End Function
    ''' <summary>
    ''' Same CIP and Type_Identifiant parameters as IdentifiantProduit2_Bcb above. Editing one
    ''' declaration does not affect the other, so each must be kept in step with its own export.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="IdentifiantProduit_Bcb")> Function IdentifiantProduit_Bcb(ByVal CIP As String, ByVal Type_Identifiant As String) As Integer
    End Function
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="UCD_Bcb")> Function UCD_Bcb(ByVal CIP As String, ByVal ListeUCD As String) As Integer
    End Function
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="ProduitVoies_Bcb")> Function ProduitVoies_Bcb(ByVal CIP As String, ByVal ListeVoie As String) As Integer
    End Function
    ''' <summary>
    ''' Takes six Strings in a fixed order: the CIP, Nomfiche, the three date parameters, then Var.
    ''' Dates travel as text rather than as Date values, and because every argument is a String, a
    ''' misordered call still compiles.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="ProduitSmrAsmr_Bcb")> Function ProduitSmrAsmr_Bcb(ByVal CIP As String, ByVal Nomfiche As String, ByVal DateAvis As String, ByVal DateSMR As String, ByVal DateASMR As String, ByVal Var As String) As Integer
    End Function

    ''' <summary>
    ''' The Html counterpart of ProduitSmrAsmr_Bcb: its five trailing strings are replaced by a file
    ''' name and a CSS file name.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="ProduitSmrAsmrHtml_Bcb")> Function ProduitSmrAsmrHtml_Bcb(ByVal CIP As String, ByVal FileName As String, ByVal FileCss As String) As Integer
    End Function
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="ExisteFicheTransparence_Bcb")> Function ExisteFicheTransparence_Bcb(ByVal CIP As String) As Integer
    End Function
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="FicheTransparence_Bcb")> Function FicheTransparence_Bcb(ByVal CIP As String, ByVal TableauLien As String) As Integer
    End Function

    ''' <summary>
    ''' FicheTransparence_Bcb, ListeLien_Bcb and GenererLien_Bcb all take two Strings, so their
    ''' argument order is the only check on what is passed.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="ListeLien_Bcb")> Function ListeLien_Bcb(ByVal CIP As String, ByVal TableauLien As String) As Integer
    End Function
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="GenererLien_Bcb")> Function GenererLien_Bcb(ByVal CodeLien As String, ByVal Chemin As String) As Integer
    End Function
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="ProduitClasseATC_Bcb")> Function ProduitClasseATC_Bcb(ByVal CIP As String, ByVal TabATC As String) As Integer
    End Function
    ''' <summary>
    ''' Of the three product-class imports here, only ProduitAMM_Bcb has a trailing Integer Qui.
    ''' ProduitClasseATC_Bcb and ProduitClasse_Bcb take just the CIP and one more string.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="ProduitAMM_Bcb")> Function ProduitAMM_Bcb(ByVal CIP As String, ByVal TabClasse As String, ByVal Qui As Integer) As Integer
    End Function

    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="ProduitClasse_Bcb")> Function ProduitClasse_Bcb(ByVal CIP As String, ByVal TabClasse As String) As Integer
    End Function

    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="LibelleClasseATC_Bcb")> Function LibelleClasseATC_Bcb(ByVal CodeATC As String, ByVal LibATC As String) As Integer
    End Function
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="LibelleClasse_Bcb")> Function LibelleClasse_Bcb(ByVal CodeClasse As String, ByVal LibClasse As String) As Integer
    End Function
    ''' <summary>
    ''' Although their names point in opposite directions, CIP_CIP13_Bcb and CIP13_CIP_Bcb both
    ''' declare CIP first and CIP13 second. Arguments must follow this declaration order rather than
    ''' the name. Named arguments such as CIP13:=value make each call explicit.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="CIP_CIP13_Bcb")> Function CIP_CIP13_Bcb(ByVal CIP As String, ByVal CIP13 As String) As Integer
    End Function
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="CIP13_CIP_Bcb")> Function CIP13_CIP_Bcb(ByVal CIP As String, ByVal CIP13 As String) As Integer
    End Function
    ''' <summary>
    ''' Takes only the CIP string, like ProduitGenerique_Bcb and its neighbours, so its whole answer
    ''' is the Integer result.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="PosoExiste_Bcb")> Function PosoExiste_Bcb(ByVal CIP As String) As Integer
    End Function

    ''' <summary>
    ''' Age, Poids and Taille are 32-bit Integer here and in PosoDec_Bcb. Long arguments narrow
    ''' to Integer implicitly.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="PosoListe_Bcb")> Function PosoListe_Bcb(ByVal CIP As String, ByVal Var As String, ByVal Terrain As String, ByVal Age As Integer, ByVal Poids As Integer, ByVal Taille As Integer, ByVal Sexe As String) As Integer
    End Function
    ''' <summary>
    ''' Carries Poids and Taille as Integer but no Age, Sexe or Terrain, unlike PosoListe_Bcb. Its
    ''' first argument is Code rather than a CIP, and TypePoso is last here, just as it is second
    ''' and last in PosoLoad_Bcb.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="PosoDec_Bcb")> Function PosoDec_Bcb(ByVal Code As String, ByVal Poids As Integer, ByVal Taille As Integer, ByVal TypePoso As String) As Integer
    End Function

    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="PosoLoad_Bcb")> Function PosoLoad_Bcb(ByVal Code As String, ByVal TypePoso As String) As Integer
    End Function
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="UnitesPrisesProduit_Bcb")> Function UnitesPrisesProduit_Bcb(ByVal CodeCIP As String, ByVal Code1 As String, ByVal Code2 As String) As Integer
    End Function

    ''' <summary>
    ''' CodeUnite is an Integer here, while Type_Posologie stores Code_Unite_De_Prise as a String,
    ''' so a stored code must be converted before it is passed. Implicitly, "12" becomes 12, and a
    ''' non-numeric string raises InvalidCastException.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="LibelleUnitePrise_Bcb")> Function LibelleUnitePrise_Bcb(ByVal CodeUnite As Integer, ByVal LibelleUnite As String) As Integer
    End Function

    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="ProduitSupprime_Bcb")> Function ProduitSupprime_Bcb(ByVal CIP As String, ByVal Info As String) As Integer
    End Function
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="Statut_Bcb")> Function Statut_Bcb(ByVal CIP As String, ByVal Info As String) As Integer
    End Function
    ''' <summary>
    ''' Repeats the CIP and Info parameters of Statut_Bcb, as do ProduitSupprime_Bcb and
    ''' GetPictogramme_Bcb. Only EntryPoint distinguishes these four declarations.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="Statut2_Bcb")> Function Statut2_Bcb(ByVal CIP As String, ByVal Info As String) As Integer
    End Function
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="GetPictogramme_Bcb")> Function GetPictogramme_Bcb(ByVal CIP As String, ByVal Info As String) As Integer
    End Function
    ''' <summary>
    ''' Takes just the CIP string, so any answer it gives is carried entirely by the Integer result.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="IsStupefiant_Bcb")> Function IsStupefiant_Bcb(ByVal CIP As String) As Integer
    End Function
    '=================== RECHERCHE =======================
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="RechercheCIM10ParPas_Bcb")> Function RechercheCIM10ParPas_Bcb(ByVal Chaine As String, ByVal Var As String, ByVal Var2 As String, ByVal Nb As Integer) As Integer
    End Function
    ''' <summary>
    ''' Same four-argument layout as RechercheCIM10ParPas_Bcb just above. Chaine, Var and Var2 are
    ''' all Strings, so only their position distinguishes them.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="RechercheAMMParPas_Bcb")> Function RechercheAMMParPas_Bcb(ByVal Chaine As String, ByVal Var As String, ByVal Var2 As String, ByVal Nb As Integer) As Integer
    End Function

    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="RechercheDicoPathoParPas_Bcb")> Function RechercheDicoPathoParPas_Bcb(ByVal Chaine As String, ByVal Var As String, ByVal Var2 As String, ByVal Nb As Integer) As Integer
    End Function
    ''' <summary>
    ''' Takes three Strings (the CIM10 code, code_retour and Libel) and no Integer, unlike the
    ''' ParPas searches around it.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="RechercheSousChapitreCIM10_Bcb")> Function RechercheSousChapitreCIM10_Bcb(ByVal CIM10 As String, ByVal code_retour As String, ByVal Libel As String) As Integer
    End Function
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="RechercheCIM10_Bcb")> Function RechercheCIM10_Bcb(ByVal CIM10 As String, ByVal Var As String) As Integer
    End Function

    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="RechercheMedDCParPas_Bcb")> Function RechercheMedDCParPas_Bcb(ByVal Chaine As String, ByVal Var As String, ByVal Var2 As String, ByVal Nb As Integer) As Integer
    End Function

    '=================== ALLERGIE =======================
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="ControleAllergiesHtml_Bcb")> Function ControleAllergiesHtml_Bcb(ByVal Tab_AMM As String, ByVal Tab_Excipient As String, ByVal Tab_EEN As String, ByVal Tab_CIP As String, ByVal Filename As String, ByVal FileCSS As String) As Integer
    End Function
    ''' <summary>
    ''' Unlike ControleAllergiesHtml_Bcb above, it has no Tab_EEN argument and takes a Tab_Result
    ''' string where the Html form takes its two file names. The argument lists of the two imports
    ''' therefore cannot be swapped.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="ControleAllergies_Bcb")> Function ControleAllergies_Bcb(ByVal Tab_AMM As String, ByVal Tab_Excipient As String, ByVal Tab_CIP As String, ByVal Tab_Result As String) As Integer
    End Function

    '=================== INTERACTION MEDICAMENTEUSE=======================
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="ContreIndicationsProfil3_Bcb")> Function ContreIndicationsProfil3_Bcb(ByVal Tab_CI As String, ByVal Tab_QualifCI As String, ByVal Tab_OriginCI As String, ByVal Tab_CIP As String, ByVal Tab_CritBio As String, ByVal Tab_Result As String, ByVal Age As Integer, ByVal Poids As Integer, ByVal Grossesse As Integer, ByVal Allaitement As Integer, ByVal Sexe As String) As Integer
    End Function

    ''' <summary>
    ''' Compared with ContreIndicationsProfil3_Bcb, Tab_Result is dropped, and FileName, FileCSS and
    ''' TypeDemande are appended after Sexe. Age through Allaitement keep their Integer types and
    ''' their places right after Tab_CritBio.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="ContreIndicationsProfil3Html_Bcb")> Function ContreIndicationsProfil3Html_Bcb(ByVal Tab_CI As String, ByVal Tab_QualifCI As String, ByVal Tab_OriginCI As String, ByVal Tab_CIP As String, ByVal Tab_CritBio As String, ByVal Age As Integer, ByVal Poids As Integer, ByVal Grossesse As Integer, ByVal Allaitement As Integer, ByVal Sexe As String, ByVal FileName As String, ByVal FileCSS As String, ByVal TypeDemande As String) As Integer
    End Function
    ''' <summary>
    ''' Here Age, Poids, Grossesse and Allaitement are all Strings, and there is no Tab_CritBio.
    ''' Values prepared for the Profil3 imports must be turned into text, and that argument left
    ''' out, when calling this one.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="ContreIndicationsProfil2Html_Bcb")> Function ContreIndicationsProfil2Html_Bcb(ByVal Tab_CI As String, ByVal Tab_QualifCI As String, ByVal Tab_OriginCI As String, ByVal Tab_CIP As String, ByVal Age As String, ByVal Poids As String, ByVal Grossesse As String, ByVal Allaitement As String, ByVal Sexe As String, ByVal FileName As String, ByVal FileCSS As String, ByVal TypeDemande As String) As Integer
    End Function

    ''' <summary>
    ''' Grossesse is an Integer but Allaitement is a String in this import, unlike the Integer pair in
    ''' the Profil3 imports. Arguments must be given in these types.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="Interactions2_Bcb")> Function Interactions2_Bcb(ByVal Tab_CIP As String, ByVal Tab_CI As String, ByVal Tab_QualifCI As String, ByVal Tab_Interaction As String, ByVal Age As Integer, ByVal Poids As Integer, ByVal Grossesse As Integer, ByVal Allaitement As String, ByVal Sexe As String) As Integer
    End Function

    ' ================== DOUBLONS =====================
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="IPCControle_Bcb")> Function IPCControle_Bcb(ByVal Tab_CIP As String, ByVal Tab_Resultat As String) As Integer
    End Function
    ''' <summary>
    ''' Takes the same Tab_CIP as IPCControle_Bcb but replaces Tab_Resultat with a file name and a
    ''' CSS file name. SurdosageHtml_Bcb has the identical shape.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="IPCControleHtml_Bcb")> Function IPCControleHtml_Bcb(ByVal Tab_CIP As String, ByVal FileName As String, ByVal FileCSS As String) As Integer
    End Function

    '' =======================RECCOMANDATION MEDECIN (NUTRITION)=======================
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="Recommandations_Bcb")> Function Recommandations_Bcb(ByVal CIP As String, ByVal RecoMedecin As String, ByVal RecoPatient As String, ByVal Mode As Integer) As Integer
    End Function
    '' =======================SURDOSAGE=======================
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="Surdosage_Bcb")> Function Surdosage_Bcb(ByVal Tab_CIP As String, ByVal Tab_Resultat As String) As Integer
    End Function

    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="SurdosageHtml_Bcb")> Function SurdosageHtml_Bcb(ByVal Tab_CIP As String, ByVal FileName As String, ByVal FileCSS As String) As Integer
    End Function
    ''' <summary>
    ''' Has the same Tab_CIP and Tab_Resultat parameters as Surdosage_Bcb and IPCControle_Bcb, so
    ''' only EntryPoint tells these three apart.
    ''' </summary>
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="Surdosage2_Bcb")> Function Surdosage2_Bcb(ByVal Tab_CIP As String, ByVal Tab_Resultat As String) As Integer
    End Function

    ''=================== PRESENTATION =======================

    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="InformationProduit_Bcb")> Function InformationProduit_Bcb(ByVal Tab_CIP As String, ByVal Tab_Resultat As String) As Integer
    End Function

    '=================== OPTIMISATION DE POSOLOGIE=======================
    <DllImport("bcb32.dll", CharSet:=CharSet.Ansi, EntryPoint:="Optimisation_Bcb")> Function Optimisation_Bcb(ByVal Tab_CIP As String, ByVal Nb_Boite As Integer, ByVal Code_UP As Integer, ByVal Nombre_UP As Single, ByVal Tableau_Optimisation As String, ByVal Maximum As Integer) As Integer
    End Function

    '=============== TYPE POSOLOGIE ==============
    Public Class Type_Posologie
        ''' <summary>
        ''' Every field is a String whatever it represents, so quantities, durations and codes stay
        ''' as text until a caller converts them. Besides the property setters, the constructor is
        ''' the only place that assigns them.
        ''' </summary>
        Private _Quantite1 As String
        Private _Quantite2 As String
        Private _Code_Unite_De_Prise As String
        Private _Code_Unite_De_Prise2 As String
        Private _P_Kg As String
        Private _Adequation_UP1_UP2 As String
        Private _Combien1 As String
        Private _Combien2 As String
        Private _Tous_Les As String
        Private _Code_Duree1 As String
        Private _Code_Moment As String
        Private _Pendant1 As String
        Private _Pendant2 As String
        Private _Code_Duree2 As String
        Private _Maximum As String
        Private _Maximum_Pds As String
        Private _Code_Duree3 As String
        Private _Code_Prise1 As String
        Private _Code_Prise2 As String
        Private _Nombre_Unites As String
        Private _Code_Posologie As String
        Private _Code_CIP As String
        Private _Terrain As String
        Private _Code_Par As String
        Private _Commentaire As String
        ''' <summary>
        ''' Declared without an As clause, this and every other property in the class is typed
        ''' Object. Get returns the String field boxed as Object, and Set converts whatever it
        ''' receives to String on assignment: setting 3 stores "3", and Nothing stays Nothing.
        ''' </summary>
        Public Property Quantite1
            Get
                Return _Quantite1
            End Get
            Set(value)
                _Quantite1 = value
            End Set
        End Property
        Public Property Quantite2
            Get
                Return _Quantite2
            End Get
            Set(value)
                _Quantite2 = value
            End Set
        End Property
        Public Property Code_Unite_De_Prise
            Get
                Return _Code_Unite_De_Prise
            End Get
            Set(value)
                _Code_Unite_De_Prise = value
            End Set
        End Property
        Public Property Code_Unite_De_Prise2
            Get
                Return _Code_Unite_De_Prise2
            End Get
            Set(value)
                _Code_Unite_De_Prise2 = value
            End Set
        End Property
        Public Property P_Kg
            Get
                Return _P_Kg
            End Get
            Set(value)
                _P_Kg = value
            End Set
        End Property
        Public Property Adequation_UP1_UP2
            Get
                Return _Adequation_UP1_UP2
            End Get
            Set(value)
                _Adequation_UP1_UP2 = value
            End Set
        End Property
        Public Property Combien1
            Get
                Return _Combien1
            End Get
            Set(value)
                _Combien1 = value
            End Set
        End Property
        Public Property Combien2
            Get
                Return _Combien2
            End Get
            Set(value)
                _Combien2 = value
            End Set
        End Property
        Public Property Tous_Les
            Get
                Return _Tous_Les
            End Get
            Set(value)
                _Tous_Les = value
            End Set
        End Property
        Public Property Code_Duree1
            Get
                Return _Code_Duree1
            End Get
            Set(value)
                _Code_Duree1 = value
            End Set
        End Property
        Public Property Code_Moment
            Get
                Return _Code_Moment
            End Get
            Set(value)
                _Code_Moment = value
            End Set
        End Property
        Public Property Pendant1
            Get
                Return _Pendant1
            End Get
            Set(value)
                _Pendant1 = value
            End Set
        End Property
        Public Property Pendant2
            Get
                Return _Pendant2
            End Get
            Set(value)
                _Pendant2 = value
            End Set
        End Property
        Public Property Code_Duree2
            Get
                Return _Code_Duree2
            End Get
            Set(value)
                _Code_Duree2 = value
            End Set
        End Property
        Public Property Maximum
            Get
                Return _Maximum
            End Get
            Set(value)
                _Maximum = value
            End Set
        End Property
        Public Property Maximum_Pds
            Get
                Return _Maximum_Pds
            End Get
            Set(value)
                _Maximum_Pds = value
            End Set
        End Property
        Public Property Code_Duree3
            Get
                Return _Code_Duree3
            End Get
            Set(value)
                _Code_Duree3 = value
            End Set
        End Property
        Public Property Code_Prise1
            Get
                Return _Code_Prise1
            End Get
            Set(value)
                _Code_Prise1 = value
            End Set
        End Property
        Public Property Code_Prise2
            Get
                Return _Code_Prise2
            End Get
            Set(value)
                _Code_Prise2 = value
            End Set
        End Property
        ''' <summary>
        ''' Code_CIP is text, like the CIP parameters of the imports above. Passing the property's
        ''' Object value to one of them goes through the same implicit conversion back to String.
        ''' </summary>
        Public Property Code_CIP
            Get
                Return _Code_CIP
            End Get
            Set(value)
                _Code_CIP = value
            End Set
        End Property

        Public Property Terrain
            Get
                Return _Terrain
            End Get
            Set(value)
                _Terrain = value
            End Set
        End Property
        Public Property Code_Par
            Get
                Return _Code_Par
            End Get
            Set(value)
                _Code_Par = value
            End Set
        End Property
        Public Property Commentaire
            Get
                Return _Commentaire
            End Get
            Set(value)
                _Commentaire = value
            End Set
        End Property

        ''' <summary>
        ''' Takes all 25 values positionally as Strings, in the same order as the fields above.
        ''' Because this is the only constructor, no instance can be created without supplying every
        ''' one; Nothing can be passed for values that are not known.
        ''' </summary>
        Public Sub New(ByVal Quantite1 As String, ByVal Quantite2 As String, ByVal Code_Unite_De_Prise As String, ByVal Code_Unite_De_Prise2 As String, ByVal P_Kg As String, ByVal Adequation_UP1_UP2 As String, ByVal Combien1 As String, ByVal Combien2 As String, ByVal Tous_Les As String, ByVal Code_Duree1 As String, ByVal Code_Moment As String, ByVal Pendant1 As String, ByVal Pendant2 As String, ByVal Code_Duree2 As String, ByVal Maximum As String, ByVal Maximum_Pds As String, ByVal Code_Duree3 As String, ByVal Code_Prise1 As String, ByVal Code_Prise2 As String, ByVal Nombre_Unites As String, ByVal Code_Posologie As String, ByVal Code_CIP As String, ByVal Terrain As String, ByVal Code_Par As String, ByVal Commentaire As String)
            ' Each parameter has the same name as a property, and the parameter shadows it inside
            ' this Sub. The leading underscore is what makes these lines write the fields; without
            ' it, each parameter would be assigned to itself.
            _Quantite1 = Quantite1
            _Quantite2 = Quantite2
            _Code_Unite_De_Prise = Code_Unite_De_Prise
            _Code_Unite_De_Prise2 = Code_Unite_De_Prise2
            _P_Kg = P_Kg
            _Adequation_UP1_UP2 = Adequation_UP1_UP2
            _Combien1 = Combien1
            _Combien2 = Combien2
            _Tous_Les = Tous_Les
            _Code_Duree1 = Code_Duree1
            _Code_Moment = Code_Moment
            _Pendant1 = Pendant1
            _Pendant2 = Pendant2
            _Code_Duree2 = Code_Duree2
            _Maximum = Maximum
            _Maximum_Pds = Maximum_Pds
            _Code_Duree3 = Code_Duree3
            _Code_Prise1 = Code_Prise1
            _Code_Prise2 = Code_Prise2
            _Nombre_Unites = Nombre_Unites
            _Code_Posologie = Code_Posologie
            _Code_CIP = Code_CIP
            _Terrain = Terrain
            _Code_Par = Code_Par
            _Commentaire = Commentaire

        End Sub
    End Class

    '=============== TYPE POSOLOGIE DEROGATOIRE (PosoDec) ==============
    Public Class Type_PosoDec
        ''' <summary>
        ''' Holds two parallel sets of values, one per UP1 and UP2 suffix, all as Strings. Nothing
        ''' here computes or cross-checks them, so the two sets agree only as far as the caller
        ''' fills them consistently.
        ''' </summary>
        Private _Qte1UP1 As String
        Private _Qte2UP1 As String
        Private _MaxUP1 As String
        Private _Qte1UP2 As String
        Private _Qte2UP2 As String
        Private _MaxUP2 As String
        Private _UtilUP1 As String
        Private _UtilUP2 As String
        Private _NbUP1 As String
        Private _NbUP2 As String
        Private _Code_UP1 As String
        Private _Code_UP2 As String
        Private _PosologieUP1 As String
        Private _PosologieUP2 As String
        Private _Commentaire As String
        Private _Nombre_UnitesUP1 As String '(Nombre de boites de prise)
        Private _Nombre_UnitesUP2 As String
        ''' <summary>
        ''' Typed Object for the same reason as Type_Posologie's properties, so a number assigned
        ''' here is kept as its string form.
        ''' </summary>
        Public Property Qte1UP1
            Get
                Return _Qte1UP1
            End Get
            Set(value)
                _Qte1UP1 = value
            End Set
        End Property
        Public Property Qte2UP1
            Get
                Return _Qte2UP1
            End Get
            Set(value)
                _Qte2UP1 = value
            End Set
        End Property
        Public Property MaxUP1
            Get
                Return _MaxUP1
            End Get
            Set(value)
                _MaxUP1 = value
            End Set
        End Property

        Public Property Qte1UP2
            Get
                Return _Qte1UP2
            End Get
            Set(value)
                _Qte1UP2 = value
            End Set
        End Property
        Public Property Qte2UP2
            Get
                Return _Qte2UP2
            End Get
            Set(value)
                _Qte2UP2 = value
            End Set
        End Property
        Public Property MaxUP2
            Get
                Return _MaxUP2
            End Get
            Set(value)
                _MaxUP2 = value
            End Set
        End Property

        Public Property UtilUP1
            Get
                Return _UtilUP1
            End Get
            Set(value)
                _UtilUP1 = value
            End Set
        End Property
        Public Property UtilUP2
            Get
                Return _UtilUP2
            End Get
            Set(value)
                _UtilUP2 = value
            End Set
        End Property

        Public Property NbUP1
            Get
                Return _NbUP1
            End Get
            Set(value)
                _NbUP1 = value
            End Set
        End Property
        Public Property NbUP2
            Get
                Return _NbUP2
            End Get
            Set(value)
                _NbUP2 = value
            End Set
        End Property
        Public Property Code_UP1
            Get
                Return _Code_UP1
            End Get
            Set(value)
                _Code_UP1 = value
            End Set
        End Property
        Public Property Code_UP2
            Get
                Return _Code_UP2
            End Get
            Set(value)
                _Code_UP2 = value
            End Set
        End Property
        Public Property PosologieUP1
            Get
                Return _PosologieUP1
            End Get
            Set(value)
                _PosologieUP1 = value
            End Set
        End Property
        Public Property PosologieUP2
            Get
                Return _PosologieUP2
            End Get
            Set(value)
                _PosologieUP2 = value
            End Set
        End Property
        Public Property Commentaire
            Get
                Return _Commentaire
            End Get
            Set(value)
                _Commentaire = value
            End Set
        End Property

        Public Property Nombre_UnitesUP1
            Get
                Return _Nombre_UnitesUP1
            End Get
            Set(value)
                _Nombre_UnitesUP1 = value
            End Set
        End Property
        Public Property Nombre_UnitesUP2
            Get
                Return _Nombre_UnitesUP2
            End Get
            Set(value)
                _Nombre_UnitesUP2 = value
            End Set
        End Property

        ''' <summary>
        ''' Takes 17 Strings in field order. The second parameter is spelled Qt2UP1 yet fills
        ''' Qte2UP1, so a call using named arguments must write Qt2UP1:= for it.
        ''' </summary>
        Public Sub New(ByVal Qte1UP1 As String, ByVal Qt2UP1 As String, ByVal MaxUP1 As String, ByVal Qte1UP2 As String, ByVal Qte2UP2 As String, ByVal MaxUP2 As String, ByVal UtilUP1 As String, ByVal UtilUP2 As String, ByVal NbUP1 As String, ByVal NbUP2 As String, ByVal Code_UP1 As String, ByVal Code_UP2 As String, ByVal PosologieUP1 As String, ByVal PosologieUP2 As String, ByVal Commentaire As String, ByVal Nombre_UnitesUP1 As String, ByVal Nombre_UnitesUP2 As String)
            ' As in Type_Posologie, the underscores make these lines write the fields, because the
            ' parameters shadow the properties of the same name.
            _Qte1UP1 = Qte1UP1
            _Qte2UP1 = Qt2UP1
            _MaxUP1 = MaxUP1
            _Qte1UP2 = Qte1UP2
            _Qte2UP2 = Qte2UP2
            _MaxUP2 = MaxUP2
            _UtilUP1 = UtilUP1
            _UtilUP2 = UtilUP2
            _NbUP1 = NbUP1
            _NbUP2 = NbUP2
            _Code_UP1 = Code_UP1
            _Code_UP2 = Code_UP2
            _PosologieUP1 = PosologieUP1
            _PosologieUP2 = PosologieUP2
            _Commentaire = Commentaire
            _Nombre_UnitesUP1 = Nombre_UnitesUP1
            _Nombre_UnitesUP2 = Nombre_UnitesUP2

        End Sub
    End Class
End Module
