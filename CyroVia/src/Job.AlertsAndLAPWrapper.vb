' Runs prescription checks for the Job class against the drug base chosen in Gbl_Module.LaBaseHAS,
' and exposes a COM class that a host program calls to open databases, set the patient and show
' the prescription screens. In the Vidal branch, each check builds patient JSON from ThePatient
' and the allergy and pathology list. It gathers the prescription lines plus the ongoing products,
' asks DrugPrescriptionAnalysisService for alerts and formats the results as CRLF-separated text
' with light HTML markup. In the BCB branch, BCB32 functions are called for each product and their
' results are read back from the clipboard. LAPWrapper keeps no state of its own and relies on
' shared fields in Gbl_Module; most of its entry points first re-run InitGblShLAP with the current
' base.
Imports System.Collections.ObjectModel
Imports System.Collections.Generic
Imports System.Text
Imports ADODB
Imports DorroRo

Partial Public Class Job


    ''' <summary>
    ''' Patient values in the form passed to BCB32.CheckPosologie2_Bcb; the dosage check reads
    ''' Terrain, SEXE, AgeMois, Poids and Taille from ThePatientBCB.
    ''' </summary>
    Public Structure BCBPAtient
        Dim AgeMois As Int32
        Dim Poids As Int32
        Dim Taille As Int32
        Dim SEXE As String
        Dim Terrain As String
        Dim Allaitement As Int32
        Dim NbSA As Int32
    End Structure


    ''' <summary>
    ''' Holds a patient's identity, measurements and physiological state as Vidal-side domain types.
    ''' Gender, hepatic and Allaitement are typed with DorroRo.Domain enums rather than the raw
    ''' strings and codes that SetPatient receives.
    ''' </summary>
    Public Structure VidalPatient
        Public Nom As String
        Public prenom As String
        Public DateN As String
        Public Age As Single
        Public Taille As Integer
        Public Poids As Single
        Public Creatin As Integer
        Public Clairance As Int32
        Public Gender As DorroRo.Domain.Gender '"M", "F"
        Public hepatic As DorroRo.Domain.HepaticInsufficiency
        Public Allaitement As DorroRo.Domain.Breastfeeding
        Public WeeksOfAmenorrhoea As Int32
        Public DDR As String
    End Structure
   
    Public Delegate Sub VidalLoadedEventHandler()
   

    ''' <summary>
    ''' Returns every dosage alert as one CRLF-separated string, with one block per drug and an
    ''' optional counter line for other alerts. An unknown base returns an empty string.
    ''' </summary>
    Public Function Verif_AlertePosologieAndSurveillance(ByVal Lesproduits As Collection(Of PrescriptionItem), ByVal LesPathos As Collection(Of PathoItem)) As String

        Select Case Gbl_Module.LaBaseHAS
            Case Gbl_Module.BaseHAS.BaseVidalExpert
                Dim SensibilityId As New List(Of Int32)
                Dim AllergiesId As New List(Of Int32)
                Dim PathologiesId As New List(Of Int32)

                ' This copy is normalised below, so ThePatient.Clairance itself is left unchanged.
                Dim clairance As Int32 = ThePatient.Clairance

                Dim I As Int32
                Dim MyListPresc As List(Of String)
                Dim str, strAlerte As String

                MyListPresc = New List(Of String)

                str = ""
                strAlerte = ""

                Dim strBuild As StringBuilder = New StringBuilder
                ' Allergy codes are passed on as they are. A pathology code is looked up as a
                ' CIM-10 code, and the Id of the first match is used, so the search must return at
                ' least one entry or cim(0) fails.
                For I = 0 To LesPathos.Count - 1
                    Select Case LesPathos.Item(I).pathotype
                        Case ePathoType.allergie
                            AllergiesId.Add(LesPathos(I).code)
                        Case ePathoType.pathologie
                            Dim cim As Domain.Cim10List = vp.GetService(Of DorroRo.Services.Cim10Service).SearchByCode(LesPathos(I).code)
                            PathologiesId.Add(cim(0).Id)
                    End Select
                Next

                Dim BirthDay As Date = ThePatient.DateN
                ' Zero and negative clearances reach the service as the single value -1; for
                ' example 0 becomes -1 and 45 stays 45.
                If clairance <= 0 Then clairance = -1
                ' CInt rounds the weight to a whole number, with halves going to the even number,
                ' so 72.5 gives 72 and 73.5 gives 74.
                Dim PatientJson As String = vp.GetService(Of DorroRo.Services.DrugPrescriptionAnalysisService).PatientFromObjToJson(BirthDay, ThePatient.Gender, CInt(ThePatient.Poids), ThePatient.Taille, ThePatient.WeeksOfAmenorrhoea,
                                                                                                                                     ThePatient.Allaitement, clairance, ThePatient.hepatic, SensibilityId,
                                                                                                                                     AllergiesId, PathologiesId)

                Dim prescriptionLines As List(Of String) = GetPrescriptionLines(Lesproduits)

                ' The ongoing products are appended to the same list, so they are analysed
                ' together with the new lines.
                AjouterEncours2PrescriptionLines(LesProduitsEnCours, prescriptionLines)

                ' This list includes DRUG_INTERACTION but not SURVEILLANCE or REDUNDANT_ACTIVE_INGREDIENT. The
                ' interaction check below passes a different set.
                Dim LstVerifiedAlerts As New List(Of DorroRo.Domain.AlertType)
                LstVerifiedAlerts.Add(DorroRo.Domain.AlertType.ALERTTYPE_ALLERGY)
                LstVerifiedAlerts.Add(DorroRo.Domain.AlertType.ALERTTYPE_SIDE_EFFECT)
                LstVerifiedAlerts.Add(DorroRo.Domain.AlertType.ALERTTYPE_DRUG_INTERACTION)
                LstVerifiedAlerts.Add(DorroRo.Domain.AlertType.ALERTTYPE_PRECAUTION)
                LstVerifiedAlerts.Add(DorroRo.Domain.AlertType.ALERTTYPE_WARNING)
                LstVerifiedAlerts.Add(DorroRo.Domain.AlertType.ALERTTYPE_PHYSICO_CHEMICAL_INTERACTION)
                LstVerifiedAlerts.Add(DorroRo.Domain.AlertType.ALERTTYPE_PRECAUTION)
                LstVerifiedAlerts.Add(DorroRo.Domain.AlertType.ALERTTYPE_CONTRA_INDICATION)


                Dim analysis As DorroRo.Domain.PrescriptionAnalysis
                ' The alert-type list is the third argument; the service returns Nothing or one
                ' analysis per prescription line.
                analysis = vp.GetService(Of DorroRo.Services.DrugPrescriptionAnalysisService).GetAlertsWithoutAlertTypes(PatientJson, prescriptionLines, LstVerifiedAlerts)
                If analysis IsNot Nothing Then

                    ' affiche la liste des résultats
                    With analysis
                        For Each prescrLine As Domain.PrescriptionLineAnalysis In .PrescriptionLineAnalysisList
                            ' Each drug block starts with the drug name in bold italics, but the
                            ' block is kept only if it gets at least one dosage alert.
                            str = "<b><i> * " + prescrLine.Drug.Name + "</i></b>"
                            Dim result = ""
                            Dim iCmp As Int32 = 0
                            For Each res As Domain.Alert In prescrLine.AlertList
                                ' Only alerts of type "POSOLOGY" are written out. Every other
                                ' alert only raises the counter used for the summary line.
                                If res.Type <> "POSOLOGY" Then
                                    iCmp = iCmp + 1
                                Else
                                    ' A title longer than 40 characters is written alone. A
                                    ' shorter one is followed by its decoded comment, so a
                                    ' 41-character title is shown without any comment.
                                    If res.Title.Length > 40 Then
                                        result = result + " ! " + res.Title + Chr(13) + Chr(10)
                                    Else
                                        result = result + " ! " + res.Title + " " + DecodeHTML(res.Comment) + Chr(13) + Chr(10)
                                    End If
                                End If
                            Next

                            ' ecrit l'alerte
                            If result <> "" Then
                                str = str + Chr(13) + Chr(10) _
                                       + result

                                MyListPresc.Add(str)
                                ' Trim removes the CRLF that ends the last alert, and exactly one
                                ' CRLF is then appended, so blocks are separated by a single line
                                ' break.
                                strBuild.Append(str.Trim()).Append(Chr(13) & Chr(10))
                            End If

                            ' verifie les surveillance a faire + ecrit les surveillances
                            If iCmp > 0 Then
                                ' One summary line is written per drug with non-dosage alerts;
                                ' three such alerts give "(3)".
                                result = "<u>Surveillances et avertissements (" + iCmp.ToString + ") veuillez consulter la synthèse de la prescription !</u>"
                                strBuild.Append(result.Trim()).Append(Chr(13) & Chr(10))
                            End If
                        Next
                    End With
                    ' The analysis is disposed only after its line list has been fully read inside
                    ' the With block.
                    analysis.Dispose()
                End If


                str = strBuild.ToString

                Return str

            Case Gbl_Module.BaseHAS.BaseBCB

                Dim LstResult As List(Of String) = New List(Of String)
                Dim strAlerte As String
                strAlerte = ""

                Dim strBuild As StringBuilder = New StringBuilder


                ' This runs before the loop because the loop reads its patient values from
                ' ThePatientBCB.
                Convert_PatientBCB()

                Dim DernjLddMin As Integer
                Dim wtmp As String
                Dim Res As Integer

                For i As Int32 = 0 To Lesproduits.Count - 1

                    ' The threshold handed to CheckPosologie2_Bcb is 40, or 50 when the dosage
                    ' text contains "une fois par semaine" in any letter case.
                    DernjLddMin = 40
                    If InStr(LCase(Lesproduits.Item(i).Posologie), "une fois par semaine") <> 0 Then DernjLddMin = 50

                    ' Days runs from the prescription date to the line's end date. TimeSpan.Days
                    ' drops partial days, so a 36-hour span gives 1.
                    Dim DptLdd As TimeSpan = Lesproduits.Item(i).datefin - Gbl_Module.DateDeLaPrescription
                    Dim NbJrs As Integer = DptLdd.Days
                    ' A zero-day span is sent as 1 day; negative spans are passed on unchanged.
                    If NbJrs = 0 Then NbJrs = 1

                    If Lesproduits.Item(i).unitdosage = "" Then
                    End If
                    ' Set for each line: with no label matched below, the line is checked with
                    ' no unit (0).
                    Dim CodeUnitdosage As Integer = 0
                    ' When a unit label is given, it is matched against the product's BCB units;
                    ' otherwise the line's unitID is used directly.
                    If Lesproduits.Item(i).unitdosage <> "" Then
                        Res = BCB32.UnitesPrisesProduit_Bcb(Lesproduits.Item(i).CIP13, "", "")
                        If Res >= 0 Then
                            Dim LaListeDunites As String = My.Computer.Clipboard.GetText
                            ' BCB32 leaves its answer on the clipboard as "@"-separated fields.
                            ' The first two fields must be numeric unit codes, or the conversions
                            ' to Long below fail.
                            Dim LstUnites() As String = LaListeDunites.Split("@")
                            'Modif pour traiter Ampoule de minirin ( C4--- voir MPPCount )
                            Dim LaldUniteBcb As Long = LstUnites.GetValue(0)
                            Dim MPPCount As Long = LstUnites.GetValue(1)
                            Dim SimpleLibUnite As String
                            Dim BiSourcedLibUnite As String
                            'Modif pour traiter Ampoule de minirin ( C4--- voir MPPCounts )
                            SimpleLibUnite = ""
                            BiSourcedLibUnite = ""
                            'Modif pour traiter Ampoule de minirin ( C4--- voir MPPCount )
                            Res = BCB32.LibelleUnitePrise_Bcb(LaldUniteBcb, "")
                            If Res >= 0 Then
                                SimpleLibUnite = My.Computer.Clipboard.GetText
                            End If
                            'Modif pour traiter Ampoule de minirin ( C4--- voir MPPCount )
                            Res = BCB32.LibelleUnitePrise_Bcb(MPPCount, "")
                            If Res >= 0 Then
                                BiSourcedLibUnite = My.Computer.Clipboard.GetText
                            End If

                            ' Labels are compared without regard to case. If both labels match,
                            ' the second code wins because its assignment comes later.
                            If SimpleLibUnite.ToLower = Lesproduits.Item(i).unitdosage.ToLower Then
                                CodeUnitdosage = LaldUniteBcb
                            End If
                            If BiSourcedLibUnite.ToLower = Lesproduits.Item(i).unitdosage.ToLower Then
                                CodeUnitdosage = MPPCount
                            End If
                        End If

                    Else
                        CodeUnitdosage = Lesproduits.Item(i).unitID
                    End If

                    Dim Indic As String = ""
                    Dim Supplement As String = ""
                    ' CodeUnitdosage stays 0 when a label is given but neither BCB label matches
                    ' it.
                    Res = BCB32.CheckPosologie2_Bcb(Lesproduits.Item(i).CIP13, Lesproduits.Item(i).Dose,
                                            CodeUnitdosage, NbJrs, DernjLddMin, ThePatientBCB.Terrain, ThePatientBCB.SEXE, ThePatientBCB.AgeMois,
                                            ThePatientBCB.Poids, ThePatientBCB.Taille, Indic, Supplement)

                    ' Only return values above 1 are treated as alerts; 0, 1 and negative values
                    ' add nothing for this product.
                    If Res > 1 Then
                        wtmp = My.Computer.Clipboard.GetText
                        Dim wTmpTab() As String
                        ' The alert text on the clipboard must have at least two "@"-separated
                        ' parts, or wTmpTab(1) fails.
                        wTmpTab = wtmp.Split("@")
                        strAlerte = "<b><i> * " + Lesproduits.Item(i).NomProduit + "</i></b>"

                        ' Each non-empty part goes on its own tab-indented line under the product
                        ' name.
                        If wTmpTab(0).Length > 0 Then strAlerte = strAlerte + Chr(13) + Chr(10) + Chr(9) + wTmpTab(0)
                        If wTmpTab(1).Length > 0 Then strAlerte = strAlerte + Chr(13) + Chr(10) + Chr(9) + wTmpTab(1)

                        LstResult.Add(strAlerte)

                        strBuild.Append(strAlerte.Trim()).Append(Chr(13) & Chr(10))

                    End If
                Next

                strAlerte = strBuild.ToString

                Return strAlerte

            Case Else
                Return ""
        End Select

    End Function
    '
    Public Function Verif_AlerteInteractions(ByVal Lesproduits As Collection(Of PrescriptionItem), ByVal LesPathos As Collection(Of PathoItem)) As String
        ' Uses the same patient and line assembly as the dosage check, but in the Vidal branch it
        ' writes only drug-interaction alerts and counts every other alert.
        Select Case Gbl_Module.LaBaseHAS

            Case Gbl_Module.BaseHAS.BaseVidalExpert
                Dim SensibilityId As New List(Of Int32)
                Dim AllergiesId As New List(Of Int32)
                Dim PathologiesId As New List(Of Int32)

                ' recupere la clearance et manage les clairances <=0
                Dim clairance As Int32 = ThePatient.Clairance

                Dim I As Int32
                Dim MyListPresc As List(Of String)
                Dim str, strAlerte As String

                MyListPresc = New List(Of String)

                str = ""
                strAlerte = ""

                Dim strBuild As StringBuilder = New StringBuilder
                For I = 0 To LesPathos.Count - 1
                    Select Case LesPathos.Item(I).pathotype
                        Case ePathoType.allergie
                            AllergiesId.Add(LesPathos(I).code)
                        Case ePathoType.pathologie
                            Dim cim As Domain.Cim10List = vp.GetService(Of DorroRo.Services.Cim10Service).SearchByCode(LesPathos(I).code)
                            PathologiesId.Add(cim(0).Id)
                    End Select
                Next

                Dim BirthDay As Date = ThePatient.DateN
                ' As in the dosage check, a clearance of 0 or below is sent as -1.
                If clairance <= 0 Then clairance = -1
                Dim PatientJson As String = vp.GetService(Of DorroRo.Services.DrugPrescriptionAnalysisService).PatientFromObjToJson(BirthDay, ThePatient.Gender, CInt(ThePatient.Poids), ThePatient.Taille, ThePatient.WeeksOfAmenorrhoea,
                                                                                                                                     ThePatient.Allaitement, clairance, ThePatient.hepatic, SensibilityId,
                                                                                                                                     AllergiesId, PathologiesId)

                Dim prescriptionLines As List(Of String) = GetPrescriptionLines(Lesproduits)

                AjouterEncours2PrescriptionLines(LesProduitsEnCours, prescriptionLines)

                ' This differs from the dosage check's list: it adds SURVEILLANCE and REDUNDANT_ACTIVE_INGREDIENT
                ' and leaves out DRUG_INTERACTION.
                Dim LstVerifiedAlerts As New List(Of DorroRo.Domain.AlertType)
                LstVerifiedAlerts.Add(DorroRo.Domain.AlertType.ALERTTYPE_ALLERGY)
                LstVerifiedAlerts.Add(DorroRo.Domain.AlertType.ALERTTYPE_SIDE_EFFECT)
                LstVerifiedAlerts.Add(DorroRo.Domain.AlertType.ALERTTYPE_SURVEILLANCE)
                LstVerifiedAlerts.Add(DorroRo.Domain.AlertType.ALERTTYPE_PRECAUTION)
                LstVerifiedAlerts.Add(DorroRo.Domain.AlertType.ALERTTYPE_WARNING)
                LstVerifiedAlerts.Add(DorroRo.Domain.AlertType.ALERTTYPE_PHYSICO_CHEMICAL_INTERACTION)
                LstVerifiedAlerts.Add(DorroRo.Domain.AlertType.ALERTTYPE_PRECAUTION)
                LstVerifiedAlerts.Add(DorroRo.Domain.AlertType.ALERTTYPE_CONTRA_INDICATION)
                LstVerifiedAlerts.Add(DorroRo.Domain.AlertType.ALERTTYPE_REDUNDANT_ACTIVE_INGREDIENT)

                Dim analysis As DorroRo.Domain.PrescriptionAnalysis
                analysis = vp.GetService(Of DorroRo.Services.DrugPrescriptionAnalysisService).GetAlertsWithoutAlertTypes(PatientJson, prescriptionLines, LstVerifiedAlerts)
                If analysis IsNot Nothing Then

                    ' affiche la liste des résultats
                    With analysis
                        For Each prescrLine As Domain.PrescriptionLineAnalysis In .PrescriptionLineAnalysisList
                            Dim iCmp As Int32 = 0
                            ' Unlike the dosage check, no drug-name header is written, so each
                            ' block holds only the interaction alerts.
                            str = ""
                            Dim result = ""
                            For Each res As Domain.Alert In prescrLine.AlertList
                                ' An interaction alert is shown as a bold-italic title followed by
                                ' its decoded comment on the next line.
                                If res.Type = "DRUG_INTERACTION" Then
                                    result = result + "<b><i> ! " + res.Title + "</i></b> " + Chr(13) + Chr(10) + DecodeHTML(res.Comment) + Chr(13) + Chr(10)
                                Else
                                    iCmp = iCmp + 1
                                End If
                            Next

                            ' ajoute l'alerte au result
                            If result <> "" Then
                                ' Because str is empty, the block begins with CRLF; the Trim below
                                ' removes that leading break and the trailing one.
                                str = str + Chr(13) + Chr(10) _
                                       + result

                                MyListPresc.Add(str)
                                strBuild.Append(str.Trim()).Append(Chr(13) & Chr(10))
                            End If

                            ' ajoute "plein d'autre alertes '
                            If iCmp > 0 Then
                                ' One line per drug reports how many non-interaction alerts it
                                ' had.
                                result = "<u>Autres avertissements (" + iCmp.ToString + ") veuillez consulter la synthèse de la prescription !</u>"
                                strBuild.Append(result.Trim()).Append(Chr(13) & Chr(10))
                            End If
                        Next
                    End With
                    analysis.Dispose()
                End If


                Return strBuild.ToString

            Case Gbl_Module.BaseHAS.BaseBCB
                ' The BCB base uses Verif_Interactions, and LesPathos is passed on to it.
                Return Verif_Interactions(Lesproduits, LesPathos)
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Replaces a fixed set of named entities and exact tags, in order. Anything else is left as it
    ''' is, for example "Caf&amp;eacute;&lt;br&gt;" becomes "Café" followed by CRLF. A source of
    ''' Nothing makes Replace throw.
    ''' </summary>
    Public Function DecodeHTML(ByVal source As String) As String
        source = source.Replace("&deg;", "°")
        source = source.Replace("&acute;", "'")
        source = source.Replace("&eacute;", "é")
        source = source.Replace("&egrave;", "è")
        source = source.Replace("&circ;", "ˆ")
        source = source.Replace("&agrave;", "à")
        source = source.Replace("&acirc;", "â")
        source = source.Replace("&ecirc;", "ê")
        source = source.Replace("&ugrave;", "ù")
        source = source.Replace("&ucirc;", "û")
        source = source.Replace("&ouml;", "ö")
        source = source.Replace("&iuml;", "ï")

        ' <br> and <p> turn into line breaks, while </p> and span tags are dropped. Tags that
        ' carry attributes do not match these exact strings and stay in the text.
        source = source.Replace("<br>", Chr(13) & Chr(10))
        source = source.Replace("<p>", Chr(13) & Chr(10))
        source = source.Replace("</p>", "")

        source = source.Replace("<span>", "")
        source = source.Replace("</span>", "")
        Return source

    End Function

End Class


#Region "Description de la classe"
'''<summary>
''' Specific methodes related to LAP 
'''</summary>
#End Region

''' <summary>
''' The three GUIDs in the attribute must stay equal to the constants below, which hold the COM
''' class, interface and event identifiers.
''' </summary>
<ComClass("27b351c1-899b-44d3-b45a-7cd55c2fad1b", "f5fb2d62-66f2-4c47-ae51-ae238239c35c", "c2f13c8a-de91-41fb-a07e-be712abc79d6")>
Public Class LAPWrapper
    Public Const ClassId As String = "27b351c1-899b-44d3-b45a-7cd55c2fad1b"
    Public Const InterfaceID As String = "f5fb2d62-66f2-4c47-ae51-ae238239c35c"
    Public Const EventId As String = "c2f13c8a-de91-41fb-a07e-be712abc79d6"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Returns early when the patient connection was never opened. Otherwise it closes both
    ''' connections and releases the OLE DB object pool, which frees pooled objects once no
    ''' connection is still open.
    ''' </summary>
    Public Sub CloseBases()
        If Gbl_Module.ConnexionBasePatient Is Nothing Then
            Exit Sub
        End If
        Gbl_Module.ConnexionBasePatient.Close()
        Gbl_Module.ConnexionOrdoDb.Close()
        System.Data.OleDb.OleDbConnection.ReleaseObjectPool()
    End Sub

    ''' <summary>
    ''' The path arrives as Object for COM callers and is converted with CStr, which throws if the
    ''' value cannot be converted.
    ''' </summary>
    Public Sub IDE_LOAD(ByVal CheminComplet As Object)
        Gbl_Module.IDE_Start("CYROVIA", CStr(CheminComplet))
    End Sub

    Public Sub IDE_UNLOAD()
        Gbl_Module.IDE_Stop()
    End Sub

    ''' <summary>
    ''' The base mode is handed directly to InitGblShLAP, which the other entry points later re-run
    ''' with Gbl_Module.LaBaseHAS.
    ''' </summary>
    Public Sub SetBaseHAS(ByVal Mode As Integer)
        Gbl_Module.InitGblShLAP(Mode)
    End Sub

    ''' <summary>
    ''' Opens the patient database and then the prescription database. The patient record is read
    ''' only for a positive number; 0 or a negative number sets Numpa to -1. A full collection with
    ''' finalizers then runs before returning.
    ''' </summary>
    Public Sub OpenPatient(ByVal ANumpa As Long, ByVal IdNat As String, ByVal UserBanque As Integer, ByVal IsSQL As Integer, ByVal DossDborOdbcName As String, ByVal OrdoDbName As String)
        Gbl_Module.InitGblShLAP(Gbl_Module.LaBaseHAS)
        Gbl_Module.ConnexionBasePatient_Open(ANumpa, IdNat, UserBanque, IsSQL, DossDborOdbcName)
        Gbl_Module.ConnexionOrdoDb_Open(OrdoDbName)
        If ANumpa > 0 Then
            Gbl_Module.Lire_Patient()
        Else
            Gbl_Module.Numpa = -1
        End If
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    Public Sub InitVidal()
        Gbl_Module.InitGblShLAP(1)
    End Sub

    Public Sub CloseJob()
        Gbl_Module.GblShLAP.CloseJob()
        ' The message box is modal, so this call does not return until the user dismisses it.
        MsgBox("CloseJob", MsgBoxStyle.OkOnly)
    End Sub

    Public Sub InitBCB()
        Gbl_Module.InitGblShLAP(2)
    End Sub

    ''' <summary>
    ''' The values are passed to Vidal_SetPatient after the shared object has been re-initialised
    ''' with the current base.
    ''' </summary>
    Public Sub SetPatient(ByVal Nom As String, ByVal Prenom As String, ByVal DateN As String, ByVal age As Single, ByVal poids As Single, ByVal Taille As Integer, ByVal creatin As Integer, ByVal clairance As Integer, ByVal sexe As String, ByVal hepatic As Integer, ByVal SA As Integer, ByVal CodeAllaitement As Integer, ByVal DDR As String)
        Gbl_Module.InitGblShLAP(Gbl_Module.LaBaseHAS)
        Gbl_Module.GblShLAP.Vidal_SetPatient(Nom, Prenom, DateN, age, poids, Taille, creatin, clairance, sexe, hepatic, CodeAllaitement, DDR)
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    Public Sub SetPosoUsercpt(ByVal IdCPT As Integer)
        Gbl_Module.PosoUsercpt = IdCPT
    End Sub

    ''' <summary>
    ''' Makes sure the pathology collection exists, then tries to close and re-show the existing
    ''' form modally. If that throws, a new form is created, shown, closed and disposed, and the
    ''' field is reset to Nothing, so the next call takes the Catch path again.
    ''' </summary>
    Public Sub ProfilTherapeutique()
        Gbl_Module.InitGblShLAP(Gbl_Module.LaBaseHAS)
        If Gbl_Module.LesPathosDuPatient Is Nothing Then
            Gbl_Module.LesPathosDuPatient = New ObservableCollection(Of PathoItem)
        End If
        Try
            Gbl_Module.LeProfilPatho.Close()
            Gbl_Module.LeProfilPatho.TopMost = True
            Gbl_Module.LeProfilPatho.ShowDialog()
        Catch ex As Exception
            Gbl_Module.LeProfilPatho = New ProfilPatho
            Gbl_Module.LeProfilPatho.TopMost = True
            Gbl_Module.LeProfilPatho.ShowDialog()
            Gbl_Module.LeProfilPatho.Close()
            Gbl_Module.LeProfilPatho.Dispose()
            Gbl_Module.LeProfilPatho = Nothing
        End Try
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    ''' <summary>
    ''' The new form stays referenced in Gbl_Module after it is closed, so InterfacePrescription can
    ''' show the same instance again on its next call.
    ''' </summary>
    Private Sub AfficherPrescription()
        Gbl_Module.LeRadVidalPrescrip = New RadVidalPrescrip
        Gbl_Module.LeRadVidalPrescrip.ShowDialog()
        Gbl_Module.LeRadVidalPrescrip.Close()
    End Sub

    ''' <summary>
    ''' Stores the exam context, counts the launch and reloads the ongoing products for the
    ''' prescription date before the form opens modally. The return value is CurModele, CurChronique
    ''' and ToRecall, each followed by ";".
    ''' </summary>
    Public Function InterfacePrescription(ByVal _ExamDbName As String, ByVal _CurClasseur As String, ByVal _CurModele As Integer) As String
        Gbl_Module.InitGblShLAP(Gbl_Module.LaBaseHAS)
        Gbl_Module.ExamDbName = _ExamDbName
        Gbl_Module.CurClasseur = _CurClasseur
        Gbl_Module.CurModele = _CurModele
        Gbl_Module.NbLancementPrescription = Gbl_Module.NbLancementPrescription + 1
        If Gbl_Module.LesPathosDuPatient Is Nothing Then
            Gbl_Module.LesPathosDuPatient = New ObservableCollection(Of PathoItem)
        End If
        Try
            Gbl_Module.LesProduits.Clear()
            Gbl_Module.LesProduitsEnCours.Clear()
            Gbl_Module.Poser_LesProduitsEnCours(Gbl_Module.DateDeLaPrescription)
            ' Once the form has been disposed and set to Nothing below, ShowDialog throws and the Catch
            ' creates a new form shown modally.
            Gbl_Module.LeRadVidalPrescrip.ShowDialog()
        Catch ex As Exception
            ' Under Mono the screen's type does not load (it hosts WPF views), so the method that
            ' builds it cannot run; the answer below is still returned.
            Try
                AfficherPrescription()
            Catch exType As TypeLoadException
            End Try
        End Try
        ' The product and pathology lists are cleared after the form closes, so no data is left
        ' over for the next patient or launch.
        Gbl_Module.LesProduits.Clear()
        Gbl_Module.LesProduitsEnCours.Clear()
        Gbl_Module.LesPathosDuPatient.Clear()
        Dim Generation, NbCollections, IGen As Integer
        ' On the eighth launch the form is disposed and released, and the counter is reset to 1.
        ' From then on this happens every seven launches: the counter goes 2, 3 … 8 and then back
        ' to 1.
        If Gbl_Module.NbLancementPrescription = 8 AndAlso Gbl_Module.LeRadVidalPrescrip IsNot Nothing Then
            Generation = GC.GetGeneration(Gbl_Module.LeRadVidalPrescrip)
            NbCollections = GC.CollectionCount(Generation)
            Gbl_Module.LeRadVidalPrescrip.Dispose()
            GC.SuppressFinalize(Gbl_Module.LeRadVidalPrescrip)
            Gbl_Module.LeRadVidalPrescrip = Nothing
            ' Generations 0 through the form's own generation are collected in forced mode,
            ' followed by two rounds of waiting for finalizers, so the disposed form's memory is
            ' reclaimed before returning.
            For IGen = 0 To Generation
                GC.Collect(IGen, GCCollectionMode.Forced)
            Next
            GC.WaitForPendingFinalizers()
            GC.Collect()
            GC.WaitForPendingFinalizers()
            Gbl_Module.NbLancementPrescription = 1
        End If
        Return Gbl_Module.CurModele.ToString & ";" & Gbl_Module.CurChronique & ";" & Gbl_Module.ToRecall.ToString & ";"
    End Function

End Class
