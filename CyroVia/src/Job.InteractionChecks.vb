
' Checks a prescription against a drug database and turns what it finds into alert text. The
' shared LaBaseHAS setting picks the engine: either the service API reached through vp, or the
' BCB32 library, which gets its input and gives its answer through the Windows clipboard. The
' interaction, indicator and redundancy checks gather ids or CIP13 codes from the new items, the
' patient's pathologies and, for redundancy and physico-chemical checks, the ongoing products in
' LesProduitsEnCours. They then query the engine and return each finding as a trimmed line, joined
' with CrLf. The indicator and redundancy checks also add AlerteItem entries to the shared
' lesAlertes collection, and GetPrescriptionLines turns each item into a JSON prescription line
' through the analysis service.
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Text

Partial Public Class Job
#Region "Connexion à VIDAL"

#Region "Vars d'Env"

#End Region

#Region "Verif Interactions et alertes"

    ''' <summary>
    ''' Returns one alert per line joined with CrLf, or "" when nothing is found, the list is empty,
    ''' or the BCB call fails. An error on the way is shown in a message.
    ''' </summary>
    Public Function Verif_Interactions(ByVal Lesproduits As System.Collections.ObjectModel.Collection(Of PrescriptionItem), ByVal LesPathos As System.Collections.ObjectModel.Collection(Of PathoItem)) As String
        ' lesAlertReturn keeps the untrimmed lines, while lesAlert2 builds the returned text; each
        ' appended line is trimmed, so " * A et B" becomes "* A et B" followed by CrLf.
        Dim lesAlertReturn As New List(Of String)
        Dim lesAlert2 As New System.Text.StringBuilder
        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
                ' PathoIdList ends up holding the chronic pathology codes and the ids of "P"
                ' items, and is the list given to the product-id search; ProductIdList holds group
                ' ids and feeds the second search.
                Dim PathoIdList As New List(Of Integer)
                Dim ProductIdList As New List(Of Integer)
                ' DciId is overwritten for each "P" item, and a result of -1 from GetProductDCI_Id
                ' is not added to ProductIdList.
                Dim DciId As Integer = -1

                For i As Integer = 0 To LesPathos.Count - 1
                    If LesPathos.Item(i).pathotype = ePathoType.chronique Then PathoIdList.Add(LesPathos.Item(i).code)
                Next

                ' Items whose DrugType is neither "P" nor "D" take part in neither search. For
                ' example a "P" item with ProductId 10 whose GetProductDCI_Id result is 7 adds 10
                ' to PathoIdList and 7 to ProductIdList, while a "D" item with ProductId 7 adds 7
                ' directly.
                For i As Integer = 0 To Lesproduits.Count - 1
                    Select Case Lesproduits.Item(i).DrugType
                        Case "P"
                            PathoIdList.Add(Lesproduits.Item(i).ProductId)
                            DciId = GetProductDCI_Id(Lesproduits.Item(i).ProductId)
                            If DciId <> -1 Then ProductIdList.Add(DciId)
                        Case "D"
                            ProductIdList.Add(Lesproduits.Item(i).ProductId)
                    End Select
                Next

                ' Both searches keep the severe interactions: disadvised associations and contraindications.
                Dim itrs As DorroRo.Domain.InteractionResult = vp.GetService(Of DorroRo.Services.InteractionService)().SearchInteractionCouplesForProductIds(PathoIdList, DorroRo.Domain.InteractionSeverityType.INTERACTIONSEVERITYTYPE_DISADVISES_ASSOCIATION)

                If Not (itrs Is Nothing) Then
                    ' The Count is used as a condition, so any nonzero count enters the loop.
                    If itrs.InteractionCoupleList.Count Then
                        For i As Integer = 0 To itrs.InteractionCoupleList.Count - 1
                            Dim itrc As DorroRo.Domain.InteractionCouple = itrs.InteractionCoupleList(i)
                            ' Only the two product names go into the line, for example " * A et
                            ' B"; no risk text is attached to product couples.
                            Dim aerrorline As String = " * " & itrc.ProductA.Name & " et " & itrc.ProductB.Name
                            lesAlertReturn.Add(aerrorline)
                            lesAlert2.Append(aerrorline.Trim()).Append(vbCrLf)
                            itrc = Nothing
                        Next
                    End If
                    ' The result is disposed once its couples are read, so nothing below reads
                    ' from itrs.
                    Call itrs.Dispose()
                End If

                ' This second search runs on the group ids in ProductIdList whether or not the
                ' first one found anything.
                Dim itrcngs As DorroRo.Domain.InteractionCommonNameGroupResult = vp.GetService(Of DorroRo.Services.InteractionService)().SearchInteractionCouplesForCommonNameGroupIds(ProductIdList, DorroRo.Domain.InteractionSeverityType.INTERACTIONSEVERITYTYPE_DISADVISES_ASSOCIATION)

                If Not (itrcngs Is Nothing) Then
                    If itrcngs.InteractionCommonNameGroupCoupleList.Count Then
                        For i As Integer = 0 To itrcngs.InteractionCommonNameGroupCoupleList.Count - 1
                            Dim itrcng As DorroRo.Domain.InteractionCoupleCommonNameGroup = itrcngs.InteractionCommonNameGroupCoupleList(i)
                            ' The risk comment follows a CrLf, so after Trim one group alert takes
                            ' two lines of the returned text: "* X et Y", then the comment.
                            Dim aerrorline As String = " * " & itrcng.CommonNameGroupA.Name & " et " & itrcng.CommonNameGroupB.Name & vbCrLf & itrcng.RiskComment
                            lesAlertReturn.Add(aerrorline)
                            lesAlert2.Append(aerrorline.Trim()).Append(vbCrLf)
                            itrcng = Nothing
                        Next
                    End If

                    Call itrcngs.Dispose()
                End If

            Case BaseHAS.BaseBCB
                ' Each value is added with a leading "@" and the first "@" is cut later with Mid,
                ' for example CIP13 codes A and B give "@A@B", then "A@B".
                Dim Lesproduits2 As String = ""
                Dim LesPathos2 As String = ""
                Dim LesPathostype2 As String = ""
                ' Runs before ThePatientBCB's fields are passed to BCB32 below.
                Convert_PatientBCB()

                For i As Integer = 0 To Lesproduits.Count - 1
                    Lesproduits2 = Lesproduits2 & "@" & Lesproduits(i).CIP13
                Next

                ' Only pathologies of type pathologie are sent here, while the Vidal branch uses
                ' only chronique ones; each one adds "3" to a parallel type list, so both lists
                ' keep the same count.
                For i As Integer = 0 To LesPathos.Count - 1
                    If LesPathos.Item(i).pathotype = ePathoType.pathologie Then
                        LesPathos2 = LesPathos2 & "@" & LesPathos.Item(i).code
                        LesPathostype2 = LesPathostype2 & "@3"
                    End If
                Next
                ' With no products the method returns "" before touching the clipboard, even when
                ' pathologies were found.
                If Lesproduits2 = "" Then Return ""
                If LesPathos2 <> "" Then
                    LesPathos2 = Mid(LesPathos2, 2)
                    LesPathostype2 = Mid(LesPathostype2, 2)
                End If
                Lesproduits2 = Mid(Lesproduits2, 2)
                ' The request is three CrLf-separated lines: product codes, pathology codes and
                ' pathology types, for example "A@B", "P1", "3"; with no pathologies the last two
                ' lines are empty.
                Dim LaTexte3 As String = Lesproduits2 & vbCrLf & LesPathos2 & vbCrLf & LesPathostype2

                Try
                    ' The string arguments to BCB32 are empty, so the product and pathology data
                    ' reach it only through the clipboard, which is set before the call and read
                    ' again after it returns.
                    My.Computer.Clipboard.SetText(LaTexte3)
                    Dim totCopy As String = My.Computer.Clipboard.GetText
                    Dim errn As Integer = BCB32.Interactions2_Bcb("", "", "", "", ThePatientBCB.AgeMois, ThePatientBCB.Poids, ThePatientBCB.NbSA, CStr(ThePatientBCB.Allaitement), ThePatientBCB.SEXE)
                    ' Only a positive return leads to the answer being parsed; zero or a negative
                    ' value adds nothing.
                    If errn > 0 Then
                        Dim result As String = My.Computer.Clipboard.GetText()
                        Dim pieces() = result.Split(vbCrLf)
                        For Each piece In pieces
                            Dim items() = piece.Split("@")
                            ' Each answer line is split on "@" and must have at least seven
                            ' fields; fields 2 to 6 are used, so "a@b@X@Y@Z@R@S" becomes " * X et
                            ' Y Z", CrLf, " -> R S".
                            If items.Length < 7 Then Continue For
                            Dim aerrorline As String = " * " & items.GetValue(2) & " et " & items.GetValue(3) & " " & items.GetValue(4) & vbCrLf & " -> " & items.GetValue(5) & " " & items.GetValue(6)

                            lesAlertReturn.Add(aerrorline)
                            lesAlert2.Append(aerrorline.Trim()).Append(vbCrLf)
                        Next
                    End If

                Catch ex As Exception
                    ' After the message box, the lines parsed before the error are still returned.
                    MsgBox(ex.Message.ToString, MsgBoxStyle.Critical, "Verif_Interactions Erreur BCB")
                End Try
        End Select

        Dim lst_line As String
        lst_line = lesAlert2.ToString

        Return lst_line
    End Function

    ''' <summary>
    ''' Warns when a product needs a patient measure that is missing: for each indicator of each
    ''' product, a weight, height or clearance at zero or below gives a line and an AlerteItem with
    ''' first argument 4 in lesAlertes.
    ''' </summary>
    Public Function Verif_Indicateurs(ByVal Lesproduits As System.Collections.ObjectModel.Collection(Of PrescriptionItem), ByVal LesPathos As System.Collections.ObjectModel.Collection(Of PathoItem)) As String
        Dim lesAlertReturn As New List(Of String)
        Dim lesAlert2 As New System.Text.StringBuilder
        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
                Dim PIndics As DorroRo.Domain.ProductIndicatorsList
                Dim Indics As DorroRo.Domain.Indicator
                Dim Product_Indicators As DorroRo.Domain.ProductIndicators
                Dim ProductIdList As New List(Of Integer)

                ' Chronic pathology codes and every item's ProductId, whatever its DrugType, go
                ' into one id list.
                For i As Integer = 0 To LesPathos.Count - 1
                    If LesPathos.Item(i).pathotype = ePathoType.chronique Then ProductIdList.Add(LesPathos.Item(i).code)
                Next

                For i As Integer = 0 To Lesproduits.Count - 1
                    ProductIdList.Add(Lesproduits.Item(i).ProductId)
                Next

                PIndics = vp.GetService(Of DorroRo.Services.ProductService)().SearchProductIndicatorsByProductIds(ProductIdList)

                If Not (PIndics Is Nothing) Then
                    ' Lines are made per product and per indicator, so a product with both weight
                    ' and height indicators and neither value set gives two lines, and each other
                    ' product with the same indicator gives its own.
                    For JJ = 0 To PIndics.Count - 1
                        Product_Indicators = PIndics(JJ)

                        For Each Indics In Product_Indicators.Indicators
                            ' Only ids 27, 36 and 30 are checked against ThePatient, matching the
                            ' weight, height and clearance messages; any other indicator id is
                            ' ignored.
                            Select Case Indics.Id
                                Case 27 ' poids
                                    If ThePatient.Poids <= 0 Then
                                        Dim aerrorline As String = " * " & Product_Indicators.Product.Name & " le <POIDS> est nécessaire pour la sécurisation de la prescription."
                                        ' The AlerteItem detail is the product name followed by
                                        ' ";"; lesAlertes is not cleared here, so each call adds
                                        ' its entries again.
                                        lesAlertes.Add(New AlerteItem(4, "Poids absent", Product_Indicators.Product.Name & ";"))
                                        lesAlertReturn.Add(aerrorline)
                                        lesAlert2.Append(aerrorline.Trim()).Append(vbCrLf)
                                    End If
                                Case 36 ' Taile
                                    If ThePatient.Taille <= 0 Then
                                        Dim aerrorline As String = " * " & Product_Indicators.Product.Name & " la <TAILLE> est nécessaire pour la sécurisation de la prescription."
                                        lesAlertes.Add(New AlerteItem(4, "Taille absente", Product_Indicators.Product.Name & ";"))
                                        lesAlertReturn.Add(aerrorline)
                                        lesAlert2.Append(aerrorline.Trim()).Append(vbCrLf)
                                    End If
                                Case 30 ' Clairance
                                    If ThePatient.Clairance <= 0 Then
                                        Dim aerrorline As String = " * " & Product_Indicators.Product.Name & " la <CLAIRANCE> est nécessaire pour la sécurisation de la prescription."
                                        lesAlertes.Add(New AlerteItem(4, "Clairance absente", Product_Indicators.Product.Name & ";"))
                                        lesAlertReturn.Add(aerrorline)
                                        lesAlert2.Append(aerrorline.Trim()).Append(vbCrLf)
                                    End If
                            End Select
                        Next

                        Product_Indicators = Nothing
                    Next JJ

                    Call PIndics.Dispose()
                End If

            ' No check is made for BCB, so this branch falls through and the method returns "".
            Case BaseHAS.BaseBCB

        End Select

        Dim lst_line As String
        lst_line = lesAlert2.ToString

        Return lst_line
    End Function

    ''' <summary>
    ''' Reports pairs that share a redundant molecule, comparing the new items with the ongoing
    ''' treatment in LesProduitsEnCours as well as with each other.
    ''' </summary>
    Public Function Verif_Redondance(ByVal Lesproduits As System.Collections.ObjectModel.Collection(Of PrescriptionItem), ByVal LesPathos As System.Collections.ObjectModel.Collection(Of PathoItem)) As String
        Dim lesAlertReturn As New List(Of String)
        Dim lesAlert2 As New System.Text.StringBuilder

        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
                Dim ProductIdList As New List(Of Integer)
                Dim DCIIdList As New List(Of Integer)
                Dim DciId As Integer = -1

                ' As in Verif_Interactions, a "P" item gives its product id and its group id, and
                ' a "D" item gives its id as a group id; ongoing products are added first, then
                ' the new ones.
                For i As Integer = 0 To LesPathos.Count - 1
                    If LesPathos.Item(i).pathotype = ePathoType.chronique Then ProductIdList.Add(LesPathos.Item(i).code)
                Next

                For j As Integer = 0 To LesProduitsEnCours.Count - 1
                    Select Case LesProduitsEnCours(j).DrugType
                        Case "P"
                            ProductIdList.Add(LesProduitsEnCours(j).ProductId)
                            DciId = GetProductDCI_Id(LesProduitsEnCours(j).ProductId)
                            If DciId <> -1 Then DCIIdList.Add(DciId)
                        Case "D"
                            DCIIdList.Add(LesProduitsEnCours(j).ProductId)
                    End Select
                Next

                For i As Integer = 0 To Lesproduits.Count - 1
                    Select Case Lesproduits.Item(i).DrugType
                        Case "P"
                            ProductIdList.Add(Lesproduits.Item(i).ProductId)
                            DciId = GetProductDCI_Id(Lesproduits.Item(i).ProductId)
                            If DciId <> -1 Then DCIIdList.Add(DciId)
                        Case "D"
                            DCIIdList.Add(Lesproduits.Item(i).ProductId)
                    End Select
                Next

                Dim RedIntsPaire As DorroRo.Domain.RedundantInteractionCoupleList
                Dim RedIntsCouple As DorroRo.Domain.RedundantInteractionCommonNameGroupCoupleList

                RedIntsPaire = vp.GetService(Of DorroRo.Services.RedundantInteractionService)().SearchRedundantInteractionByProductIds(ProductIdList)

                If Not (RedIntsPaire Is Nothing) Then
                    For i As Integer = 0 To RedIntsPaire.Count - 1
                        Dim RedIntsPair As DorroRo.Domain.RedundantInteractionCouple = RedIntsPaire.Item(i)
                        ' Couples without a RedundantMolecule are skipped and produce neither a
                        ' line nor an AlerteItem.
                        If Not RedIntsPair.RedundantMolecule Is Nothing Then
                            Dim aerrorline As String = " * " & RedIntsPair.ProductA.Name & " et " & RedIntsPair.ProductB.Name & " (" & RedIntsPair.RedundantMolecule.Name & ")"
                            ' For molecule M found in A and B, the AlerteItem gets (0, "M", "A;B")
                            ' and the text line reads "* A et B (M)".
                            lesAlertes.Add(New AlerteItem(0, RedIntsPair.RedundantMolecule.Name, RedIntsPair.ProductA.Name & ";" & RedIntsPair.ProductB.Name))
                            lesAlertReturn.Add(aerrorline)
                            lesAlert2.Append(aerrorline.Trim()).Append(vbCrLf)
                        End If
                        RedIntsPair = Nothing
                    Next

                    RedIntsPaire.Dispose()
                End If

                ' The group search runs on DCIIdList whatever the first search found, and fills
                ' lesAlertes the same way.
                RedIntsCouple = vp.GetService(Of DorroRo.Services.RedundantInteractionService)().SearchRedundantInteractionByCommonNameGroupIds(DCIIdList)

                If Not (RedIntsCouple Is Nothing) Then
                    For i As Integer = 0 To RedIntsCouple.Count - 1
                        Dim RedIntsCoup As DorroRo.Domain.RedundantInteractionCommonNameGroupCouple = RedIntsCouple.Item(i)
                        If Not RedIntsCoup.RedundantMolecule Is Nothing Then
                            Dim aerrorline As String = " * " & RedIntsCoup.CommonNameGroupA.Name & " et " & RedIntsCoup.CommonNameGroupB.Name & " (" & RedIntsCoup.RedundantMolecule.Name & ")"
                            lesAlertes.Add(New AlerteItem(0, RedIntsCoup.RedundantMolecule.Name, RedIntsCoup.CommonNameGroupA.Name & ";" & RedIntsCoup.CommonNameGroupB.Name))
                            lesAlertReturn.Add(aerrorline)
                            lesAlert2.Append(aerrorline.Trim()).Append(vbCrLf)
                        End If
                        RedIntsCoup = Nothing
                    Next

                    RedIntsCouple.Dispose()
                End If
            Case BaseHAS.BaseBCB
                ' Ongoing codes come first, then new ones, each with a leading "@", and the string
                ' is passed as built, for example ongoing X and new Y give "@X@Y".
                Dim LesproduitsDB As String = ""
                Convert_PatientBCB()

                For i As Integer = 0 To Gbl_Module.LesProduitsEnCours.Count - 1
                    LesproduitsDB = LesproduitsDB & "@" & Gbl_Module.LesProduitsEnCours(i).CIP13
                Next

                For i As Integer = 0 To Lesproduits.Count - 1
                    LesproduitsDB = LesproduitsDB & "@" & Lesproduits(i).CIP13
                Next

                ' Returns "" only when there are neither ongoing nor new items; otherwise the
                ' codes go to the clipboard for Surdosage_Bcb.
                If LesproduitsDB = "" Then Return ""
                Dim LaTexte3 As String = LesproduitsDB
                My.Computer.Clipboard.SetText(LaTexte3)
                Dim LaTexteRetour As String = My.Computer.Clipboard.GetText
                ' Unlike Verif_Interactions there is no Try here, so a clipboard error propagates
                ' to the caller. Empty lines and lines with fewer than seven fields are skipped.
                Dim errn As Integer = BCB32.Surdosage_Bcb("", "")
                If errn > 0 Then
                    Dim result As String = My.Computer.Clipboard.GetText()
                    Dim pieces() = result.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                    For Each piece In pieces
                        Dim items() = piece.Split("@")
                        If items.Length < 7 Then Continue For
                        ' The alert is built from fields 2 to 6 in the same layout as in
                        ' Verif_Interactions.
                        Dim aerrorline As String = " * " & items.GetValue(2) & " et " & items.GetValue(3) & " " & items.GetValue(4) & vbCrLf & " -> " & items.GetValue(5) & " " & items.GetValue(6)

                        lesAlertReturn.Add(aerrorline)
                        lesAlert2.Append(aerrorline.Trim()).Append(vbCrLf)
                    Next
                End If
        End Select

        Dim lst_line As String
        lst_line = lesAlert2.ToString

        Return lst_line
    End Function

    ''' <summary>
    ''' Does not look at LaBaseHAS and always calls BCB32.IPCControle_Bcb, sending the ongoing and
    ''' new CIP13 codes in the same "@"-prefixed form as the BCB branch of Verif_Redondance.
    ''' </summary>
    Public Function Verif_BCBPhysico(ByVal Lesproduits As System.Collections.ObjectModel.Collection(Of PrescriptionItem), ByVal LesPathos As System.Collections.ObjectModel.Collection(Of PathoItem)) As String
        Dim lesAlertReturn As New List(Of String)
        Dim lesAlert2 As New System.Text.StringBuilder
        Dim LesproduitsDB As String = ""
        Dim Lst_result As String
        Convert_PatientBCB()
        For i As Integer = 0 To Gbl_Module.LesProduitsEnCours.Count - 1
            LesproduitsDB = LesproduitsDB & "@" & Gbl_Module.LesProduitsEnCours(i).CIP13
        Next

        For i As Integer = 0 To Lesproduits.Count - 1
            LesproduitsDB = LesproduitsDB & "@" & Lesproduits(i).CIP13
        Next

        If LesproduitsDB = "" Then Return ""
        Dim LaTexte3 As String = LesproduitsDB

        Dim Errn As Integer
        ' There is no Try, so a clipboard or BCB32 exception reaches the caller; the answer is
        ' parsed only when Errn is positive.
        My.Computer.Clipboard.SetText(LaTexte3)
        Dim LaTexteRetour As String = My.Computer.Clipboard.GetText
        Errn = BCB32.IPCControle_Bcb("", "")

        If Errn > 0 Then
            Dim result As String = My.Computer.Clipboard.GetText()
            Dim pieces() = result.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
            For Each piece In pieces
                Dim items() = piece.Split("@")
                ' Lines with fewer than seven "@" fields are skipped; fields 2 to 6 form the
                ' alert, as in the other BCB checks.
                If items.Length < 7 Then Continue For
                Dim aerrorline As String = " * " & items.GetValue(2) & " et " & items.GetValue(3) & " " & items.GetValue(4) & vbCrLf & " -> " & items.GetValue(5) & " " & items.GetValue(6)
                lesAlertReturn.Add(aerrorline)
                lesAlert2.Append(aerrorline.Trim()).Append(vbCrLf)
            Next
        End If
        Lst_result = lesAlert2.ToString
        Return Lst_result
    End Function

#End Region

#Region "Methodes pour générer les lignes de prescriptions Vidal à partir de L'API"

    ''' <summary>
    ''' Builds one JSON prescription line per item of type "D" or "P", in input order; items of any
    ''' other type are skipped, so the list can be shorter than Lesproduits.
    ''' </summary>
    Public Function GetPrescriptionLines(ByVal Lesproduits As System.Collections.ObjectModel.Collection(Of PrescriptionItem)) As List(Of String)
        Dim ProductIdList As New List(Of Integer)
        ' Both lists stay empty in this method and are passed unchanged to every service call.
        Dim PathoIdList As New List(Of Integer)

        ' Assigning to the function name sets the return value, which is returned when the loop
        ' ends.
        GetPrescriptionLines = New List(Of String)

        For i As Integer = 0 To Lesproduits.Count - 1
            ' Frequency starts as per day, and only the two phrases in Posologie change it; the
            ' duration unit is always days.
            Dim frequency As Integer = DorroRo.Domain.PosologyFrequencyType.POSOLOGYFREQUENCYTYPE_PER_DAY
            ' The match ignores case. If both phrases occur, the second check wins and the
            ' frequency is THIS_DAY.
            If InStr(LCase(Lesproduits.Item(i).Posologie), "une fois par semaine") <> 0 Then frequency = DorroRo.Domain.PosologyFrequencyType.POSOLOGYFREQUENCYTYPE_PER_WEEK
            If InStr(LCase(Lesproduits.Item(i).Posologie), "par semaine ce jour") <> 0 Then frequency = DorroRo.Domain.PosologyFrequencyType.POSOLOGYFREQUENCYTYPE_THIS_DAY
            ' An item whose CIP13 starts with "DCI" gets DrugType "D" on the item itself, so the
            ' change remains after the method returns.
            If Left(Lesproduits.Item(i).CIP13, 3) = "DCI" Then Lesproduits.Item(i).DrugType = "D"

            Select Case Lesproduits.Item(i).DrugType
                ' "D" items are sent as common name groups and "P" items as products; the two
                ' branches are otherwise the same.
                Case "D"
                    ' Duration is the whole days between datefin and DateDeLaPrescription,
                    ' truncated, so 2 days 20 hours gives 2. A zero result becomes 1, so a
                    ' same-day end counts as one day, while a negative span is passed unchanged.
                    Dim tmpTimeSpan As System.TimeSpan = Lesproduits.Item(i).datefin - DateDeLaPrescription
                    Dim tmpDuration As Integer = tmpTimeSpan.Days
                    If tmpDuration = 0 Then tmpDuration = 1
                    Dim tmp_json As String = ""
                    ' With no unitdosage the dose is sent in the item's unitID through the doses
                    ' call; otherwise unitdosage is converted by UnitString2Integer and the
                    ' active-principle call is used.
                    If Lesproduits.Item(i).unitdosage = "" Then
                        tmp_json = vp.GetService(Of DorroRo.Services.DrugPrescriptionAnalysisService)().PrescriptionLineInDosesFromObjToJson(Lesproduits.Item(i).Dose, Lesproduits.Item(i).unitID, frequency, ProductIdList, PathoIdList, Lesproduits.Item(i).ProductId, DorroRo.Domain.DrugType.DRUGTYPE_COMMON_NAME_GROUP, tmpDuration, DorroRo.Domain.DurationType.DURATIONTYPE_DAY)
                    Else
                        Dim DoseUnit As Integer = UnitString2Integer(Lesproduits.Item(i).unitdosage)
                        tmp_json = vp.GetService(Of DorroRo.Services.DrugPrescriptionAnalysisService)().PrescriptionLineInActivePrincipleDosesFromObjToJson(Lesproduits.Item(i).Dose, DoseUnit, frequency, ProductIdList, PathoIdList, Lesproduits.Item(i).ProductId, DorroRo.Domain.DrugType.DRUGTYPE_COMMON_NAME_GROUP, tmpDuration, DorroRo.Domain.DurationType.DURATIONTYPE_DAY)
                    End If
                    GetPrescriptionLines.Add(tmp_json)
                Case "P"
                    Dim tmpTimeSpan As System.TimeSpan = Lesproduits.Item(i).datefin - DateDeLaPrescription
                    Dim tmpDuration As Integer = tmpTimeSpan.Days
                    If tmpDuration = 0 Then tmpDuration = 1
                    Dim tmp_json As String = ""
                    If Lesproduits.Item(i).unitdosage = "" Then
                        tmp_json = vp.GetService(Of DorroRo.Services.DrugPrescriptionAnalysisService)().PrescriptionLineInDosesFromObjToJson(Lesproduits.Item(i).Dose, Lesproduits.Item(i).unitID, frequency, ProductIdList, PathoIdList, Lesproduits.Item(i).ProductId, DorroRo.Domain.DrugType.DRUGTYPE_PRODUCT, tmpDuration, DorroRo.Domain.DurationType.DURATIONTYPE_DAY)
                    Else
                        Dim DoseUnit As Integer = UnitString2Integer(Lesproduits.Item(i).unitdosage)
                        tmp_json = vp.GetService(Of DorroRo.Services.DrugPrescriptionAnalysisService)().PrescriptionLineInActivePrincipleDosesFromObjToJson(Lesproduits.Item(i).Dose, DoseUnit, frequency, ProductIdList, PathoIdList, Lesproduits.Item(i).ProductId, DorroRo.Domain.DrugType.DRUGTYPE_PRODUCT, tmpDuration, DorroRo.Domain.DurationType.DURATIONTYPE_DAY)
                    End If
                    GetPrescriptionLines.Add(tmp_json)
            End Select
        Next
    End Function

#End Region

#End Region
End Class
