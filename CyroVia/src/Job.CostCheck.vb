' Turns prescription items into request strings for a drug-analysis service, and estimates what a
' treatment costs using whichever drug base `LaBaseHAS` selects.
' `AjouterEncours2PrescriptionLines` appends one string per item to a list that the caller
' provides. `Verif_Cout` sums box prices and builds a summary string. Under the BCB base it also
' writes an HTML cost table to disk. While looping, both cost paths overwrite the class fields
' `Quand`, `Repas`, `Duree` (and `ProductID` in the Vidal path), so those fields end up holding
' the last product's values.
Imports System.Text
Imports System.IO
Imports System.Collections.ObjectModel
Imports DorroRo.Services
Imports DorroRo.Domain

Partial Public Class Job

    ''' <summary>
    ''' Only items whose `DrugType` is "D" or "P" produce a line, so `PrescriptionLine` can end up
    ''' shorter than `LesproduitsEncours`.
    ''' </summary>
    Public Sub AjouterEncours2PrescriptionLines(ByVal LesproduitsEncours As Collection(Of PrescriptionItem), ByVal PrescriptionLine As List(Of String))
        ' Both lists are created once and passed, still empty, to every service call in the loop.
        Dim ListOfIntakes As New List(Of Integer)
        Dim ListOfMealsTimes As New List(Of Integer)

        Dim i As Integer

        For i = 0 To LesproduitsEncours.Count - 1


            Dim FrequencyType As Integer = PosologyFrequencyType.POSOLOGYFREQUENCYTYPE_PER_DAY

            ' The match is case-insensitive because `Posologie` is lowercased first; any other
            ' wording keeps the per-day frequency.
            If InStr(LCase(LesproduitsEncours(i).Posologie), "une fois par semaine") <> 0 Then FrequencyType = PosologyFrequencyType.POSOLOGYFREQUENCYTYPE_PER_WEEK
            ' This changes the caller's item, so a CIP13 beginning with "DCI" is treated as the
            ' common-name case from here on.
            If Left(LesproduitsEncours(i).CIP13, 3) = "DCI" Then LesproduitsEncours(i).DrugType = "D"


            Select Case LesproduitsEncours(i).DrugType
                Case "D"
                    Dim MyDurInDays As Integer
                    ' Duration is whole days from `DateDeLaPrescription` to `datefin`, with
                    ' partial days dropped; an end date on or before the prescription date gives
                    ' 1, e.g. three days before still yields 1.
                    Dim MyvarSp As TimeSpan = LesproduitsEncours(i).datefin - DateDeLaPrescription
                    MyDurInDays = MyvarSp.Days
                    If MyDurInDays <= 0 Then MyDurInDays = 1
                    Dim Myresult As String = ""
                    ' VB string equality treats Nothing as equal to "", so a missing `unitdosage`
                    ' also takes the plain-dose call with `unitID`.
                    If LesproduitsEncours(i).unitdosage = "" Then
                        Myresult = vp.GetService(Of DrugPrescriptionAnalysisService).PrescriptionLineInDosesFromObjToJson(LesproduitsEncours(i).Dose, LesproduitsEncours(i).unitID, FrequencyType, ListOfIntakes, ListOfMealsTimes, LesproduitsEncours(i).ProductId, DrugType.DRUGTYPE_COMMON_NAME_GROUP, MyDurInDays, DurationType.DURATIONTYPE_DAY)
                    Else
                        Dim MyDoseUnit As Integer = UnitString2Integer(LesproduitsEncours(i).unitdosage)
                        Myresult = vp.GetService(Of DrugPrescriptionAnalysisService).PrescriptionLineInActivePrincipleDosesFromObjToJson(LesproduitsEncours(i).Dose, MyDoseUnit, FrequencyType, ListOfIntakes, ListOfMealsTimes, LesproduitsEncours(i).ProductId, DrugType.DRUGTYPE_COMMON_NAME_GROUP, MyDurInDays, DurationType.DURATIONTYPE_DAY)
                    End If
                    PrescriptionLine.Add(Myresult)

                ' Same steps as the "D" case, but the item is sent as `DRUGTYPE_PRODUCT` instead
                ' of a common-name group.
                Case "P" 'ProductId

                    Dim MyDurInDays As Integer
                    Dim MyvarSp As TimeSpan = LesproduitsEncours(i).datefin - DateDeLaPrescription
                    MyDurInDays = MyvarSp.Days
                    If MyDurInDays <= 0 Then MyDurInDays = 1
                    Dim MyPriseObj As String = ""

                    If LesproduitsEncours(i).unitdosage = "" Then
                        MyPriseObj = vp.GetService(Of DrugPrescriptionAnalysisService).PrescriptionLineInDosesFromObjToJson(LesproduitsEncours(i).Dose, LesproduitsEncours(i).unitID, FrequencyType, ListOfIntakes, ListOfMealsTimes, LesproduitsEncours(i).ProductId, DrugType.DRUGTYPE_PRODUCT, MyDurInDays, DurationType.DURATIONTYPE_DAY)

                    Else
                        Dim MyDoseUnit As Integer = UnitString2Integer(LesproduitsEncours(i).unitdosage)
                        MyPriseObj = vp.GetService(Of DrugPrescriptionAnalysisService).PrescriptionLineInActivePrincipleDosesFromObjToJson(LesproduitsEncours(i).Dose, MyDoseUnit, FrequencyType, ListOfIntakes, ListOfMealsTimes, LesproduitsEncours(i).ProductId, DrugType.DRUGTYPE_PRODUCT, MyDurInDays, DurationType.DURATIONTYPE_DAY)

                    End If

                    PrescriptionLine.Add(MyPriseObj)
            End Select
        Next i
    End Sub

    ''' <summary>
    ''' Returns "" when `LaBaseHAS` is neither Vidal Expert nor BCB.
    ''' </summary>
    Public Function Verif_Cout(ByVal Lesproduits As Collection(Of PrescriptionItem)) As String




        Dim prix As Single = 0
        Dim Result As String = ""
        Dim PriceAnalysis As PrescriptionCostAnalysis

        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
                ' The service analysis below uses these lines; the box total is summed separately
                ' from each product's `bulk`.
                Dim PrescriptionLines As List(Of String) = GetPrescriptionLines(Lesproduits)

                For Each TheProduct As PrescriptionItem In Lesproduits
                    Dim result1 As String = TheProduct.bulk
                    If TheProduct.DrugType = "P" Then
                        ' `bulk` must hold at least four ";"-separated parts or indexing throws;
                        ' part 0 is priced and parts 1–3 go into the class fields.
                        Dim Part() As String = result1.Split(";")
                        Quand = Part(1)
                        Repas = Part(2)
                        Duree = Part(3)
                        ProductID = TheProduct.ProductId
                        prix = prix + Gbl_Module.GblShLAP.GetPrescriptionLinePrice(Part(0))
                    End If
                Next

                ' Only `prix` includes the "P" products; the min/max figures come from the service
                ' result.
                PriceAnalysis = vp.GetService(Of DrugPrescriptionAnalysisService).GetPrescriptionCostAnalysis(PrescriptionLines)

                With PriceAnalysis
                    Result = "Nb lignes évaluées : " & .EvaluatedPrescriptionLineCount.ToString() & "/ Nb lignes ignorées :" & .IgnoredPrescriptionLineCount.ToString() & "/ Coût Traitement :" & vbNewLine & "" &
                             " min :" & .MinPrice.ToString() & " - max : " & .MaxPrice.ToString & " / En boîte : " & prix.ToString
                End With

                ' The analysis is disposed after the summary string has been built from it; an
                ' exception while formatting would skip this call.
                PriceAnalysis.Dispose()
                Return Result
            Case BaseHAS.BaseBCB

                Dim nbprisestrt As Integer
                Dim nbboite As Single
                Dim nbuntait As Integer
                Dim nbuncalc As Single
                Dim prixboite As Single
                Dim prixtrt As Single


                Dim nblignes As Integer = 0
                Dim nblignesSP As Integer = 0
                Dim coutint As Single = 0
                Dim MyEnc As Encoding
                MyEnc = Encoding.UTF8
                ' Append is False, so each call overwrites `cout.htm` in `CheminLocal()`.
                Using infomatiques As New StreamWriter(CheminLocal() & "\cout.htm", False, MyEnc)


                    Dim source As String = ""
                    Dim listcout As New List(Of String)

                    ' The heading is written straight away, but table rows are buffered in
                    ' `listcout` and only written after the loop.
                    infomatiques.WriteLine("<HTML><font face='Tahoma' size='5' color='navy'><strong>Coût du Traitement :</strong><BR><BR><font size='3'>")
                    listcout.Add("<TABLE WIDTH=100% BORDER=1>")
                    listcout.Add("<TR>")
                    listcout.Add("<TD WIDTH=60%>" & "Produit" & "</TD>")
                    listcout.Add("<TD WIDTH=10%>" & "Nb Prises" & "</TD>")
                    listcout.Add("<TD WIDTH=10%>" & "coût trt." & "</TD>")
                    listcout.Add("<TD WIDTH=10%>" & "en boite" & "</TD>")
                    listcout.Add("</TR>")
                    For Each LeProduit As PrescriptionItem In Lesproduits
                        source = LeProduit.bulk
                        Dim Part() As String = source.Split(";")
                        Quand = Part(1)
                        Repas = Part(2)
                        Duree = Part(3)
                        listcout.Add("<TR>")

                        listcout.Add("<TD WIDTH=60%>" & "<strong>" & LeProduit.NomProduit & "</strong></TD>")
                        ' `nbprisestrt` drives both the box count and the cost column for this
                        ' row.
                        nbprisestrt = CalculNbPrisesTrt(Part(0))
                        listcout.Add("<TD WIDTH=10%>" & nbprisestrt.ToString & "</TD>")

                        Dim i As Integer

                        ' A result above 0 means the product is priced; the code then reads the
                        ' reply as "@"-separated clipboard text.
                        i = BCB32.Economique_Bcb(LeProduit.CIP13, "")
                        If i > 0 Then
                            Dim MyPrepa As String = My.Computer.Clipboard.GetText
                            Dim MyParts() As String = MyPrepa.Split("@")
                            nbuncalc = 1
                            nbboite = 1
                            nbuntait = 1
                            ' Field 3 divided by 100 is used as the price of one box in both
                            ' `prixboite` and `prixtrt`.
                            Dim PourcentProfitable As String = CType(MyParts.GetValue(3), String)
                            ' With a dosage unit, the units per box come from the product
                            ' identifier fields; without one, from the UCD count.
                            If LeProduit.unitdosage.trim <> "" Then
                                i = BCB32.IdentifiantProduit_Bcb(LeProduit.CIP13, "")
                                MyPrepa = My.Computer.Clipboard.GetText
                                If i >= 0 Then

                                    MyPrepa = My.Computer.Clipboard.GetText

                                    Dim MyPartstwo() As String = MyPrepa.Split("@")
                                    If InStr(MyPartstwo.GetValue(2), LeProduit.unitdosage.trim) <> 0 Then
                                        Dim MyString As String = CType(MyPartstwo.GetValue(2), String)
                                        MyString = MyString.Replace(LeProduit.unitdosage, "")
                                        MyString = MyString.Trim()
                                        Try
                                            nbuncalc = CType(MyString, Single)
                                        Catch ex As Exception
                                            nbuncalc = 1
                                        End Try
                                    End If
                                    ' If both fields 2 and 3 contain the unit, field 3 wins
                                    ' because it is parsed last; unparsable text falls back to 1.
                                    If InStr(MyPartstwo.GetValue(3), LeProduit.unitdosage.trim) <> 0 Then
                                        Dim MyString As String = CType(MyPartstwo.GetValue(3), String)
                                        MyString = MyString.Replace(LeProduit.unitdosage, "")
                                        MyString = MyString.Trim()
                                        Try
                                            nbuncalc = CType(MyString, Single)
                                        Catch ex As Exception
                                            nbuncalc = 1
                                        End Try
                                    End If
                                End If

                            Else

                                i = BCB32.NombreUCDParCIP_Bcb(LeProduit.CIP13, "")
                                If i >= 0 Then
                                    MyPrepa = My.Computer.Clipboard.GetText
                                    Dim MyPartstwo() As String = MyPrepa.Split("@")
                                    ' This conversion is not wrapped in Try, so non-numeric text
                                    ' in field 0 throws out of the method.
                                    nbuncalc = CType(MyPartstwo.GetValue(0), Single)
                                End If

                            End If
                            ' A guard against division by zero below; the default of 1 also
                            ' applies when no lookup matched.
                            If nbuncalc = 0 Then nbuncalc = 1
                            nbboite = nbprisestrt / nbuncalc
                            ' Assigning a Single to an Integer rounds, so the next line turns the
                            ' result into a ceiling. For example, 30 intakes with 14 units give
                            ' 2.14, which rounds to 2 and is bumped to 3; 2.6 rounds to 3 and
                            ' stays 3.
                            nbuntait = nbboite
                            If nbboite > nbuntait Then nbuntait = nbuntait + 1
                            prixboite = nbuntait * (CType(PourcentProfitable, Single) / 100)
                            prix = prix + prixboite
                            ' This is the cost per unit. With a field value of 700, 14 units and
                            ' 30 intakes, it is 7.00/14 = 0.50, giving a cost of 15.00 and a box
                            ' total of 3 × 7.00 = 21.00.
                            prixtrt = (((CType(PourcentProfitable, Single)) / 100) / nbuncalc)
                            coutint = coutint + (prixtrt * nbprisestrt)
                            listcout.Add("<TD WIDTH=10%>" & (prixtrt * nbprisestrt).ToString("0.00") & " €" & "</TD>")

                            listcout.Add("<TD WIDTH=10%>" & prixboite.ToString("0.00") & " €" & "</TD>")
                        Else
                            ' Unpriced products add a row with only name and intake count, and are
                            ' counted as ignored.
                            nblignesSP = nblignesSP + 1
                        End If
                        nblignes = nblignes + 1
                        listcout.Add("</TR>")
                    Next
                    listcout.Add("</TABLE>")
                    listcout.Add("<BR>")
                    listcout.Add("<div align ='center'> Total du traitement :<b>" & coutint.ToString("0.00") & " €</b><i> en boîte : " & prix.ToString("0.00") & " € </i></div>")

                    ' The evaluated count is all rows minus the unpriced ones; the summary is
                    ' built inside the `Using` block before the rows are flushed.
                    Result = "Nb lignes évaluées : " & (nblignes - nblignesSP).ToString & "/ Nb lignes ignorées :" & nblignesSP.ToString() & vbNewLine & "" & "/ Coût Traitement :" & coutint.ToString("0.00") & "€ / En boîte : " & prix.ToString("0.00")


                    For Each myprice As String In listcout
                        infomatiques.WriteLine(myprice)
                    Next
                    infomatiques.WriteLine("</font></HTML>")
                End Using

        End Select




        ' The Vidal path has already returned, so this return serves the BCB path and the empty
        ' default.
        Return Result
    End Function

End Class
