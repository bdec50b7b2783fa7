' Checks a prescription against the patient's recorded conditions and profile, producing
' contraindication, precaution and allergy alerts from whichever drug base LaBaseHAS selects. Both
' functions follow the same path: they gather product and condition identifiers from the input
' collections, query either the DorroRo services obtained through vp or the BCB32 routines, and
' then turn each hit into a bullet line. Each hit is recorded three ways: added to the shared
' lesAlertes collection as an AlerteItem, flagged on the matching PrescriptionItem through its
' alerte field, and appended to the returned text. Both functions read the shared ThePatient
' state. The BCB branches exchange their input and output through the system clipboard, so its
' content is overwritten on every such call.
Imports System.Collections.ObjectModel
Imports System.Text

Imports DorroRo
Imports DorroRo.Domain
Imports DorroRo.Services

Partial Public Class Job


#Region "Alertes Précautions d'emploi et Contre Indications"

    ''' <summary>
    ''' Returns CRLF-separated alert lines for Mode "CI" (contraindications) or "PE" (precautions);
    ''' any other Mode yields no lines. A contraindication sets alerte to 1. A precaution sets it to
    ''' -1 only on items still at 0, so a 1 survives whichever mode runs first. Neither mode ever
    ''' resets a flag.
    ''' </summary>
    Function VerifCI_Or_Precaution(ByVal Lesproduits As Collection(Of PrescriptionItem), ByVal LesPathos As Collection(Of PathoItem), ByVal Mode As String) As String
        Dim listeAlertes As New List(Of String)
        Dim texte As New StringBuilder
        Dim i As Integer

        ' Only BaseVidalExpert and BaseBCB are handled; for any other LaBaseHAS value the function
        ' returns an empty string without touching the inputs.
        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert 'baseHASexpert

                ' Holds the ids of every prescription item, which are sent to both searches
                ' whatever the mode.
                Dim lesProduitsIDs As New List(Of Integer)
                Dim LesPathosIDs As New List(Of Integer)

                'parcourir tous les produits de la prescription
                For i = 0 To Lesproduits.Count - 1
                    'ajouter leur id à la liste
                    lesProduitsIDs.Add(Lesproduits.Item(i).ProductId)
                Next

                'parcourir toutes les patho
                For i = 0 To LesPathos.Count - 1
                    'ne pas prendre en compte les allergies
                    If LesPathos.Item(i).pathotype = ePathoType.pathologie Then
                        ' récupérer l'id CIM10 de la patho
                        Dim lescim10 As Cim10List = vp.GetService(Of Cim10Service).SearchByCode(CStr(LesPathos.Item(i).code))
                        ' Each condition code is searched separately and only the first result's
                        ' Id is kept. These lookups run before the Mode check, so they happen even
                        ' when Mode matches neither branch.
                        LesPathosIDs.Add(lescim10(0).Id)
                    End If
                Next

                Select Case Mode
                    Case "CI"
                        'test ci
                        Dim alerteCIcim10 = vp.GetService(Of ContraIndicationService).SearchContraIndicationCim10CoupleByIds(lesProduitsIDs, LesPathosIDs)
                        If Not (alerteCIcim10 Is Nothing) Then
                            For i = 0 To alerteCIcim10.Count - 1
                                Dim libellé As String = ""
                                Dim LeCouple As ContraIndicationCim10Couple = alerteCIcim10(i)

                                ' Type 1 is labelled absolute and 0 relative. Other values get no
                                ' label, which leaves a double space after the bullet.
                                Select Case LeCouple.Type
                                    Case 1
                                        libellé = "[absolue]"
                                    Case 0
                                        libellé = "[relative]"
                                    Case Else
                                        libellé = ""
                                End Select

                                ' For example, Type 1 gives " * [absolue] <condition> (<product>)
                                ' <contraindication>". It is stored untrimmed in listeAlertes but
                                ' trimmed to "* [absolue] ..." in the returned text.
                                Dim phrase As String = " * " + libellé + " " + LeCouple.Cim10.Name + " (" + LeCouple.Product.Name + ") " + LeCouple.ContraIndication.Name

                                'ajout de la ci
                                listeAlertes.Add(phrase)
                                ' Contraindication and precaution alerts are tagged 3 in the
                                ' shared lesAlertes list. The third argument joins the numeric
                                ' Type and the product name, e.g. "1 " followed by the product
                                ' name.
                                lesAlertes.Add(New AlerteItem(3, LeCouple.Cim10.Name, LeCouple.Type & " " & LeCouple.Product.Name))
                                texte.Append(phrase.Trim).Append(vbCrLf)

                                'on signale dans le datagrid
                                For Each l As PrescriptionItem In Lesproduits
                                    ' Every prescription line with this product id is flagged, so
                                    ' a product prescribed twice gets both lines marked.
                                    If l.ProductId = LeCouple.Product.Id Then
                                        l.alerte = 1
                                    End If

                                Next
                                LeCouple = Nothing
                            Next
                            ' The result set is disposed only after all couples have been read
                            ' into strings.
                            alerteCIcim10.Dispose()
                        End If

                        'test eppatient
                        Dim alerteCIEPP As ProductContraIndicationEppList = vp.GetService(Of ContraIndicationService).SearchByProductsIdsAndEpp(lesProduitsIDs, CDate(ThePatient.DateN), ThePatient.Poids, ThePatient.Allaitement, ThePatient.WeeksOfAmenorrhoea, ThePatient.Clairance, ThePatient.Gender)

                        If Not (alerteCIEPP Is Nothing) Then
                            'on teste toutes les ci
                            For i = 0 To alerteCIEPP.ContraIndicationEPPCoupleList.Count - 1
                                Dim libellé As String = ""
                                Dim LeCouple As ContraIndicationEPPCouple = alerteCIEPP.ContraIndicationEPPCoupleList(i)
                                'ajouter une puce
                                Select Case LeCouple.Type
                                    Case 1
                                        libellé = "[absolue]"
                                    Case 0
                                        libellé = "[relative]"
                                    Case Else
                                        libellé = ""
                                End Select

                                ' Unlike the CIM10 phrase, no condition name is included, hence
                                ' the two spaces before the product in parentheses.
                                Dim phrase As String = " * " + libellé + "  (" + LeCouple.Product.Name + ") " + LeCouple.ContraIndication.Name

                                'ajout de la ci
                                listeAlertes.Add(phrase)
                                ' The AlerteItem's second value is the contraindication name here,
                                ' because these couples carry no CIM10 condition.
                                lesAlertes.Add(New AlerteItem(3, LeCouple.ContraIndication.Name, LeCouple.Type & " " & LeCouple.Product.Name))
                                texte.Append(phrase.Trim).Append(vbCrLf)

                                For Each l As PrescriptionItem In Lesproduits
                                    If l.ProductId = LeCouple.Product.Id Then
                                        l.alerte = 1
                                    End If


                                Next
                                LeCouple = Nothing
                            Next
                            alerteCIEPP.Dispose()
                        End If
                    ' Precautions run the same two searches, CIM10 couples then patient profile,
                    ' but carry no absolute or relative label.
                    Case "PE"
                        'test precautions
                        Dim alertePE = vp.GetService(Of PrecautionService).SearchPrecautionCim10CoupleByIds(lesProduitsIDs, LesPathosIDs)
                        If Not alertePE Is Nothing Then
                            'on teste toutes les précautions
                            For i = 0 To alertePE.Count - 1


                                Dim LeCouple As PrecautionCim10Couple = alertePE(i)

                                Dim precaution As String

                                precaution = " * " + LeCouple.Cim10.Name + " (" + LeCouple.Product.Name + ") " + LeCouple.Precaution.Name

                                'ajout de la précaution
                                listeAlertes.Add(precaution)
                                ' The third AlerteItem value starts with a space instead of a type
                                ' number.
                                lesAlertes.Add(New AlerteItem(3, LeCouple.Cim10.Name, " " & LeCouple.Product.Name))
                                texte.Append(precaution.Trim).Append(vbCrLf)

                                For Each l As PrescriptionItem In Lesproduits
                                    ' The 0 check keeps a 1 set by a contraindication from being
                                    ' downgraded to -1.
                                    If l.ProductId = LeCouple.Product.Id AndAlso l.alerte = 0 Then
                                        l.alerte = -1
                                    End If
                                Next

                                LeCouple = Nothing
                            Next
                            alertePE.Dispose()
                        End If
                        'test eppatient
                        Dim alerteEPP = vp.GetService(Of PrecautionService).SearchByProductIdsAndEpp(lesProduitsIDs, CDate(ThePatient.DateN), ThePatient.Poids, ThePatient.Allaitement, ThePatient.WeeksOfAmenorrhoea, ThePatient.Clairance, ThePatient.Gender)

                        If Not alerteEPP Is Nothing Then
                            'on teste toutes les précautions
                            For i = 0 To alerteEPP.PrecautionEppCouples.Count - 1
                                Dim libellé As String = ""
                                Dim LeCouple As PrecautionEPPCouple = alerteEPP.PrecautionEppCouples(i)
                                'ajouter une puce
                                Dim precaution As String = " * " + LeCouple.Precaution.Name + "  (" + LeCouple.Product.Name + ") "

                                'ajout de la précaution
                                listeAlertes.Add(precaution)
                                ' The second AlerteItem value is the precaution name, because
                                ' profile couples have no condition.
                                lesAlertes.Add(New AlerteItem(3, LeCouple.Precaution.Name, " " & LeCouple.Product.Name))
                                texte.Append(precaution.Trim).Append(vbCrLf)

                                For Each l As PrescriptionItem In Lesproduits
                                    If l.ProductId = LeCouple.Product.Id AndAlso l.alerte = 0 Then
                                        l.alerte = -1
                                    End If

                                Next
                                LeCouple = Nothing
                            Next
                            alerteEPP.Dispose()
                        End If

                End Select


            ' The BCB branch builds "@"-separated strings instead of id lists.
            Case BaseHAS.BaseBCB 'BaseBCB
                Dim lesProduitsCIP As String = ""
                Dim lesPathosCodes As String = ""
                Dim TypePaspathos As String = ""
                Dim NumeroPaspathos As String = ""
                Dim TypeHepatoRenal As String = ""

                ' Called before ThePatientBCB is read in the BCB32 call below, which takes age in
                ' months, weight, weeks, breastfeeding and sex from it.
                Convert_PatientBCB()

                'parcourir tous les produits de la prescription
                For i = 0 To Lesproduits.Count - 1
                    'ajouter leur id à la liste
                    lesProduitsCIP = lesProduitsCIP & "@" & Lesproduits.Item(i).CIP13
                Next

                'parcourir toutes les patho
                For i = 0 To LesPathos.Count - 1
                    'ne pas prendre en compte les allergies
                    If LesPathos.Item(i).pathotype = ePathoType.pathologie Then
                        ' récupérer le code de la patho
                        lesPathosCodes = lesPathosCodes & "@" & LesPathos.Item(i).code
                        ' Each condition adds a type "3" and its index in LesPathos, so the three
                        ' strings stay aligned entry for entry. For example, pathologies at
                        ' indices 0 and 2 give codes "c0@c2", types "3@3" and numbers "0@2".
                        ' Allergy rows are skipped but still use up an index.
                        TypePaspathos = TypePaspathos & "@3"
                        NumeroPaspathos = NumeroPaspathos & "@" & i.ToString
                    End If
                Next

                ' With no products nothing is sent and the clipboard is left untouched. An empty
                ' condition list is still sent, as empty lines.
                If lesProduitsCIP = "" Then
                    Return ""
                End If

                ' Each string begins with a "@" from the loops, and Mid(...,2) drops it: "@A@B"
                ' becomes "A@B". On an empty string Mid returns "".
                lesProduitsCIP = Mid(lesProduitsCIP, 2)
                lesPathosCodes = Mid(lesPathosCodes, 2)
                TypePaspathos = Mid(TypePaspathos, 2)
                NumeroPaspathos = Mid(NumeroPaspathos, 2)

                ' hepatic values 1 and 2 map to "2@B" and "2@C"; any other value adds nothing.
                Select Case ThePatient.hepatic
                    Case 1
                        TypeHepatoRenal = "2@B"
                    Case 2
                        TypeHepatoRenal = "2@C"
                End Select

                ' Clearance is sent as a range with equal bounds. For example, 45 gives "1@45-45",
                ' or "2@B@@1@45-45" when hepatic is 1. A clearance of 0 or less is omitted.
                If ThePatient.Clairance > 0 Then
                    If TypeHepatoRenal = "" Then
                        TypeHepatoRenal = "1@" & ThePatient.Clairance.ToString & "-" & ThePatient.Clairance.ToString
                    Else
                        TypeHepatoRenal = TypeHepatoRenal & "@@1@" & ThePatient.Clairance.ToString & "-" & ThePatient.Clairance.ToString
                    End If
                End If

                ' Builds five CRLF-separated lines in a fixed order: condition codes, condition
                ' types, condition indices, CIP13 codes, then the hepatic and renal criteria.
                Dim lechaine = lesPathosCodes + vbCrLf + TypePaspathos + vbCrLf + NumeroPaspathos + vbCrLf + lesProduitsCIP + vbCrLf + TypeHepatoRenal

                ' The input goes on the clipboard instead of into arguments: the routine below
                ' receives empty strings for those parameters, and its results are read back from
                ' the clipboard afterwards.
                My.Computer.Clipboard.SetText(lechaine)

                Dim testbcb = My.Computer.Clipboard.GetText


                ' Any return of zero or more leads to the clipboard being read; a negative value
                ' skips it.
                Dim nbAlertes As Integer = BCB32.ContreIndicationsProfil3_Bcb("", "", "", "", "", "", ThePatientBCB.AgeMois, ThePatientBCB.Poids, ThePatientBCB.NbSA, ThePatientBCB.Allaitement, ThePatientBCB.SEXE)

                'entrée récup info complémentaires
                If nbAlertes >= 0 Then
                    Dim lesinfos() As String
                    ' Rows are split on CR only, so when rows end in CRLF each later row starts
                    ' with an LF. The Trim in the blank check treats such a row as blank.
                    lesinfos = My.Computer.Clipboard.GetText.Split(vbCr)
                    For Each laLigne As String In lesinfos
                        ' Reading stops at the first empty or blank row. Any rows after it are ignored.
                        If laLigne.Trim = "" Then
                            Exit For
                        End If
                        Dim lescode() As String
                        ' The fields used are: 0, the code that picks the label; 2, the CIP13
                        ' matched to prescription lines; 3, the text shown in parentheses; and 5,
                        ' the alert text.
                        lescode = laLigne.Split("@")

                        Dim leproduit As PrescriptionItem

                        ' "0" is a sentinel that remains only when field 0 is not a code accepted
                        ' for the current Mode, and such rows are dropped entirely.
                        Dim libelle As String = "0"
                        Select Case Mode
                            Case "CI"
                                ' In CI mode 1 is relative and 2 absolute, the reverse of the
                                ' other branch's Type numbering. Code 0 is accepted with no label,
                                ' and 9 is labelled breastfeeding or pregnancy.
                                Select Case lescode.GetValue(0)
                                    Case 0
                                        libelle = ""
                                    Case 1
                                        libelle = "[relative] "
                                    Case 2
                                        libelle = "[absolue] "
                                    Case 9
                                        libelle = "[allaitement - grossesse] " 'allaitement ou grossesse
                                End Select
                            Case "PE"
                                ' PE accepts only 3, 30 and 39, so a row coded 1 or 2 is ignored
                                ' in PE mode and a PE code is ignored in CI mode.
                                Select Case lescode.GetValue(0)
                                    Case 3
                                        libelle = "" 'précaution
                                    Case 30
                                        libelle = "[âge] " 'âge
                                    Case 39
                                        libelle = "[allaitement - grossesse] " 'allaitement ou grossesse
                                End Select
                        End Select

                        If libelle <> "0" Then
                            For Each leproduit In Lesproduits
                                ' The same flag rule applies as in the other branch: CI sets 1
                                ' unconditionally, and PE sets -1 only on unflagged lines.
                                If leproduit.CIP13 = lescode.GetValue(2) Then 'gestion du tableau
                                    If Mode = "PE" Then
                                        If leproduit.alerte = 0 Then
                                            leproduit.alerte = -1 'précaution
                                        End If
                                    Else
                                        leproduit.alerte = 1 'alerte
                                    End If
                                End If
                            Next
                            lesAlertes.Add(New AlerteItem(3, CStr(lescode.GetValue(5)), CStr(lescode.GetValue(3))))
                            ' For example, a CI row with code 2, product text P and alert text T
                            ' gives " * [absolue] T (P)". Labels carry their own trailing space,
                            ' so an unlabelled row reads " * T (P)".
                            Dim ci As String = " * " & libelle & lescode.GetValue(5) & " (" & lescode.GetValue(3) & ")"

                            listeAlertes.Add(ci)
                            texte.Append(ci.Trim).Append(vbCrLf)
                        End If
                    Next
                End If
        End Select

        ' Each alert takes one line, trimmed and CRLF-terminated. An empty string means no alert
        ' was found or the base was not handled.
        VerifCI_Or_Precaution = texte.ToString
    End Function
#End Region
#Region "Alertes Allergie"
    ''' <summary>
    ''' Returns allergy alert lines for the prescription and sets alerte to 1 on flagged items. Only
    ''' LesPathos entries of type allergie are considered, and these alerts are tagged 2 in
    ''' lesAlertes.
    ''' </summary>
    Function Verif_Allergies(ByVal Lesproduits As Collection(Of PrescriptionItem), ByVal LesPathos As Collection(Of PathoItem)) As String
        Dim listeAlertes As New List(Of String)
        Dim texte As New StringBuilder
        Dim i As Integer
        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert 'baseHASexpert
                Dim lesProduitsPID As New List(Of Integer)
                Dim LesProduitsDCID As New List(Of Integer)
                Dim LesPathosIDs As New List(Of Integer)

                Dim IDdci As Integer = -1

                'parcourir tous les produits de la prescription
                For i = 0 To Lesproduits.Count - 1
                    ' "P" items are queried both as products and through their DCI id. "D" items
                    ' carry a DCI id in ProductId and are queried only by DCI. Other DrugType
                    ' values are ignored.
                    Select Case Lesproduits.Item(i).DrugType
                        Case "P"
                            'ajouter leur id à la liste
                            lesProduitsPID.Add(Lesproduits.Item(i).ProductId)

                            'aller cherche le dci du produits
                            IDdci = GetProductDCI_Id(Lesproduits.Item(i).ProductId)

                            'ajouter le dci à la liste
                            If IDdci <> -1 Then
                                ' A DCI result of -1 adds nothing here, but the product is still
                                ' searched through lesProduitsPID.
                                LesProduitsDCID.Add(IDdci)
                            End If

                        Case "D"
                            LesProduitsDCID.Add(Lesproduits.Item(i).ProductId)
                    End Select
                Next

                'parcourir toutes les patho
                For i = 0 To LesPathos.Count - 1
                    'ne prendre en compte que les allergies
                    If LesPathos.Item(i).pathotype = ePathoType.allergie Then
                        ' Allergy codes are converted with CInt, so a non-numeric code throws at
                        ' this point.
                        LesPathosIDs.Add(CInt(LesPathos.Item(i).code))
                    End If
                Next


                ' The molecule search runs only when there is at least one "P" item; the allergy
                ' id list may be empty.
                If lesProduitsPID.Count > 0 Then
                    'rechercher l'allergie sur les molécules
                    Dim alertesAllergiesMolecules = vp.GetService(Of AllergyService).GetAlertsOnAllergiesMolecules(lesProduitsPID, LesPathosIDs)
                    For i = 0 To alertesAllergiesMolecules.Count - 1
                        Dim couple As ProductMoleculeCouple = alertesAllergiesMolecules(i)
                        Dim lalerte As String = " * " + couple.Molecule.Name + " (" + couple.Product.Name + ")"

                        'signaler le produit dans le grid
                        For Each l As PrescriptionItem In Lesproduits
                            ' Lines are matched by product id, as in the contraindication checks.
                            If l.ProductId = couple.Product.Id Then
                                l.alerte = 1
                            End If

                        Next
                        lesAlertes.Add(New AlerteItem(2, couple.Molecule.Name, couple.Product.Name))
                        listeAlertes.Add(lalerte)
                        texte.Append(lalerte.Trim).Append(vbCrLf)
                        couple = Nothing
                    Next
                End If

                'traiter les allergies sur les DCI
                If LesProduitsDCID.Count > 0 Then
                    'rechercher les allergies sur les dci
                    Dim lesAlertesDCI As CommonNameGroupMoleculeCouples
                    ' One search returns three groups of molecule hits: active excipients, active
                    ' principles and other excipients. Each group is handled below with the same
                    ' formatting and flagging.
                    lesAlertesDCI = vp.GetService(Of AllergyService).SearchCommonNameGroupAllergyMoleculeAlerts(LesProduitsDCID, LesPathosIDs)

                    If Not (lesAlertesDCI Is Nothing) Then
                        'traiter les molecules excipients actifs
                        For i = 0 To lesAlertesDCI.ActiveExcipientMoleculeAlerts.Count - 1
                            Dim couple As CommonNameGroupMoleculeCouple = lesAlertesDCI.ActiveExcipientMoleculeAlerts.Item(i)
                            Dim lalerte As String = " * " + couple.Molecule.Name + " (" + couple.CommonNameGroup.Name + ")"

                            'signaler le produit dans le grid
                            For Each l As PrescriptionItem In Lesproduits
                                ' Lines are matched on the group id, which for "D" items is the id
                                ' they were queried with.
                                If l.ProductId = couple.CommonNameGroup.Id Then
                                    l.alerte = 1
                                End If

                            Next
                            lesAlertes.Add(New AlerteItem(2, couple.Molecule.Name, couple.CommonNameGroup.Name))
                            listeAlertes.Add(lalerte)
                            texte.Append(lalerte.Trim).Append(vbCrLf)
                            couple = Nothing
                        Next

                        'traiter les molecules principes actifs
                        For i = 0 To lesAlertesDCI.ActivePrincipleMoleculeAlerts.Count - 1
                            Dim couple As CommonNameGroupMoleculeCouple = lesAlertesDCI.ActivePrincipleMoleculeAlerts.Item(i)
                            Dim lalerte As String = (" * ") & couple.Molecule.Name + " (" + couple.CommonNameGroup.Name + ")"

                            'signaler le produit dans le grid
                            For Each l As PrescriptionItem In Lesproduits
                                If l.ProductId = couple.CommonNameGroup.Id Then
                                    l.alerte = 1
                                End If

                            Next
                            lesAlertes.Add(New AlerteItem(2, couple.Molecule.Name, couple.CommonNameGroup.Name))
                            listeAlertes.Add(lalerte)
                            texte.Append(lalerte.Trim).Append(vbCrLf)
                            couple = Nothing
                        Next
                        'traiter les molecules autres excipients
                        For i = 0 To lesAlertesDCI.OthersExcipientMoleculeAlerts.Count - 1
                            Dim couple As CommonNameGroupMoleculeCouple = lesAlertesDCI.OthersExcipientMoleculeAlerts.Item(i)
                            Dim lalerte As String = (" * ") & couple.Molecule.Name + " (" + couple.CommonNameGroup.Name + ")"

                            'signaler le produit dans le grid
                            For Each l As PrescriptionItem In Lesproduits
                                If l.ProductId = couple.CommonNameGroup.Id Then
                                    l.alerte = 1
                                End If

                            Next
                            lesAlertes.Add(New AlerteItem(2, couple.Molecule.Name, couple.CommonNameGroup.Name))
                            listeAlertes.Add(lalerte)
                            texte.Append(lalerte.Trim).Append(vbCrLf)
                            couple = Nothing
                        Next
                        ' The result is disposed only after all three groups have been read.
                        lesAlertesDCI.Dispose()
                    End If
                End If

            ' In the BCB allergy branch, "P" and "D" items contribute their CIP13 in the same way.
            Case BaseHAS.BaseBCB 'BaseBCB
                Dim lesProduitsCIP As String = ""
                Dim lesMoleculessActives As String = ""
                Dim lesPathosCodes As String = ""

                'parcourir tous les produits de la prescription
                For i = 0 To Lesproduits.Count - 1
                    Select Case Lesproduits.Item(i).DrugType
                        Case "P"
                            'ajouter leur id à la liste
                            lesProduitsCIP = lesProduitsCIP & "@" & Lesproduits.Item(i).CIP13

                        Case "D"
                            lesProduitsCIP = lesProduitsCIP & "@" & Lesproduits.Item(i).CIP13
                    End Select
                Next

                'parcourir toutes les patho
                For i = 0 To LesPathos.Count - 1
                    'ne prendre en compte que les allergies
                    If LesPathos.Item(i).pathotype = ePathoType.allergie Then
                        lesPathosCodes = lesPathosCodes & "@" & LesPathos.Item(i).code
                    End If
                Next


                ' Returns "" when either list is empty, before the clipboard is used. Unlike the
                ' contraindication check, no allergies means no call at all.
                If lesProduitsCIP = "" Then
                    Return ""
                End If

                If lesPathosCodes = "" Then
                    Return ""
                End If

                lesPathosCodes = Mid(lesPathosCodes, 2) & vbCrLf
                lesProduitsCIP = Mid(lesProduitsCIP, 2)

                ' The first line is left empty, so the clipboard holds an empty line, then the
                ' allergy codes, then the CIP13 codes. For example, allergies a1 and a2 with
                ' products X and Y give CRLF "a1@a2" CRLF "X@Y".
                lesMoleculessActives = vbCrLf

                Dim lechaine = lesMoleculessActives + lesPathosCodes + lesProduitsCIP
                My.Computer.Clipboard.SetText(lechaine)

                Dim Info = My.Computer.Clipboard.GetText

                'entrée dans la dll
                Dim NBAlertes As Integer = BCB32.ControleAllergies_Bcb("", "", "", "")
                'cr récup
                If NBAlertes > 0 Then
                    Dim lesinfos() As String
                    lesinfos = My.Computer.Clipboard.GetText.Split(vbCr)
                    For Each laLigne As String In lesinfos
                        ' Blank rows are skipped and reading continues, unlike the
                        ' contraindication loop, which stops at the first blank row.
                        If laLigne.Trim = "" Then
                            Continue For
                        End If
                        Dim lescode() As String
                        ' The fields used are: 1, the CIP13 matched to prescription lines; 2, the
                        ' text in parentheses; and 4, the alert text. Every non-blank row produces
                        ' an alert, with no code filter.
                        lescode = laLigne.Split("@")

                        Dim leproduit As PrescriptionItem
                        For Each leproduit In Lesproduits
                            If leproduit.CIP13 = lescode.GetValue(1) Then 'gestion du tableau
                                leproduit.alerte = 1 'alerte
                            End If
                        Next

                        lesAlertes.Add(New AlerteItem(2, CStr(lescode.GetValue(4)), CStr(lescode.GetValue(2))))
                        Dim allergie As String = " * " & lescode.GetValue(4) & " (" & lescode.GetValue(2) & ")"
                        listeAlertes.Add(allergie)
                        texte.Append(allergie.Trim).Append(vbCrLf)

                    Next
                End If

        End Select

        ' The output takes the same form as VerifCI_Or_Precaution: trimmed bullet lines, each
        ' ending in CRLF, or "" when nothing was found.
        Verif_Allergies = texte.ToString

    End Function
#End Region

End Class
