' Runs prescription safety checks for the current patient against the drug base chosen by
' Gbl_Module.LaBaseHAS, and reports the outcome as HTML, as a semicolon-separated flag string, or
' as a tree. The three service-based routines share one preparation sequence. They split LesPathos
' into allergy codes and CIM10 pathology ids, build the patient JSON from ThePatient, collect line
' ids with GetPrescriptionLines and append the in-progress products from
' Gbl_Module.LesProduitsEnCours. Verif_Alertes2Flag returns seven 0/1 flags in the same positions
' that the BCB32 branch of Verif_AlerteHTML reads from FlagsForBCB. That branch builds '@'-joined
' text blocks, puts each on the clipboard before its BCB32 call, writes HTML reports under
' CheminLocal(), and returns a label or "0" per position.
Imports Microsoft.VisualBasic.ApplicationServices
Imports DorroRo
Imports DorroRo.Domain
Imports DorroRo.Services
Imports System.Collections.ObjectModel
Imports System.Collections.Generic
Imports System.Windows
Imports System.Windows.Controls.Primitives
Imports System.IO
Imports System.Runtime.Remoting
Imports System.Text

Partial Public Class Job

#Region "*** Verif_Alertes  *********************************************************"

    ''' <summary>
    ''' The result depends on LaBaseHAS. The expert base returns the HTML from GetAlertsAsHTML,
    ''' BaseBCB returns nine fields each followed by ';', and any other base returns "". FlagsForBCB
    ''' is read only by the BaseBCB branch and must split into at least nine fields, because every
    ''' index from 0 to 8 is read when the result is assembled.
    ''' </summary>
    Public Function Verif_AlerteHTML(ByVal Lesproduits As Collection(Of PrescriptionItem), ByVal LesPathos As Collection(Of PathoItem), Optional ByVal FlagsForBCB As String = "") As String
        Select Case Gbl_Module.LaBaseHAS
            Case BaseHAS.BaseVidalExpert

                Dim ListeProduits As New List(Of Integer)()
                Dim ListeAllergies As New List(Of Integer)()
                Dim ListePathologies As New List(Of Integer)()

                Dim i As Integer
                ' Clearance is copied here and replaced by -1 when it is zero or negative, before
                ' it goes into the patient JSON.
                Dim riskbmr As Integer = ThePatient.Clairance

                ' Allergies go in by their raw code, while each pathology code is looked up
                ' through Cim10Service and only the Id of the first match is kept.
                For i = 0 To LesPathos.Count - 1
                    Select Case LesPathos(i).pathotype

                        Case ePathoType.allergie
                            ListeAllergies.Add(LesPathos(i).code)

                        Case ePathoType.pathologie
                            Dim results As Domain.Cim10List = vp.GetService(Of Cim10Service).SearchByCode(LesPathos(i).code)
                            ListePathologies.Add(results(0).Id)


                    End Select
                Next
                Dim datenaissance As Date = CDate(ThePatient.DateN)

                If (riskbmr <= 0) Then riskbmr = -1
                ' ListeProduits is passed empty; the drugs reach the analysis through ListeIds
                ' instead of the patient JSON.
                Dim essaijson As String = vp.GetService(Of DrugPrescriptionAnalysisService).PatientFromObjToJson _
                (datenaissance, ThePatient.Gender, ThePatient.Poids, ThePatient.Taille, ThePatient.WeeksOfAmenorrhoea, _
                 ThePatient.Allaitement, riskbmr, ThePatient.hepatic, ListeProduits, ListeAllergies, ListePathologies)

                Dim ListeIds As List(Of String) = GetPrescriptionLines(Lesproduits)

                ' The in-progress products are appended to the same id list, so the analysis sees
                ' the current treatment next to the lines being prescribed.
                AjouterEncours2PrescriptionLines(Gbl_Module.LesProduitsEnCours, ListeIds)

                ' The service takes the patient JSON and the line ids and returns the HTML that
                ' this branch hands back unchanged.
                Return vp.GetService(Of DrugPrescriptionAnalysisService).GetAlertsAsHTML(essaijson, ListeIds)

            ' Each block below is built by prefixing every item with '@' and then stripping the
            ' first character, so items end up '@'-separated with no leading separator.
            Case BaseHAS.BaseBCB
                Dim temp As String
                Dim CIRCoupe As String
                Dim CIProduitCoupe As String
                Dim CIPathoCoupe As String
                Dim ProfilAllergieCoupe As String
                Dim ProfilCICoupe As String
                Dim ProfilInteractionCoupe As String

                CIRCoupe = ""
                CIPathoCoupe = ""
                CIProduitCoupe = ""
                ProfilAllergieCoupe = ""
                ProfilCICoupe = ""
                ProfilInteractionCoupe = ""

                ' Convert_PatientBCB runs before any check; cases 1 to 4 then read the
                ' ThePatientBCB fields (age in months, weight, NbSA, breastfeeding, sex).
                Call Convert_PatientBCB()



                Dim i As Integer
                ' Only pathology entries feed these three blocks, and each adds a code, a fixed
                ' "3" and its index i in LesPathos. Because i counts every entry, allergies
                ' included, LesPathos = [allergy, pathology X, pathology Y] gives "X@Y", "3@3" and
                ' "1@2".
                For i = 0 To LesPathos.Count - 1

                    Select Case LesPathos(i).pathotype

                        Case ePathoType.pathologie
                            CIPathoCoupe = CIPathoCoupe & "@" & LesPathos(i).code
                            ProfilCICoupe = ProfilCICoupe & "@" & "3"
                            ProfilInteractionCoupe = ProfilInteractionCoupe & "@" & i.ToString

                    End Select
                Next

                ' In-progress products come first in the product block, followed by the
                ' prescription lines.
                For i = 0 To Gbl_Module.LesProduitsEnCours.Count - 1

                    CIProduitCoupe = CIProduitCoupe & "@" & Gbl_Module.LesProduitsEnCours(i).CIP13


                Next

                For i = 0 To Lesproduits.Count - 1

                    ' Only DrugType "P" and "D" add their CIP13; other types are left out of every
                    ' BCB32 check.
                    Select Case Lesproduits(i).DrugType
                        Case "P"
                            CIProduitCoupe = CIProduitCoupe & "@" & Lesproduits(i).CIP13

                        Case "D"
                            CIProduitCoupe = CIProduitCoupe & "@" & Lesproduits(i).CIP13

                    End Select


                Next
                ' Allergy codes are collected in a separate pass over LesPathos, so their order
                ' follows the list but is independent of the pathology blocks.
                For i = 0 To LesPathos.Count - 1

                    Select Case LesPathos(i).pathotype

                        Case ePathoType.allergie
                            ProfilAllergieCoupe = ProfilAllergieCoupe & "@" & LesPathos(i).code

                    End Select
                Next

                ' CIRCoupe is a single line break, which makes the allergy text start with an
                ' empty first line.
                CIRCoupe = vbNewLine
                ' Mid(x, 2) drops the leading '@', for example "@A@B" becomes "A@B". Empty blocks
                ' stay empty, and the allergy block gains a trailing line break only when it has
                ' codes.
                If CIProduitCoupe <> "" Then CIProduitCoupe = Mid(CIProduitCoupe, 2)
                If ProfilAllergieCoupe <> "" Then ProfilAllergieCoupe = Mid(ProfilAllergieCoupe, 2) & vbNewLine
                If CIPathoCoupe <> "" Then CIPathoCoupe = Mid(CIPathoCoupe, 2)
                If ProfilCICoupe <> "" Then ProfilCICoupe = Mid(ProfilCICoupe, 2)
                If ProfilInteractionCoupe <> "" Then ProfilInteractionCoupe = Mid(ProfilInteractionCoupe, 2)

                temp = ""
                Dim TofWinHAS() As String
                Dim Donnees As String
                Donnees = ""
                ' With FlagsForBCB = "1;0;1;0;0;0;0;;" the split gives nine fields, and only
                ' positions 0 and 2 run a check.
                TofWinHAS = FlagsForBCB.Split(";")

                ' Each case runs its check when its field is "1" and otherwise sets it to "0".
                ' Cases 7 and 8 keep the incoming field as it is, and every field is then appended
                ' to Donnees followed by ';'.
                For i = 0 To 8
                    Select Case i
                        Case 0
                            If TofWinHAS(i) = "1" Then

                                ' The allergy input is the empty first line, the allergy codes, a
                                ' blank separator line and the '@'-joined product CIP13 codes.
                                temp = CIRCoupe & ProfilAllergieCoupe & vbNewLine & CIProduitCoupe
                                My.Computer.Clipboard.SetText(temp)

                                Dim varCopie As String
                                varCopie = My.Computer.Clipboard.GetText

                                Dim fichier As String
                                Dim st As Integer
                                fichier = CheminLocal() & "\allergies.htm"
                                ' The BCB32 call gets empty strings for its text arguments after
                                ' the block is placed on the clipboard, and writes allergies.htm.
                                ' A positive count becomes "Allergies (n)", while zero or a
                                ' negative value becomes "0".
                                st = BCB32.ControleAllergiesHtml_Bcb("", "", "", "", fichier, "")
                                If st > 0 Then TofWinHAS(0) = "Allergies" & " (" & st.ToString & ")" Else TofWinHAS(0) = "0"
                            Else
                                TofWinHAS(i) = "0"
                            End If

                        Case 1
                            If TofWinHAS(i) = "1" Then
                                ' The interaction input has three lines: products, pathology codes
                                ' and the "3" profile markers.
                                temp = CIProduitCoupe & vbNewLine & CIPathoCoupe & vbNewLine & ProfilCICoupe

                                My.Computer.Clipboard.SetText(temp)
                                Dim varCopie As String

                                varCopie = My.Computer.Clipboard.GetText

                                Dim fichier As String
                                Dim st As Integer
                                fichier = CheminLocal() & "\interactions.htm"
                                ' The report goes to interactions.htm; a positive count becomes
                                ' the "Intéractions (n)" label.
                                st = BCB32.Interactions2Html_Bcb("", "", "", ThePatientBCB.AgeMois, ThePatientBCB.Poids, ThePatientBCB.NbSA, ThePatientBCB.Allaitement, ThePatientBCB.SEXE, fichier, "")
                                If st > 0 Then TofWinHAS(1) = "Intéractions" & " (" & st.ToString & ")" Else TofWinHAS(1) = "0"
                            Else
                                TofWinHAS(i) = "0"
                            End If

                        Case 2
                            ' The risk line combines liver and kidney data. MODERATE gives "2@B",
                            ' SEVERE gives "2@C", and other hepatic values add nothing.
                            Dim Riskbmr As String
                            Riskbmr = ""

                            If TofWinHAS(i) = "1" Then
                                Select Case ThePatient.hepatic
                                    Case DorroRo.Domain.HepaticInsufficiency.HEPATICINSUFFICIENCY_MODERATE
                                        Riskbmr = "2@B"
                                    Case DorroRo.Domain.HepaticInsufficiency.HEPATICINSUFFICIENCY_SEVERE
                                        Riskbmr = "2@C"
                                End Select


                                ' A positive clearance adds "1@c-c" on its own or after "@@".
                                ' Moderate liver insufficiency with clearance 45 gives
                                ' "2@B@@1@45-45", and no liver entry with clearance 0 leaves the
                                ' line empty.
                                If ThePatient.Clairance > 0 Then
                                    If Riskbmr = "" Then
                                        Riskbmr = "1@" & ThePatient.Clairance.ToString & "-" & ThePatient.Clairance.ToString
                                    Else
                                        Riskbmr = Riskbmr & "@@1@" & ThePatient.Clairance.ToString & "-" & ThePatient.Clairance.ToString
                                    End If

                                End If

                                ' The contraindication input has five lines: pathology codes,
                                ' profile markers, pathology indexes, products and the risk line.
                                temp = CIPathoCoupe & vbNewLine & ProfilCICoupe & vbNewLine & ProfilInteractionCoupe & vbNewLine & CIProduitCoupe & vbNewLine & Riskbmr

                                My.Computer.Clipboard.SetText(temp)
                                Dim varCopie As String
                                varCopie = My.Computer.Clipboard.GetText

                                Dim fichier As String
                                Dim st As Integer
                                fichier = CheminLocal() & "\ci.htm"

                                ' The first run uses mode "CI" and writes ci.htm; its count is
                                ' kept in st for the combined label below.
                                st = BCB32.ContreIndicationsProfil3Html_Bcb("", "", "", "", "", ThePatientBCB.AgeMois, ThePatientBCB.Poids, ThePatientBCB.NbSA, ThePatientBCB.Allaitement, ThePatientBCB.SEXE, fichier, "", "CI")

                                ' A second run with mode "GROSSESSE" happens only when NbSA or
                                ' Allaitement is positive. Its count st2 selects the label: both
                                ' counts give the two joined labels, st2 alone gives "Grossesse -
                                ' Allaitement(n)", and otherwise the plain CI rule applies.
                                If ThePatientBCB.NbSA > 0 Or ThePatientBCB.Allaitement > 0 Then
                                    'grossesse allaitement
                                    fichier = CheminLocal() & "\grossesse.htm"

                                    Dim st2 As Integer
                                    st2 = BCB32.ContreIndicationsProfil3Html_Bcb("", "", "", "", "", ThePatientBCB.AgeMois, ThePatientBCB.Poids, ThePatientBCB.NbSA, ThePatientBCB.Allaitement, ThePatientBCB.SEXE, fichier, "", "GROSSESSE")
                                    If st2 > 0 Then
                                        If st > 0 Then
                                            TofWinHAS(2) = "Contre-Indications" & " (" & st.ToString & ")" & "  + Grossesse - Allaitement" & " (" & st2.ToString & ")"
                                        Else
                                            TofWinHAS(2) = "Grossesse - Allaitement" & "(" & st2.ToString & ")"
                                        End If
                                    Else
                                        If st > 0 Then TofWinHAS(2) = "Contre-Indications" & " (" & st.ToString & ")" Else TofWinHAS(2) = "0"
                                    End If
                                Else
                                    If st > 0 Then TofWinHAS(2) = "Contre-Indications" & " (" & st.ToString & ")" Else TofWinHAS(2) = "0"
                                End If

                            Else
                                TofWinHAS(i) = "0"
                            End If

                        Case 3
                            If TofWinHAS(i) = "1" Then
                                ' Posology checks run one product at a time and collect an HTML
                                ' paragraph for each product whose dose is flagged.
                                Dim ListePresc As New List(Of String)

                                ' ThePatientBCB is converted again before the per-product checks
                                ' read its Terrain, sex, age, weight and height.
                                Call Convert_PatientBCB()

                                Dim vUniteLivraison As Integer
                                Dim cpt As Integer
                                cpt = 0
                                Dim Uniteid As Long
                                Dim Uniteid2 As Long

                                Dim varCopie As String
                                Dim UnitePrise() As String
                                Dim vUnitID As Integer
                                Dim vRetour As Integer
                                Dim jourdétaches() As String
                                Dim vLibelleUnite1 As String
                                Dim vLibelleUnite2 As String
                                Dim texte1 As String
                                Dim TimeSpan As TimeSpan
                                Dim nbparjr As Integer
                                Dim LaFrequence As Integer
                                Dim j As Integer

                                For j = 0 To Lesproduits.Count - 1
                                    ' The frequency code is 40 by default and 50 when the posology
                                    ' text contains "une fois par semaine", compared in lower
                                    ' case.
                                    LaFrequence = 40
                                    If InStr(LCase(Lesproduits(j).Posologie), "une fois par semaine") Then
                                        LaFrequence = 50
                                    End If
                                    ' The duration is the whole number of days from the
                                    ' prescription date to the line's end date. An end date ten
                                    ' days later gives 10, and the same day gives 0, which is then
                                    ' raised to 1.
                                    TimeSpan = Lesproduits(j).datefin - Gbl_Module.DateDeLaPrescription
                                    nbparjr = TimeSpan.Days

                                    If nbparjr = 0 Then nbparjr = 1

                                    'récupère l'unité de la première ligne détaillé
                                    If Lesproduits(j).unitdosage = "" Then
                                        ' With no dosage unit label, the line's own unitID is used
                                        ' as it is.
                                        vUnitID = Lesproduits(j).unitID
                                    Else
                                        ' With no label matched below, the line is checked with no
                                        ' unit (0).
                                        vUnitID = 0
                                        ' The product's possible units are read back from the
                                        ' clipboard after this call. The text is split on '@' and
                                        ' its first two fields are taken as unit ids, each of
                                        ' whose labels is then fetched the same way.
                                        vRetour = BCB32.UnitesPrisesProduit_Bcb(Lesproduits(j).CIP13, "", "")

                                        If vRetour >= 0 Then

                                            varCopie = My.Computer.Clipboard.GetText
                                            UnitePrise = varCopie.Split("@")
                                            Uniteid = UnitePrise.GetValue(0)
                                            Uniteid2 = UnitePrise.GetValue(1)
                                            vLibelleUnite1 = ""
                                            vLibelleUnite2 = ""
                                            vRetour = BCB32.LibelleUnitePrise_Bcb(Uniteid, "")
                                            If vRetour >= 0 Then
                                                vLibelleUnite1 = My.Computer.Clipboard.GetText
                                            End If

                                            vRetour = BCB32.LibelleUnitePrise_Bcb(Uniteid2, "")
                                            If vRetour >= 0 Then
                                                vLibelleUnite2 = My.Computer.Clipboard.GetText
                                            End If

                                            ' The labels are compared with unitdosage ignoring
                                            ' case. If both match, the second unit id is the one
                                            ' kept because it is checked last.
                                            If vLibelleUnite1.ToLower = Lesproduits(j).unitdosage.ToLower Then
                                                vUnitID = Uniteid
                                            End If
                                            If vLibelleUnite2.ToLower = Lesproduits(j).unitdosage.ToLower Then
                                                vUnitID = Uniteid2
                                            End If
                                        End If

                                    End If


                                    Dim LignedeDetail As String
                                    Dim TexteLibre As String
                                    Dim st As Integer

                                    LignedeDetail = ""
                                    TexteLibre = ""

                                    ' The check receives the dose, the chosen unit, the day count,
                                    ' the frequency code and the patient profile; LignedeDetail
                                    ' and TexteLibre are passed as empty strings.
                                    st = BCB32.CheckPosologie2_Bcb(Lesproduits(j).CIP13, Lesproduits(j).Dose, vUnitID, nbparjr, LaFrequence, ThePatientBCB.Terrain,
                                                                   ThePatientBCB.SEXE, ThePatientBCB.AgeMois, ThePatientBCB.Poids, ThePatientBCB.Taille, LignedeDetail, TexteLibre)

                                    ' Only a status above 1 is treated as a wrong posology. The
                                    ' message is then read from the clipboard, and its first two
                                    ' '@' fields become separate lines under the product name.
                                    If st > 1 Then
                                        'mauvaise posologie
                                        varCopie = My.Computer.Clipboard.GetText
                                        jourdétaches = varCopie.Split("@")

                                        texte1 = "<p><strong>" & Lesproduits(j).NomProduit & "</strong>"

                                        ' cpt counts message lines, not products, so one product
                                        ' with both fields filled adds 2 and the label reads
                                        ' "Posologies (2)".
                                        If jourdétaches(0).Length > 0 Then
                                            texte1 = texte1 & "<BR>" & jourdétaches(0)
                                            cpt = cpt + 1
                                        End If
                                        If jourdétaches(1).Length > 0 Then
                                            texte1 = texte1 & "<BR>" & jourdétaches(1)
                                            cpt = cpt + 1
                                        End If

                                        ' The paragraph opened in texte1 is closed by a separate
                                        ' list item, so ListePresc holds two entries per flagged
                                        ' product.
                                        ListePresc.Add(texte1)
                                        ListePresc.Add("</p>")

                                    End If

                                Next

                                ' posologies.htm is written only when at least one message line
                                ' exists. It is overwritten each time in UTF-8 and wrapped in a
                                ' red heading.
                                If cpt > 0 Then


                                    Dim cheminWingram As String
                                    cheminWingram = CheminLocal() & "\posologies.htm"

                                    Dim UTF8 As Encoding = System.Text.Encoding.UTF8

                                    Using file As New StreamWriter(cheminWingram, False, UTF8)
                                        file.WriteLine("<HTML><font size='5' color='red'><strong>POSOLOGIES</strong></font><BR><BR><font size='3'>")
                                        For Each item As String In ListePresc
                                            file.WriteLine(item)
                                        Next
                                        file.WriteLine("</font></HTML>")

                                    End Using

                                    TofWinHAS(3) = "Posologies" & " (" & cpt.ToString & ")"
                                Else
                                    TofWinHAS(3) = "0"

                                End If

                            Else
                                TofWinHAS(i) = "0"
                            End If

                        Case 4
                            If TofWinHAS(i) = "1" Then
                                Dim RiskbmrHtml As String

                                RiskbmrHtml = ""

                                ' The risk line is built with the same rules as in the
                                ' contraindication case, so both checks see identical input.
                                Select Case ThePatient.hepatic
                                    Case DorroRo.Domain.HepaticInsufficiency.HEPATICINSUFFICIENCY_MODERATE
                                        RiskbmrHtml = "2@B"
                                    Case DorroRo.Domain.HepaticInsufficiency.HEPATICINSUFFICIENCY_SEVERE
                                        RiskbmrHtml = "2@C"
                                End Select

                                If ThePatient.Clairance > 0 Then

                                    If RiskbmrHtml = "" Then
                                        RiskbmrHtml = "1@" & ThePatient.Clairance.ToString & "-" & ThePatient.Clairance.ToString
                                    Else
                                        RiskbmrHtml = RiskbmrHtml & "@@1@" & ThePatient.Clairance.ToString & "-" & ThePatient.Clairance.ToString
                                    End If

                                End If

                                ' The input block matches the contraindication case; only the mode
                                ' "PE" and the output file pe.htm differ.
                                temp = CIPathoCoupe & vbNewLine & ProfilCICoupe & vbNewLine & ProfilInteractionCoupe & vbNewLine & CIProduitCoupe & vbNewLine & RiskbmrHtml

                                My.Computer.Clipboard.SetText(temp)
                                Dim varCopie As String
                                varCopie = My.Computer.Clipboard.GetText

                                Dim fichier As String
                                Dim st As Integer
                                fichier = CheminLocal() & "\pe.htm"

                                st = BCB32.ContreIndicationsProfil3Html_Bcb("", "", "", "", "", ThePatientBCB.AgeMois, ThePatientBCB.Poids, ThePatientBCB.NbSA, ThePatientBCB.Allaitement, ThePatientBCB.SEXE, fichier, "", "PE")
                                ' A positive count becomes "Précautions d'emploi(n)", with no
                                ' space before the parenthesis.
                                If st > 0 Then TofWinHAS(4) = "Précautions d'emploi" & "(" & st.ToString & ")" Else TofWinHAS(4) = "0"
                            Else
                                TofWinHAS(i) = "0"
                            End If

                        Case 5
                            If TofWinHAS(i) = "1" Then
                                ' The redundancy check needs only the product block on the
                                ' clipboard.
                                temp = CIProduitCoupe

                                My.Computer.Clipboard.SetText(temp)
                                Dim varCopie As String
                                varCopie = My.Computer.Clipboard.GetText

                                Dim fichier As String
                                Dim st As Integer
                                fichier = CheminLocal() & "\redondances.htm"

                                ' SurdosageHtml_Bcb writes redondances.htm, and its count is
                                ' labelled "Redondance".
                                st = BCB32.SurdosageHtml_Bcb("", fichier, "")
                                If st > 0 Then TofWinHAS(5) = "Redondance" & " (" & st.ToString & ")" Else TofWinHAS(5) = "0"
                            Else
                                TofWinHAS(i) = "0"
                            End If

                        Case 6
                            If TofWinHAS(i) = "1" Then

                                ' The physico-chemical incompatibility check also takes only the
                                ' product block.
                                temp = CIProduitCoupe
                                My.Computer.Clipboard.SetText(temp)
                                Dim varCopie As String
                                varCopie = My.Computer.Clipboard.GetText

                                Dim fichier As String
                                Dim st As Integer
                                fichier = CheminLocal() & "\incompatibles.htm"

                                ' IPCControleHtml_Bcb writes incompatibles.htm; a positive count
                                ' gives the "Incompatibilités physico-chimique (n)" label.
                                st = BCB32.IPCControleHtml_Bcb("", fichier, "")
                                If st > 0 Then TofWinHAS(6) = "Incompatibilités physico-chimique" & " (" & st.ToString & ")" Else TofWinHAS(6) = "0"
                            Else
                                TofWinHAS(i) = "0"
                            End If
                        ' Positions 7 and 8 have no check, so their incoming text is copied to the
                        ' result unchanged.
                        Case 7

                        Case 8

                    End Select
                    ' With allergies at 2 and everything else off, the nine fields give "Allergies
                    ' (2);0;0;0;0;0;0;;;" when the last two inputs are empty.
                    Donnees = Donnees & TofWinHAS(i) & ";"
                Next

                Return Donnees

            ' Any other base runs no check and returns an empty string.
            Case Else
                Return ""

        End Select
    End Function

    ''' <summary>
    ''' Builds the same patient JSON and line ids as the HTML routine, asks the service for a
    ''' per-drug summary, and returns seven flags. A flag is "1" as soon as any one drug raises that
    ''' alert.
    ''' </summary>
    Public Function Verif_Alertes2Flag(ByVal Lesproduits As Collection(Of PrescriptionItem), ByVal LesPathos As Collection(Of PathoItem))

        Dim ListeProduits As New List(Of Integer)()
        Dim ListeAllergies As New List(Of Integer)()
        Dim ListePathologies As New List(Of Integer)()
        Dim i As Integer
        Dim riskbmr As Integer = ThePatient.Clairance
        For i = 0 To LesPathos.Count - 1
            Select Case LesPathos(i).pathotype

                Case ePathoType.allergie
                    ListeAllergies.Add(LesPathos(i).code)

                Case ePathoType.pathologie
                    Dim results As Domain.Cim10List = vp.GetService(Of Cim10Service).SearchByCode(LesPathos(i).code)
                    ListePathologies.Add(results(0).Id)

            End Select
        Next

        Dim datenaissance As Date = CDate(ThePatient.DateN)


        ' Clearance of zero or less becomes -1, exactly as in Verif_AlerteHTML.
        If (riskbmr <= 0) Then riskbmr = -1
        Dim essaijson As String = vp.GetService(Of DrugPrescriptionAnalysisService).PatientFromObjToJson _
               (datenaissance, ThePatient.Gender, ThePatient.Poids, ThePatient.Taille, ThePatient.WeeksOfAmenorrhoea, _
                ThePatient.Allaitement, riskbmr, ThePatient.hepatic, ListeProduits, ListeAllergies, ListePathologies)

        Dim ListeIds As List(Of String) = GetPrescriptionLines(Lesproduits)

        AjouterEncours2PrescriptionLines(Gbl_Module.LesProduitsEnCours, ListeIds)

        ' Every flag starts at "0", so a Nothing summary or an empty list returns
        ' "0;0;0;0;0;0;0;;;".
        Dim varFlag, varAllergies, varInteractions, varPrecaution, varCI, varSurdosage, varPosologie, varRedondances As String

        varFlag = ""
        varAllergies = "0"
        varInteractions = "0"
        varCI = "0"
        varPrecaution = "0"
        varSurdosage = "0"
        varPosologie = "0"
        varRedondances = "0"

        Dim DrugSummarizedAlertList As DrugSummarizedAlertCoupleList
        ' The summary list is walked only when it is not Nothing, and each couple can only raise
        ' flags, never clear them.
        DrugSummarizedAlertList = vp.GetService(Of DrugPrescriptionAnalysisService).GetSummarizedAlert(essaijson, ListeIds)
        Dim UneAlerte As TreeNode
        UneAlerte = New TreeNode

        If (DrugSummarizedAlertList IsNot Nothing) Then
            For Each DrugSummarizedAlertCouple As DrugSummarizedAlertCouple In DrugSummarizedAlertList

                ' Only the HAS_ALERT value raises the allergy flag; every other value leaves it as
                ' it was.
                Select Case DrugSummarizedAlertCouple.SummarizedAlert.AllergiesAlert
                    Case SummarizedAllergyAlert.SUMMARIZEDALLERGYALERT_HAS_ALERT
                        varAllergies = "1"
                    Case SummarizedAllergyAlert.SUMMARIZEDALLERGYALERT_HAS_ALERT
                        varAllergies = "1"
                End Select

                ' Any interaction value other than UNKNOWN_ALERT or NO_ALERT raises the flag.
                Select Case DrugSummarizedAlertCouple.SummarizedAlert.InteractionsAlert
                    Case SummarizedInteractionAlert.SUMMARIZEDINTERACTIONALERT_UNKNOWN_ALERT
                    Case SummarizedInteractionAlert.SUMMARIZEDINTERACTIONALERT_NO_ALERT
                    Case Else
                        varInteractions = "1"
                End Select

                ' For CI, precautions, redondances, posologie and physico-chimique, any value
                ' other than UNKNOWN_ALERT or NO_ALERT raises the flag.
                Select Case DrugSummarizedAlertCouple.SummarizedAlert.ContraIndicationsAlert
                    Case SummarizedContraIndicationAlert.SUMMARIZEDCONTRAINDICATIONALERT_UNKNOWN_ALERT
                    Case SummarizedContraIndicationAlert.SUMMARIZEDCONTRAINDICATIONALERT_NO_ALERT
                    Case Else
                        varCI = "1"
                End Select

                Select Case DrugSummarizedAlertCouple.SummarizedAlert.PrecautionsAlert
                    Case SummarizedPrecautionAlert.SUMMARIZEDPRECAUTIONALERT_UNKNOWN_ALERT
                    Case SummarizedPrecautionAlert.SUMMARIZEDPRECAUTIONALERT_NO_ALERT
                    Case Else
                        varPrecaution = "1"
                End Select

                Select Case DrugSummarizedAlertCouple.SummarizedAlert.RedundantInteractionsAlert
                    Case SummarizedRedundantInteractionAlert.SUMMARIZEDREDUNDANTINTERACTIONALERT_UNKNOWN_ALERT
                    Case SummarizedRedundantInteractionAlert.SUMMARIZEDREDUNDANTINTERACTIONALERT_NO_ALERT
                    Case Else
                        varRedondances = "1"
                End Select

                Select Case DrugSummarizedAlertCouple.SummarizedAlert.PosologyAlert
                    Case SummarizedPosologyAlert.SUMMARIZEDPOSOLOGYALERT_UNKNOWN_ALERT
                    Case SummarizedPosologyAlert.SUMMARIZEDPOSOLOGYALERT_NO_ALERT
                    Case Else
                        varPosologie = "1"
                End Select

                ' The physico-chemical result is stored in varSurdosage, which fills position 6,
                ' the incompatibility slot of Verif_AlerteHTML.
                Select Case DrugSummarizedAlertCouple.SummarizedAlert.PhysicoChemicalAlert
                    Case SummarizedPhysicoChemicalAlert.SUMMARIZEDPHYSICOCHEMICALALERT_UNKNOWN_ALERT
                    Case SummarizedPhysicoChemicalAlert.SUMMARIZEDPHYSICOCHEMICALALERT_NO_ALERT
                    Case Else
                        varSurdosage = "1"
                End Select

            Next
            ' The list is disposed after the loop and only when it was returned.
            DrugSummarizedAlertList.Dispose()
        End If
        ' The order is allergies, interactions, CI, posology, precautions, redundancies,
        ' physico-chemical, then three separators. For example "1;0;0;0;1;0;0;;;" splits into ten
        ' fields, and positions 0 to 6 line up with the cases of Verif_AlerteHTML.
        varFlag = varAllergies & ";" & varInteractions & ";" & varCI & ";" & varPosologie & ";" & varPrecaution & ";" & varRedondances & ";" & varSurdosage & ";" & ";" & ";"

        Return varFlag

    End Function

    ''' <summary>
    ''' Fills a tree view with the raw summary values returned for each drug, using the same
    ''' preparation steps as the other two routines.
    ''' </summary>
    Public Sub Verif_Flash(ByVal Lesproduits As Collection(Of PrescriptionItem), ByVal LesPathos As Collection(Of PathoItem), ByVal flashTreeView As System.Windows.Forms.TreeView)

        Dim ListeProduits As New List(Of Integer)()
        Dim ListeAllergies As New List(Of Integer)()
        Dim ListePathologies As New List(Of Integer)()
        Dim i As Integer

        For i = 0 To LesPathos.Count - 1
            Select Case LesPathos(i).pathotype

                Case ePathoType.allergie
                    ListeAllergies.Add(LesPathos(i).code)

                Case ePathoType.pathologie
                    Dim results As Domain.Cim10List = vp.GetService(Of Cim10Service).SearchByCode(LesPathos(i).code)
                    ListePathologies.Add(results(0).Id)

            End Select
        Next

        Dim datenaissance As Date = CDate(ThePatient.DateN)


        ' Clearance is passed as stored here, with no -1 substitution for zero or negative values.
        Dim essaijson As String = vp.GetService(Of DrugPrescriptionAnalysisService).PatientFromObjToJson _
               (datenaissance, ThePatient.Gender, ThePatient.Poids, ThePatient.Taille, ThePatient.WeeksOfAmenorrhoea, _
                ThePatient.Allaitement, ThePatient.Clairance, ThePatient.hepatic, ListeProduits, ListeAllergies, ListePathologies)

        Dim ListeIds As List(Of String) = GetPrescriptionLines(Lesproduits)

        AjouterEncours2PrescriptionLines(Gbl_Module.LesProduitsEnCours, ListeIds)

        ' The tree is cleared before the call, so earlier results are removed even if the service
        ' returns nothing.
        flashTreeView.Nodes.Clear()

        Dim DrugSummarizedAlertList As DrugSummarizedAlertCoupleList
        DrugSummarizedAlertList = vp.GetService(Of DrugPrescriptionAnalysisService).GetSummarizedAlert(essaijson, ListeIds)
        Dim UneAlerte As TreeNode
        ' A single root node without text holds one child per drug. It is added to the tree even
        ' when the summary is Nothing, leaving one empty root.
        UneAlerte = New TreeNode

        Dim unNoeud As TreeNode
        Dim nodeAllergie As TreeNode
        Dim nodeIam As TreeNode
        Dim nodeContreIndication As TreeNode
        Dim nodePrecaution As TreeNode
        Dim nodeRedondance As TreeNode
        Dim nodePosologie As TreeNode
        Dim nodePhysicoChimique As TreeNode

        If (DrugSummarizedAlertList IsNot Nothing) Then
            For Each DrugSummarizedAlertCouple As DrugSummarizedAlertCouple In DrugSummarizedAlertList
                ' Each drug node is labelled with the drug Id and gets seven children, one per
                ' alert kind, in the same order as the flag string.
                unNoeud = New TreeNode
                unNoeud.Text = DrugSummarizedAlertCouple.SummarizedDrug.Id.ToString
                nodeAllergie = New TreeNode()
                nodeAllergie.Text = "Allergie : " & DrugSummarizedAlertCouple.SummarizedAlert.AllergiesAlert
                unNoeud.Nodes.Add(nodeAllergie)

                nodeIam = New TreeNode()
                nodeIam.Text = "Alertes IAM : " & DrugSummarizedAlertCouple.SummarizedAlert.InteractionsAlert
                unNoeud.Nodes.Add(nodeIam)

                nodeContreIndication = New TreeNode()
                nodeContreIndication.Text = "Alertes CI : " & DrugSummarizedAlertCouple.SummarizedAlert.ContraIndicationsAlert
                unNoeud.Nodes.Add(nodeContreIndication)

                nodePrecaution = New TreeNode()
                nodePrecaution.Text = "Alertes PE : " & DrugSummarizedAlertCouple.SummarizedAlert.PrecautionsAlert
                unNoeud.Nodes.Add(nodePrecaution)

                nodeRedondance = New TreeNode()
                nodeRedondance.Text = "Alertes redondances : " & DrugSummarizedAlertCouple.SummarizedAlert.RedundantInteractionsAlert
                unNoeud.Nodes.Add(nodeRedondance)

                nodePosologie = New TreeNode()
                nodePosologie.Text = "Alertes posos : " & DrugSummarizedAlertCouple.SummarizedAlert.PosologyAlert
                unNoeud.Nodes.Add(nodePosologie)

                nodePhysicoChimique = New TreeNode()
                nodePhysicoChimique.Text = "Alertes physicoChimique : " & DrugSummarizedAlertCouple.SummarizedAlert.PhysicoChemicalAlert
                unNoeud.Nodes.Add(nodePhysicoChimique)
                UneAlerte.Nodes.Add(unNoeud)
            Next
            ' The summary list is disposed once every drug node has been built.
            DrugSummarizedAlertList.Dispose()
        End If
        flashTreeView.Nodes.Add(UneAlerte)

    End Sub

#End Region

End Class
