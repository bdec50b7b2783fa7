' Looks up drug data for one product and returns it as text, a list or a collection. Most methods
' pick their source from Gbl_Module.LaBaseHAS. The BaseVidalExpert branch asks a DorroRo service,
' obtained through GetService, for a domain object or list, reads its members and then disposes
' it. The BaseBCB branch calls a BCB32 function that returns a status code and leaves its reply as
' text on the system clipboard. That text is read right after the call and split on "@" and line
' breaks, so the clipboard is shared state between each call and its read. GetPosoMoments reads a
' local file instead, and a missing result comes back as "?", "", -1 or an empty list, depending
' on the method.
Imports Telerik.WinControls.UI
Imports DorroRo
Imports System.Text
Imports System.Collections.ObjectModel
Imports System.Windows.Markup
Imports ADODB
Imports System.IO
Imports System.Data.Common

Partial Public Class Job


    ''' <summary>
    ''' Returns ATC codes for a product. Under BaseVidalExpert each entry becomes "Code;Name;" plus
    ''' CRLF, so code A with name B gives "A;B;" and a line break. Under BaseBCB the key is BCBCIP13
    ''' and ProductId is ignored.
    ''' </summary>
    Public Function GetProductATC(ProductId As Integer, _
Optional BCBCIP13 As String = "") As String
        Select Case Gbl_Module.LaBaseHAS
            Case Gbl_Module.BaseHAS.BaseVidalExpert
                Dim Szresults As New StringBuilder()
                Dim lst As New List(Of String)
                Dim Atc As DorroRo.Domain.AtcList
                Atc = vp.GetService(Of DorroRo.Services.AtcService)().SearchByProductId(ProductId)
                For i As Integer = 0 To Atc.Count - 1
                    Dim sLine As String = Atc(i).Code + ";" + Atc(i).Name + ";"
                    lst.Add(sLine)
                    Szresults.Append(sLine.Trim()).Append(vbCrLf)
                Next i
                Atc.Dispose()
                ' Forces a full garbage collection and blocks until pending finalizers have run,
                ' after the list is disposed, so every call pays that cost.
                GC.Collect()
                GC.WaitForPendingFinalizers()
                GetProductATC = Szresults.ToString()

            Case Gbl_Module.BaseHAS.BaseBCB
                Dim iRes As Integer
                Dim SElt() As String
                Dim stemp As String
                iRes = BCB32.ProduitClasseATC_Bcb(BCBCIP13, "")
                ' Only a status above zero counts as success here, unlike the ">= 0" tests
                ' elsewhere in this file; zero or below returns an empty string.
                If iRes > 0 Then
                    stemp = My.Computer.Clipboard.GetText()
                    ' Split with no "@" present yields the whole text as field 0, so a
                    ' single-field reply is returned intact.
                    SElt = stemp.Split("@")
                    GetProductATC = SElt.GetValue(0)
                Else
                    GetProductATC = ""
                End If
            Case Else
                GetProductATC = ""
        End Select
    End Function

    ''' <summary>
    ''' Uses the same line format as GetProductATC, but the id is searched as a common-name group
    ''' id. Any base other than BaseVidalExpert leaves the builder empty, so an empty string is
    ''' returned.
    ''' </summary>
    Public Function GetDCIATC(ProductId As Integer) As String
        Dim Szresults As New StringBuilder()
        Dim i As Integer
        Dim lst As New List(Of String)
        Dim Atc As DorroRo.Domain.AtcList
        Select Case Gbl_Module.LaBaseHAS
            Case Gbl_Module.BaseHAS.BaseVidalExpert
                Atc = vp.GetService(Of DorroRo.Services.AtcService)().SearchByCommonNameGroupId(ProductId)
                For i = 0 To Atc.Count - 1
                    Dim sLine As String = Atc(i).Code + ";" + Atc(i).Name + ";"
                    lst.Add(sLine)
                    Szresults.Append(sLine.Trim()).Append(vbCrLf)
                Next i
                Atc.Dispose()
                GC.Collect()
                GC.WaitForPendingFinalizers()
            Case Gbl_Module.BaseHAS.BaseBCB
                MsgBox("GetDCIATC BCB")
        End Select
        GetDCIATC = Szresults.ToString()
    End Function


    ''' <summary>
    ''' Returns the first pack's CIP13 under BaseVidalExpert and BCBCIP13 unchanged under BaseBCB;
    ''' any other base returns "?".
    ''' </summary>
    Public Function GetProductCIP13(ProductId As Integer, _
    BCBCIP13 As String) As String
        Dim stemp As String
        stemp = "?"
        Select Case Gbl_Module.LaBaseHAS
            Case Gbl_Module.BaseHAS.BaseVidalExpert
                Dim Pk As DorroRo.Domain.PackList = Nothing
                Try
                    Pk = vp.GetService(Of DorroRo.Services.PackService)().SearchByProductId(ProductId)
                    For i As Integer = 0 To Pk.Count - 1
                        ' Only the first pack is used. Its Cip13 is taken, falling back to the
                        ' 7-digit Cip when Cip13 is empty. The list is always disposed, and "?"
                        ' is returned when there is no pack.
                        stemp = Pk(i).Cip13.ToString
                        If stemp = "" Then
                            stemp = Pk(i).Cip.ToString
                        End If
                        Exit For
                    Next i
                Catch ex As Exception
                    GetProductCIP13 = stemp
                    Exit Function
                Finally
                    If Pk IsNot Nothing Then Pk.Dispose()
                End Try
            Case Gbl_Module.BaseHAS.BaseBCB
                stemp = BCBCIP13
        End Select
        GetProductCIP13 = stemp
    End Function

    ''' <summary>
    ''' Converts between CIP codes. Under BaseVidalExpert the pack found by CIP13 gives its 7-digit
    ''' Cip, or "?" when no pack is found.
    ''' </summary>
    Public Function GetProductCIP7_By_CIP13(CIP13 As String) As String
        Dim stemp As String
        stemp = "?"
        Select Case Gbl_Module.LaBaseHAS
            Case Gbl_Module.BaseHAS.BaseVidalExpert

                Dim Pk As DorroRo.Domain.Pack
                Pk = vp.GetService(Of DorroRo.Services.PackService)().SearchByCip(CIP13)
                If Not (Pk Is Nothing) Then
                    stemp = Pk.Cip.ToString
                    Pk.Dispose()
                End If
            Case Gbl_Module.BaseHAS.BaseBCB
                ' The length decides the direction: exactly seven characters is treated as a CIP7,
                ' and anything else, including Nothing (whose Len is 0), as a CIP13.
                If Len(CIP13) = 7 Then
                    ' On reçoit le code CIP7, il faut le CIP13
                    stemp = CIP13
                    Dim iRes As Integer
                    iRes = BCB32.CIP_CIP13_Bcb(CIP13, "")
                    If iRes >= 0 Then
                        Dim sCIP As String
                        sCIP = My.Computer.Clipboard.GetText()
                        If sCIP.Length = 13 Then
                            CIP13 = sCIP
                        End If

                    End If
                Else
                    ' On reçoit un CIP13, il faut le CIP7
                    Dim iRes As Integer
                    iRes = BCB32.CIP13_CIP_Bcb(CIP13, "")
                    If iRes >= 0 Then
                        Dim sCIP As String
                        sCIP = My.Computer.Clipboard.GetText()
                        ' The reply is accepted only when it is exactly seven characters; any
                        ' other length, or a negative status, leaves "?" as the result.
                        If sCIP.Length = 7 Then
                            stemp = sCIP
                        End If

                    End If
                End If

        End Select
        Return stemp
    End Function

    ''' <summary>
    ''' Doesn't consult LaBaseHAS and always queries the pack service. The first pack gives
    ''' "cip13;cip;", so CIP13 X with Cip Y yields "X;Y;"; a product with no pack leaves "?".
    ''' </summary>
    Public Function GetProductCIP13_7(ProductId As Integer) As String
        Dim Pk As DorroRo.Domain.PackList
        Dim i As Integer
        Dim stemp As String
        stemp = "?"
        Pk = vp.GetService(Of DorroRo.Services.PackService)().SearchByProductId(ProductId)
        For i = 0 To Pk.Count - 1
            stemp = (Pk(i).Cip13.ToString + ";" + Pk(i).Cip.ToString + ";")
            Exit For
        Next i
        Pk.Dispose()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        GetProductCIP13_7 = stemp
    End Function

    ''' <summary>
    ''' Also ignores LaBaseHAS: returns the first pack's name, or "?" when the product has no pack.
    ''' </summary>
    Public Function GetProductName(ProductId As Integer) As String
        Dim Pk As DorroRo.Domain.PackList
        Dim i As Integer
        Dim stemp As String
        stemp = "?"

        Pk = vp.GetService(Of DorroRo.Services.PackService)().SearchByProductId(ProductId)

        For i = 0 To Pk.Count - 1
            stemp = (Pk(i).Name.ToString)
            Exit For
        Next i
        Pk.Dispose()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        GetProductName = stemp
    End Function

    ''' <summary>
    ''' Under BaseVidalExpert the group name is trimmed, followed by CRLF and upper-cased. Under
    ''' BaseBCB three fields of the reply are joined with " - ". Any other base returns an empty
    ''' string.
    ''' </summary>
    Public Function GetProductDCI(ProductId As Integer, _
    ByVal BCBCIP13 As String) As String
        Select Case Gbl_Module.LaBaseHAS
            Case Gbl_Module.BaseHAS.BaseVidalExpert
                Dim Szresults As New StringBuilder()
                Dim lst As New List(Of String)
                Dim DCI As DorroRo.Domain.CommonNameGroup
                Dim sLine As String

                DCI = vp.GetService(Of DorroRo.Services.CommonNameGroupService)().SearchByProductId(ProductId)
                ' A product without a group returns an empty string at once, before there is
                ' anything to dispose.
                If DCI Is Nothing Then Return ""
                With DCI
                    sLine = .Name
                    lst.Add(sLine)
                    Szresults.Append(sLine.Trim()).Append(vbCrLf)
                End With
                DCI.Dispose()
                GetProductDCI = Szresults.ToString()
                ' UCase works on the string already assigned to the function name, so the trailing
                ' CRLF is kept and only letters change.
                Return UCase(GetProductDCI)
            Case Gbl_Module.BaseHAS.BaseBCB
                Dim iRes As Integer
                Dim SElt() As String
                Dim stemp As String
                iRes = BCB32.ProduitDCI_Bcb(BCBCIP13, "")
                If iRes >= 0 Then
                    ' Appending five "@" guarantees at least six fields after the split, so
                    ' indexes 1, 3 and 4 always exist. For example, the reply "a@b" becomes
                    ' "a@b@@@@@" and splits into a, b and five empty fields, giving "b -  - ".
                    stemp = My.Computer.Clipboard.GetText() + "@@@@@"
                    SElt = stemp.Split("@")
                    GetProductDCI = SElt.GetValue(1) & " - " & SElt.GetValue(3) & " - " & SElt.GetValue(4)
                Else
                    GetProductDCI = ""
                End If
            Case Else
                GetProductDCI = ""
        End Select

    End Function

    ''' <summary>
    ''' Returns the common-name group id for a product, or -1 when none is found; no base switch is
    ''' made.
    ''' </summary>
    Public Function GetProductDCI_Id(ProductId As Integer) As Integer
        Dim DCI As DorroRo.Domain.CommonNameGroup

        Dim itemp As Integer = -1
        DCI = vp.GetService(Of DorroRo.Services.CommonNameGroupService)().SearchByProductId(ProductId)
        If Not (DCI Is Nothing) Then
            itemp = DCI.Id
            DCI.Dispose()
        End If
        Return itemp
    End Function

    ''' <summary>
    ''' Returns the company name. Under BaseVidalExpert any exception in the lookup becomes an empty
    ''' string, and a found name is trimmed and followed by CRLF.
    ''' </summary>
    Public Function GetProductCOMPANY(ProductId As Integer, _
    ByVal BCBCIP13 As String) As String
        Select Case Gbl_Module.LaBaseHAS
            Case Gbl_Module.BaseHAS.BaseVidalExpert
                Try
                    Dim Szresults As New StringBuilder()
                    Dim DCI As DorroRo.Domain.Company
                    Dim sLine As String
                    Dim Rp As String

                    DCI = vp.GetService(Of DorroRo.Services.CompanyService)().SearchByProductId(ProductId)
                    If DCI Is Nothing Then Return ""
                    With DCI

                        sLine = .Name
                        Szresults.Append(sLine.Trim()).Append(vbCrLf)

                    End With
                    DCI.Dispose()
                    Rp = Szresults.ToString()
                    Return Rp
                Catch ex As Exception
                    Return ""
                End Try

            Case Gbl_Module.BaseHAS.BaseBCB
                Dim iRes As Integer
                Dim SElt() As String
                Dim stemp As String

                iRes = BCB32.InformationProduit_Bcb(BCBCIP13, "")
                ' Only a status of exactly 1 is success. Field 7 is the eighth "@" field of the
                ' product information reply, so the reply must hold at least eight fields.
                If iRes = 1 Then
                    stemp = My.Computer.Clipboard.GetText()
                    SElt = stemp.Split("@")
                    GetProductCOMPANY = SElt.GetValue(7)
                Else
                    GetProductCOMPANY = ""
                End If
            Case Else
                GetProductCOMPANY = ""
        End Select

    End Function

    ''' <summary>
    ''' Builds DrugItem entries that pair a substance name with a code: "AP" for an active
    ''' principle, "EA" for an active excipient and "EE" for an excipient. BaseBCB yields only "AP"
    ''' and "EE", and any other base returns an empty collection.
    ''' </summary>
    Public Function GetProductComposition(ProductId As Integer, _
 ByVal BCBCIP13 As String) As ObservableCollection(Of DrugItem)

        Dim NVCompo As DorroRo.Domain.ItemCompositionsCoupleList
        Dim i As Integer
        Dim itemp As DorroRo.Domain.SubstanceType
        Dim SubstanceTypesList As New List(Of DorroRo.Domain.SubstanceType)
        Dim Composition As New ObservableCollection(Of DrugItem)


        Select Case Gbl_Module.LaBaseHAS
            Case Gbl_Module.BaseHAS.BaseVidalExpert

                SubstanceTypesList.Add(DorroRo.Domain.SubstanceType.SUBSTANCETYPE_ACTIVE_PRINCIPLE)
                SubstanceTypesList.Add(DorroRo.Domain.SubstanceType.SUBSTANCETYPE_ACTIVE_EXCIPIENT)
                SubstanceTypesList.Add(DorroRo.Domain.SubstanceType.SUBSTANCETYPE_EXCIPIENT)
                ' All three substance types are requested so the Select below can meet each of
                ' them; a composition of any other type adds nothing.
                NVCompo = vp.GetService(Of DorroRo.Services.CompositionService)().SearchCompositionsByProduct(ProductId, SubstanceTypesList)

                ' Compositions are flattened in the order the service returns them: every
                ' composition of the first couple, then those of the second, and so on.
                For i = 0 To NVCompo.Count - 1
                    Dim ii As Integer
                    With NVCompo(i)
                        For ii = 0 To .Compositions.Count - 1

                            itemp = .Compositions(ii).Type
                            Select Case itemp
                                Case DorroRo.Domain.SubstanceType.SUBSTANCETYPE_ACTIVE_EXCIPIENT
                                    Composition.Add(New DrugItem(.Compositions(ii).Molecule.Name, "EA"))
                                Case DorroRo.Domain.SubstanceType.SUBSTANCETYPE_ACTIVE_PRINCIPLE
                                    Composition.Add(New DrugItem(.Compositions(ii).Molecule.Name, "AP"))
                                Case DorroRo.Domain.SubstanceType.SUBSTANCETYPE_EXCIPIENT
                                    Composition.Add(New DrugItem(.Compositions(ii).Molecule.Name, "EE"))
                            End Select

                        Next ii
                    End With
                Next i
                NVCompo.Dispose()
            Case Gbl_Module.BaseHAS.BaseBCB
                Dim iRes As Long
                Dim stemp As String
                Dim SElt() As String
                Dim iCpt As Integer
                Dim SEltProd() As String
                Dim StempProd As String

                Dim iTypeProd As Integer
                Dim StypeProd As String
                Dim SLibProd As String

                ' Produit Actif Principal
                iRes = BCB32.ProduitPA_Bcb(BCBCIP13, "", "", "")
                ' Only status 1 is accepted. The reply is split on CR, and the first line is
                ' counted but never parsed.
                If iRes = 1 Then
                    stemp = My.Computer.Clipboard.GetText()
                    SElt = stemp.Split(vbCr)
                    iCpt = 0
                    For Each StempProd In SElt
                        iCpt = iCpt + 1
                        ' A line is kept when field 0 converts to 0, and its field 3 is the name,
                        ' so "0@x@y@N" adds N as "AP". A non-numeric field 0, or fewer than four
                        ' fields, throws inside the Try, and the empty Catch drops only that line.
                        If iCpt > 1 Then
                            SEltProd = StempProd.Split("@")
                            StypeProd = SEltProd.GetValue(0)
                            Try
                                iTypeProd = CInt(StypeProd)
                                If iTypeProd = 0 Then
                                    SLibProd = SEltProd.GetValue(3)
                                    Composition.Add(New DrugItem(SLibProd, "AP"))

                                End If
                            Catch ex As Exception

                            End Try

                        End If

                    Next StempProd
                End If

                '  Begin Excipients
                Dim iTypeComp As Integer
                Dim StypeComp As String
                Dim SLibComp As String
                ' Excipients are appended after the active principles in the same collection,
                ' reusing SElt and StempProd from the section above. Here any non-negative status
                ' is accepted.
                iRes = BCB32.ProduitExcipient_Bcb(BCBCIP13, "")
                If iRes >= 0 Then
                    StempProd = My.Computer.Clipboard.GetText()
                    SElt = StempProd.Split(vbCr)

                    ' StypeComp first holds a whole reply line and is then reused for its field 0.
                    ' Field 2 is the name, and only type 0 becomes an "EE" item, so "0@x@N" adds
                    ' N.
                    For Each StypeComp In SElt
                        Dim SEltComp() = StypeComp.Split("@")
                        If SEltComp.Length < 3 Then Continue For
                        StypeComp = SEltComp.GetValue(0)
                        SLibComp = SEltComp.GetValue(2)
                        ' There is no Try here. A line with fewer than three "@" fields is skipped;
                        ' every other line needs a numeric field 0, or the exception leaves the
                        ' method and the items gathered so far are lost.
                        iTypeComp = CInt(StypeComp)

                        If iTypeComp = 0 Then
                            Composition.Add(New DrugItem(SLibComp, "EE"))

                        End If
                    Next StypeComp

                End If

                '  End Excipients
            Case Else
        End Select
        Return Composition

    End Function

    ''' <summary>
    ''' Under BaseVidalExpert each pack adds four fields (public price, price per dose, refunding
    ''' base, refunding rate), each ending in ";", with nothing between packs. Two packs give
    ''' "p1;d1;b1;r1;p2;d2;b2;r2;", so a reader must group the fields by four. Other bases leave the
    ''' builder empty.
    ''' </summary>
    Public Function GetProductPricesAndTxRemb(ProductId As Integer) As String
        Dim Szresults As New StringBuilder()
        Select Case Gbl_Module.LaBaseHAS
            Case Gbl_Module.BaseHAS.BaseVidalExpert
                Dim Pk As DorroRo.Domain.PackList
                Dim i As Integer
                Pk = vp.GetService(Of DorroRo.Services.PackService)().SearchByProductId(ProductId)
                For i = 0 To Pk.Count - 1
                    With Pk
                        Dim sLine As String = .Item(i).PublicPrice.ToString + ";" _
                            + .Item(i).PricePerDose.ToString + ";" + .Item(i).RefundingBase.ToString + ";" _
                            + .Item(i).RefundingRateValue + ";"
                        Szresults.Append(sLine.Trim())
                    End With

                Next i
                Pk.Dispose()
            Case Gbl_Module.BaseHAS.BaseBCB
                MsgBox("GetProductPricesAndTxRemb")

        End Select

        GetProductPricesAndTxRemb = Szresults.ToString()

    End Function

    ''' <summary>
    ''' Under BaseVidalExpert each indication name goes on its own CRLF-terminated line. Under
    ''' BaseBCB the text is fetched with 1 as the last argument and only its first "@" field is
    ''' returned.
    ''' </summary>
    Public Function GetProductIndicationsString(ProductId As Integer, _
       BCBCIP As String) As String
        Select Case Gbl_Module.LaBaseHAS
            Case Gbl_Module.BaseHAS.BaseVidalExpert
                Dim Szresults As New StringBuilder()
                Dim Indications As DorroRo.Domain.IndicationList
                Indications = vp.GetService(Of DorroRo.Services.IndicationService).SearchByProductId(ProductId)

                For Each ind As DorroRo.Domain.Indication In Indications
                    Szresults.Append(ind.Name).Append(vbCrLf)
                Next

                GetProductIndicationsString = Szresults.ToString()
                Indications.Dispose()


            Case Gbl_Module.BaseHAS.BaseBCB
                Dim iRes As Integer
                Dim SElt() As String
                Dim stemp As String
                iRes = BCB32.ProduitTexteAMM_Bcb(BCBCIP, "", 1)
                If iRes >= 0 Then
                    stemp = My.Computer.Clipboard.GetText()
                    SElt = stemp.Split("@")
                    GetProductIndicationsString = SElt.GetValue(0)
                Else
                    GetProductIndicationsString = ""
                End If
            Case Else
                GetProductIndicationsString = ""

        End Select

    End Function

    ''' <summary>
    ''' Each contraindication name is prefixed "[absolue] " or "[relative] " according to its type,
    ''' and other types are left bare. An absolute one named N gives "[absolue] N" plus CRLF.
    ''' </summary>
    Public Function GetProductCI(ProductId As Integer, _
     BCBCIP As String) As String


        Select Case Gbl_Module.LaBaseHAS
            Case Gbl_Module.BaseHAS.BaseVidalExpert
                Dim Szresults As New StringBuilder()
                Dim i As Integer
                Dim Ci As DorroRo.Domain.ContraIndicationProductCoupleList

                Dim lstInt As New List(Of Integer)

                lstInt.Add(ProductId)

                Ci = vp.GetService(Of DorroRo.Services.ContraIndicationService)().SearchByProductId(ProductId)

                For i = 0 To Ci.Count - 1
                    With Ci
                        Dim stemp As String = .Item(i).ContraIndication.Name
                        Select Case .Item(i).Type
                            Case DorroRo.Domain.ContraIndicationType.CONTRAINDICATIONTYPE_ABSOLUTE
                                stemp = "[absolue] " + stemp

                            Case DorroRo.Domain.ContraIndicationType.CONTRAINDICATIONTYPE_RELATIVE
                                stemp = "[relative] " + stemp

                        End Select
                        Szresults.Append(stemp).Append(vbCrLf)

                    End With

                Next i
                Ci.Dispose()

                Dim tmp As String = Szresults.ToString()
                GetProductCI = tmp

            Case Gbl_Module.BaseHAS.BaseBCB
                Dim iRes As Integer
                Dim SElt() As String
                Dim stemp As String

                ' Parses like the BaseBCB branch of GetProductIndicationsString, but passes 2 as
                ' the last argument instead of 1.
                iRes = BCB32.ProduitTexteAMM_Bcb(BCBCIP, "", 2)
                If iRes >= 0 Then
                    stemp = My.Computer.Clipboard.GetText()
                    SElt = stemp.Split("@")
                    GetProductCI = SElt.GetValue(0)
                Else
                    GetProductCI = ""
                End If

            Case Else
                GetProductCI = ""
        End Select

    End Function

    ''' <summary>
    ''' The single product id is wrapped in a list because the service searches by a list of ids.
    ''' Each ALD of each returned couple is written as its name, a CRLF, a tab and "&gt; " before
    ''' its opinion value, then another CRLF.
    ''' </summary>
    Public Function GetProductALD(ProductId As Integer, _
 BCBCIP As String) As String
        Select Case Gbl_Module.LaBaseHAS
            Case Gbl_Module.BaseHAS.BaseVidalExpert
                Dim ii As Integer
                Dim Ci As DorroRo.Domain.ProductAldAtcListCoupleList
                Dim Atc As DorroRo.Domain.AldAtcList
                Dim i As Integer
                Dim ListComp As New Collections.Generic.List(Of Integer)
                ListComp.Add(ProductId)

                Dim Szresults As New StringBuilder()
                Dim sTemp As String

                Ci = vp.GetService(Of DorroRo.Services.AldService)().SearchByProductIds(ListComp)

                For i = 0 To Ci.Count - 1
                    With Ci(i)
                        Atc = .AldAtcList
                        For ii = 0 To Atc.Count - 1
                            sTemp = Atc(ii).Ald.Name + vbCrLf + Chr(9) + "> " + Atc(ii).HasOpinion
                            Szresults.Append(sTemp).Append(vbCrLf)
                        Next ii
                    End With

                Next i
                GetProductALD = Szresults.ToString()
                Ci.Dispose()

            Case Gbl_Module.BaseHAS.BaseBCB

                GetProductALD = "CIP :" + BCBCIP + ">" + "GetProductALD"

            Case Else
                GetProductALD = ""

        End Select

    End Function

    ''' <summary>
    ''' Returns indication names as a list. Under BaseBCB the reply is split on LF, and each line
    ''' yields its third "@" field, or an empty string when it has at most two fields, so the list
    ''' keeps one entry per line.
    ''' </summary>
    Public Function GetProductIndications(ProductId As Integer, _
   BCBCIP13 As String) As List(Of String)
        Dim lstTemp As New Collections.Generic.List(Of String)
        Dim iRes As Integer
        Dim SElt() As String
        Dim stemp As String

        Select Case Gbl_Module.LaBaseHAS
            Case Gbl_Module.BaseHAS.BaseVidalExpert
                Dim Indications As DorroRo.Domain.IndicationList

                Indications = vp.GetService(Of DorroRo.Services.IndicationService).SearchByProductId(ProductId)

                For Each ind As DorroRo.Domain.Indication In Indications
                    lstTemp.Add(ind.Name)
                Next

                Indications.Dispose()


            Case Gbl_Module.BaseHAS.BaseBCB

                iRes = BCB32.ProduitAMM_Bcb(BCBCIP13, "", 1)
                If iRes >= 0 Then
                    stemp = My.Computer.Clipboard.GetText()
                    SElt = stemp.Split(Chr(10))
                    Dim elts() As String
                    For i As Integer = 0 To SElt.Count - 1
                        elts = SElt(i).Split("@")
                        ' For example, "a@b@c", then LF, then "x" gives "c" then "". A trailing LF
                        ' adds a final empty entry, and a negative status returns an empty list.
                        If elts.Count <= 2 Then
                            lstTemp.Add("")
                        Else
                            lstTemp.Add(elts.GetValue(2))
                        End If

                    Next
                End If

            Case Else

        End Select
        Return lstTemp

    End Function


    ''' <summary>
    ''' Returns the lines of BCBMoments.dat in the folder given by CheminLocal, each laid out as
    ''' "id@label@number" like the built-in fallback. The file is read as code page 1252 unless a
    ''' byte-order mark says otherwise, since the reader is told to detect one.
    ''' </summary>
    Public Function GetPosoMoments() As String()
        Dim encoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)

        ' When the file is missing, a critical message is shown and two built-in lines are
        ' returned, so the caller still gets a non-empty array.
        If Not File.Exists(CheminLocal() + "\BCBMoments.dat") Then
            MsgBox("Probléme d'installation > le fichier BCBMoments.dat est absent !", MsgBoxStyle.Critical, "Problème d'installation")
            Dim sdef As String = "97@1 heure après les repas et au coucher" + "@" + "4" + vbLf + _
                                "247@1 heure avant le coucher" + "@" + "1"
            Dim sTbl() As String
            sTbl = sdef.Split(vbLf)
            GetPosoMoments = sTbl
            Exit Function
        End If

        Dim rd As StreamReader = New StreamReader(CheminLocal() + "\BCBMoments.dat", encoding, True)
        Using rd
            Dim sMoments As String = rd.ReadToEnd()
            Dim sTbl() As String
            ' Splitting on LF alone leaves a CR at the end of each line of a CRLF file, and a
            ' final LF produces a last empty entry.
            sTbl = sMoments.Split(vbLf)
            GetPosoMoments = sTbl
        End Using

    End Function

    ''' <summary>
    ''' Finds a unit's field 0 from its label. PosoUnitesPrise_Bcb leaves the unit table on the
    ''' clipboard as LF-separated "@" lines. An empty string comes back when the status is negative
    ''' or no label matches.
    ''' </summary>
    Public Function GetUnitBCBFromLibelle(ByVal ALib As String, BCBCIP13 As String) As String
        Dim sRes As String
        sRes = BCB32.PosoUnitesPrise_Bcb("")
        If sRes < 0 Then GetUnitBCBFromLibelle = "" : Exit Function
        Dim stemp As String
        Dim SElt() As String
        stemp = My.Computer.Clipboard.GetText()
        SElt = stemp.Split(vbLf)

        Dim elt As String
        Dim sTbl() As String
        For Each elt In SElt

            sTbl = elt.Split("@")
            ' Matching ignores case and the first matching line wins, returning its field 0. A
            ' line with no "@" (for example a trailing empty line) is skipped.
            If sTbl.Length > 1 AndAlso sTbl(1).ToLower = ALib.ToLower Then
                GetUnitBCBFromLibelle = sTbl(0)
                Exit Function
            End If

        Next
        GetUnitBCBFromLibelle = ""
    End Function

    ''' <summary>
    ''' IsDCI chooses the search: False treats ProductId as a product id and True as a common-name
    ''' group id. Each interaction is written as its name, CRLF, a tab and " &gt; " before the
    ''' comment, then CRLF; other bases return an empty string.
    ''' </summary>
    Public Function GetProductFoodInteractions(ProductId As Integer, _
        IsDCI As Boolean, _
        BCBCIP As String) As String

        Select Case Gbl_Module.LaBaseHAS
            Case Gbl_Module.BaseHAS.BaseVidalExpert
                Dim Szresults As New StringBuilder()
                Dim i As Integer
                Dim FoodInterationComments As DorroRo.Domain.FoodInteractionCommentCoupleList
                If Not IsDCI Then
                    FoodInterationComments = vp.GetService(Of DorroRo.Services.FoodInteractionService).SearchByProductId(ProductId)
                Else
                    FoodInterationComments = vp.GetService(Of DorroRo.Services.FoodInteractionService).SearchByCommonNameGroupId(ProductId)
                End If
                For i = 0 To FoodInterationComments.Count - 1
                    With FoodInterationComments
                        Dim stemp As String = .Item(i).FoodInteraction.Name + vbCrLf _
                            + Chr(9) + " > " + .Item(i).Comment
                        Szresults.Append(stemp).Append(vbCrLf)

                    End With

                Next i

                GetProductFoodInteractions = Szresults.ToString()
                FoodInterationComments.Dispose()

            Case Gbl_Module.BaseHAS.BaseBCB

                GetProductFoodInteractions = ""

            Case Else
                GetProductFoodInteractions = ""
        End Select

    End Function

    ''' <summary>
    ''' Under BaseVidalExpert each route of the one requested product is written on its own
    ''' CRLF-terminated line.
    ''' </summary>
    Public Function GetProductVOIEAdministration(ProductId As Integer, _
  BCBCIP As String) As String
        Select Case Gbl_Module.LaBaseHAS
            Case Gbl_Module.BaseHAS.BaseVidalExpert
                Dim Ar As New List(Of Integer)()
                Dim Szresults As New StringBuilder()
                Ar.Add(ProductId)
                Dim i As Integer
                Dim PRCL As DorroRo.Domain.ProductRouteListCoupleList = vp.GetService(Of DorroRo.Services.ProductService).SearchProductRoutesCouplesByProductIds(Ar)

                For i = 0 To PRCL.Count - 1
                    With PRCL(i)
                        For ii As Integer = 0 To .RouteList.Count - 1
                            Dim stemp As String
                            stemp = .RouteList(ii).Name
                            Szresults.Append(stemp).Append(vbCrLf)

                        Next

                    End With

                Next i
                GetProductVOIEAdministration = Szresults.ToString()
                Ar.Clear()
                Ar = Nothing
                PRCL.Dispose()
                Szresults = Nothing

            Case Gbl_Module.BaseHAS.BaseBCB
                Dim iRes As Integer
                Dim stemp As String
                iRes = BCB32.ProduitVoies_Bcb(BCBCIP, "")
                ' Only status 1 is accepted, and an empty clipboard returns an empty string.
                ' Otherwise field 1 is returned, so the reply must hold at least one "@".
                If iRes = 1 Then
                    stemp = My.Computer.Clipboard.GetText()
                    If stemp = "" Then GetProductVOIEAdministration = "" : Exit Function
                    Dim elts() As String = stemp.Split("@")
                    GetProductVOIEAdministration = elts.GetValue(1)
                Else
                    GetProductVOIEAdministration = ""
                End If
            Case Else
                GetProductVOIEAdministration = ""
        End Select
    End Function

End Class
