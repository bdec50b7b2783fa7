Imports ADODB
Imports CyroVia.Gbl_Module
Imports System.Text
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports System.Collections.Generic

Imports DorroRo
Imports DorroRo.Domain
Imports DorroRo.Services

Partial Public Class Job


#Region "Vidal"

#Region "Posologie"


    Public Function CheckTreatmentDurationByID(ByVal productid As Integer, ByVal durationvalue As Integer, ByVal UniteDuree As String, ByVal BCBCIP13 As String) As String
        Dim ListeWarning As New List(Of String)
        Dim RESULTATS As New StringBuilder
        Dim unitDuration As DurationType
        Dim ResultatBCB As Integer
        ' ThePatient must be set before this method is called, as its fields are read for every
        ' base.
        Dim ClearanceMDRD As Integer = ThePatient.Clairance

        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
                ' A unit label not listed leaves unitDuration at its default value, and the check
                ' still runs with it. Matching is exact, so lower-case labels do not match.
                Select Case UniteDuree
                    Case "J", "JOUR"
                        unitDuration = DurationType.DURATIONTYPE_DAY
                    Case "H", "HEURE"
                        unitDuration = DurationType.DURATIONTYPE_HOUR
                    Case "MIN", "MINUTE"
                        unitDuration = DurationType.DURATIONTYPE_MINUTE
                    Case "MOIS"
                        unitDuration = DurationType.DURATIONTYPE_MONTH
                    Case "S", "SEMAINE"
                        unitDuration = DurationType.DURATIONTYPE_WEEK
                    Case "AN", "ANNÉE"
                        unitDuration = DurationType.DURATIONTYPE_YEAR
                End Select

                ' this list may be used to specify precisely which unit is calculable among a product line with several units

                Dim includeIds As New List(Of Integer)()
                Dim excludeIds As New List(Of Integer)()

                ' A zero or negative clearance is replaced by 100, so the duration check always
                ' receives a positive value.
                If ClearanceMDRD <= 0 Then
                    ClearanceMDRD = 100
                End If

                Dim result As DorroRo.Domain.PosologyAlerts = vp.GetService(Of DorroRo.Services.PosologyService)().CheckTreatmentDurationByProductId(productid, durationvalue, unitDuration, ThePatient.Gender, ThePatient.Age, ThePatient.Poids, ThePatient.Taille, ClearanceMDRD, ThePatient.hepatic, includeIds, excludeIds)

                If result IsNot Nothing Then
                    For Each al As DorroRo.Domain.SimplePosologyAlert In result.Alerts
                        ListeWarning.Add(al.PosologyAlert.Text)
                        RESULTATS.Append(al.PosologyAlert.Text).Append(vbCrLf)
                    Next
                End If
            Case BaseHAS.BaseBCB
                ' A unit label not listed leaves ResultatBCB at 0.
                Select Case UniteDuree
                    Case "J", "JOUR"
                        ResultatBCB = 40
                    Case "H", "HEURE"
                        ResultatBCB = 20
                    Case "MIN", "MINUTE"
                        ResultatBCB = 10
                    Case "MOIS"
                        ResultatBCB = 70
                    Case "S", "SEMAINE"
                        ResultatBCB = 50
                    Case "AN", "ANNÉE"
                        ResultatBCB = 100
                End Select
                ' ThePatientBCB fields are passed on only after Convert_PatientBCB has run.
                Convert_PatientBCB()
                Dim Mode As String = ""
                Dim Voie As String = ""
                Dim result As String = BCB32.CheckPosologie2_Bcb(BCBCIP13, 1, UnitID, durationvalue, ResultatBCB,
                                                                 ThePatientBCB.Terrain, ThePatientBCB.SEXE,
                                                                 ThePatientBCB.AgeMois, ThePatientBCB.Poids, ThePatientBCB.Taille, Mode, Voie)

                ' CDbl throws if the returned string is not numeric. A result of zero or less
                ' falls through, and the method returns the empty Vidal text.
                If CDbl(result) > 0 Then

                    ' The clipboard is read immediately after the BCB32 call. Any other clipboard
                    ' write in between would change what is parsed. Only the first "@" field is
                    ' returned.
                    Dim contenuClipboard As String = My.Computer.Clipboard.GetText()

                    Dim TokenPrescription As String() = contenuClipboard.Split("@"c)
                    Return TokenPrescription(0)
                End If

        End Select
        Return RESULTATS.ToString
    End Function

    Function IsPrescriptionRestreinte(productid As Integer, BCBCIP13 As String) As Boolean
        Dim Restreinte As Boolean = False
        Dim objPrescriptionMode As DorroRo.Domain.PrescriptionMode
        Dim result As String
        Dim TokenPrescription() As String
        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
                objPrescriptionMode = vp.GetService(Of DorroRo.Services.ProductService)().GetPrescriptionMode(productid)
                ' A product with no prescription mode is treated as not restricted.
                If objPrescriptionMode Is Nothing Then
                    Return False
                End If

                Dim pm As DorroRo.Domain.PrescriptionMode = objPrescriptionMode

                ' The drug is restricted if any one of the six prescription or monitoring flags is
                ' set.
                Restreinte = (pm.InitiallyPrescribedByHospital = True) Or (pm.InitiallyPrescribedBySpecialist = True) Or (pm.PrescribedByHospital = True) Or (pm.PrescribedBySpecialist = True) Or
                             (pm.RenewalBySpecialist = True) Or (pm.SpecificMonitoring = True)
                pm = Nothing
            Case BaseHAS.BaseBCB
                result = BCB32.Statut2_Bcb(BCBCIP13, "")
                If CDbl(result) > 0 Then

                    Dim contenuClipboard As String = My.Computer.Clipboard.GetText()
                    TokenPrescription = contenuClipboard.Split("@"c)

                    ' Fields 3 to 7 are combined with an integer bitwise Or, so any nonzero field
                    ' marks the drug as restricted. For example, "0", "0", "1", "0", "0" gives 1,
                    ' which is True. CInt throws if a field is not numeric, and the indexing
                    ' throws if fewer than eight fields are present.
                    Restreinte = (CInt(TokenPrescription(3)) Or CInt(TokenPrescription(4)) Or CInt(TokenPrescription(5)) Or CInt(TokenPrescription(6)) Or CInt(TokenPrescription(7))) <> 0
                Else
                    Return False
                End If

        End Select

        Return Restreinte
    End Function


    Public Function GetAllUnits() As List(Of String)
        Dim Result As New List(Of String)
        ' A single call is made with the arguments 1 and 1000. No further calls are made for more
        ' units.
        Dim objAllPosologicUnits As DorroRo.Domain.PagedResultUnit = vp.GetService(Of DorroRo.Services.PosologyService)().GetAllUnits(1, 1000)
        For i As Integer = 0 To objAllPosologicUnits.Result.Count - 1
            Result.Add(objAllPosologicUnits.Result(i).Name)
        Next
        Return Result
    End Function


    Function GetProductUnits(ByVal productid As Integer, ByVal LibOnLy As Boolean, ByVal BCBCIP13 As String) As String
        Dim RC As Integer
        Dim ResStr As String
        Dim str As String
        Dim objPosologicUnits As DorroRo.Domain.PosologyUnitList
        Dim result As String

        Dim ListUnit As New List(Of String)
        Dim Resultat As New StringBuilder
        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
                Try
                    objPosologicUnits = vp.GetService(Of DorroRo.Services.PosologyService)().SearchPosologyUnitByProductId(productid)
                    For i As Integer = 0 To objPosologicUnits.Count - 1
                        If LibOnLy = True Then
                            ResStr = objPosologicUnits(i).Name
                        Else
                            ' When LibOnLy is False, each line has the form "Name;Id;". For
                            ' example, a unit named "comprimé" with Id 12 gives "comprimé;12;".
                            ResStr = (objPosologicUnits(i).Name & ";" & objPosologicUnits(i).Id & ";")
                        End If
                        Resultat.Append((ResStr).Trim).Append(vbCrLf)
                    Next
                Catch ex As Exception
                    ' Callers receive ";;" after a Vidal error, which is the same shape as an
                    ' entry with an empty name and id.
                    MsgBox(ex.Message.ToString, MsgBoxStyle.Critical, "GetProductUnits Erreur Vidal")
                    Return ";;"
                End Try
            Case BaseHAS.BaseBCB
                RC = BCB32.UnitesPrisesProduit_Bcb(BCBCIP13, "", "")
                If RC >= 0 Then
                    Dim contenuClipboard As String = My.Computer.Clipboard.GetText()

                    ' The first two "@" fields must parse as Long, or CLng throws.
                    Dim LeTokenCIP() As String = contenuClipboard.Split("@"c)
                    Dim valeur As Long = CLng(LeTokenCIP.GetValue(0))
                    Dim valeur2 As Long = CLng(LeTokenCIP.GetValue(1))
                    str = ""
                    RC = BCB32.LibelleUnitePrise_Bcb(valeur, "")
                    Dim contenuClipboard2 As String = My.Computer.Clipboard.GetText()


                    result = ""
                    ' Each label is read from the clipboard right after its own lookup. The second
                    ' unit's label and id are returned when that lookup succeeds, otherwise the
                    ' first unit's. Either way a single "label;id;" is returned with no line
                    ' break.
                    RC = BCB32.LibelleUnitePrise_Bcb(valeur2, result)

                    If RC >= 0 Then
                        Dim contenuClipboard3 As String = My.Computer.Clipboard.GetText()

                        Return contenuClipboard3 + ";" + valeur2.ToString + ";"
                    Else
                        Return contenuClipboard2 + ";" + valeur.ToString + ";"
                    End If
                Else
                    ' An empty string means the BCB unit lookup failed.
                    Return ""
                End If
        End Select
        Return Resultat.ToString
    End Function


    Function GetProductDoseUnits2LString(productid As Integer, BCBCIP13 As String) As List(Of String)
        Dim Result As New List(Of String)
        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
                Dim DCIDoseUnits As DorroRo.Domain.DoseUnitList = vp.GetService(Of DorroRo.Services.PosologyService)().SearchDoseUnitByProductId(productid)
                For i As Integer = 0 To DCIDoseUnits.Count - 1
                    ' KU and U add two spellings each, so either spelling can match.
                    ' Any other DoseUnit value adds nothing.
                    Select Case DCIDoseUnits(i)
                        Case DoseUnit.DOSEUNIT_G
                            Result.Add("g")
                        Case DoseUnit.DOSEUNIT_KU
                            Result.Add("ku")
                            Result.Add("kilo-unité")
                        Case DoseUnit.DOSEUNIT_MCG
                            Result.Add("mcg")
                        Case DoseUnit.DOSEUNIT_MG
                            Result.Add("mg")
                        Case DoseUnit.DOSEUNIT_ML
                            Result.Add("ml")
                        Case DoseUnit.DOSEUNIT_MMOL
                            Result.Add("mmol")
                        Case DoseUnit.DOSEUNIT_MU
                            Result.Add("mu")
                        Case DoseUnit.DOSEUNIT_U
                            Result.Add("u")
                            Result.Add("unité")
                    End Select
                Next
            Case BaseHAS.BaseBCB
                Dim RC As Integer = BCB32.UnitesPrisesProduit_Bcb(BCBCIP13, "", "")
                If RC >= 0 Then
                    Dim contenuClipboard As String = My.Computer.Clipboard.GetText()
                    Dim LeTokenCIP() As String = contenuClipboard.Split("@"c)

                    Dim valeur As Long = CLng(LeTokenCIP.GetValue(0))
                    Dim valeur2 As Long = CLng(LeTokenCIP.GetValue(1))

                    Dim Result1 As String = ""
                    RC = BCB32.LibelleUnitePrise_Bcb(valeur, "")

                    ' Each label is added only when its own lookup succeeds, so the list holds
                    ' zero, one or two entries.
                    If RC >= 0 Then
                        Dim Result2 As String = My.Computer.Clipboard.GetText()
                        Result.Add(Result2)
                    End If

                    RC = BCB32.LibelleUnitePrise_Bcb(valeur2, "")
                    If RC >= 0 Then
                        Dim Result2 As String = My.Computer.Clipboard.GetText()
                        Result.Add(Result2)
                    End If
                End If
        End Select
        Return Result
    End Function

    Function GetDCIDoseUnits2LString(productid As Integer) As List(Of String)
        Dim Result As New List(Of String)
        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
                Dim DCIDoseUnits As DorroRo.Domain.DoseUnitList = vp.GetService(Of DorroRo.Services.PosologyService)().SearchDoseUnitByCommonNameGroupId(productid)
                For i As Integer = 0 To DCIDoseUnits.Count - 1
                    ' Unlike the product version, each unit adds a single spelling here.
                    Select Case DCIDoseUnits(i)
                        Case DoseUnit.DOSEUNIT_G
                            Result.Add("g")
                        Case DoseUnit.DOSEUNIT_KU
                            Result.Add("ku")
                        Case DoseUnit.DOSEUNIT_MCG
                            Result.Add("mcg")
                        Case DoseUnit.DOSEUNIT_MG
                            Result.Add("mg")
                        Case DoseUnit.DOSEUNIT_ML
                            Result.Add("ml")
                        Case DoseUnit.DOSEUNIT_MMOL
                            Result.Add("mmol")
                        Case DoseUnit.DOSEUNIT_MU
                            Result.Add("mu")
                        Case DoseUnit.DOSEUNIT_U
                            Result.Add("u")
                    End Select
                Next
            Case BaseHAS.BaseBCB
                MsgBox("GetDCIDoseUnits2LString BCB")
        End Select
        Return Result
    End Function

    Public Function GetDCIUnits(ByVal productid As Integer, ByVal LibOnLy As Boolean) As String
        Dim RC As Integer
        Dim ResStr1 As String
        Dim ResStr As String

        Dim objCommonNamePosologyUnits As DorroRo.Domain.CommonNameGroupPosologyUnitList
        Dim ResultatBCB As String

        Dim Resultat As New StringBuilder
        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
                objCommonNamePosologyUnits = vp.GetService(Of DorroRo.Services.PosologyService)().SearchPosologyUnitByCommonNameGroupId(productid)
                ' "-1" signals no unit list. An empty list instead returns an empty string.
                If objCommonNamePosologyUnits Is Nothing Then
                    Return "-1"
                End If
                For i As Integer = 0 To objCommonNamePosologyUnits.PosologyUnits.Count - 1
                    If LibOnLy = True Then
                        ResStr = objCommonNamePosologyUnits.PosologyUnits(i).Name
                    Else
                        ResStr = (objCommonNamePosologyUnits.PosologyUnits(i).Name & ";" & objCommonNamePosologyUnits.PosologyUnits(i).Id & ";")
                    End If
                    Resultat.Append(ResStr.Trim).Append(vbCrLf)
                Next

            Case BaseHAS.BaseBCB
                MsgBox("GetDCIUnits BCB")
                RC = BCB32.UnitesPrisesProduit_Bcb(BCBCIP13, "", "")
                If RC >= 0 Then
                    Dim contenuClipboard As String = My.Computer.Clipboard.GetText()

                    Dim LeTokenCIP() As String = contenuClipboard.Split("@"c)
                    Dim valeur As Long = CLng(LeTokenCIP.GetValue(0))
                    Dim valeur2 As Long = CLng(LeTokenCIP.GetValue(1))
                    ResStr1 = ""
                    RC = BCB32.LibelleUnitePrise_Bcb(valeur, "")
                    Dim contenuClipboard2 As String = My.Computer.Clipboard.GetText()


                    ResultatBCB = ""
                    RC = BCB32.LibelleUnitePrise_Bcb(valeur2, ResultatBCB)

                    If RC >= 0 Then
                        Dim contenuClipboard3 As String = My.Computer.Clipboard.GetText()

                        Return contenuClipboard3 + ";" + valeur2.ToString + ";"
                    Else
                        Return contenuClipboard2 + ";" + valeur.ToString + ";"
                    End If
                Else
                    Return ""
                End If
        End Select
        Return Resultat.ToString
    End Function

#End Region

    Public Function GetProductEquivalentDataSet(ProductId As Integer) As DataTable
        Dim EquivalentDT As New DataTable

        Dim DSPriceStr As String = ""
        Dim DSPricePerDoseStr As String = ""
        Dim DSRefundingRateStr As String = ""
        Dim DSGenericTypeStr As String = ""
        Dim DSDispensationPlaceType As String = ""
        Dim DSMarkettypeStr As String = ""

        Dim FilterDispensationPlace As Boolean = True    'beta
        Dim FilterMarketStatus As Boolean = True  'beta
        Dim FilterMarketAuthorizedStatus As Boolean = True 'beta

        ' All columns are untyped strings, and rows are added in this column order.
        EquivalentDT.Columns.Add("Id")
        EquivalentDT.Columns.Add("Nom")
        EquivalentDT.Columns.Add("Prix")
        EquivalentDT.Columns.Add("PrixDose")
        EquivalentDT.Columns.Add("TxRemb")
        EquivalentDT.Columns.Add("GENREF")

        Dim CommonNameGroup As DorroRo.Domain.CommonNameGroup = vp.GetService(Of DorroRo.Services.CommonNameGroupService)().SearchByProductId(ProductId)
        If Not CommonNameGroup Is Nothing Then
            Dim products As DorroRo.Domain.ProductList = vp.GetService(Of DorroRo.Services.ProductService)().SearchByCommonNameGroupId(CommonNameGroup.Id)
            For index As Integer = 0 To products.Count - 1
                Dim product As DorroRo.Domain.Product = products(index)
                Dim packs As DorroRo.Domain.PackList = vp.GetService(Of DorroRo.Services.PackService)().SearchByProductId(product.Id)
                DSPriceStr = ""
                DSPricePerDoseStr = ""
                DSRefundingRateStr = ""
                DSGenericTypeStr = ""
                DSDispensationPlaceType = ""
                ' The pack fields are overwritten on each pass, so the row added for this product
                ' uses the last pack's values. A product with no packs gets empty values.
                For j As Integer = 0 To packs.Count - 1
                    Dim pack As DorroRo.Domain.Pack = packs(j)
                    DSPriceStr = pack.PublicPrice.ToString
                    DSPricePerDoseStr = pack.PricePerDose.ToString
                    DSRefundingRateStr = pack.RefundingRateValue

                    If pack.GenericType = DorroRo.Domain.GenericType.GENERICTYPE_GENERIC Then
                        DSGenericTypeStr = "G"
                    ElseIf pack.GenericType = DorroRo.Domain.GenericType.GENERICTYPE_REFERENT Then
                        DSGenericTypeStr = "R"
                    Else
                        DSGenericTypeStr = ""
                    End If

                    ' A dispensation place not matched here leaves DSDispensationPlaceType as it
                    ' was for the previous pack, or empty.
                    If pack.DispensationPlace = DorroRo.Domain.DispensationPlace.DISPENSATIONPLACE_PHARMACY Then
                        DSDispensationPlaceType = "P"
                    ElseIf pack.DispensationPlace = DorroRo.Domain.DispensationPlace.DISPENSATIONPLACE_NOT_HOMOGENEOUS Then
                        DSDispensationPlaceType = "*"
                    ElseIf pack.DispensationPlace = DorroRo.Domain.DispensationPlace.DISPENSATIONPLACE_HOSPITAL Then
                        DSDispensationPlaceType = "H"
                    End If

                    pack = Nothing
                Next
                ' The packs are disposed only after the loop has copied the values it needs.
                packs.Dispose()

                ' Filtre Commercialisation -------------------
                FilterMarketAuthorizedStatus = True


                ' "11" accepts any dispensation place, "10" only "P" and "01" only "H". Any other
                ' value keeps the previous product's result, or True for the first product.
                Select Case FiltreDelivrance  'beta
                    Case "11"
                        FilterDispensationPlace = True
                    Case "10"
                        FilterDispensationPlace = (DSDispensationPlaceType = "P")
                    Case "01"
                        FilterDispensationPlace = (DSDispensationPlaceType = "H")
                End Select


                ' FiltreCommercialisation is read as four flags in the order OK, N, S, SP. For
                ' example, "1100" keeps products mapped to OK or N. "1111" skips the market status
                ' mapping entirely, and so does "0000" (no box ticked), as FiltreVidal reads it.
                ' Unlisted patterns such as "1000", "1010" or "0100" are read flag by flag in the
                ' same order.
                If FiltreCommercialisation = "1111" Or FiltreCommercialisation = "0000" Then
                    FilterMarketStatus = True
                Else

                    DSMarkettypeStr = ""

                    ' A status not listed leaves DSMarkettypeStr empty. An empty value fails every
                    ' pattern below, so the product is kept only under "1111".
                    Select Case product.MarketStatus
                        Case DorroRo.Domain.MarketStatus.MARKETSTATUS_AVAILABLE
                            DSMarkettypeStr = "OK"
                        Case DorroRo.Domain.MarketStatus.MARKETSTATUS_DELETED
                            DSMarkettypeStr = "S"
                        Case DorroRo.Domain.MarketStatus.MARKETSTATUS_DELETED_ONEYEAR
                            DSMarkettypeStr = "S"
                        Case DorroRo.Domain.MarketStatus.MARKETSTATUS_NEW
                            DSMarkettypeStr = "N"
                        Case DorroRo.Domain.MarketStatus.MARKETSTATUS_PHARMACO
                            DSMarkettypeStr = "SP"
                        Case DorroRo.Domain.MarketStatus.MARKETSTATUS_PHARMACO_ONEYEAR
                            DSMarkettypeStr = "SP"
                    End Select


                    Select Case FiltreCommercialisation
                        Case "1110"
                            FilterMarketStatus = ((DSMarkettypeStr = "OK") Or (DSMarkettypeStr = "N") Or (DSMarkettypeStr = "S"))
                        Case "1101"
                            FilterMarketStatus = ((DSMarkettypeStr = "OK") Or (DSMarkettypeStr = "N") Or (DSMarkettypeStr = "SP"))
                        Case "1100"
                            FilterMarketStatus = ((DSMarkettypeStr = "OK") Or (DSMarkettypeStr = "N"))
                        Case "1011"
                            FilterMarketStatus = ((DSMarkettypeStr = "OK") Or (DSMarkettypeStr = "S") Or (DSMarkettypeStr = "SP"))
                        Case "1001"
                            FilterMarketStatus = ((DSMarkettypeStr = "OK") Or (DSMarkettypeStr = "SP"))
                        Case "0111"
                            FilterMarketStatus = ((DSMarkettypeStr = "N") Or (DSMarkettypeStr = "S") Or (DSMarkettypeStr = "SP"))
                        Case "0110"
                            FilterMarketStatus = ((DSMarkettypeStr = "N") Or (DSMarkettypeStr = "S"))
                        Case "0101"
                            FilterMarketStatus = ((DSMarkettypeStr = "N") Or (DSMarkettypeStr = "SP"))
                        Case "0011"
                            FilterMarketStatus = ((DSMarkettypeStr = "S") Or (DSMarkettypeStr = "SP"))
                        Case "0010"
                            FilterMarketStatus = ((DSMarkettypeStr = "S"))
                        Case "0001"
                            FilterMarketStatus = ((DSMarkettypeStr = "SP"))
                        Case Else
                            FilterMarketStatus = ((Mid(FiltreCommercialisation, 1, 1) = "1" And DSMarkettypeStr = "OK") Or (Mid(FiltreCommercialisation, 2, 1) = "1" And DSMarkettypeStr = "N") Or
                                                  (Mid(FiltreCommercialisation, 3, 1) = "1" And DSMarkettypeStr = "S") Or (Mid(FiltreCommercialisation, 4, 1) = "1" And DSMarkettypeStr = "SP"))
                    End Select

                End If

                ' Only three of the filters vary. FilterMarketAuthorizedStatus is always True
                ' here. FilterDispensationPlace persists across products when its Select finds no
                ' matching case.
                If (FilterMarketStatus And FilterMarketAuthorizedStatus And FilterDispensationPlace) = True Then
                    EquivalentDT.Rows.Add(product.Id, product.Name, DSPriceStr, DSPricePerDoseStr, DSRefundingRateStr, DSGenericTypeStr)
                End If

                product = Nothing
            Next
            ' The products are disposed only after the loop, because each product's Id, Name and
            ' MarketStatus are read inside it.
            products.Dispose()

        End If

        ' This forces a full collection and waits for pending finalizers before the table is
        ' returned, which adds to the cost of every call.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Return EquivalentDT

    End Function


#End Region


End Class
