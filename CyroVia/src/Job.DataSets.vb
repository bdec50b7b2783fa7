' Builds lookup tables of products, allergens, indications, molecules and common-name groups for
' search screens, and prices a prescription line. The first four functions branch on LaBaseHAS.
' The Vidal Expert branch queries services obtained from vp. The BCB branch calls a BCB32 routine,
' reads that routine's result back from the system clipboard as text, splits it into lines on
' carriage return and splits each line into fields on "@". GetPrescriptionLinePrice and
' GetPackNbPills always go through PackService, and the price also depends on the class's Duree
' and ProductID values.
Imports System.Linq

Imports DorroRo.Domain
Imports DorroRo.Services
Imports Microsoft.VisualBasic.Interaction
Imports System.Runtime.InteropServices

Partial Public Class Job

    ''' <summary>
    ''' Has two modes. With an empty RechercheByName it lists the allergy-relevant substances of one
    ''' product: ProductId is used for Vidal and BCBCIP13 for BCB. With a name it lists matching
    ''' products that carry allergy data, together with a count.
    ''' </summary>
    Public Function GetPRODUIT_For_AllergieDataset(RechercheByName As String, ProductId As Integer, BCBCIP13 As String) As DataTable

        Dim compositionType As DorroRo.Domain.SubstanceType
        Dim ListP As DorroRo.Domain.PackList
        Dim Pint, NbComposition As Integer
        Dim List As DorroRo.Domain.ItemCompositionsCoupleList
        Dim iComposition, CountAllergie As Integer

        Dim Allergie As DorroRo.Domain.ItemCompositionsCoupleList
        Dim CountAll As Integer
        Dim rv As Long
        Dim D As String()
        Dim mem, CopyPressepapier As String
        Dim DTCopyPressepapier As DataTable
        Dim CIP13, Nom, AUTCNK, QTE, ELEMENT_PHARMA, ALLERGENE As String
        Dim NBRE_ELE_PHARMA As Integer
        Dim DELIM As String()
        Dim Allergene_BCB, Excipient_BCB As String()
        Dim L9, L8, L6 As Integer
        Dim Ligne_BCB As String

        Dim CodeIndex, InsertTextToRTF As String
        Dim DT As DataTable
        Dim Tab_Ligne() As String, Ligne As String
        Dim CurColumn, SMessage, NomCible As String
        Dim NumChamp As Integer, NumChampAllerg As Integer
        Dim Tab_Allerg() As String, Tab_Ingred() As String
        Dim Delim_Allergie As String
        Dim IndexAllerg As Integer
        Dim CodeAllergieVidal As String
        Dim CodeAllergie As String
        Dim NomAllergie As String
        Dim LibelleAlerg As String
        Dim Tab_Alerg() As String, NbreEnregAlerg As Integer


        ' Columns are only added inside the matching Case, so if LaBaseHAS is neither base the
        ' caller gets a table with no columns and no rows.
        DT = New DataTable

SELECT_CASE_Like:
        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert

                If RechercheByName = "" Then
                    Dim categories As New List(Of SubstanceType)()
                    categories.Add(SubstanceType.SUBSTANCETYPE_EXCIPIENT)
                    categories.Add(SubstanceType.SUBSTANCETYPE_ACTIVE_PRINCIPLE)
                    categories.Add(SubstanceType.SUBSTANCETYPE_ACTIVE_EXCIPIENT)

                    DT.Columns.Add("Id")
                    DT.Columns.Add("Nom")
                    DT.Columns.Add("Allergie")

                    ' Every composition of every couple is walked, so a flagged molecule that
                    ' appears in several couples is added once per occurrence.
                    Allergie = vp.GetService(Of CompositionService)().SearchCompositionsByProduct(ProductId, categories)
                    For CountAll = 0 To Allergie.Count - 1

                        Dim CoupleCompo = Allergie(CountAll)
                        For NbComposition = 0 To CoupleCompo.Compositions.Count - 1

                            If CoupleCompo.Compositions(NbComposition).Molecule.AllergyAlert = True Then
                                DT.Rows.Add(CoupleCompo.Compositions(NbComposition).Molecule.Id, CoupleCompo.Compositions(NbComposition).Molecule.Name, CoupleCompo.Compositions(NbComposition).Molecule.AllergyAlert)
                            End If

                        Next

                    Next

                Else

                    Dim categories As New List(Of SubstanceType)()
                    categories.Add(SubstanceType.SUBSTANCETYPE_EXCIPIENT)
                    categories.Add(SubstanceType.SUBSTANCETYPE_ACTIVE_PRINCIPLE)
                    categories.Add(SubstanceType.SUBSTANCETYPE_ACTIVE_EXCIPIENT)

                    DT.Columns.Add("Id")
                    DT.Columns.Add("Nom")
                    DT.Columns.Add("Nb")


                    ' The service results are filtered again with StartsWith, which is
                    ' case-sensitive, so only packs whose name begins with the exact search text
                    ' are kept.
                    ListP = vp.GetService(Of PackService)().SearchByName(RechercheByName)
                    For Pint = 0 To ListP.Count - 1

                        Dim PackV = ListP(Pint)
                        If PackV.Name.StartsWith(RechercheByName) Then
                            List = vp.GetService(Of CompositionService)().SearchCompositionsByProduct(PackV.ProductId, categories)
                            Dim countNB As Integer = 0
                            If List.Count <> 0 Then
                                ' Only the first couple is counted here, whereas the empty-name
                                ' branch walks all couples. For example, three flagged molecules
                                ' give Nb "(3)". Products with no flagged molecule produce no row.
                                Dim CoupleCompo = List(0)
                                For iComposition = 0 To CoupleCompo.Compositions.Count - 1
                                    If CoupleCompo.Compositions(iComposition).Molecule.AllergyAlert = True Then
                                        countNB = countNB + 1
                                    End If

                                Next
                                If countNB > 0 Then DT.Rows.Add(PackV.ProductId, PackV.Name, "(" & countNB.ToString & ")")
                            End If
                        End If
                    Next
                End If


            Case BaseHAS.BaseBCB

                DT.Columns.Add("Id")
                DT.Columns.Add("Nom")
                DT.Columns.Add("Allergie")

                If RechercheByName <> "" Then
SELECT_CASE_Like_Recherche_Nom_BCB:
                    NumChampAllerg = 0
                    NumChamp = 1

                    ' A negative rv clears the text so that whatever was already on the clipboard
                    ' is not parsed as results. In each line, field 0 is taken as the product code
                    ' and field 1 as its name.
                    rv = BCB32.RechercheProduitParPas_Bcb(RechercheByName, "", 1, "", 100)
SELECT_CASE_New_Enreg_Allerg_BCB:
                    CopyPressepapier = My.Computer.Clipboard.GetText
                    If rv < 0 Then CopyPressepapier = ""
                    D = CopyPressepapier.Split(Chr(13))
                    For Each mem In D
                        ' Lines without an "@", such as an empty trailing segment, have a single
                        ' field and are skipped.
                        Tab_Ligne = mem.Split("@")
                        If Tab_Ligne.Length > 1 Then
                            SMessage = Tab_Ligne.GetValue(NumChampAllerg)
                            NomCible = Tab_Ligne.GetValue(NumChamp)

                            ' Splitting on Chr(13) leaves the Chr(10) of a CR/LF pair at the start
                            ' of the next segment, so both characters are stripped before the code
                            ' is passed back to BCB32.
                            SMessage = SMessage.Replace(Chr(10), "")
                            SMessage = SMessage.Replace(Chr(13), "")
                            ' This call replaces the clipboard contents, but the loop is
                            ' unaffected because it iterates over D, which was split before the
                            ' loop started.
                            rv = BCB32.ProduitPA_Bcb(SMessage, "", "", "")
                            If rv >= 0 Then
SELECT_CASE_Allerg_Ingred_BCB:
                                CopyPressepapier = My.Computer.Clipboard.GetText
                                Tab_Ligne = CopyPressepapier.Split(Chr(13))
                                ' Counts are segment counts, not flag checks. If the
                                ' active-principle text splits into 3 segments and the excipient
                                ' text into 2, CountAll is 2 + 2 = 4. If the excipient call fails,
                                ' only the first part counts.
                                CountAll = Tab_Ligne.Length - 1

                                rv = BCB32.ProduitExcipient_Bcb(SMessage, "")
                                If rv >= 0 Then
                                    CopyPressepapier = My.Computer.Clipboard.GetText
                                    Tab_Ligne = CopyPressepapier.Split(Chr(13))
                                    CountAll = CountAll + Tab_Ligne.Length
                                End If

                                If CountAll > 0 Then
                                    DT.Rows.Add(SMessage, NomCible, CountAll)
                                End If
                            End If
                        End If
                    Next

                Else

                    ' Without a name, the allergens of the single product identified by BCBCIP13
                    ' are collected, first from its active principles and then from its
                    ' excipients.
                    rv = BCB32.ProduitPA_Bcb(BCBCIP13, "", "", "")
                    If rv >= 0 Then


                        CopyPressepapier = My.Computer.Clipboard.GetText
                        D = CopyPressepapier.Split(Chr(13))

                        ' Pint counts lines so that the first segment of the active-principle
                        ' output is never turned into a row.
                        Pint = 0
                        For Each Ligne_BCB In D

                            Pint = Pint + 1
                            If Pint > 1 Then
                                Allergene_BCB = Ligne_BCB.Split("@")
                                ALLERGENE = Allergene_BCB.GetValue(0)
                                Try
                                    ' Only lines whose field 0 converts to 0 are kept, with field
                                    ' 1 as Id and field 3 as name. A non-numeric field 0 or a line
                                    ' with too few fields throws, and the empty Catch silently
                                    ' skips that line.
                                    If CInt(ALLERGENE) = 0 Then
                                        ALLERGENE = Allergene_BCB.GetValue(3)
                                        DT.Rows.Add(Allergene_BCB.GetValue(1), ALLERGENE, "1")
                                    End If
                                Catch ex As Exception
                                End Try
                            End If
                        Next

                        rv = BCB32.ProduitExcipient_Bcb(BCBCIP13, "")
                        If rv >= 0 Then
                            CopyPressepapier = My.Computer.Clipboard.GetText
                            D = CopyPressepapier.Split(Chr(13))

                            For Each Ligne_BCB In D
                                Allergene_BCB = Ligne_BCB.Split("@")
                                If Allergene_BCB.Length > 1 Then
                                    CodeIndex = Allergene_BCB.GetValue(0)
                                    ALLERGENE = Allergene_BCB.GetValue(2)
                                    ' Excipient lines use field 2 for the name instead of field 3,
                                    ' and are kept only when field 0 converts to 0. This
                                    ' conversion is not inside a Try.
                                    If CInt(CodeIndex) = 0 Then
                                        DT.Rows.Add(Allergene_BCB.GetValue(1), ALLERGENE, "1")
                                    End If
                                End If
                            Next
                        End If
                    End If

                End If

        End Select

        Return DT


    End Function

    ''' <summary>
    ''' Returns Id/Nom pairs of indications or pathologies whose name matches RechercheByName.
    ''' </summary>
    Public Function GetIndicationDataSet(RechercheByName As String) As DataTable
        Dim DT As New DataTable
        Dim NumEnreg As Integer
        Dim CurColumn As String
        Dim indications As DorroRo.Domain.IndicationList
        Dim D() As String, SDir As String
        Dim rv As Integer

        DT.Columns.Add("Id")
        DT.Columns.Add("Nom")


SELECT_CASE_Like:
        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert

                indications = vp.GetService(Of IndicationService)().SearchByName(RechercheByName)
                For NumEnreg = 0 To indications.Count - 1
                    Dim indication = indications(NumEnreg)
                    DT.Rows.Add(indication.Id, indication.Name)
                Next


            Case BaseHAS.BaseBCB

                Dim rvStr, Ligne As String
                Dim DELIM() As String
                Dim Cpt As Integer
                Dim CodeIndex As String
                ' As in the other BCB searches, the result text is taken from the clipboard, and a
                ' negative rv turns it into an empty list.
                rv = BCB32.RechercheDicoPathoParPas_Bcb(RechercheByName, "", "", 200)
                rvStr = My.Computer.Clipboard.GetText
                If rv < 0 Then rvStr = ""
                D = rvStr.Split(Chr(13))
                For Cpt = 0 To D.Length - 1
                    Ligne = D(Cpt)
                    ' Line feeds, carriage returns and tabs are removed so that field 0 compares
                    ' cleanly against "0", "1" and "2".
                    Ligne = Ligne.Replace(Chr(10), "")
                    Ligne = Ligne.Replace(Chr(13), "")
                    Ligne = Ligne.Replace(Chr(9), "")
                    DELIM = Ligne.Split("@")
                    If DELIM.Length > 1 Then
                        CodeIndex = Trim(DELIM.GetValue(0).ToString)
                        ' The code in field 0 is folded into the Id as a leading digit: 0 becomes
                        ' "1", 1 becomes "3" and 2 becomes "2". For example, "1@457@…" yields Id
                        ' "3457". Lines with any other code are dropped.
                        If CodeIndex = "0" Then
                            DT.Rows.Add("1" & DELIM.GetValue(1), DELIM.GetValue(2))
                        ElseIf CodeIndex = "1" Then
                            DT.Rows.Add("3" & DELIM.GetValue(1), DELIM.GetValue(2))
                        ElseIf CodeIndex = "2" Then
                            DT.Rows.Add("2" & DELIM.GetValue(1), DELIM.GetValue(2))
                        End If
                    End If

                Next
        End Select

        Return DT

    End Function

    ''' <summary>
    ''' Lists molecules matching RechercheByName with an Allergie column. Vidal fills that column
    ''' from AllergyAlert and only searches secured molecules, while BCB always writes 0.
    ''' </summary>
    Public Function GetMoleculeDataSet(RechercheByName As String) As DataTable
        Dim D() As String, SDir As String
        Dim rv As Integer

        Dim DT As New DataTable
        Dim NumEnreg As Integer
        Dim CurColumn As String
        DT.Columns.Add("Id")
        DT.Columns.Add("Nom")
        DT.Columns.Add("Allergie")

SELECT_CASE_Like:
        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert

                Dim molecules As DorroRo.Domain.MoleculeList
                molecules = vp.GetService(Of MoleculeService)().SearchOnlySecuredMoleculeByName(RechercheByName)
                For NumEnreg = 0 To molecules.Count - 1
                    Dim molecule = molecules(NumEnreg)
                    DT.Rows.Add(molecule.Id, molecule.Name, molecule.AllergyAlert)
                Next
            Case BaseHAS.BaseBCB

                Dim CopyPressepapier, mem, ID, Nom As String
                Dim DELIM() As String
                ' Unlike the other BCB searches, a failing rv skips parsing entirely rather than
                ' clearing the clipboard text, and the result is the same empty table.
                rv = BCB32.RecherchePAParPas_Bcb(RechercheByName, "", "", 22)
                If rv >= 0 Then
SELECT_CASE_RecherchePAParPas_Bcb_Liste:
                    CopyPressepapier = My.Computer.Clipboard.GetText
                    D = CopyPressepapier.Split(Chr(13))
                    For Each mem In D
                        DELIM = mem.Split("@")
                        If DELIM.Length > 1 Then
                            ID = DELIM.GetValue(0)
                            Nom = DELIM.GetValue(1)


                            ' Only the Id is stripped of CR/LF; the name from field 1 is stored as
                            ' received.
                            ID = ID.Replace(Chr(10), "")
                            ID = ID.Replace(Chr(13), "")

                            DT.Rows.Add(ID, Nom, 0)

                        End If
                    Next
                End If

        End Select

        Return DT

    End Function

    ''' <summary>
    ''' Lists common-name groups matching Name. The Prix, PrixDose, TxRemb and GENREF columns exist
    ''' for the caller's layout but are filled with empty strings by both bases.
    ''' </summary>
    Public Function GetDCIDataSet(Name As String) As DataTable
        Dim DT As New DataTable
        Dim NumEnreg As Integer
        Dim CurColumn As String
        Dim pattern As String

        Dim FG_Generique As Boolean = True
        Dim FG_SansGener As Boolean = True
        Dim FG_Name As Boolean = True
        Dim Msg As String
        Dim IdName As String = ""
        Dim CodeCIS As String = ""
        Dim Lib_Name As String = ""
        Dim CNK As String = ""

        DT.Columns.Add("Id")
        DT.Columns.Add("Nom")
        DT.Columns.Add("Prix")
        DT.Columns.Add("PrixDose")
        DT.Columns.Add("TxRemb")
        DT.Columns.Add("GENREF")

SELECT_CASE_Like:
        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert

                Dim commonNameGroups As DorroRo.Domain.CommonNameGroupList
                commonNameGroups = vp.GetService(Of CommonNameGroupService)().SearchByName(Name)
                For NumEnreg = 0 To commonNameGroups.Count - 1
                    Dim commonNameGroup = commonNameGroups(NumEnreg)
                    DT.Rows.Add(commonNameGroup.Id, commonNameGroup.Name, "", "", "", "")
                Next
            Case BaseHAS.BaseBCB

                Dim Code, DCI, Mem, CopyPressepapier As String, D() As String, DELIM() As String
                Dim rv As Integer

                ' Fields 0 and 1 of each clipboard line become Id and Nom, and a negative rv
                ' yields no rows.
                rv = BCB32.RechercheMedDCParPas_Bcb(Name, "", "", 100)
SELECT_CASE_New_Enreg_DCI_Liste:
                CopyPressepapier = My.Computer.Clipboard.GetText
                If rv < 0 Then CopyPressepapier = ""
                D = CopyPressepapier.Split(Chr(13))
                For Each Mem In D
                    DELIM = Mem.Split("@")
                    If DELIM.Length > 1 Then
                        DT.Rows.Add(DELIM.GetValue(0), DELIM.GetValue(1), "", "", "", "")
                    End If
                Next
        End Select

        Return DT

    End Function

    ''' <summary>
    ''' Returns the price of enough units of the first priced pack of ProductID to cover the
    ''' duration in Duree at the quantity derived from Prise, or 0 when no pack has a price.
    ''' </summary>
    Public Function GetPrescriptionLinePrice(Prise As String) As Single
        Dim CurJI, i As Integer
        Dim pp As DorroRo.Domain.Pack, FG_Price As Boolean
        Dim ListPack As DorroRo.Domain.PackList
        Dim PP_Prix_J As Single

        Dim quantities As Single

        ' A Duree starting with "J" holds a plain day count, so "J10" gives 10 days.
        If Left(Duree, 1) = "J" Then
            CurJI = Val(Mid(Duree, 2))
        Else
            ' Otherwise each of the first four characters is one hex digit, read in order as days,
            ' weeks (×7), months (×30) and years (×365). For example, "21" gives 2 + 1×7 = 9 days,
            ' and "A" gives 10 days. Characters beyond the fourth are ignored.
            For i = 1 To Duree.Length
                Select Case i
                    Case 1 'Jour 
                        CurJI += CInt(Val("&h" & Mid(Duree, i, 1)))
                    Case 2 'Semaine
                        CurJI += CInt(Val("&h" & Mid(Duree, i, 1)) * 7)
                    Case 3 'Mois
                        CurJI += CInt(Val("&h" & Mid(Duree, i, 1)) * 30)
                    Case 4 'An
                        CurJI += CInt(Val("&h" & Mid(Duree, i, 1)) * 365)
                End Select
            Next
        End If

        ' The CalculDoseJ result multiplied by the day count gives the total quantity to cover.
        PP_Prix_J = CalculDoseJ(Prise)

        ' ProductID here is the class's own value, not a parameter. A Nothing list yields price 0.
        ListPack = vp.GetService(Of PackService)().SearchByProductId(ProductID)
        If ListPack Is Nothing Then
            Return 0
        End If

        For Each pp In ListPack
            Dim PP_Dose As Single = 0
            ' Dose is a string that is converted implicitly to Single, and an empty Dose is
            ' treated as 1.
            If Not pp.Dose = "" Then
                PP_Dose = pp.Dose
            Else
                PP_Dose = 1
            End If
            'find the number of pill needed for 1 presentation 
            'usually there is only 1 presentation but who knows
            Dim PP_NbPillQuantity As Single = PP_Prix_J * CurJI
            ' Example: quantity 3 × 9 days = 27, and with dose 2 that gives 13.5 units.
            Dim PP_NbPill As Single = PP_NbPillQuantity / PP_Dose
            'convert PP_NbPill to integer 
            Dim iPP_NbPill As Integer = CInt(PP_NbPill)
            ' CInt rounds to nearest, with ties going to the even number, so this adds one only
            ' when it rounded down. For instance, 13.2 becomes 13 and then 14, while 13.5 already
            ' becomes 14. The result is always a ceiling.
            If PP_NbPill > iPP_NbPill Then iPP_NbPill = iPP_NbPill + 1
            ' A zero quantity is still charged as one unit.
            If iPP_NbPill = 0 Then iPP_NbPill = 1

            ' Packs whose PublicPrice compares equal to Nothing are skipped, and the first
            ' remaining pack decides the price. For example, 14 units × 2.5 gives 35.
            If Not pp.PublicPrice = Nothing Then
                quantities = iPP_NbPill * pp.PublicPrice
                'we found a presentation with a price go and exit
                Return quantities
            End If
        Next pp

        Return 0

    End Function

    ''' <summary>
    ''' The Select has only Case Else, so every base reads the Dose of the first pack found for
    ''' ProductId. It returns "1" when the list is Nothing or empty, and returns Dose as stored,
    ''' even when empty.
    ''' </summary>
    Public Function GetPackNbPills(ProductId) As String
        Dim pp As DorroRo.Domain.Pack
        Dim ListPack As DorroRo.Domain.PackList
        Dim NbPill As String

        Select Case LaBaseHAS

            Case Else

                ListPack = vp.GetService(Of PackService)().SearchByProductId(ProductId)
                If ListPack Is Nothing Then Return "1"

                For Each pp In ListPack
                    NbPill = pp.Dose
                    Return NbPill
                Next pp

        End Select
        Return "1"
    End Function

End Class
