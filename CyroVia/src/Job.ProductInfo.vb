' Builds text and table summaries of a drug product's data for Job from one of two sources chosen
' by LaBaseHAS: domain objects fetched through vp.GetService, or BCB32 calls keyed by a code
' string. Most results are flat strings with positional ';' separated fields or CR LF separated
' lines, so callers must parse them by position. In the BCB32 branches, details are read from
' clipboard text right after a call and split on '@' or carriage return, so each call and its
' clipboard read must stay adjacent. Domain objects and lists are disposed once their values are
' copied. Generated file paths are built under CheminLocal.
Imports System.IO
Imports DorroRo
Partial Public Class Job

#Region " GetInformationsPrix "

    ''' <summary>
    ''' Returns the Name of each route for the product, each followed by CR LF, so routes "A" and
    ''' "B" give "A", CR LF, "B", CR LF, with a trailing line break; an empty route list gives an
    ''' empty string.
    ''' </summary>
    Public Function GetDCIVOIEAdministration(ByVal ProductId As Integer) As String
        Dim ListDCIVOIEAdministration As String
        Dim i As Integer
        Dim listInt As New List(Of Integer)
        Dim strBuilder As New Text.StringBuilder

        listInt.Add(ProductId)
        Dim RouteList As DorroRo.Domain.RouteList = vp.GetService(Of DorroRo.Services.CommonNameGroupService).GetRoute(ProductId)

        For i = 0 To RouteList.Count - 1
            Dim route As DorroRo.Domain.Route
            route = RouteList(i)
            Dim itemTextVoie As String
            itemTextVoie = route.Name
            strBuilder.Append(itemTextVoie).Append(ControlChars.NewLine)
            route = Nothing
        Next

        ListDCIVOIEAdministration = strBuilder.ToString
        listInt.Clear()
        listInt = Nothing
        ' The list is disposed only after every name has been copied into the builder.
        RouteList.Dispose()
        strBuilder = Nothing
        Return ListDCIVOIEAdministration
    End Function

    ''' <summary>
    ''' Copies the galenic form name into a local string before disposing the object, so the
    ''' returned text stays usable afterwards.
    ''' </summary>
    Public Function GetDCIGalenique(ByVal ProductId As Integer) As String
        Dim strGalenique As String
        Dim GalenicForm As DorroRo.Domain.GalenicForm
        GalenicForm = vp.GetService(Of DorroRo.Services.CommonNameGroupService).GetGalenicForm(ProductId)
        strGalenique = GalenicForm.Name
        GalenicForm.Dispose()
        Return strGalenique
    End Function

    ''' <summary>
    ''' Builds a ';' separated flag string in a fixed order: market status, doping flag, narcotic
    ''' flag, vigilance level, generic or referent letter, restricted prescription flag, then empty
    ''' trailing fields. For example, an available product with a DrugInSport value of True, no
    ''' narcotic pack, vigilance 2, generic and unrestricted gives "OK;1;0;2;G;0;".
    ''' </summary>
    Public Function GetProductIDIcons(ByVal ProductId As Integer, ByVal BCBCIP13 As String) As String
        Dim getVoieMulti As String
        Dim BCBcodeSubs As Integer
        Dim BCBstupefiant As Integer
        Dim BCBDopant As Integer
        Dim BCBimage As Integer
        Dim laVignette As String = ""
        Dim TypeRef As String
        Dim TextImage As String
        Dim TextFichier() As String
        ' If LaBaseHAS matches neither case, laVignette stays empty and only the final ";" is
        ' returned.
        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
                Dim Product As DorroRo.Domain.Product
                Dim Pack As DorroRo.Domain.PackList
                Product = vp.GetService(Of DorroRo.Services.ProductService).SearchById(ProductId)
                Pack = vp.GetService(Of DorroRo.Services.PackService).SearchByProductId(ProductId)
                ' A missing product returns a fixed placeholder of seven fields (";0;0;;;;" split
                ' on ';'), skipping the extra separator appended at the end of the method.
                If (Product Is Nothing) Then
                    laVignette = ";0;0;;;;"
                    Return laVignette
                End If
                ' DELETED and DELETED_ONEYEAR both map to "S". PHARMACO and
                ' PHARMACO_ONEYEAR both map to "SP". Any other status leaves the field empty,
                ' so the string then starts with ';'.
                Select Case Product.MarketStatus
                    Case Domain.MarketStatus.MARKETSTATUS_AVAILABLE
                        laVignette = "OK"
                    Case Domain.MarketStatus.MARKETSTATUS_DELETED
                        laVignette = "S"
                    Case Domain.MarketStatus.MARKETSTATUS_DELETED_ONEYEAR
                        laVignette = "S"
                    Case Domain.MarketStatus.MARKETSTATUS_NEW
                        laVignette = "N"
                    Case Domain.MarketStatus.MARKETSTATUS_PHARMACO
                        laVignette = "SP"
                    Case Domain.MarketStatus.MARKETSTATUS_PHARMACO_ONEYEAR
                        laVignette = "SP"
                End Select
                ' For a True value, CInt gives -1, and Math.Abs turns that into 1, so this field
                ' is 1 or 0.
                laVignette += ";" & Math.Abs(CInt(Product.DrugInSport)).ToString
                ' Only the first pack's narcotic flag is used; a missing or empty pack list writes
                ' 0.
                If Pack IsNot Nothing AndAlso Pack.Count > 0 Then
                    laVignette += ";" & Math.Abs(CInt(Pack.Item(0).NarcoticPrescription)).ToString
                Else
                    laVignette += ";0"
                End If

                Select Case Product.Vigilance
                    Case DorroRo.Domain.Vigilance.VIGILANCE_UNSPECIFIED
                        laVignette += ";"
                    Case DorroRo.Domain.Vigilance.VIGILANCE_VIGILANCE_0
                        laVignette += ";0"
                    Case DorroRo.Domain.Vigilance.VIGILANCE_VIGILANCE_1
                        laVignette += ";1"
                    Case DorroRo.Domain.Vigilance.VIGILANCE_VIGILANCE_2
                        laVignette += ";2"
                    Case DorroRo.Domain.Vigilance.VIGILANCE_VIGILANCE_3
                        laVignette += ";3"
                    ' VIGILANCE_5 is written as 4.
                    Case DorroRo.Domain.Vigilance.VIGILANCE_VIGILANCE_5
                        laVignette += ";4"
                End Select
                Select Case Product.GenericType
                    Case Domain.GenericType.GENERICTYPE_GENERIC
                        laVignette += ";G"
                    Case Domain.GenericType.GENERICTYPE_REFERENT
                        laVignette += ";R"
                    Case Else
                        laVignette += ";"
                End Select
                ' In this branch the check uses the product id with an empty code; the other
                ' branch passes id 0 and the code.
                If IsPrescriptionRestreinte(ProductId, "") = True Then
                    laVignette += ";1"
                Else
                    laVignette += ";0"
                End If
                If Pack IsNot Nothing Then Pack.Dispose()
                Product.Dispose()
            Case BaseHAS.BaseBCB
                ' A result of "1" marks the product as "S"; every other result, including an empty
                ' one, gives "OK".
                getVoieMulti = BCB32.ProduitSupprime_Bcb(BCBCIP13, "")
                Select Case getVoieMulti
                    Case "1"
                        laVignette = "S"
                    Case Else
                        laVignette = "OK"
                End Select
                BCBDopant = BCB32.ProduitDopant_Bcb(BCBCIP13)
                If BCBDopant > 0 Then
                    laVignette += ";1"
                Else
                    laVignette += ";0"
                End If
                BCBstupefiant = BCB32.IsStupefiant_Bcb(BCBCIP13)
                If BCBstupefiant > 0 Then
                    laVignette += ";1"
                Else
                    laVignette += ";0"
                End If
                ' When the call returns a positive value, the pictogram value is the first '@'
                ' field of the clipboard text; a result of zero or less writes 0.
                BCBimage = BCB32.GetPictogramme_Bcb(BCBCIP13, "")
                If BCBimage <= 0 Then
                    laVignette += ";0"
                Else
                    TextImage = My.Computer.Clipboard.GetText
                    TextFichier = TextImage.Split("@"c)
                    ' A "0" becomes an empty field, the same as UNSPECIFIED in the VIDAL branch.
                    If TextFichier.GetValue(0).ToString.Trim = "0" Then
                        laVignette += ";"
                    Else
                        laVignette += ";" & TextFichier.GetValue(0).ToString.Trim
                    End If
                End If
                TypeRef = ""
                ' The generic check comes first; the referent check runs only when the product is
                ' not generic, and neither leaves the field empty.
                BCBcodeSubs = BCB32.ProduitGenerique_Bcb(BCBCIP13)
                If BCBcodeSubs > 0 Then
                    TypeRef = "G"
                End If
                If TypeRef = "" Then
                    BCBcodeSubs = BCB32.ProduitReferent_Bcb(BCBCIP13)
                    If BCBcodeSubs > 0 Then
                        TypeRef = "R"
                    End If
                End If
                laVignette += ";" & TypeRef
                If IsPrescriptionRestreinte(0, BCBCIP13) = True Then
                    laVignette += ";1"
                Else
                    laVignette += ";0"
                End If
                ' This extra empty field makes output from this branch end with two separators,
                ' for example "S;0;1;3;R;1;;".
                laVignette += ";"
        End Select
        laVignette += ";"
        Return laVignette
    End Function

    ''' <summary>
    ''' Counts SMR and ASMR entries. In the BaseVidalExpert branch the two list counts are summed,
    ''' so 2 SMR and 1 ASMR give 3, and a Nothing list adds 0. In the BCB branch, any non-negative
    ''' call result is reported as 1 and a negative one as 0.
    ''' </summary>
    Public Function GetProductSMR_ASMR_Nb(ByVal ProductId As Integer, ByVal BCBCIP13 As String) As Integer
        Dim retour As Integer = 0
        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
                Dim SmrList As DorroRo.Domain.SmrList
                Dim AsmrList As DorroRo.Domain.AsmrList
                SmrList = vp.GetService(Of DorroRo.Services.ProductService).GetSmr(ProductId)
                AsmrList = vp.GetService(Of DorroRo.Services.ProductService).GetAsmr(ProductId)
                If SmrList IsNot Nothing Then
                    retour = SmrList.Count
                End If
                If AsmrList IsNot Nothing Then
                    retour += AsmrList.Count
                End If
                If SmrList IsNot Nothing Then SmrList.Dispose()
                If AsmrList IsNot Nothing Then AsmrList.Dispose()
            Case BaseHAS.BaseBCB
                retour = BCB32.ProduitSmrAsmr_Bcb(BCBCIP13, "", "", "", "", "")
                If retour >= 0 Then
                    Dim TextFichier As String
                    TextFichier = My.Computer.Clipboard.GetText
                    retour = 1
                Else
                    Return 0
                End If
        End Select
        Return retour
    End Function

    ''' <summary>
    ''' Only the BCB branch queries anything; BaseVidalExpert and any other value return 0.
    ''' </summary>
    Public Function GetProductFicheTransparence(ByVal ProductId As Integer, ByVal BCBCIP13 As String) As Integer
        Dim retour As Integer = 0
        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
            Case BaseHAS.BaseBCB
                retour = BCB32.ExisteFicheTransparence_Bcb(BCBCIP13)
        End Select
        Return (retour)
    End Function

    ''' <summary>
    ''' Returns a nine-column table in which each SMR entry becomes one row. The ASMR entries are
    ''' then merged by position into the existing rows, so 2 SMR and 3 ASMR entries give 3 rows,
    ''' with the first two holding both kinds of data.
    ''' </summary>
    Public Function GetProductSMR_ASMR_DataSet(ByVal ProductId As Integer, ByVal BCPCIP13 As String) As DataTable
        Dim libelleDegre As String = ""
        Dim dtTransparence As DataTable = New DataTable
        Dim TextfichierSMR As String
        Dim TextFichier As String
        Dim TextFichiers() As String
        Dim retour As Integer
        Dim dateAsmr As String
        Dim dateTransp As String
        Dim LibelleEtatTranspAsmr As String
        Dim LibelleEtatTransparence As String
        dtTransparence.Columns.Add("Id")
        dtTransparence.Columns.Add("Indication")
        dtTransparence.Columns.Add("SMR")
        dtTransparence.Columns.Add("Date")
        dtTransparence.Columns.Add("URLSMR")
        dtTransparence.Columns.Add("ASMR")
        dtTransparence.Columns.Add("DEGREASMR")
        dtTransparence.Columns.Add("DateASMR")
        dtTransparence.Columns.Add("URLASMR")

        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
                Dim i As Integer
                Dim SmrList As DorroRo.Domain.SmrList
                Dim AsmrList As DorroRo.Domain.AsmrList

                SmrList = vp.GetService(Of DorroRo.Services.ProductService).GetSmr(ProductId)
                If SmrList IsNot Nothing Then
                For i = 0 To SmrList.Count - 1
                    Dim smr As DorroRo.Domain.Smr
                    smr = SmrList(i)
                    Select Case smr.Degree
                        Case DorroRo.Domain.SmrDegree.SMRDEGREE_IMPORTANT
                            libelleDegre = "important"
                        Case DorroRo.Domain.SmrDegree.SMRDEGREE_INSUFFICIENT
                            libelleDegre = "insuffisant"
                        Case DorroRo.Domain.SmrDegree.SMRDEGREE_LOW
                            libelleDegre = "faille"
                        Case DorroRo.Domain.SmrDegree.SMRDEGREE_MAJOR
                            libelleDegre = "majeur"
                        Case DorroRo.Domain.SmrDegree.SMRDEGREE_MODERATE
                            libelleDegre = "modéré"
                        Case DorroRo.Domain.SmrDegree.SMRDEGREE_UNDEFINED
                            libelleDegre = "non précisé"
                    End Select
                    ' The four ASMR columns start as empty strings so the second loop can fill
                    ' them in place.
                    dtTransparence.Rows.Add(smr.Id, smr.Comment, libelleDegre, smr.Date.ToShortDateString, smr.Url, "", "", "", "")
                    smr = Nothing
                Next
                End If

                AsmrList = vp.GetService(Of DorroRo.Services.ProductService).GetAsmr(ProductId)
                If AsmrList IsNot Nothing Then
                For i = 0 To AsmrList.Count - 1
                    Dim asmr As DorroRo.Domain.Asmr
                    Dim drwSelect As DataRow
                    asmr = AsmrList(i)
                    Select Case asmr.Degree
                        Case DorroRo.Domain.AsmrDegree.ASMRDEGREE_ASMR_I
                            libelleDegre = "ASMR I"
                        Case DorroRo.Domain.AsmrDegree.ASMRDEGREE_ASMR_II
                            libelleDegre = "ASMR II"
                        Case DorroRo.Domain.AsmrDegree.ASMRDEGREE_ASMR_III
                            libelleDegre = "ASMR III"
                        Case DorroRo.Domain.AsmrDegree.ASMRDEGREE_ASMR_IV
                            libelleDegre = "ASMR IV"
                        Case DorroRo.Domain.AsmrDegree.ASMRDEGREE_ASMR_V
                            libelleDegre = "ASMR V"
                        Case DorroRo.Domain.AsmrDegree.ASMRDEGREE_UNSPECIFIED
                            libelleDegre = "non précisé"
                    End Select
                    ' This relies on rows 0 to SmrList.Count - 1 being the SMR rows in list order,
                    ' which holds because the table was empty before the first loop.
                    If SmrList IsNot Nothing AndAlso i < SmrList.Count Then
                        drwSelect = dtTransparence.Rows(i)
                        drwSelect("ASMR") = asmr.Comment
                        drwSelect("DEGREASMR") = libelleDegre
                        drwSelect("DateASMR") = asmr.Date.ToShortDateString
                        drwSelect("URLASMR") = asmr.Url
                    Else
                        ' An ASMR entry with no matching SMR row is written into the first five
                        ' columns instead: its comment goes under Indication, its raw Degree value
                        ' goes under SMR, and its URL goes under URLSMR.
                        dtTransparence.Rows.Add(asmr.Id, asmr.Comment, asmr.Degree, asmr.Date.ToShortDateString, asmr.Url)
                    End If
                    asmr = Nothing
                Next
                End If
                If SmrList IsNot Nothing Then SmrList.Dispose()
                If AsmrList IsNot Nothing Then AsmrList.Dispose()

            Case BaseHAS.BaseBCB
                retour = BCB32.ProduitSmrAsmr_Bcb(BCBCIP13, LibelleEtatTransparence, dateTransp, LibelleEtatTranspAsmr, dateAsmr, "")
                If retour >= 0 Then
                    Dim TextFichierSS() As String
                    TextfichierSMR = My.Computer.Clipboard.GetText
                    TextFichiers = TextfichierSMR.Split(ControlChars.Cr)
                    For Each TextFichier In TextFichiers
                        TextFichierSS = TextFichier.Split("@"c)
                        If TextFichierSS.GetValue(0).ToString.Trim = "SMR" Then
                        End If
                    Next
                End If
        End Select
        Return dtTransparence
    End Function

    ''' <summary>
    ''' ProductId here is the code string passed to BCB32, not a numeric id. The result is
    ''' "htmlPath;transparencyPath;", and the second field is empty when no transparency sheet
    ''' exists or when retrieving it fails.
    ''' </summary>
    Public Function GetProductSMR_ASMR_html(ByVal ProductId As String) As String

        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
                Return ""
            Case BaseHAS.BaseBCB
                Dim strFile As String
                Dim retour As Integer
                Dim strUrlFile As String = ""
                Dim TextfichierASMR As String
                Dim TextFichierValeur() As String
                strFile = ""
                retour = BCB32.ExisteFicheTransparence_Bcb(ProductId)
                If retour > 0 Then
                    retour = BCB32.FicheTransparence_Bcb(ProductId, "")
                    If retour > 0 Then
                        TextfichierASMR = My.Computer.Clipboard.GetText
                        TextFichierValeur = TextfichierASMR.Split("@"c)
                        ' The file extension comes from the fifth '@' field of the clipboard text,
                        ' and the link source comes from the first field.
                        strUrlFile = CheminLocal() & "\transparence." & TextFichierValeur.GetValue(4).ToString
                        ' Any file left at this path is deleted before GenererLien_Bcb is called
                        ' with the same path.
                        If IO.File.Exists(strUrlFile) Then
                            IO.File.Delete(strUrlFile)
                        End If
                        retour = BCB32.GenererLien_Bcb(TextFichierValeur.GetValue(0).ToString, strUrlFile)
                    End If
                End If
                ' The HTML file always has the same name under CheminLocal, so every call targets
                ' the same path.
                strFile = CheminLocal() & "\smrasmr.htm"
                BCB32.ProduitSmrAsmrHtml_Bcb(ProductId, strFile, "")
                Return strFile & ";" & strUrlFile & ";"
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' The BCB branch returns the path of the generated HTML. BaseVidalExpert and any other value
    ''' fall through to a URL lookup through the document service, which gives "" when no monograph
    ''' is found.
    ''' </summary>
    Public Function GetProductMonographie(ByVal productid As Integer, ByVal BCBCIP As String) As String
        Dim strUrl As String = ""
        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
            Case BaseHAS.BaseBCB
                Dim strLien As String
                strLien = CheminLocal() & "\monographie.htm"
                BCB32.MonographieHtml_Bcb(BCBCIP, strLien, "")
                Return strLien
        End Select
        ' When RechercheDCI is True, productid is used as a common name group id. The loop returns
        ' during its first iteration, so only the first product is checked, and it returns "" if
        ' that product has no monograph. An empty product list falls through to a direct lookup
        ' that uses the same number as a product id.
        If (RechercheDCI = True) Then
            Dim productList As DorroRo.Domain.ProductList = vp.GetService(Of DorroRo.Services.ProductService).SearchByCommonNameGroupId(productid)
            For Each product As DorroRo.Domain.Product In productList
                Dim monograph As DorroRo.Domain.Document = vp.GetService(Of DorroRo.Services.DocumentService).GetMonoForProductId(product.Id)
                If monograph IsNot Nothing Then
                    strUrl = monograph.UrlAsString
                    monograph.Dispose()
                End If
                Return strUrl
            Next
        End If
        Dim mono As DorroRo.Domain.Document = vp.GetService(Of DorroRo.Services.DocumentService).GetMonoForProductId(productid)
        If mono IsNot Nothing Then
            strUrl = mono.UrlAsString
            mono.Dispose()
        End If
        Return strUrl
    End Function

    ''' <summary>
    ''' Returns one line per document in the form "Type;Url;", each line ending with CR LF. CInt
    ''' throws an OverflowException when ProductId is outside the Integer range.
    ''' </summary>
    Public Function GetAllDocumentForProductId(ByVal ProductId As Long) As String
        Dim strListDocument As String
        Dim strBuild As New Text.StringBuilder
        Dim i As Integer
        Dim documentlist As DorroRo.Domain.DocumentList = vp.GetService(Of DorroRo.Services.DocumentService).GetAllDocumentForProductId(CInt(ProductId))
        For i = 0 To documentlist.Count - 1
            Dim strItemDocument As String
            Dim document As DorroRo.Domain.Document
            document = documentlist(i)
            strItemDocument = document.Type.ToString & ";" & document.UrlAsString & ";"
            ' Trim removes only the outer whitespace of each line, so spaces inside the type or
            ' URL are kept.
            strBuild.Append(strItemDocument.Trim).Append(ControlChars.NewLine)
            document = Nothing
        Next
        strListDocument = strBuild.ToString
        documentlist.Dispose()
        Return strListDocument
    End Function

#End Region
End Class
