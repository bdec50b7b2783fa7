' Builds lists of medicines and reference entries from one of two drug databases, chosen by
' LaBaseHAS, either through the DorroRo product and pack services or through the *_Bcb calls,
' which leave their results as '@'-separated text on the clipboard. The two list functions build a
' six-column DataTable (Id, Nom, Prix, PrixDose, TxRemb, GENREF) and, for the DorroRo source, keep
' a product only when it passes three flag-string filters held on the class: FiltreGenerique,
' FiltreDelivrance and FiltreCommercialisation. The remaining functions return semicolon-separated
' text, one CRLF-terminated line per entry, for generics of a product, CIM-10 conditions and
' allergies.
Imports ADODB
Imports System.Text
Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports DorroRo
Imports DorroRo.Domain

Partial Public Class Job

    ''' <summary>
    ''' Returns the medicines that contain the given molecule as an active principle. IdMolecule
    ''' must be numeric: CInt throws otherwise in the DorroRo branch, and the BCB branch relies on
    ''' an implicit conversion. If LaBaseHAS matches neither case, the table comes back empty with
    ''' its columns.
    ''' </summary>
    Public Function GetMedListByPrincipeActif(IdMolecule As String, CurTri As String) As DataTable
        Dim lMedList As New DataTable ' Stock la liste des médicaments trouvés
        Dim curName, prixHT, prixTTC, TxRemb, Dispensation, tmpProductType As String
        Dim strGENREF, strDeliv, strDispo As Boolean

        prixHT = ""
        prixTTC = ""
        TxRemb = ""
        tmpProductType = ""
        Dispensation = ""
        ' The three filter results start True and are only reassigned inside the product loop, so
        ' with an empty product list nothing reads them.
        strGENREF = True
        strDeliv = True
        strDispo = True

        lMedList.Columns.Add("Id")
        lMedList.Columns.Add("Nom")
        lMedList.Columns.Add("Prix")
        lMedList.Columns.Add("PrixDose")
        lMedList.Columns.Add("TxRemb")
        lMedList.Columns.Add("GENREF")

        ' Sorting is applied through DefaultView only, so callers must read lMedList.DefaultView
        ' to see the order; the rows stay in insertion order. CurTri must name columns added just
        ' above, e.g. "Nom ASC", or setting Sort throws.
        lMedList.DefaultView.Sort = CurTri

        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
                Dim ProductList As ProductList = vp.GetService(Of Services.ProductService).SearchByMoleculeIdAndType(CInt(IdMolecule), DorroRo.Domain.SubstanceType.SUBSTANCETYPE_ACTIVE_PRINCIPLE)
                Dim PackList As PackList
                Dim p As Product
                Dim pa As Pack
                For i = 0 To ProductList.Count - 1
                    p = ProductList(i)
                    curName = p.Name
                    PackList = vp.GetService(Of Services.PackService).SearchByProductId(p.Id)
                    ' Reset per product so a product with no packs is judged and listed with empty
                    ' price, rate and type instead of the previous product's values.
                    prixTTC = ""
                    prixHT = ""
                    TxRemb = ""
                    tmpProductType = ""
                    Dispensation = ""
                    ' Each pack overwrites the same variables, so the row and the filters use the
                    ' values of the last pack in PackList. A Dispensation value the Select below
                    ' does not list leaves the value from an earlier pack of the same product.
                    For ip = 0 To PackList.Count - 1
                        pa = PackList(ip)
                        prixTTC = pa.PublicPrice.ToString()
                        prixHT = pa.PricePerDose.ToString()
                        TxRemb = pa.RefundingRateValue
                        Select Case pa.GenericType
                            Case DorroRo.Domain.GenericType.GENERICTYPE_GENERIC
                                tmpProductType = "G"

                            Case DorroRo.Domain.GenericType.GENERICTYPE_REFERENT
                                tmpProductType = "R"

                            Case Else
                                tmpProductType = ""

                        End Select
                        Select Case pa.DispensationPlace
                            Case DorroRo.Domain.DispensationPlace.DISPENSATIONPLACE_HOSPITAL
                                Dispensation = "H"

                            Case DorroRo.Domain.DispensationPlace.DISPENSATIONPLACE_NOT_HOMOGENEOUS
                                Dispensation = "*"

                            Case DorroRo.Domain.DispensationPlace.DISPENSATIONPLACE_PHARMACY
                                Dispensation = "P"

                        End Select

                        pa = Nothing

                    Next ip

                    ' Three flags select Generic, Referent and the rest (empty type) in that
                    ' order. For example "101" keeps generics and products of neither type, and
                    ' drops referents.
                    Select Case FiltreGenerique
                        Case "100"
                            strGENREF = (tmpProductType = "G")

                        Case "010"
                            strGENREF = (tmpProductType = "R")

                        Case "111"
                            strGENREF = True

                        Case "110"
                            strGENREF = (tmpProductType = "G" Or tmpProductType = "R")

                        Case "101"
                            strGENREF = Not (tmpProductType = "R")

                        Case "011"
                            strGENREF = Not (tmpProductType = "G")

                        Case "001"
                            strGENREF = (tmpProductType = "")

                    End Select

                    ' Two flags: pharmacy, then hospital. "*" (not homogeneous) passes only when
                    ' both are set, since "10" and "01" each require an exact letter.
                    If FiltreDelivrance = "11" Then
                        strDeliv = True
                    Else
                        Select Case FiltreDelivrance
                            Case "10"
                                strDeliv = (Dispensation = "P")

                            Case "01"
                                strDeliv = (Dispensation = "H")

                        End Select
                    End If

                    ' Four flags, in order: available (OK), new (N), deleted (S), and the SP
                    ' group. With "1010", a product in MARKETSTATUS_DELETED_ONEYEAR maps to "S"
                    ' and is kept, while one in MARKETSTATUS_NEW is dropped. A status outside the
                    ' listed cases leaves tmpDispo empty, which matches no flag.
                    If FiltreCommercialisation = "1111" Then
                        strDispo = True
                    Else

                        ' Market status is read from the product, not the pack. DELETED and
                        ' DELETED_ONEYEAR share "S", and PHARMACO_ONEYEAR is grouped with PHARMACO
                        ' as "SP".
                        Dim tmpDispo As String = ""

                        Select Case p.MarketStatus
                            Case DorroRo.Domain.MarketStatus.MARKETSTATUS_AVAILABLE
                                tmpDispo = "OK"
                            Case DorroRo.Domain.MarketStatus.MARKETSTATUS_DELETED
                                tmpDispo = "S"
                            Case DorroRo.Domain.MarketStatus.MARKETSTATUS_DELETED_ONEYEAR
                                tmpDispo = "S"
                            Case DorroRo.Domain.MarketStatus.MARKETSTATUS_NEW
                                tmpDispo = "N"
                            Case DorroRo.Domain.MarketStatus.MARKETSTATUS_PHARMACO
                                tmpDispo = "SP"
                            Case DorroRo.Domain.MarketStatus.MARKETSTATUS_PHARMACO_ONEYEAR
                                tmpDispo = "SP"
                        End Select

                        Select Case FiltreCommercialisation
                            Case "1000"
                                strDispo = (tmpDispo = "OK")
                            Case "0100"
                                strDispo = (tmpDispo = "N")
                            Case "1010"
                                strDispo = (tmpDispo = "OK" Or tmpDispo = "S")
                            Case "1110"
                                strDispo = (tmpDispo = "OK" Or tmpDispo = "N" Or tmpDispo = "S")
                            Case "1101"
                                strDispo = (tmpDispo = "OK" Or tmpDispo = "N" Or tmpDispo = "SP")
                            Case "1100"
                                strDispo = (tmpDispo = "OK" Or tmpDispo = "N")
                            Case "1011"
                                strDispo = (tmpDispo = "OK" Or tmpDispo = "S" Or tmpDispo = "SP")
                            Case "1001"
                                strDispo = (tmpDispo = "OK" Or tmpDispo = "SP")
                            Case "0111"
                                strDispo = (tmpDispo = "N" Or tmpDispo = "S" Or tmpDispo = "SP")
                            Case "0110"
                                strDispo = (tmpDispo = "N" Or tmpDispo = "S")
                            Case "0101"
                                strDispo = (tmpDispo = "N" Or tmpDispo = "SP")
                            Case "0011"
                                strDispo = (tmpDispo = "S" Or tmpDispo = "SP")
                            Case "0010"
                                strDispo = (tmpDispo = "S")
                            Case "0001"
                                strDispo = (tmpDispo = "SP")
                        End Select
                    End If

                    ' A product is listed only when all three filters agree; the row's Prix is the
                    ' public price and PrixDose the price per dose of the last pack read.
                    If strGENREF And strDispo And strDeliv Then
                        lMedList.Rows.Add(p.Id, p.Name, prixTTC, prixHT, TxRemb, tmpProductType)
                    End If

                    p = Nothing
                Next i


            Case BaseHAS.BaseBCB
                Dim lngMolecule As Integer
                Dim lngRet As Integer
                Dim lngRetType As Integer
                Dim strData As String
                Dim TabData() As String
                Dim Data As String
                Dim tab() As String

                ' BCB branch: no generic, delivery or market filter is applied here, so every
                ' parsed product line is added.
                lngMolecule = IdMolecule
                ' Sélection des produits en fonction de la molécule
                lngRet = PAProduits_Bcb(lngMolecule, "")
                ' A negative return means the product search failed, and the table is returned
                ' empty. Otherwise the product list is read back from the clipboard as
                ' CRLF-separated lines of '@'-separated fields, CIS code first and name second.
                If lngRet >= 0 Then
                    strData = My.Computer.Clipboard.GetText

                    ' CChar keeps only the first character of vbCrLf, so the split is on CR alone
                    ' and every line after the first keeps a leading LF; the Replace calls below
                    ' strip it from the CIS code.
                    TabData = strData.Split(CChar(vbCrLf))
                    For Each Data In TabData
                        tab = Data.Split(CChar("@"))
                        ' Lines with fewer than two fields, such as a trailing empty line, are
                        ' skipped.
                        If tab.Length > 1 Then
                            Dim strCIS As String = tab.GetValue(0)
                            Dim strCNamm As String = tab.GetValue(1)

                            strCIS = strCIS.Replace(vbLf, "")
                            strCIS = strCIS.Replace(vbCr, "")

                            ' The economic data call is made first, but its clipboard text is only
                            ' read after the generic and referent checks, which are expected to
                            ' leave the clipboard untouched since the result is read afterwards.
                            lngRet = Economique_Bcb(strCIS, "")
                            prixTTC = ""
                            prixHT = ""
                            TxRemb = ""
                            tmpProductType = ""

                            ' Generic takes precedence: the referent check runs only when the
                            ' product is not reported as a generic.
                            lngRetType = ProduitGenerique_Bcb(strCIS)
                            If lngRetType > 0 Then
                                tmpProductType = "G"
                            End If
                            If tmpProductType = "" Then
                                lngRetType = ProduitReferent_Bcb(strCIS)
                                If lngRetType > 0 Then
                                    tmpProductType = "R"
                                End If
                            End If

                            ' Without economic data the row is still added, with empty price and
                            ' rate fields.
                            If lngRet > 0 Then

                                strData = My.Computer.Clipboard.GetText
                                Dim tabCalc() As String
                                ' TabData is reassigned here, but For Each keeps enumerating the
                                ' array it was given at the start of the loop, so the outer
                                ' product list is not disturbed.
                                TabData = strData.Split(CChar("@"))
                                ' Field 3 holds the price in hundredths; an empty value becomes
                                ' zero. For example "1250" is parsed as 1250, divided by 100 to
                                ' 12.5, and formatted as "12.50".
                                prixTTC = CType(TabData.GetValue(3), String)
                                If prixTTC = "" Then prixTTC = "0.00"
                                Dim flPrix As Single
                                flPrix = CType(prixTTC, Single)
                                flPrix = flPrix / 100
                                prixTTC = flPrix.ToString("0.00")

                                ' The price per dose is the public price divided by the unit count
                                ' from field 0 of the unit-count call. An empty or zero count is
                                ' treated as 1 so the division never hits zero; with 12.5 and a
                                ' count of 10, PrixDose becomes "1.25".
                                lngRet = NombreUCDParCIP_Bcb(strCIS, "")
                                If lngRet >= 0 Then
                                    strData = My.Computer.Clipboard.GetText
                                    tabCalc = strData.Split(CChar("@"))
                                    Dim strVal As String = CType(tabCalc.GetValue(0), String)
                                    Dim iVal As Single = 1
                                    If strVal.Trim = "" Then
                                        iVal = 1
                                    Else
                                        iVal = CType(strVal, Single)
                                    End If
                                    If iVal = 0 Then iVal = 1

                                    flPrix = flPrix / iVal
                                    prixHT = flPrix.ToString("0.00")

                                End If
                                ' The refund rate comes from field 1 of the economic data read
                                ' before the unit-count call; the clipboard was read into tabCalc
                                ' and not TabData, so this field is still the economic one.
                                TxRemb = CType(TabData.GetValue(1), String)
                            End If

                            lMedList.Rows.Add(strCIS, strCNamm, prixTTC, prixHT, TxRemb, tmpProductType)

                        End If

                    Next

                End If

        End Select
        Return lMedList

    End Function
    ''' <summary>
    ''' Same DorroRo search and filtering as GetMedListByPrincipeActif, but the products are those
    ''' of an ATC class; ATCid must be numeric for CInt.
    ''' </summary>
    Public Function GetMedListByATC_DataSet(ATCid As String, CurTri As String) As DataTable
        Dim lMedList As New DataTable ' Stock la liste des médicaments trouvés
        Dim curName, prixHT, prixTTC, TxRemb, Dispensation, tmpProductType As String
        Dim strGENREF, strDeliv, strDispo As Boolean

        prixHT = ""
        prixTTC = ""
        TxRemb = ""
        tmpProductType = ""
        Dispensation = ""
        strGENREF = True
        strDeliv = True
        strDispo = True

        lMedList.Columns.Add("Id")
        lMedList.Columns.Add("Nom")
        lMedList.Columns.Add("Prix")
        lMedList.Columns.Add("PrixDose")
        lMedList.Columns.Add("TxRemb")
        lMedList.Columns.Add("GENREF")

        lMedList.DefaultView.Sort = CurTri

        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
                Dim ProductList As ProductList = vp.GetService(Of Services.ProductService).SearchByAtcId(CInt(ATCid))
                Dim PackList As PackList
                Dim p As Product
                Dim pa As Pack
                For i = 0 To ProductList.Count - 1
                    p = ProductList(i)
                    curName = p.Name
                    PackList = vp.GetService(Of Services.PackService).SearchByProductId(p.Id)
                    ' Values are reset per product so one with no packs is judged and listed with
                    ' empty fields instead of inheriting the previous product's data.
                    prixTTC = ""
                    prixHT = ""
                    TxRemb = ""
                    tmpProductType = ""
                    Dispensation = ""
                    ' As in the molecule search, the last pack in the list supplies the price,
                    ' price per dose, refund rate, generic type and dispensation place.
                    For ip = 0 To PackList.Count - 1
                        pa = PackList(ip)
                        prixTTC = pa.PublicPrice.ToString()
                        prixHT = pa.PricePerDose.ToString()
                        TxRemb = pa.RefundingRateValue
                        Select Case pa.GenericType
                            Case DorroRo.Domain.GenericType.GENERICTYPE_GENERIC
                                tmpProductType = "G"

                            Case DorroRo.Domain.GenericType.GENERICTYPE_REFERENT
                                tmpProductType = "R"

                            Case Else
                                tmpProductType = ""

                        End Select
                        Select Case pa.DispensationPlace
                            Case DorroRo.Domain.DispensationPlace.DISPENSATIONPLACE_HOSPITAL
                                Dispensation = "H"

                            Case DorroRo.Domain.DispensationPlace.DISPENSATIONPLACE_NOT_HOMOGENEOUS
                                Dispensation = "*"

                            Case DorroRo.Domain.DispensationPlace.DISPENSATIONPLACE_PHARMACY
                                Dispensation = "P"

                        End Select

                        pa = Nothing

                    Next ip

                    ' Flags are Generic, Referent and neither, in that order; "011" keeps
                    ' referents and unclassified products and drops generics.
                    Select Case FiltreGenerique
                        Case "100"
                            strGENREF = (tmpProductType = "G")

                        Case "010"
                            strGENREF = (tmpProductType = "R")

                        Case "111"
                            strGENREF = True

                        Case "110"
                            strGENREF = (tmpProductType = "G" Or tmpProductType = "R")

                        Case "101"
                            strGENREF = Not (tmpProductType = "R")

                        Case "011"
                            strGENREF = Not (tmpProductType = "G")

                        Case "001"
                            strGENREF = (tmpProductType = "")

                    End Select

                    If FiltreDelivrance = "11" Then
                        strDeliv = True
                    Else
                        Select Case FiltreDelivrance
                            Case "10"
                                strDeliv = (Dispensation = "P")

                            Case "01"
                                strDeliv = (Dispensation = "H")

                        End Select
                    End If

                    ' Market status is read from the product, not the pack, and the four flags are
                    ' OK, N, S and SP in that order; "1111" accepts every product without reading
                    ' the status.
                    If FiltreCommercialisation = "1111" Then
                        strDispo = True
                    Else

                        Dim tmpDispo As String = ""

                        Select Case p.MarketStatus
                            Case DorroRo.Domain.MarketStatus.MARKETSTATUS_AVAILABLE
                                tmpDispo = "OK"
                            Case DorroRo.Domain.MarketStatus.MARKETSTATUS_DELETED
                                tmpDispo = "S"
                            Case DorroRo.Domain.MarketStatus.MARKETSTATUS_DELETED_ONEYEAR
                                tmpDispo = "S"
                            Case DorroRo.Domain.MarketStatus.MARKETSTATUS_NEW
                                tmpDispo = "N"
                            Case DorroRo.Domain.MarketStatus.MARKETSTATUS_PHARMACO
                                tmpDispo = "SP"
                            Case DorroRo.Domain.MarketStatus.MARKETSTATUS_PHARMACO_ONEYEAR
                                tmpDispo = "SP"
                        End Select

                        Select Case FiltreCommercialisation
                            Case "1000"
                                strDispo = (tmpDispo = "OK")
                            Case "0100"
                                strDispo = (tmpDispo = "N")
                            Case "1010"
                                strDispo = (tmpDispo = "OK" Or tmpDispo = "S")
                            Case "1110"
                                strDispo = (tmpDispo = "OK" Or tmpDispo = "N" Or tmpDispo = "S")
                            Case "1101"
                                strDispo = (tmpDispo = "OK" Or tmpDispo = "N" Or tmpDispo = "SP")
                            Case "1100"
                                strDispo = (tmpDispo = "OK" Or tmpDispo = "N")
                            Case "1011"
                                strDispo = (tmpDispo = "OK" Or tmpDispo = "S" Or tmpDispo = "SP")
                            Case "1001"
                                strDispo = (tmpDispo = "OK" Or tmpDispo = "SP")
                            Case "0111"
                                strDispo = (tmpDispo = "N" Or tmpDispo = "S" Or tmpDispo = "SP")
                            Case "0110"
                                strDispo = (tmpDispo = "N" Or tmpDispo = "S")
                            Case "0101"
                                strDispo = (tmpDispo = "N" Or tmpDispo = "SP")
                            Case "0011"
                                strDispo = (tmpDispo = "S" Or tmpDispo = "SP")
                            Case "0010"
                                strDispo = (tmpDispo = "S")
                            Case "0001"
                                strDispo = (tmpDispo = "SP")
                        End Select
                    End If

                    ' The row keeps the same column order as the molecule search, so both tables
                    ' can be shown by the same caller.
                    If strGENREF And strDispo And strDeliv Then
                        lMedList.Rows.Add(p.Id, p.Name, prixTTC, prixHT, TxRemb, tmpProductType)
                    End If

                    p = Nothing
                Next i

            Case BaseHAS.BaseBCB
                ' For the BCB source only a message box is shown; the table is returned with its
                ' columns and no rows.
                MsgBox("GetMedListByATC_DataSet BCB")
        End Select
        Return lMedList

    End Function
    ''' <summary>
    ''' Lists every product in the same common-name group as ProductId, the product itself included
    ''' when the group search returns it. Each line is "Name;Id;" followed by the text from
    ''' GetProductPricesAndTxRemb and a closing ';', ended by CRLF; an empty group gives an empty
    ''' string. SearchById must return a product, since its CommonNameGroupId is read directly.
    ''' </summary>
    Public Function GetMedListGENERIQUES(ProductId As Integer) As String
        Dim i As Integer

        Dim lst As List(Of String) = New List(Of String)()
        Dim sb As StringBuilder = New StringBuilder
        Dim pr As DorroRo.Domain.Product = vp.GetService(Of Services.ProductService).SearchById(ProductId)
        Dim productlist As DorroRo.Domain.ProductList = vp.GetService(Of Services.ProductService).SearchByCommonNameGroupId(pr.CommonNameGroupId)
        For i = 0 To productlist.Count - 1
            Dim p As DorroRo.Domain.Product = productlist(i)
            ' String + is used with CStr on the id, so the concatenation stays textual and the
            ' price text is inserted as returned.
            Dim dataprix As String = p.Name + ";" + CStr(p.Id) + ";" + GetProductPricesAndTxRemb(p.Id) + ";"
            lst.Add(dataprix)
            sb.Append(dataprix).Append(vbCrLf)
            p = Nothing
        Next
        Dim loadProducts As String = sb.ToString()
        Return loadProducts
    End Function
    ''' <summary>
    ''' Searches CIM-10 entries by name and returns one "Name;Id;" line per match, each ended by
    ''' CRLF, in the order the service returns them; no match gives an empty string.
    ''' </summary>
    Public Function GetCIPathoList(Recherche As String) As String
        Dim i As Integer

        Dim lst As List(Of String) = New List(Of String)()
        Dim sb As StringBuilder = New StringBuilder
        Dim Cim10List As DorroRo.Domain.Cim10List = vp.GetService(Of Services.Cim10Service).SearchByName(Recherche)
        For i = 0 To Cim10List.Count - 1
            Dim cim_10 As DorroRo.Domain.Cim10 = Cim10List(i)
            Dim chk_Name_Id As String = cim_10.Name + ";" + CStr(cim_10.Id) + ";"
            lst.Add(chk_Name_Id)
            sb.Append(chk_Name_Id).Append(vbCrLf)
            cim_10 = Nothing
        Next
        Dim loadCip10 As String = sb.ToString()
        Return loadCip10
    End Function

    ''' <summary>
    ''' Searches allergies by name and returns one "Name;Id" line per match, each ended by CRLF.
    ''' Unlike the other text lists there is no trailing ';', so a parser shared with them must not
    ''' expect an empty last field.
    ''' </summary>
    Public Function GetAllergieList(Recherche As String) As String
        Dim i As Integer

        Dim lst As List(Of String) = New List(Of String)()
        Dim sb As StringBuilder = New StringBuilder
        Dim allergyList As DorroRo.Domain.AllergyList = vp.GetService(Of Services.AllergyService).SearchByName(Recherche)
        For i = 0 To allergyList.Count - 1
            Dim a As DorroRo.Domain.Allergy = allergyList(i)
            Dim dataAllergie As String = a.Name + ";" + CStr(a.Id)
            lst.Add(dataAllergie)
            sb.Append(dataAllergie).Append(vbCrLf)
            a = Nothing
        Next
        Dim loadAllergies As String = sb.ToString()
        Return loadAllergies
    End Function
End Class
