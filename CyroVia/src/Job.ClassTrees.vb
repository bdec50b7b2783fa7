' Builds ATC classification trees and CIM10 lookup tables for the UI, drawing either on the
' DorroRo service layer or on the BCB32 functions, depending on LaBaseHAS. On the service side,
' ancestors are fetched one level at a time by recursive GetParent calls and descendants by
' recursive GetChildren calls, each level appending a separated text line to a shared
' StringBuilder. On the BCB side, the clipboard is read right after each BCB32 call and copied
' into a local before the next call, then split into rows on carriage returns and into fields on
' "@". Tree nodes take a code or Id as key and "code : label" as text, and two helpers resolve the
' parameter and program directories.
Imports System.Text
Imports System.Collections.ObjectModel
Imports System.Data.OleDb 'pour gérer l'accès aux bases de données
Imports System.IO 'pour gérer les fichiers textes
Imports DorroRo
Imports DorroRo.Domain
Imports Telerik.WinControls.UI

Imports DorroRo.Services


Partial Public Class Job


    ''' <summary>
    ''' Walks up the Dalverex hierarchy from atc with one GetParent call per level, adding each
    ''' ancestor to ArboAtc and an "Id;Name;Code" line to sb, nearest parent first; recursion ends
    ''' when GetParent returns Nothing, so three ancestors add three items.
    ''' </summary>
    Private Sub GetVIDALArbrePere(ByVal atc As DorroRo.Domain.Dalverex, ByVal sb As StringBuilder, ByVal ArboAtc As Collection(Of DorroRo.Domain.Dalverex))
        Dim Pere As DorroRo.Domain.Dalverex
        Pere = vp.GetService(Of Services.DalverexService).GetParent(atc.Id)
        If Pere Is Nothing Then
        Else
            ArboAtc.Add(Pere)
            Dim Ligne As String = Pere.Id & ";" & Pere.Name & ";" & Pere.Code
            sb.Append(Ligne.Trim).Append(ControlChars.NewLine)
            GetVIDALArbrePere(Pere, sb, ArboAtc)
        End If

    End Sub
    ''' <summary>
    ''' 'Affiche l'arobresence des molécules
    ''' </summary>
    Public Function GetProductATCArbo(ByVal ProductID As String, ByVal VidalArbo As TreeView) As String
        ' Fills VidalArbo with the single chain of classes leading to the product's ATC. It
        ' returns the accumulated lines in the service branch, the product's ATC code in the BCB
        ' branch, and an empty string otherwise.
        Dim ATCS As Collection(Of DorroRo.Domain.Atc)
        Dim atcs1 As DorroRo.Domain.AtcList
        Dim i, chil As Integer
        Dim sb As Text.StringBuilder
        Dim LigneCss As String
        Dim ParentATC As DorroRo.Domain.Atc
        Dim nd As TreeNode
        Dim ArrayInter() As String

        Dim basCode As String

        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
                sb = New System.Text.StringBuilder
                ATCS = New Collection(Of Domain.Atc)

                'ajoute le premier noeud
                atcs1 = vp.GetService(Of DorroRo.Services.AtcService).SearchByProductId(CInt(ProductID))

                ' Only the first ATC found for the product is used, so the search must return at
                ' least one item for Item(0) to succeed.
                ATCS.Add(atcs1.Item(0))

                Dim FirstATC As DorroRo.Domain.Atc = atcs1.Item(0)

                ' This first line is ordered Name;Id;Code, while the ancestor lines that follow
                ' use Id;Name;Code.
                LigneCss = FirstATC.Name & ";" & FirstATC.Id & ";" & FirstATC.Code

                'remplit l'arborsese avec les parents

                sb.Append(LigneCss.Trim).Append(ControlChars.NewLine)

                'Récupère le parent de l'atc
                ParentATC = vp.GetService(Of DorroRo.Services.AtcService).GetParent(FirstATC.Id)

                ' ATCS ends up ordered leaf, parent, then further ancestors up to the topmost,
                ' which GetATCArbrePere appends.
                ATCS.Add(ParentATC)

                LigneCss = ParentATC.Id & ";" & ParentATC.Name & ";" & ParentATC.Code
                sb.Append(LigneCss.Trim).Append(ControlChars.NewLine)

                GetATCArbrePere(ParentATC, sb, ATCS)
                FirstATC = Nothing

                Dim nd2 As TreeNode = Nothing
                'Reindente le treeview
                Dim ang As Integer = -1
                ' Starting at Count-2 leaves out the last, topmost ancestor. On the first pass ang
                ' is -1, so that item becomes a top-level node; because i only decreases
                ' afterwards, every later item nests under the previous node, giving one chain.
                ' Example: leaf, p1, p2, top gives p2 at top level, p1 under it and leaf under p1.
                For i = ATCS.Count - 2 To 0 Step -1
                    If ang < i Then
                        'Ajout un noeud
                        nd = VidalArbo.Nodes.Add(ATCS.Item(i).Id, ATCS.Item(i).Code & " : " & ATCS.Item(i).Name)
                        nd.Tag = "atc" & (ATCS.Item(i).Id)
                        ang = i
                    Else
                        nd2 = nd.Nodes.Add(ATCS.Item(i).Id, ATCS.Item(i).Code & " : " & ATCS.Item(i).Name)
                        nd2.Tag = "atc" & (ATCS.Item(i).Id)
                        ang = i
                        ' nd follows the newest node so the next, more specific class nests
                        ' beneath it.
                        nd = nd2
                    End If
                Next

                basCode = sb.ToString
                Return basCode

            Case BaseHAS.BaseBCB
                ' The result is read from the clipboard only when the return value is zero or
                ' more; a negative value makes the function return "".
                chil = BCB32.ProduitClasseATC_Bcb(ProductID, "")
                Dim ArboATC As New Collection(Of String)
                Dim ParentCode As String
                If chil >= 0 Then
                    LigneCss = My.Computer.Clipboard.GetText()
                    ' Fields are "@"-separated; index 0 is used as the ATC code and index 2 as the
                    ' label, stored upper-cased as "code;LABEL".
                    ArrayInter = Split(LigneCss, "@")

                    'Retrouve le code ATC de la molécule

                    ParentCode = ArrayInter.GetValue(0)

                    ArboATC.Add(ArrayInter.GetValue(0) & ";" & UCase(ArrayInter.GetValue(2)))
                    ' Each pass drops the last character and asks BCB32 for that shorter code's
                    ' label, so a code "A10B" leads to lookups for "A10", "A1" and "A". Prefixes
                    ' whose lookup returns a negative value are left out, and the loop stops once
                    ' the code is one character long.
                    Do While Len(ParentCode) <> 1

                        ParentCode = Strings.Left(ParentCode, Len(ParentCode) - 1)
                        chil = BCB32.LibelleClasseATC_Bcb(ParentCode, "")
                        If chil >= 0 Then
                            LigneCss = UCase(My.Computer.Clipboard.GetText())
                            ArboATC.Add(ParentCode & ";" & LigneCss)
                        End If
                    Loop

                    Dim nd2 As TreeNode = Nothing
                    'Reindente le treeview
                    Dim ang As Integer = -1

                    ' Unlike the service branch this starts at Count-1, so the shortest prefix
                    ' found becomes the top-level node and each longer code nests under the
                    ' previous one, ending with the product's own code.
                    For i = ArboATC.Count - 1 To 0 Step -1
                        Dim ArrayInter2 = Split(ArboATC.Item(i), ";")
                        If ang < i Then
                            'Ajout un noeud

                            nd = VidalArbo.Nodes.Add(ArrayInter2.GetValue(0), ArrayInter2.GetValue(0) & " : " & ArrayInter2.GetValue(1))
                            nd.Tag = "atc" & (ArrayInter2.GetValue(0))
                            ang = i
                        Else
                            nd2 = nd.Nodes.Add(ArrayInter2.GetValue(0), ArrayInter2.GetValue(0) & " : " & ArrayInter2.GetValue(1))
                            nd2.Tag = "atc" & (ArrayInter2.GetValue(0))
                            ang = i
                            nd = nd2
                        End If
                    Next


                    ' Returns the product's full ATC code, not the tree text.
                    Return ArrayInter.GetValue(0)
                Else
                    Return ""
                End If

            Case Else
                Return ""

        End Select
    End Function

    ''' <summary>
    ''' Same upward walk as GetVIDALArbrePere but over AtcService: each ancestor of atc is appended
    ''' to ArboAtc and sb until GetParent returns Nothing, so the caller's collection ends with the
    ''' topmost ancestor.
    ''' </summary>
    Private Sub GetATCArbrePere(ByVal atc As Domain.Atc, ByVal sb As StringBuilder, ByVal ArboAtc As Collection(Of Domain.Atc))
        Dim Pere As DorroRo.Domain.Atc
        Pere = vp.GetService(Of DorroRo.Services.AtcService).GetParent(atc.Id)
        If Pere Is Nothing Then
        Else
            ArboAtc.Add(Pere)
            Dim Ligne As String = Pere.Id & ";" & Pere.Name & ";" & Pere.Code
            sb.Append(Ligne.Trim).Append(ControlChars.NewLine)
            GetATCArbrePere(Pere, sb, ArboAtc)
        End If

    End Sub
    ''' <summary>
    ''' Retrouve l'abrorcence des classes ATC
    ''' </summary>
    Public Sub GetATCArbre(ByVal VidalArbo As TreeView)
        ' Clearing first makes repeated calls rebuild the whole tree instead of adding a second
        ' copy.
        VidalArbo.Nodes.Clear()
        Dim rootNode As TreeNode = Nothing
        Dim ligne As String

        Dim atcs As DorroRo.Domain.AtcList

        Dim sb As StringBuilder

        'ajoute le premier noeud

        Dim rootATC As DorroRo.Domain.Atc
        Dim chil As Integer
        Dim ArrayInter() As String
        Dim T, Libelle, LigneCss As String
        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
                rootATC = vp.GetService(Of DorroRo.Services.AtcService).GetRootNode()

                ' The root node is keyed by the root Id and tagged "ROOT"; its descendants are
                ' then added depth-first by GetATCArbreFils, with one GetChildren call per node.
                rootNode = VidalArbo.Nodes.Add(rootATC.Id, rootATC.Name)
                rootNode.Tag = "ROOT"
                sb = New System.Text.StringBuilder
                ' Nodes.Item(0) is the root just added, because the tree was cleared above.
                ligne = "Root:" & VidalArbo.Nodes.Item(0).Tag.ToString & "|" & VidalArbo.Nodes.Item(0).Text
                sb.Append(ligne.Trim).Append(ControlChars.NewLine)

                atcs = vp.GetService(Of DorroRo.Services.AtcService).GetChildren(rootATC.Id)
                For Each atc In atcs
                    GetATCArbreFils(atc, rootNode, sb)
                Next

            Case BaseHAS.BaseBCB
                rootNode = VidalArbo.Nodes.Add("ROOT", "Classification ATC")
                rootNode.Tag = "ROOT"
                ' An empty code asks BCB32 for the top-level classes; here only a positive return
                ' is treated as having rows.
                chil = BCB32.RechercheClasseATC_Bcb("", "", 0)
                If chil > 0 Then
                    LigneCss = My.Computer.Clipboard.GetText()
                    ' Rows are split on carriage returns; any line feed left at the start of a row
                    ' is stripped from the code below, along with tabs.
                    ArrayInter = Split(LigneCss, Chr(13))
                    For Each T In ArrayInter
                        ' Reassigning ArrayInter here does not disturb the loop, since For Each
                        ' evaluated the row array once before the first pass. Rows with fewer than
                        ' three fields are skipped because the label comes from index 2.
                        ArrayInter = Split(T, "@")
                        If ArrayInter.Length < 3 Then Continue For
                        Libelle = Trim(ArrayInter.GetValue(0))
                        Libelle = Replace(Libelle, Chr(9), "")
                        Libelle = Replace(Libelle, Chr(10), "")
                        Libelle = Replace(Libelle, Chr(13), "")
                        GetBCB_ATCArbreFils(Libelle, UCase(ArrayInter.GetValue(2)), rootNode)
                    Next
                End If
            Case Else

        End Select

    End Sub
    ''' <summary>
    ''' Retourne le chemin de la base de données Param
    ''' </summary>
    Public Function CheminParam() As String
        Dim Chp As String
        ' A non-empty PathParam setting wins; otherwise the directory holding the assembly is
        ' used, the same value CheminLocal returns.
        If My.Settings.PathParam <> "" Then
            Chp = My.Settings.PathParam
        Else
            Dim dirInfo As System.IO.DirectoryInfo = System.IO.Directory.GetParent(GetType(Job).Assembly.Location)

            Chp = dirInfo.FullName

        End If
        Return (Chp)
    End Function

    Public Function CheminLocal() As String
        Dim dirInfo As System.IO.DirectoryInfo = System.IO.Directory.GetParent(GetType(Job).Assembly.Location)
        Dim Chp As String
        Chp = dirInfo.FullName
        Return (Chp)
    End Function
    ''' <summary>
    ''' Adds a "code : LABEL" node under Pnode, then asks BCB32 for that code's child classes and
    ''' recurses into each, building the subtree depth-first. The clipboard text is copied into
    ''' LigneCSS before the loop because each recursive call makes its own BCB32 call and reads the
    ''' clipboard again.
    ''' </summary>
    Private Sub GetBCB_ATCArbreFils(ByVal FromATC As String, ByVal LibATC As String, ByVal Pnode As TreeNode)

        Dim nd As TreeNode = Pnode.Nodes.Add(FromATC, FromATC & " : " & LibATC)
        nd.Tag = FromATC
        Dim chil As Integer
        chil = BCB32.RechercheClasseATC_Bcb(FromATC, "", 0)
        If chil > 0 Then
            Dim ArrayInter2(), ArrayInter() As String
            Dim LigneCSS, EnvoiATC As String
            LigneCSS = My.Computer.Clipboard.GetText()
            ArrayInter2 = Split(LigneCSS, Chr(13))
            For Each T In ArrayInter2
                ArrayInter = Split(T, "@")
                If ArrayInter.Length < 3 Then Continue For
                EnvoiATC = Trim(ArrayInter.GetValue(0))
                EnvoiATC = Replace(EnvoiATC, Chr(9), "")
                EnvoiATC = Replace(EnvoiATC, Chr(10), "")
                EnvoiATC = Replace(EnvoiATC, Chr(13), "")
                GetBCB_ATCArbreFils(EnvoiATC, UCase(ArrayInter.GetValue(2)), nd)
            Next
        End If


    End Sub
    ''' <summary>
    ''' Same recursion as GetBCB_ATCArbreFils but calls RechercheClasse_Bcb instead of
    ''' RechercheClasseATC_Bcb; keys and tags are the cleaned codes from field 0.
    ''' </summary>
    Private Sub GetBCB_BCBArbreFils(ByVal FromATC As String, ByVal LibATC As String, ByVal Pnode As TreeNode)

        Dim nd As TreeNode = Pnode.Nodes.Add(FromATC, FromATC & " : " & LibATC)
        nd.Tag = FromATC
        Dim chil As Integer
        chil = BCB32.RechercheClasse_Bcb(FromATC, "", 0)
        If chil > 0 Then
            Dim ArrayInter2(), ArrayInter() As String
            Dim LigneCSS, EnvoiATC As String
            LigneCSS = My.Computer.Clipboard.GetText()
            ArrayInter2 = Split(LigneCSS, Chr(13))
            For Each T In ArrayInter2
                ArrayInter = Split(T, "@")
                If ArrayInter.Length < 3 Then Continue For
                EnvoiATC = Trim(ArrayInter.GetValue(0))
                EnvoiATC = Replace(EnvoiATC, Chr(9), "")
                EnvoiATC = Replace(EnvoiATC, Chr(10), "")
                EnvoiATC = Replace(EnvoiATC, Chr(13), "")
                GetBCB_BCBArbreFils(EnvoiATC, UCase(ArrayInter.GetValue(2)), nd)
            Next
        End If


    End Sub
    ''' <summary>
    ''' Adds the node for atc under Pnode and records a "Sub:parentTag|Id|text|index" line, then
    ''' recurses into each child from GetChildren. For a top-level class the parent tag is "ROOT",
    ''' and Index is the node's position among its siblings.
    ''' </summary>
    Private Sub GetATCArbreFils(ByVal atc As DorroRo.Domain.Atc, ByVal Pnode As TreeNode, ByVal sb As StringBuilder)
        Dim nd As TreeNode = Pnode.Nodes.Add(atc.Id, atc.Code & " : " & atc.Name)
        nd.Tag = atc.Id.ToString
        Dim ligne As String

        Dim atcs As DorroRo.Domain.AtcList

        ligne = "Sub:" & nd.Parent.Tag & "|" & nd.Tag & "|" & nd.Text & "|" & nd.Index

        sb.Append(ligne.Trim).Append(ControlChars.NewLine)

        atcs = vp.GetService(Of DorroRo.Services.AtcService).GetChildren(atc.Id)
        For Each atcd In atcs
            GetATCArbreFils(atcd, nd, sb)
        Next

    End Sub


    ''' <summary>
    ''' Retrourne un datatable comportant les indications médicales correspondant de chaque code CIM10
    ''' </summary>
    Public Function GetIndicationForCIM10DataSet(ByVal RechercheName As String) As DataTable
        ' Returns one row per indication group matching the name: its Id, its Name, and the count
        ' of linked CIM10 codes in parentheses, so a group with 4 codes gets "(4)". One
        ' Cim10Service query runs per group.
        Dim dt As New DataTable

        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
                dt.Columns.Add("Id")
                dt.Columns.Add("Indication")
                dt.Columns.Add("Nb")
                Dim IndicationVidal As DorroRo.Domain.IndicationGroupList
                IndicationVidal = vp.GetService(Of DorroRo.Services.IndicationGroupService).SearchByName(RechercheName)

                Dim i As Integer
                Dim Cim10List As DorroRo.Domain.Cim10List
                For i = 0 To IndicationVidal.Count - 1
                    Dim scontains As IndicationGroup
                    scontains = IndicationVidal(i)

                    Cim10List = vp.GetService(Of DorroRo.Services.Cim10Service).SearchByIndicationGroupId(IndicationVidal(i).Id)
                    dt.Rows.Add(scontains.Id, scontains.Name, "(" & Cim10List.Count.ToString & ")")
                    scontains = Nothing

                Next


            Case BaseHAS.BaseBCB
                ' In BCB mode the user sees a message box and gets back a table with no columns;
                ' the Case Else path returns the same empty table.
                MsgBox("Fonction n'existe pas dans BCB  - GetIndicationForCIM10DataSet")
            Case Else

        End Select
        Return dt
    End Function
    ''' <summary>
    ''' Retourn un datatable comportant les codes Cim10 correspondant à une indication médicale
    ''' </summary>
    Public Function GetCim10DataSet(ByVal IndicationID As Integer, ByVal RechercheByName As String) As DataTable
        ' Columns are added before the branch, so every path returns the same three-column layout,
        ' empty when nothing matches.
        Dim dt As New DataTable
        dt.Columns.Add("Id")
        dt.Columns.Add("Libellé CIM10")
        dt.Columns.Add("Code")
        Dim cim10 As Cim10List

        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
                'existe t-il un libelle de recherche
                If RechercheByName = "" Then
                    ' Only an empty search text leads to the group lookup; otherwise the name
                    ' search runs and IndicationID is ignored.
                    cim10 = vp.GetService(Of DorroRo.Services.Cim10Service).SearchByIndicationGroupId(IndicationID)
                Else
                    cim10 = vp.GetService(Of DorroRo.Services.Cim10Service).SearchByName(RechercheByName)
                End If
                Dim i As Integer
                For i = 0 To cim10.Count - 1
                    Dim scontains As DorroRo.Domain.Cim10
                    scontains = cim10(i)

                    dt.Rows.Add(scontains.Id, scontains.Name, scontains.Code)

                    scontains = Nothing
                Next
            Case BaseHAS.BaseBCB

                Dim chil As Integer
                Dim LigneCss As String
                Dim ArrayInter(), ArrayInter2() As String
                Dim st As String

                ' IndicationID only chooses which BCB32 search runs and is not passed on; 0
                ' selects the step-wise search, called with 100 as its last argument.
                If IndicationID = 0 Then
                    chil = BCB32.RechercheCIM10ParPas_Bcb(RechercheByName, "", "", 100)
                Else
                    chil = BCB32.RechercheCIM10_Bcb(RechercheByName, "")
                End If

                If chil >= 0 Then
                    LigneCss = My.Computer.Clipboard.GetText()
                Else
                    ' On failure the text is empty, which splits into a single empty row that adds
                    ' nothing.
                    LigneCss = ""
                End If
                ArrayInter = Split(LigneCss, Chr(13))

                For Each st In ArrayInter
                    ArrayInter2 = Split(st, "@")
                    If ArrayInter2.Length > 1 Then
                        ' Field 1 fills both the Id and Code columns, and field 2 fills the label.
                        dt.Rows.Add(ArrayInter2.GetValue(1), ArrayInter2.GetValue(2), ArrayInter2.GetValue(1))
                    End If

                Next

            Case Else
        End Select

        Return dt

    End Function

End Class
