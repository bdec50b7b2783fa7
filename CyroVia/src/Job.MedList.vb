' Builds product lists for searches by name or by classification identifier, returned as a
' six-column DataTable, an autocomplete collection or semicolon-separated text. GetMedListDataSet
' picks its data source from Gbl_Module.LaBaseHAS. One branch queries ProductService and
' PackService through vp and filters each pack with the global FiltreGenerique, FiltreDelivrance
' and FiltreCommercialisation strings. The other calls BCB32 functions and parses the clipboard
' text read after each call. The shared TooMuchProd field is cleared at the start of a table
' search and may be filled with a message, so callers should read it after the call returns.
Imports System.Text
Imports DorroRo
Imports DorroRo.Domain
Imports DorroRo.Services

Partial Public Class Job


    ''' <summary>
    ''' Returns one row per pack (or per BCB32 result line) with columns Id, Nom, Prix, PrixDose,
    ''' TxRemb and GENREF. An empty RechercheName means a search by ID, with TypeID choosing the
    ''' classification; otherwise it is a search by name. CurTri is applied only to DefaultView, so
    ''' callers get sorted order through LaTable.DefaultView, not through Rows.
    ''' </summary>
    Public Function GetMedListDataSet(ByVal RechercheName As String, ByVal ID As String, ByVal TypeID As String, ByVal CurTri As String) As DataTable
        Dim i As Integer
        Dim LaTable As New DataTable
        Dim GDRemb As String
        Dim TchekGeneric As Boolean
        Dim TchekDelivrance As Boolean
        Dim TchekChoix As Boolean
        Dim UniteRemb As String
        Dim UnitParProd As String = ""
        Dim GenericLib As String = ""
        Dim DelivranceLib As String = ""
        Dim TxRemboursementLib As String = ""
        Dim CommercLib As String = ""
        Dim PrixEconom As String = ""
        Dim PrixParUnite As String = ""

        GDRemb = ""
        ' The three filter flags start True and are only reassigned inside matching Select cases,
        ' so a filter string outside the listed cases leaves the flag at its value from the
        ' previous pack.
        TchekGeneric = True
        TchekDelivrance = True
        TchekChoix = True

        ' Columns must exist before DefaultView.Sort is set, since a sort expression naming an
        ' unknown column is rejected by DataView.
        LaTable.Columns.Add("Id")
        LaTable.Columns.Add("Nom")
        LaTable.Columns.Add("Prix")
        LaTable.Columns.Add("PrixDose")
        LaTable.Columns.Add("TxRemb")
        LaTable.Columns.Add("GENREF")
        LaTable.DefaultView.Sort = CurTri
        ' Cleared on every call so a stale overflow message from an earlier search is not shown
        ' with new results.
        TooMuchProd = ""

        Dim ProdList As Domain.ProductList
        Select Case Gbl_Module.LaBaseHAS
            Case Gbl_Module.BaseHAS.BaseVidalExpert
                If RechercheName = "" Then
                    ' CInt(ID) requires ID to be numeric for all four classification searches on
                    ' this branch.
                    Select Case TypeID
                        Case "ATC"
                            ProdList = vp.GetService(Of ProductService).SearchByAtcId(CInt(ID))
                        Case "EPHMRA"
                            ProdList = vp.GetService(Of ProductService).SearchByEphmraId(CInt(ID))
                        Case "VIDAL"
                            ProdList = vp.GetService(Of ProductService).SearchByDalverexId(CInt(ID))
                        Case "INDICATION"
                            ProdList = vp.GetService(Of ProductService).SearchByIndicationId(CInt(ID))
                    End Select
                Else ' Recherche par nom
                    ' FiltreProduit is an eight-character bit string, one position per product
                    ' type. All ones searches every type, and only the first bit or no bit set
                    ' both fall back to the single DALVEREX type.
                    Select Case Gbl_Module.FiltreProduit
                        Case "11111111"
                            ProdList = vp.GetService(Of ProductService).SearchByName(RechercheName)
                        Case "10000000", "00000000"
                            ProdList = vp.GetService(Of ProductService).SearchByNameAndType(RechercheName, ProductType.PRODUCTTYPE_DALVEREX)

                        Case Else
                            Dim TypeList As List(Of ProductType)

                            TypeList = New List(Of ProductType)()
                            ' Position i (1-based) maps to a product type, and only positions
                            ' holding "1" are added. For example "10100100" yields DALVEREX,
                            ' NON_PHARMACEUTICAL and DIETETIC.
                            For i = 1 To FiltreProduit.Length()
                                If Mid(FiltreProduit, i, 1) <> "1" Then Continue For
                                Select Case i
                                    Case 1
                                        TypeList.Add(ProductType.PRODUCTTYPE_DALVEREX)
                                    Case 2
                                        TypeList.Add(ProductType.PRODUCTTYPE_HOMEOPATHIC)
                                    Case 3
                                        TypeList.Add(ProductType.PRODUCTTYPE_NON_PHARMACEUTICAL)
                                    Case 4
                                        TypeList.Add(ProductType.PRODUCTTYPE_ACCESSORY)
                                    Case 5
                                        TypeList.Add(ProductType.PRODUCTTYPE_BALNEOLOGY)
                                    Case 6
                                        TypeList.Add(ProductType.PRODUCTTYPE_DIETETIC)
                                    Case 7
                                        TypeList.Add(ProductType.PRODUCTTYPE_VETERINARY)
                                    Case 8
                                        TypeList.Add(ProductType.PRODUCTTYPE_MISCELLANEOUS)
                                End Select
                            Next
                            ProdList = vp.GetService(Of ProductService).SearchByNameWithTypes(RechercheName, TypeList)
                    End Select
                End If
                ' The cap applies only to name searches. Indices 0 through 50 are processed, and
                ' reaching index 51 stores the count message in TooMuchProd and stops; ID searches
                ' return every product.
                For i = 0 To ProdList.Count - 1
                    If i > 50 Then
                        If RechercheName <> "" Then
                            TooMuchProd = "Il existe " & ProdList.Count.ToString & " réponses dans la base de données !" & vbCrLf _
                                  & "Les 50 premières réponses sont retournées, affiner votre recherche si vous n'y trouvez pas le produit demandé !"
                            Exit For
                        End If
                    End If

                    Dim Prod As Domain.Product = ProdList(i)
                    Dim Prd As String = Prod.Name
                    ' Each product is expanded into its packs, and filtering and output happen per
                    ' pack, so one product can yield several rows or none.
                    Dim Pcklist As Domain.PackList = vp.GetService(Of PackService).SearchByProductId(Prod.Id)
                    Dim j As Integer
                    For j = 0 To Pcklist.Count - 1
                        Dim Pck As Domain.Pack = Pcklist(j)

                        ' Price, price per dose and refund rate are taken from the pack as text
                        ' and written to the row unchanged.
                        PrixEconom = Pck.PublicPrice.ToString
                        PrixParUnite = Pck.PricePerDose.ToString
                        TxRemboursementLib = Pck.RefundingRateValue

                        ' GenericLib is "G" for generic, "R" for referent and empty otherwise. It
                        ' is both a filter input and the GENREF column value.
                        Select Case Pck.GenericType
                            Case GenericType.GENERICTYPE_GENERIC
                                GenericLib = "G"
                            Case GenericType.GENERICTYPE_REFERENT
                                GenericLib = "R"
                            Case Else
                                GenericLib = ""
                        End Select

                        ' A place outside these three cases leaves DelivranceLib at the previous
                        ' pack's value.
                        Select Case Pck.DispensationPlace
                            Case DispensationPlace.DISPENSATIONPLACE_HOSPITAL
                                DelivranceLib = "H"
                            Case DispensationPlace.DISPENSATIONPLACE_NOT_HOMOGENEOUS
                                DelivranceLib = "*"
                            Case DispensationPlace.DISPENSATIONPLACE_PHARMACY
                                DelivranceLib = "P"
                        End Select

                        ' FiltreGenerique is a three-bit string for generic, referent and other.
                        ' For example "101" keeps everything except referents, and "001" keeps
                        ' only packs with neither label.
                        Select Case Gbl_Module.FiltreGenerique
                            Case "100"
                                TchekGeneric = (GenericLib = "G")
                            Case "010"
                                TchekGeneric = (GenericLib = "R")
                            Case "111"
                                TchekGeneric = True
                            Case "110"
                                TchekGeneric = ((GenericLib = "G") Or (GenericLib = "R"))
                            Case "101"
                                TchekGeneric = (GenericLib <> "R")
                            Case "011"
                                TchekGeneric = (GenericLib <> "G")
                            Case "001"
                                TchekGeneric = (GenericLib = "")
                        End Select

                        ' FiltreDelivrance bits are pharmacy then hospital. "10" keeps only "P"
                        ' packs, so "*" packs pass only under "11".
                        Select Case Gbl_Module.FiltreDelivrance
                            Case "11"
                                TchekDelivrance = True
                            Case "10"
                                TchekDelivrance = (DelivranceLib = "P")
                            Case "01"
                                TchekDelivrance = (DelivranceLib = "H")
                        End Select

                        ' "1111" accepts every market status without mapping it. Any other value
                        ' maps the status to OK, N, S or SP and tests it against the four-bit
                        ' string in the order OK, N, S, SP.
                        Select Case Gbl_Module.FiltreCommercialisation
                            Case "1111"
                                TchekChoix = True
                            Case Else
                                ' Reset before mapping so a status outside the listed cases gives
                                ' an empty label that no bit pattern below accepts.
                                CommercLib = ""
                                Select Case Pck.MarketStatus
                                    Case Domain.MarketStatus.MARKETSTATUS_AVAILABLE
                                        CommercLib = "OK"
                                    Case Domain.MarketStatus.MARKETSTATUS_DELETED
                                        CommercLib = "S"
                                    Case Domain.MarketStatus.MARKETSTATUS_DELETED_ONEYEAR
                                        CommercLib = "S"
                                    Case Domain.MarketStatus.MARKETSTATUS_NEW
                                        CommercLib = "N"
                                    Case Domain.MarketStatus.MARKETSTATUS_PHARMACO
                                        CommercLib = "SP"
                                    Case Domain.MarketStatus.MARKETSTATUS_PHARMACO_ONEYEAR
                                        CommercLib = "SP"

                                End Select
                                ' For example "1010" keeps available (OK) and deleted (S) packs
                                ' and drops new and SP packs.
                                Select Case Gbl_Module.FiltreCommercialisation
                                    Case "1000"
                                        TchekChoix = (CommercLib = "OK")
                                    Case "0100"
                                        TchekChoix = (CommercLib = "N")
                                    Case "1010"
                                        TchekChoix = ((CommercLib = "OK") Or (CommercLib = "S"))
                                    Case "1110"
                                        TchekChoix = ((CommercLib = "OK") Or (CommercLib = "N") Or (CommercLib = "S"))
                                    Case "1101"
                                        TchekChoix = ((CommercLib = "OK") Or (CommercLib = "N") Or (CommercLib = "SP"))
                                    Case "1100"
                                        TchekChoix = ((CommercLib = "OK") Or (CommercLib = "N"))
                                    Case "1011"
                                        TchekChoix = ((CommercLib = "OK") Or (CommercLib = "S") Or (CommercLib = "SP"))
                                    Case "1001"
                                        TchekChoix = ((CommercLib = "OK") Or (CommercLib = "SP"))
                                    Case "0111"
                                        TchekChoix = ((CommercLib = "N") Or (CommercLib = "S") Or (CommercLib = "SP"))
                                    Case "0110"
                                        TchekChoix = ((CommercLib = "N") Or (CommercLib = "S"))
                                    Case "0101"
                                        TchekChoix = ((CommercLib = "N") Or (CommercLib = "SP"))
                                    Case "0011"
                                        TchekChoix = ((CommercLib = "S") Or (CommercLib = "SP"))
                                    Case "0010"
                                        TchekChoix = (CommercLib = "S")
                                    Case "0001"
                                        TchekChoix = (CommercLib = "SP")
                                End Select
                        End Select

                        ' Pck is cleared here, which is why the row below reads the name through
                        ' Pcklist(j) instead.
                        Pck = Nothing

                        ' A row is written only when all three filters pass for this pack.
                        If TchekGeneric And TchekChoix And TchekDelivrance Then
                            LaTable.Rows.Add(Prod.Id, Pcklist(j).Name, PrixEconom, PrixParUnite, TxRemboursementLib, GenericLib)
                        End If
                    Next
                    ' Each pack list is disposed after its product is handled, and the product
                    ' list after the loop, once no row still needs them.
                    Pcklist.Dispose()
                    Prod = Nothing

                Next
                ProdList.Dispose()

            ' This branch ignores FiltreProduit and FiltreGenerique. Delivery and market filters
            ' only change the arguments of the name search, and no pack-level filtering is
            ' applied.
            Case Gbl_Module.BaseHAS.BaseBCB
                Dim Ret As Integer
                Dim QteEconom As Integer
                Dim Rtnlibrairie As String
                Dim RtnTab As String()
                Dim ColAco As String
                Dim ColLib As String
                Dim CIP As String
                Dim [LIB] As String
                Dim i1 As Integer
                Dim colgen As Integer
                Dim colref As Integer
                Dim Indic As Integer
                Dim ColCIP As Integer
                Dim ColLib2 As Integer
                Dim RtnLib As String
                Dim RtnVal As String()
                Dim tmp As String
                Dim UnitsParIC As String
                Dim PrixCIP As String
                Dim PrixUCsPar As Single
                Dim PrixUC As String
                Dim Pr As Single
                Dim RtnV As String()
                Dim Pdeb As String
                Dim Pfin As String
                Dim i7 As Integer
                Dim i8 As Integer
                Dim i5 As Integer
                Dim i6 As Integer
                Dim i2 As Integer
                Dim Pr3 As Single
                Dim ALine As String
                Dim Fils() As String
                Dim RetourSub As String
                ' Default field positions 0 (code) and 1 (label) hold for name searches; ID
                ' searches overwrite them to match each BCB32 call's result layout.
                ColCIP = 0
                ColLib2 = 1
                Ret = 0
                ' Repeats the outer test on LaBaseHAS, which is always BaseBCB here, so the body
                ' always runs.
                Select Case Gbl_Module.LaBaseHAS
                    Case Gbl_Module.BaseHAS.BaseBCB
                        If RechercheName = "" Then
                            Select Case TypeID
                                Case "ATC"
                                    Ret = BCB32.ClasseATCProduits_Bcb(ID, "")
                                    ColCIP = 4
                                    ColLib2 = 5
                                Case "EPHMRA"
                                    Ret = BCB32.RechercheClasse_Bcb(ID, "", 1)
                                    ColCIP = 1
                                    ColLib2 = 2
                                Case "VIDAL"
                                Case "INDICATION"
                                    ' For INDICATION the first character of ID is a numeric
                                    ' indicator and the rest is the identifier, e.g. "3X42" gives
                                    ' Indic 3 and ID "X42". The first character must be a digit or
                                    ' CInt throws.
                                    Indic = CInt(Left(ID, 1))
                                    ID = Mid(ID, 2)
                                    Ret = BCB32.RechercheIndicationProduits_Bcb(ID, Indic, "")
                                    ColCIP = 1
                                    ColLib2 = 2
                            End Select
                        Else
                            ' The hospital setting is chosen from FiltreDelivrance before the
                            ' search so that it applies to that search.
                            If Gbl_Module.FiltreDelivrance = "11" Then
                                Ret = BCB32.ActiveHospitaliers_Bcb(1)
                            Else
                                Ret = BCB32.ActiveHospitaliers_Bcb(0)
                            End If
                            ' Only the flag argument differs between the two name searches,
                            ' depending on whether every market status is wanted.
                            If Gbl_Module.FiltreCommercialisation = "1111" Then
                                Ret = BCB32.RechercheProduitParPas_Bcb(RechercheName, "", 1, "", 100)
                            Else
                                Ret = BCB32.RechercheProduitParPas_Bcb(RechercheName, "", 256, "", 100)

                            End If
                        End If
                        ' Results are read from the clipboard after the call. A negative return
                        ' code discards that text so stale clipboard contents are not parsed as
                        ' results.
                        RetourSub = My.Computer.Clipboard.GetText()
                        If Ret < 0 Then RetourSub = ""
                        ' Records are separated by carriage returns, so each piece after the first
                        ' may start with a line feed, which is stripped from the code below.
                        RtnTab = RetourSub.Split(Chr(13))
                        For Each ColAco In RtnTab
                            Rtnlibrairie = ColAco
                            RtnV = Rtnlibrairie.Split(Chr(64))
                            ' Lines that yield a single field after splitting on Chr(64), such as
                            ' a trailing empty line, produce no row.
                            If (RtnV.Length() > 1) Then
                                CIP = CStr(RtnV.GetValue(ColCIP))
                                [LIB] = CStr(RtnV.GetValue(ColLib2))
                                CIP = CIP.Replace(Chr(10), "")
                                CIP = CIP.Replace(Chr(13), "")
                                ' Prices and rate are reset per line so values from the previous
                                ' product never carry over when this lookup returns zero or less.
                                QteEconom = BCB32.Economique_Bcb(CIP, "")
                                PrixEconom = ""
                                PrixParUnite = ""
                                TxRemboursementLib = ""
                                GenericLib = ""
                                colgen = BCB32.ProduitGenerique_Bcb(CIP)
                                If (colgen > 0) Then
                                    GenericLib = "G"
                                End If
                                ' Referent status is queried only when the generic query did not
                                ' return a positive value, so "G" takes precedence over "R".
                                If (GenericLib = "") Then
                                    colref = BCB32.ProduitReferent_Bcb(CIP)
                                    If (colref > 0) Then
                                        GenericLib = "R"
                                    End If
                                End If
                                ' The price fields are parsed from the clipboard only when the
                                ' lookup returns a positive value.
                                If (QteEconom > 0) Then
                                    RetourSub = My.Computer.Clipboard.GetText()
                                    ' RtnVal keeps this first clipboard result. The refund rate
                                    ' read after the units lookup still comes from it, even though
                                    ' the clipboard is read again in between.
                                    RtnVal = RetourSub.Split(Chr(64))
                                    PrixEconom = CStr(RtnVal.GetValue(3))
                                    ' Field 3 holds the price in hundredths, e.g. "1250" becomes
                                    ' 12.50 and is shown as "12.50".
                                    Pr = CSng(PrixEconom) / 100
                                    PrixEconom = Pr.ToString("0.00")
                                    ' Per-unit price needs the unit count, read from field 0 of
                                    ' the next clipboard text. A negative result leaves
                                    ' PrixParUnite empty.
                                    QteEconom = BCB32.NombreUCDParCIP_Bcb(CIP, "")
                                    If (QteEconom >= 0) Then
                                        RetourSub = My.Computer.Clipboard.GetText()
                                        RtnV = RetourSub.Split(Chr(64))
                                        PrixUCsPar = CSng(1)
                                        UnitsParIC = CStr(RtnV.GetValue(0))
                                        ' A blank or zero unit count is treated as 1, so the
                                        ' division below never divides by zero and the unit price
                                        ' then equals the pack price.
                                        If (UnitsParIC.Trim() = "") Then
                                            PrixUCsPar = CSng(1)
                                        Else
                                            PrixUCsPar = CSng(UnitsParIC)
                                        End If
                                        If (PrixUCsPar = 0) Then
                                            PrixUCsPar = CSng(1)
                                        End If
                                        ' For example 12.50 over 10 units gives 1.25 per unit.
                                        Pr = Pr / PrixUCsPar
                                        PrixParUnite = Pr.ToString("0.00")
                                    End If
                                    TxRemboursementLib = CStr(RtnVal.GetValue(1))
                                End If
                                ' Every parsed line becomes a row; none of the pack-level filters
                                ' from the other branch apply here.
                                LaTable.Rows.Add(CIP, [LIB], PrixEconom, PrixParUnite, TxRemboursementLib, GenericLib)
                            End If
                        Next

                End Select
        End Select


        ' A full collection and finalizer wait run before returning, after the lists above have
        ' been disposed.
        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()
        Return LaTable
    End Function

    ''' <summary>
    ''' Runs only the ProductService search from the first branch, regardless of LaBaseHAS, and
    ''' returns a table with the columns and sort set but no rows. Its result is reported only
    ''' through TooMuchProd.
    ''' </summary>
    Public Function GetMedListDataSetTEST(ByVal RechercheName As String, ByVal ID As String, ByVal TypeID As String, ByVal CurTri As String) As DataTable
        Dim i As Integer
        Dim LaTable As New DataTable
        Dim GDRemb As String
        Dim TchekGeneric As Boolean
        Dim TchekDelivrance As Boolean
        Dim TchekChoix As Boolean
        Dim UniteRemb As String
        Dim UnitParProd As String = ""
        Dim GenericLib As String = ""
        Dim DelivranceLib As String = ""
        Dim TxRemboursementLib As String = ""
        Dim CommercLib As String = ""
        Dim PrixEconom As String = ""
        Dim PrixParUnite As String = ""

        GDRemb = ""
        TchekGeneric = True
        TchekDelivrance = True
        TchekChoix = True

        LaTable.Columns.Add("Id")
        LaTable.Columns.Add("Nom")
        LaTable.Columns.Add("Prix")
        LaTable.Columns.Add("PrixDose")
        LaTable.Columns.Add("TxRemb")
        LaTable.Columns.Add("GENREF")
        LaTable.DefaultView.Sort = CurTri
        TooMuchProd = ""
        ' Overwrites the shared global filter, so every later call that reads FiltreProduit sees
        ' all eight product types enabled.
        Gbl_Module.FiltreProduit = "11111111"

        Dim ProdList As Domain.ProductList
        If RechercheName = "" Then
            Select Case TypeID
                Case "ATC"
                    ProdList = vp.GetService(Of ProductService).SearchByAtcId(CInt(ID))
                Case "EPHMRA"
                    ProdList = vp.GetService(Of ProductService).SearchByEphmraId(CInt(ID))
                Case "VIDAL"
                    ProdList = vp.GetService(Of ProductService).SearchByDalverexId(CInt(ID))
                Case "INDICATION"
                    ProdList = vp.GetService(Of ProductService).SearchByIndicationId(CInt(ID))
            End Select
        Else ' Recherche par nom
            Select Case Gbl_Module.FiltreProduit
                Case "11111111"
                    ProdList = vp.GetService(Of ProductService).SearchByName(RechercheName)
                Case "10000000", "00000000"
                    ProdList = vp.GetService(Of ProductService).SearchByNameAndType(RechercheName, ProductType.PRODUCTTYPE_DALVEREX)

                Case Else
                    Dim TypeList As List(Of ProductType)

                    TypeList = New List(Of ProductType)()
                    For i = 1 To FiltreProduit.Length()
                        Select Case i
                            Case 1
                                TypeList.Add(ProductType.PRODUCTTYPE_DALVEREX)
                            Case 2
                                TypeList.Add(ProductType.PRODUCTTYPE_HOMEOPATHIC)
                            Case 3
                                TypeList.Add(ProductType.PRODUCTTYPE_NON_PHARMACEUTICAL)
                            Case 4
                                TypeList.Add(ProductType.PRODUCTTYPE_ACCESSORY)
                            Case 5
                                TypeList.Add(ProductType.PRODUCTTYPE_BALNEOLOGY)
                            Case 6
                                TypeList.Add(ProductType.PRODUCTTYPE_DIETETIC)
                            Case 7
                                TypeList.Add(ProductType.PRODUCTTYPE_VETERINARY)
                            Case 8
                                TypeList.Add(ProductType.PRODUCTTYPE_MISCELLANEOUS)
                        End Select
                    Next
                    ProdList = vp.GetService(Of ProductService).SearchByNameWithTypes(RechercheName, TypeList)
            End Select
        End If
        ' The count message is stored unconditionally, whatever the number of results.
        TooMuchProd = "Il existe " & ProdList.Count.ToString & " réponses dans la base de données !" & vbCrLf _
                          & "Les 50 premières réponses sont retournées, affiner votre recherche si vous n'y trouvez pas le produit demandé !"

        ProdList.Dispose()
        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()
        Return LaTable
    End Function


    ''' <summary>
    ''' Builds autocomplete entries from a name search, keeping only names that begin with Recherche
    ''' using the default culture-sensitive, case-sensitive StartsWith. The result is returned
    ''' through the function name.
    ''' </summary>
    Public Function GetMedListName(ByVal Recherche As String) As AutoCompleteStringCollection


        Dim i As Integer
        Dim liste As New List(Of String)
        GetMedListName = New AutoCompleteStringCollection()
        Dim list As ProductList = vp.GetService(Of ProductService).SearchByName(Recherche)
        For i = 0 To list.Count - 1
            Dim prod As Product = list(i)
            Dim Name As String = prod.Name

            ' The service search may return names that match elsewhere than at the start; this
            ' keeps only prefix matches for autocomplete.
            If Name.StartsWith(Recherche) Then
                liste.Add(Name)
                GetMedListName.Add(Name)
            End If

            prod = Nothing
        Next

    End Function


    ''' <summary>
    ''' Returns one CRLF-terminated line per product, including after the last line, with fields
    ''' separated by semicolons.
    ''' </summary>
    Public Function GetMedList(ByVal Recherche As String) As String
        Dim i As Integer
        Dim liste As New List(Of String)
        Dim listestring As New StringBuilder()
        Dim list As ProductList = vp.GetService(Of ProductService).SearchByName(Recherche)

        For i = 0 To list.Count - 1
            Dim prod As Product = list(i)

            ' Line layout is Name;Id;<text from GetProductPricesAndTxRemb>; followed by one field
            ' per pack.
            Dim str As String = prod.Name & ";" & prod.Id & ";" & GetProductPricesAndTxRemb(prod.Id) & ";"

            'Ajout des genriques
            Dim pcklist As PackList = vp.GetService(Of PackService).SearchByProductId(prod.Id)
            Dim j As Integer

            For j = 0 To pcklist.Count - 1
                Dim pck As Pack = pcklist(j)

                ' Each pack appends one field, so a product with a generic pack and an unlabelled
                ' pack ends with "GENERIQUE;;". The number of trailing fields equals the pack
                ' count.
                Select Case pck.GenericType
                    Case GenericType.GENERICTYPE_GENERIC
                        str &= "GENERIQUE;"
                    Case GenericType.GENERICTYPE_REFERENT
                        str &= "REFERENT;"
                    Case Else
                        str &= ";"
                End Select

                pck = Nothing
            Next

            liste.Add(str)
            listestring.Append(str).Append(vbCrLf)

            prod = Nothing

        Next

        GetMedList = listestring.ToString()

    End Function

    ''' <summary>
    ''' Returns one CRLF-terminated "Name;Id;" line per molecule whose name matches ALib in the
    ''' MoleculeService search.
    ''' </summary>
    Public Function searchMolecule(ByVal ALib As String) As String

        Dim i As Integer
        Dim liste As New List(Of String)
        Dim listestring As New StringBuilder()

        Dim list As MoleculeList = vp.GetService(Of MoleculeService).SearchByName(ALib)

        For i = 0 To list.Count - 1
            Dim molecule As Molecule = list(i)

            Dim str As String = molecule.Name & ";" & molecule.Id & ";"

            liste.Add(str)
            ' Trim only removes leading white space from the name here, because each line ends
            ' with ";".
            listestring.Append(str.Trim).Append(vbCrLf)

            molecule = Nothing

        Next

        searchMolecule = listestring.ToString()
    End Function

End Class
