' Looks up drug data in one of two back ends and returns the results as a DataTable or as CR-LF
' separated text. The back end is chosen by the shared LaBaseHAS value: BaseVidalExpert branches
' call DorroRo services through vp.GetService, and BaseBCB branches call BCB32 and then read their
' result from My.Computer.Clipboard text split on "@". Patient data comes from the shared
' ThePatient, or from ThePatientBCB after Convert_PatientBCB has run. The shared FiltreDelivrance
' and FiltreCommercialisation strings narrow the generics table. Small mappers turn frequency and
' unit strings into DorroRo enum values, and GetProductId turns a CIP code into a product id for
' searchPosologieDescription.
Imports System.Security.Cryptography

Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports System.Threading.Thread
Imports DorroRo
Imports System.Text

Imports DorroRo.Domain
Imports DorroRo.Services
Imports System

Partial Public Class Job

#Region "Produit_VIDAL"

    ''' <summary>
    ''' Builds one row for each product in the first generic group that contains ProductId, keeping
    ''' only rows that pass the dispensing and marketing filters. In the BaseVidalExpert branch, a
    ''' Nothing group list gives an empty table that still has its six columns. An empty list shows
    ''' a message and returns the same empty table.
    ''' </summary>
    Function GetProductGENERIQUESDataSET(ByVal ProductId As Integer) As DataTable

        Dim dtContent As New DataTable
        Dim PackPricePUB As String = ""
        Dim PackPricePerDose As String = ""
        Dim repertoire As String = ""
        Dim delivrance As String = ""
        Dim somega As Boolean = True
        Dim Keepit_D As Boolean = True
        Dim KeepIt_Co As Boolean = True
        Dim tmp As String = ""
        Dim tt As String
        Dim i As Integer
        Dim DimLoop As Integer

        ' Columns are untyped, so every cell holds a string or whatever is passed to Rows.Add,
        ' such as the product Id.
        dtContent.Columns.Add("Id")
        dtContent.Columns.Add("Nom")
        dtContent.Columns.Add("Prix")
        dtContent.Columns.Add("PrixDose")
        dtContent.Columns.Add("TxRemb")
        dtContent.Columns.Add("GENREF")

        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
                Dim Generiqueslist As ProductGenericGroupList
                Dim prodList As ProductList
                Dim packlist As PackList

                Generiqueslist = vp.GetService(Of DorroRo.Services.GenericGroupService)().SearchByProductId(ProductId)
                If Not (Generiqueslist Is Nothing) Then
                    If Generiqueslist.Count = 0 Then
                        MsgBox("Aucun résultat pour cette recherche !", MsgBoxStyle.Information, "Information")
                        Return dtContent
                    End If

                    ' Only the group at index 0 is used. Products of any further groups for
                    ' ProductId are not listed.
                    prodList = vp.GetService(Of DorroRo.Services.ProductService)().SearchByGenericGroupId(Generiqueslist.Item(0).GenericGroup.Id)

                    For i = 0 To prodList.Count - 1

                        With prodList(i)
                            ' The packs are fetched once for each product, and all per-product
                            ' strings are reset so that values from the previous product cannot
                            ' leak into this row.
                            packlist = vp.GetService(Of DorroRo.Services.PackService)().SearchByProductId(prodList.Item(i).Id)
                            PackPricePUB = ""
                            PackPricePerDose = ""
                            repertoire = ""
                            tmp = ""
                            delivrance = ""

                            ' Each pack overwrites the price, rate, generic type and dispensing
                            ' place. So the row added below carries the values of the product's
                            ' last pack. With no packs, the values are empty.
                            For DimLoop = 0 To packlist.Count - 1
                                With packlist.Item(DimLoop)
                                    PackPricePUB = .PublicPrice.ToString
                                    PackPricePerDose = .PricePerDose.ToString
                                    '(Peur de basculer sur une notation toute détaillée, on garde : taux remb noté 100% au lieu de 1)
                                    repertoire = .RefundingRateValue

                                    Select Case .GenericType

                                        Case GenericType.GENERICTYPE_GENERIC
                                            tmp = "G"

                                        Case GenericType.GENERICTYPE_REFERENT
                                            tmp = "R"

                                        Case Else
                                            tmp = ""

                                    End Select

                                    ' A place not listed here leaves delivrance unchanged from the
                                    ' previous pack, or empty.
                                    Select Case .DispensationPlace
                                        Case DispensationPlace.DISPENSATIONPLACE_HOSPITAL
                                            delivrance = "H"
                                        Case DispensationPlace.DISPENSATIONPLACE_NOT_HOMOGENEOUS
                                            delivrance = "*"
                                        Case DispensationPlace.DISPENSATIONPLACE_PHARMACY
                                            delivrance = "P"
                                    End Select
                                End With
                            Next
                            packlist.Dispose()

                            somega = True
                            'bloque selection delivrance
                            '-------------------------------
                            If FiltreDelivrance = "11" Then
                                KeepIt_Co = True
                            Else
                                Select Case FiltreDelivrance
                                    Case "10"
                                        KeepIt_Co = delivrance = "P"
                                    Case "01"
                                        KeepIt_Co = delivrance = "H"
                                End Select
                            End If
                            '----------------------------------
                            'bloque selection commercialisation
                            If FiltreCommercialisation = "1111" Then
                                Keepit_D = True
                            Else
                                tt = ""
                                ' Both deleted statuses collapse to "S" and both pharmacovigilance
                                ' statuses to "SP". An unlisted status leaves tt empty, which
                                ' matches no filter case and so drops the product.
                                Select Case prodList.Item(i).MarketStatus
                                    Case MarketStatus.MARKETSTATUS_AVAILABLE
                                        tt = "OK"
                                    Case MarketStatus.MARKETSTATUS_DELETED
                                        tt = "S"
                                    Case MarketStatus.MARKETSTATUS_DELETED_ONEYEAR
                                        tt = "S"
                                    Case MarketStatus.MARKETSTATUS_NEW
                                        tt = "N"
                                    Case MarketStatus.MARKETSTATUS_PHARMACO
                                        tt = "SP"
                                    Case MarketStatus.MARKETSTATUS_PHARMACO_ONEYEAR
                                        tt = "SP"
                                End Select
                                ' Combinations not listed here, such as "0000", leave Keepit_D
                                ' as set for the previous product, which starts True.
                                Select Case FiltreCommercialisation
                                    Case "1000"
                                        Keepit_D = tt = "OK"
                                    Case "0100"
                                        Keepit_D = tt = "N"
                                    Case "1010"
                                        Keepit_D = tt = "OK" Or tt = "S"
                                    Case "1110"
                                        Keepit_D = tt = "OK" Or tt = "N" Or tt = "S"
                                    Case "1101"
                                        Keepit_D = tt = "OK" Or tt = "N" Or tt = "SP"
                                    Case "1100"
                                        Keepit_D = tt = "OK" Or tt = "N"
                                    Case "1011"
                                        Keepit_D = tt = "OK" Or tt = "S" Or tt = "SP"
                                    Case "1001"
                                        Keepit_D = tt = "OK" Or tt = "SP"
                                    Case "0111"
                                        Keepit_D = tt = "N" Or tt = "S" Or tt = "SP"
                                    Case "0110"
                                        Keepit_D = tt = "N" Or tt = "S"
                                    Case "0101"
                                        Keepit_D = tt = "N" Or tt = "SP"
                                    Case "0011"
                                        Keepit_D = tt = "S" Or tt = "SP"
                                    Case "0010"
                                        Keepit_D = tt = "S"
                                    Case "0001"
                                        Keepit_D = tt = "SP"

                                End Select
                            End If

                            ' The comparison operator binds tighter than And, so this is somega
                            ' And Keepit_D And (KeepIt_Co = True). All three flags must hold for
                            ' the row to be added.
                            If somega And Keepit_D And KeepIt_Co = True Then
                                ' Values go in column order: Id, Nom, Prix, PrixDose, TxRemb and
                                ' GENREF, where GENREF holds "G", "R" or an empty string.
                                dtContent.Rows.Add(prodList.Item(i).Id, prodList.Item(i).Name, PackPricePUB, PackPricePerDose, repertoire, tmp)
                            End If
                        End With

                    Next

                    prodList.Dispose()
                End If
                GC.Collect()
                GC.WaitForPendingFinalizers()

            ' No lookup is made here. The caller gets a message box and the table with columns but
            ' no rows.
            Case BaseHAS.BaseBCB

                MsgBox("GetProductGENERIQUESDataSet BCB")
        End Select
        Return dtContent

    End Function

    ''' <summary>
    ''' Returns a text describing the unit-dose entries of a product. The BaseVidalExpert branch
    ''' searches by ProductId, and the BaseBCB branch searches by BCBCIP13.
    ''' </summary>
    Function GetProductUCDList(ByVal ProductId As Integer, ByVal BCBCIP13 As String) As String

        Select Case LaBaseHAS

            Case BaseHAS.BaseVidalExpert

                Dim listUcdString As New List(Of String)
                Dim packageCaption As New StringBuilder
                Dim VidalUcdList As UcdList
                Dim i As Integer
                Dim tmpString As String

                ' For each UCD, three CR-LF terminated lines are appended: its name, its codes and
                ' a French label for its market status.
                VidalUcdList = vp.GetService(Of DorroRo.Services.UcdService)().SearchByProductId(ProductId)

                For i = 0 To VidalUcdList.Count - 1

                    With VidalUcdList(i)

                        tmpString = .Name
                        packageCaption.Append(tmpString.Trim).Append(Chr(13) + Chr(10))

                        ' For example, Code "X" and Code13 "Y" give the line "Code :X / code 13
                        ' :Y".
                        tmpString = "Code :" & .Code & " / code 13 :" & .Code13
                        packageCaption.Append(tmpString.Trim).Append(Chr(13) + Chr(10))

                        Select Case .MarketStatus
                            Case MarketStatus.MARKETSTATUS_AVAILABLE
                                tmpString = "Produit disponible"
                            Case MarketStatus.MARKETSTATUS_DELETED
                                tmpString = "Produit supprimé"
                            Case MarketStatus.MARKETSTATUS_DELETED_ONEYEAR
                                tmpString = "Produit supprimé"
                            Case MarketStatus.MARKETSTATUS_NEW
                                tmpString = "Nouveau produit"
                            Case MarketStatus.MARKETSTATUS_PHARMACO
                                tmpString = "Produit supprimé pour pharmacovigilance"
                            Case MarketStatus.MARKETSTATUS_PHARMACO_ONEYEAR
                                tmpString = "Produit supprimé pour pharmacovigilance"
                        End Select

                        packageCaption.Append(tmpString.Trim).Append(Chr(13) + Chr(10))
                    End With

                Next

                ' When the list is empty, the result is an empty string.
                tmpString = packageCaption.ToString()

                Return tmpString

            Case BaseHAS.BaseBCB
                Dim ReturnValue As Integer
                Dim barValue As String
                ' A negative return means failure, and the function then gives an empty string.
                ReturnValue = BCB32.IdentifiantProduit2_Bcb(BCBCIP13, "")

                If ReturnValue >= 0 Then

                    barValue = My.Computer.Clipboard.GetText
                    Dim holder() As String = barValue.Split("@")

                    ' The clipboard text must contain at least three "@" fields, or GetValue
                    ' throws. The first three fields are joined with single spaces.
                    Return holder.GetValue(0) & " " & holder.GetValue(1) & " " & holder.GetValue(2)

                End If

                Return ""

            Case Else

                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Returns the AMM posology text: from PosologyService for BaseVidalExpert, or from the first
    ''' "@" field of the clipboard after a BCB32 call for BaseBCB.
    ''' </summary>
    Public Function ProductPosologyInfo(ByVal ProductId As Integer, ByVal BCBCIP As String) As String

        Dim listId As New List(Of Integer)
        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
                Dim PosoText As String

                PosoText = vp.GetService(Of DorroRo.Services.PosologyService)().GetAmmPosologyByProductId(ProductId)

                Return PosoText

            Case BaseHAS.BaseBCB

                Dim ReturnValue As Integer
                Dim barValue As String

                ' Only a non-negative return leads to a read of the clipboard. Otherwise control
                ' falls through to the empty-string return.
                ReturnValue = BCB32.ProduitTexteAMMPlus_Bcb(BCBCIP, "", 2)

                If ReturnValue >= 0 Then
                    barValue = My.Computer.Clipboard.GetText
                    Dim holder() As String = barValue.Split("@")
                    Return holder(0)

                End If

        End Select

        ' Reached for the BaseBCB failure case and for any LaBaseHAS value other than the two
        ' handled above.
        Return ""

    End Function

    ''' <summary>
    ''' Always returns an empty string, whatever ProductId is.
    ''' </summary>
    Public Function DCIPosologyInfo(ByVal ProductId As Integer) As String

        Return ""

    End Function

    ''' <summary>
    ''' Builds a text of semicolon-tagged lines, one per fact: "alert;", "maxdose;", two "usuelle;"
    ''' lines and a final "posotexte;" line. Each line ends with CR-LF.
    ''' </summary>
    Function searchPosologieDescription(ByVal productid As Integer, ByVal CIP As String) As String
        Dim tmp As String
        Dim listoftxt As New List(Of String)
        Dim strBuilder As New StringBuilder

        Dim sr As String
        Dim DosesList As DorroRo.Domain.NumberOfDosesList
        Dim ListOfGroup As New List(Of Integer)
        ' A non-empty CIP takes priority: the productid argument is replaced by the id found for
        ' that code, which can be -1 or 0 (see GetProductId).
        If CIP <> "" Then
            productid = GetProductId(CIP)
        End If
        Dim alertList As New List(Of Integer)

        ' The dose search is narrowed to the current patient using gender, age, weight, height,
        ' clearance and hepatic status from ThePatient, with empty group and alert lists.
        DosesList = vp.GetService(Of DorroRo.Services.PosologyService)().SearchDosesByProductId(productid, ThePatient.Gender, ThePatient.Age, ThePatient.Poids, ThePatient.Taille, ThePatient.Clairance, ThePatient.hepatic, ListOfGroup, alertList)

        ' With no dose data, only the posotexte line is produced.
        If DosesList Is Nothing OrElse DosesList.Count = 0 Then
        Else
            For Each dose As DorroRo.Domain.NumberOfDoses In DosesList
                For Each lretElement As DorroRo.Domain.SimplePosologyAlert In dose.Alerts
                    tmp = "alert;" + lretElement.PosologyAlert.Text
                    listoftxt.Add(tmp)
                    strBuilder.Append(tmp.Trim).Append(Chr(13) + Chr(10))
                Next
                If Not (dose.MaxAbsoluteNumberOfDose Is Nothing) Then
                    ' Value is turned into text by string concatenation under the current culture.
                    ' For example, 4 with unit name "g" gives "maxdose;dose maximale;4;g".
                    tmp = "maxdose;dose maximale;" & dose.MaxAbsoluteNumberOfDose.Value & ";" + dose.MaxAbsoluteNumberOfDose.Unit.Name
                    listoftxt.Add(tmp.Trim)
                    strBuilder.Append(tmp).Append(Chr(13) + Chr(10))
                End If

                ' A range yields two lines, its minimum and then its maximum, each with its own
                ' unit name.
                If Not (dose.UsualNumberOfDoseRange Is Nothing) Then
                    tmp = "usuelle;usuelle minimale;" & dose.UsualNumberOfDoseRange.Min.Value & ";" + dose.UsualNumberOfDoseRange.Min.Unit.Name
                    listoftxt.Add(tmp)
                    strBuilder.Append(tmp.Trim).Append(Chr(13) + Chr(10))
                    tmp = "usuelle;usuelle maximale;" & dose.UsualNumberOfDoseRange.Max.Value & ";" + dose.UsualNumberOfDoseRange.Max.Unit.Name
                    listoftxt.Add(tmp)
                    strBuilder.Append(tmp.Trim).Append(Chr(13) + Chr(10))
                End If

            Next
        End If

        ' This line is always added last, even when no dose data was found.
        tmp = "posotexte;" + vp.GetService(Of DorroRo.Services.PosologyService)().GetAmmPosologyByProductId(productid)
        listoftxt.Add(tmp)
        strBuilder.Append(tmp.Trim).Append(Chr(13) + Chr(10))


        sr = strBuilder.ToString()

        Return sr
    End Function

#End Region

    ''' <summary>
    ''' Checks a dose against the product's daily dose rules and returns the alert texts, one per
    ''' CR-LF terminated line. An empty string means no alert or no result.
    ''' </summary>
    Function CheckDailyPosologyByID(ByVal productid As Integer, ByVal dose As Double, ByVal unitid As Integer, ByVal frequence As String, ByVal BCBCIP As String) As String

        Select Case LaBaseHAS

            Case BaseHAS.BaseVidalExpert
                Dim listoftxt As New List(Of String)
                Dim strBuilder As New StringBuilder
                Dim PatientClearance As Integer
                Dim PosoFrequence As PosologyFrequencyType
                Dim Resultat As DorroRo.Domain.PosologyAlerts
                Dim sr As String
                Dim ListOfGroup As List(Of Integer)
                Dim alertList As List(Of Integer)

                PatientClearance = ThePatient.Clairance
                ' The frequency code must match one of these strings exactly. "J2", which
                ' FrequenceString2Integer accepts, is not handled here, and an unlisted code
                ' leaves PosoFrequence at its default value.
                Select Case frequence
                    Case "J", "JOUR"
                        PosoFrequence = PosologyFrequencyType.POSOLOGYFREQUENCYTYPE_PER_DAY
                    Case "H", "HEURE"
                        PosoFrequence = PosologyFrequencyType.POSOLOGYFREQUENCYTYPE_PER_HOUR
                    Case "MIN", "MINUTE"
                        PosoFrequence = PosologyFrequencyType.POSOLOGYFREQUENCYTYPE_PER_MINUTE
                    Case "MOIS"
                        PosoFrequence = PosologyFrequencyType.POSOLOGYFREQUENCYTYPE_PER_MONTH
                    Case "S", "SEMAINE"
                        PosoFrequence = PosologyFrequencyType.POSOLOGYFREQUENCYTYPE_PER_WEEK
                    Case "AN"
                        PosoFrequence = PosologyFrequencyType.POSOLOGYFREQUENCYTYPE_PER_YEAR
                End Select

                ListOfGroup = New List(Of Integer)
                alertList = New List(Of Integer)

                ' A clearance of zero or less is replaced by 100 before the check. For example,
                ' Clairance 0 is sent as 100, while the shown searchPosologieDescription passes
                ' ThePatient.Clairance unchanged.
                If PatientClearance <= 0 Then PatientClearance = 100

                Resultat = vp.GetService(Of DorroRo.Services.PosologyService)().CheckDailyDoseByProductId(productid, dose, unitid, PosoFrequence, ThePatient.Gender, ThePatient.Age, ThePatient.Poids, ThePatient.Taille, PatientClearance, ThePatient.hepatic, ListOfGroup, alertList)
                If Not (Resultat Is Nothing) Then
                    ' Only the alert texts are kept, in the order the service returns them.
                    For Each lretElement As DorroRo.Domain.SimplePosologyAlert In Resultat.Alerts
                        listoftxt.Add(lretElement.PosologyAlert.Text)
                        strBuilder.Append(lretElement.PosologyAlert.Text).Append(Chr(13) + Chr(10))
                    Next
                End If

                sr = strBuilder.ToString()
                Return sr

            Case BaseHAS.BaseBCB

                Dim ReturnValue As String
                Dim ptable() As String
                Dim barValue As String

                ' Called before the check, whose patient arguments are all read from
                ' ThePatientBCB.
                Convert_PatientBCB()

                ReturnValue = BCB32.CheckPosologie2_Bcb(BCBCIP, dose, _
                                                       unitid, 1, 40, ThePatientBCB.Terrain, ThePatientBCB.SEXE, ThePatientBCB.AgeMois, _
                                                       ThePatientBCB.Poids, ThePatientBCB.Taille, "", "")
                ' The alert text is the second "@" field of the clipboard, so the clipboard must
                ' hold at least two fields.
                If ReturnValue > 0 Then
                    barValue = My.Computer.Clipboard.GetText
                    ptable = barValue.Split("@")
                    Return ptable(1)
                End If

                Return ""

            Case Else

                Return ""

        End Select
    End Function

    ''' <summary>
    ''' Like CheckDailyPosologyByID, but the unit comes as a string and the BaseVidalExpert branch
    ''' checks the active-principle dose. The BaseBCB branch first resolves the string to one of the
    ''' product's intake unit ids.
    ''' </summary>
    Function CheckDailyPosologyByIDWithDosage(ByVal productid As Integer, ByVal dose As Double, ByVal unitString As String, ByVal frequence As String, ByVal BCBCIP As String) As String
        Dim sr As String

        Select Case LaBaseHAS

            Case BaseHAS.BaseVidalExpert
                Dim listoftxt As New List(Of String)
                Dim strBuilder As New StringBuilder
                Dim PatientClearance As Integer
                Dim PosoFrequence As PosologyFrequencyType
                Dim unitid As Integer
                Dim ListOfGroup As New List(Of Integer)
                Dim alertList As New List(Of Integer)
                Dim Resultat As DorroRo.Domain.PosologyAlerts

                PatientClearance = ThePatient.Clairance
                ' An unit string not listed in UnitString2Integer becomes 0.
                unitid = UnitString2Integer(unitString)

                Select Case frequence
                    Case "J", "JOUR"
                        PosoFrequence = PosologyFrequencyType.POSOLOGYFREQUENCYTYPE_PER_DAY
                    Case "H", "HEURE"
                        PosoFrequence = PosologyFrequencyType.POSOLOGYFREQUENCYTYPE_PER_HOUR
                    Case "MIN", "MINUTE"
                        PosoFrequence = PosologyFrequencyType.POSOLOGYFREQUENCYTYPE_PER_MINUTE
                    Case "MOIS"
                        PosoFrequence = PosologyFrequencyType.POSOLOGYFREQUENCYTYPE_PER_MONTH
                    Case "S", "SEMAINE"
                        PosoFrequence = PosologyFrequencyType.POSOLOGYFREQUENCYTYPE_PER_WEEK
                    Case "AN"
                        PosoFrequence = PosologyFrequencyType.POSOLOGYFREQUENCYTYPE_PER_YEAR
                End Select

                If PatientClearance <= 0 Then PatientClearance = 100

                ' PatientClearance has already been replaced by 100 when it was zero or less, as
                ' in CheckDailyPosologyByID.
                Resultat = vp.GetService(Of DorroRo.Services.PosologyService)().CheckDailyActivePrincipleDoseByProductId(productid, dose, unitid, PosoFrequence, ThePatient.Gender, ThePatient.Age, ThePatient.Poids, ThePatient.Taille, PatientClearance, ThePatient.hepatic, ListOfGroup, alertList)

                If Not (Resultat Is Nothing) Then
                    For Each lretElement As DorroRo.Domain.SimplePosologyAlert In Resultat.Alerts
                        listoftxt.Add(lretElement.PosologyAlert.Text)
                        strBuilder.Append(lretElement.PosologyAlert.Text).Append(Chr(13) + Chr(10))
                    Next
                End If

                sr = strBuilder.ToString()
                Return sr

            Case BaseHAS.BaseBCB

                Dim ReturnValue As Integer
                Dim BarValue As String
                Dim barValue2 As String
                Dim splitChar As Char
                Dim splitChar22 As Char
                Dim pTable() As String
                Dim ptable2() As String
                Dim unitid As Long
                Dim unitid2 As Long
                Dim unitid_f As Integer
                Dim nomMesure_1 As String
                Dim nomMesure_2 As String

                Convert_PatientBCB()
                ReturnValue = BCB32.UnitesPrisesProduit_Bcb(BCBCIP13, "", "")

                If ReturnValue >= 0 Then
                    barValue2 = My.Computer.Clipboard.GetText
                    splitChar22 = "@"
                    ptable2 = barValue2.Split(splitChar22)
                    ' The first two "@" fields are read as the two candidate unit ids. Text that
                    ' is not numeric causes a conversion exception here.
                    unitid = ptable2.GetValue(0)
                    unitid2 = ptable2.GetValue(1)

                    ' Each unit id is turned into its label, which is read from the clipboard
                    ' after each call.
                    ReturnValue = BCB32.LibelleUnitePrise_Bcb(unitid, "")
                    If ReturnValue >= 0 Then
                        nomMesure_1 = My.Computer.Clipboard.GetText
                    End If

                    ReturnValue = BCB32.LibelleUnitePrise_Bcb(unitid2, "")
                    If ReturnValue >= 0 Then
                        nomMesure_2 = My.Computer.Clipboard.GetText
                    End If

                    ' Labels are compared with unitString after both are lowercased. When both
                    ' labels match, the second unit wins because it is tested last. When neither
                    ' matches, unitid_f stays 0.
                    If nomMesure_1 IsNot Nothing AndAlso nomMesure_1.ToLower = unitString.ToLower Then
                        unitid_f = unitid : End If
                    If nomMesure_2 IsNot Nothing AndAlso nomMesure_2.ToLower = unitString.ToLower Then
                        unitid_f = unitid2 : End If
                End If

                ' The check runs even when the unit lookup failed, using unitid_f as left above.
                ReturnValue = BCB32.CheckPosologie2_Bcb(BCBCIP, dose, _
                                                       unitid_f, 1, 40, ThePatientBCB.Terrain, ThePatientBCB.SEXE, ThePatientBCB.AgeMois, _
                                                       ThePatientBCB.Poids, ThePatientBCB.Taille, "", "")

                If ReturnValue > 0 Then
                    BarValue = My.Computer.Clipboard.GetText
                    splitChar = "@"
                    pTable = BarValue.Split(splitChar)
                    Return pTable(1)
                End If

                Return ""

            Case Else

                Return ""

        End Select

    End Function

    ''' <summary>
    ''' Maps a frequency code to its PosologyFrequencyType value as an Integer. An unlisted code
    ''' reaches End Function and returns 0, the Integer default.
    ''' </summary>
    Public Function FrequenceString2Integer(ByVal FreqString As String) As Integer

        Select Case FreqString

            Case "J", "JOUR"
                Return PosologyFrequencyType.POSOLOGYFREQUENCYTYPE_PER_DAY
            ' Only this mapper accepts "J2". The two Check functions above do not.
            Case "J2"
                Return PosologyFrequencyType.POSOLOGYFREQUENCYTYPE_PER_2_DAYS
            Case "H", "HEURE"
                Return PosologyFrequencyType.POSOLOGYFREQUENCYTYPE_PER_HOUR
            Case "MIN", "MINUTE"
                Return PosologyFrequencyType.POSOLOGYFREQUENCYTYPE_PER_MINUTE
            Case "MOIS"
                Return PosologyFrequencyType.POSOLOGYFREQUENCYTYPE_PER_MONTH
            Case "S", "SEMAINE"
                Return PosologyFrequencyType.POSOLOGYFREQUENCYTYPE_PER_WEEK
            Case "AN"
                Return PosologyFrequencyType.POSOLOGYFREQUENCYTYPE_PER_YEAR

        End Select

    End Function

    ''' <summary>
    ''' Maps a unit label to its DoseUnit value. Strings must match these cases as written, for
    ''' example "ku" or "kilo-unité" give DOSEUNIT_KU.
    ''' </summary>
    Public Function UnitString2Integer(ByVal UnitString As String) As Integer

        ' Sets the result that is returned for any label not listed below.
        UnitString2Integer = 0

        Select Case UnitString

            Case "g"
                Return DoseUnit.DOSEUNIT_G
            Case "mg"
                Return DoseUnit.DOSEUNIT_MG
            Case "mcg"
                Return DoseUnit.DOSEUNIT_MCG
            Case "ml"
                Return DoseUnit.DOSEUNIT_ML
            Case "mmlol"
                Return DoseUnit.DOSEUNIT_MMOL
            Case "mu"
                Return DoseUnit.DOSEUNIT_MU
            Case "ku", "kilo-unité"
                Return DoseUnit.DOSEUNIT_KU
            Case "u", "unité"
                Return DoseUnit.DOSEUNIT_U

        End Select

    End Function

    ''' <summary>
    ''' Turns a CIP code into a product id. The BaseVidalExpert branch searches packs, and the
    ''' BaseBCB branch only tests a prefix.
    ''' </summary>
    Overloads Function GetProductId(ByVal CIP As String) As Integer

        Select Case LaBaseHAS

            Case BaseHAS.BaseVidalExpert

                Try
                    Dim tmppack As DorroRo.Domain.Pack
                    ' -1 is returned when no pack has this CIP.
                    Dim ProductId As Integer = -1
                    tmppack = vp.GetService(Of DorroRo.Services.PackService)().SearchByCip(CIP)
                    If Not (tmppack Is Nothing) Then
                        ProductId = tmppack.ProductId
                        tmppack = Nothing
                        GC.Collect()
                        GC.WaitForPendingFinalizers()
                    End If

                    Return CInt(ProductId.ToString)

                Catch ex As Exception
                    ' After the message, execution leaves the Select and the function returns 0.
                    ' Any LaBaseHAS value outside the two cases also returns 0.
                    MsgBox(ex.Message.ToString, MsgBoxStyle.Critical, "GetProducId Erreur VIDAL")
                End Try

            Case BaseHAS.BaseBCB

                ' No lookup is made: a code beginning with "CIP" gives -1, and any other code
                ' gives 0.
                If (Microsoft.VisualBasic.Left(CIP, 3) = "CIP") Then
                    Return -1
                Else
                    Return 0
                End If
        End Select

    End Function

End Class
