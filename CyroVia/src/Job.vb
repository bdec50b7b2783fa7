Imports System.Text
Imports System.ComponentModel.Design
Imports Telerik.WinControls

Partial Public Class Job


#Region "PROPRIETES"

    Private Shared vp As DorroRo.ProductLine
    Public ThePatient As VidalPatient
    Public ThePatientBCB As BCBPAtient

    Private TheSplash As SplashScreenShamanVidal
    Private IsLoad As Boolean

    Public Event VidalLoaded As VidalLoadedEventHandler

#End Region

    Public Sub CloseSplash() Handles Me.VidalLoaded

        ' TheSplash is set only by SplashScreen, so that method must run before VidalLoaded is
        ' raised.
        TheSplash.Close()

    End Sub


    Public Sub New()
        IsLoad = False
        IsLoad = False
        Dim x As New SplashScreenShamanVidal
        x.Show()
        x.SpinningProgress1.Show()
        x.Refresh()

        ' For any other LaBaseHAS value nothing is loaded and the splash closes at once.
        Select Case LaBaseHAS
            'BASE BCB

            Case BaseHAS.BaseBCB
                Me.BCB_Init()
                ' BCB_Init runs on this thread and sets IsLoad before it returns, so this loop
                ' exits on its first test.
                While Me.IsLoad = False
                    x.SpinningProgress1.Refresh()
                End While
                Me.IsLoad = True

                'BASE VIDAL
            Case BaseHAS.BaseVidalExpert
                ' Vidal_Init runs on a worker thread while this thread spins on IsLoad to keep the
                ' splash animation repainting. The loop ends only once Vidal_Init reaches the line
                ' that sets IsLoad.
                Dim ThreatVidal As New Threading.Thread(AddressOf Me.Vidal_Init)
                ThreatVidal.Start()
                While Me.IsLoad = False
                    x.SpinningProgress1.Refresh()
                End While

        End Select
        x.Close()
        x.Dispose()
        GC.SuppressFinalize(x)
        x = Nothing
        GC.WaitForPendingFinalizers()
        ' All pending finalizers have completed.
        GC.Collect()
        ' Collect all garbage.
        GC.GetTotalMemory(forceFullCollection:=True)
        ' Collect and release all memory consumed.

    End Sub

    ''' <summary>
    ''' Ferme la liaison vidal
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CloseJob()
        If LaBaseHAS = BaseHAS.BaseVidalExpert Then
            ' vp is disposed only in Vidal mode. Afterwards vp is Nothing, so the next Vidal_Init
            ' call opens a new product line.
            Me.vp.Dispose()
            vp = Nothing
            GC.Collect()
        End If
    End Sub

    ''' <summary>
    ''' démarre le splash screen
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SplashScreen()
        Me.TheSplash = New SplashScreenShamanVidal
        Me.TheSplash.Show()
        Me.TheSplash.Refresh()
    End Sub

    ''' <summary>
    ''' Converti VidalPatient en BCB Patient
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Convert_PatientBCB()


        'Age en Mois 
        If Me.ThePatient.Age = 0 Then
            ' With no age, months come from the birth date. DateDiff counts month boundaries
            ' crossed, so a birth on 31 January gives 1 on 1 February.
            Me.ThePatientBCB.AgeMois = CInt(DateDiff(DateInterval.Month, CDate(Me.ThePatient.DateN), Now))
        Else
            ' Years are scaled to months before rounding, so age 4 gives 48 months and 1.5 gives
            ' 18.
            Me.ThePatientBCB.AgeMois = CInt(Me.ThePatient.Age * 12)
        End If

        'Taille
        Me.ThePatientBCB.Taille = Me.ThePatient.Taille

        'Poids
        Me.ThePatientBCB.Poids = CInt(Me.ThePatient.Poids)

        'NbSA
        Me.ThePatientBCB.NbSA = Me.ThePatient.WeeksOfAmenorrhoea

        'Allaitement
        If CInt(Me.ThePatient.Allaitement) > 0 Then
            Me.ThePatientBCB.Allaitement = 1
        Else
            Me.ThePatientBCB.Allaitement = 0
        End If

        'Sexe
        Select Case Me.ThePatient.Gender
            Case DorroRo.Domain.Gender.GENDER_FEMALE
                ThePatientBCB.SEXE = "F"
            Case DorroRo.Domain.Gender.GENDER_MALE
                ThePatientBCB.SEXE = "M"
        End Select

        'Terrain 
        '0 = adulte
        '1 = enfant 1 à 216 mois
        '2 = nourrisson < 1 mois
        Select Case Me.ThePatientBCB.AgeMois
            Case Is < 30
                Me.ThePatientBCB.Terrain = "N"
            Case 30 To 216
                Me.ThePatientBCB.Terrain = "E"
            Case Else
                Me.ThePatientBCB.Terrain = "A"
        End Select

    End Sub

#Region "INFO BASE HAS"

    ''' <summary>
    ''' Renvoie les informations de la base HAS utilisé
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Base_HAS_Info() As String
        Select Case LaBaseHAS
            Case BaseHAS.BaseVidalExpert
                Return Vidal_Info()
            Case BaseHAS.BaseBCB
                ' Each call reconnects to the BCB base, reactivates CIP13 and reloads
                ' BCBInfoMoment before the edition text is built.
                Return BCB_Init()
            Case Else
                Return "?"
        End Select
    End Function

    ''' <summary>
    ''' renvoie les informations BCB 
    ''' Base de données utilisée et sa date d'extraction
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function BCB_Init() As String
        Dim retcode As Integer
        Dim PathBCB As String = "c:/bcb"

        retcode = BCB32.Connection_Bcb(PathBCB, 1, 0)
        retcode = BCB32.ActiveCIP13_Bcb(1)
        'Active uniquement les CIP13 comme produits
        Dim VersionBCB As Long = 0

        retcode = BCB32.Version_Bcb(VersionBCB)
        Dim info As String

        Dim tabInfo() As String

        ' BCB32 results are read back as clipboard text, so nothing may write to the clipboard
        ' between Version_Bcb and this read. Clipboard access needs an STA thread, so this method
        ' has to run on one.
        info = My.Computer.Clipboard.GetText

        ' Field 0 goes into the title as the database name and field 1 as the edition date.
        tabInfo = info.Split("@")

        Me.IsLoad = True


        BCBInfoMoment = GetPosoMoments()

        Return "Banque Claude Bernard " & tabInfo.GetValue(0) & " - Édition du : " & tabInfo.GetValue(1)

    End Function

    ''' <summary>
    ''' renvoie les informations Vidal
    ''' Base de données utilisée et sa date d'extraction
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Vidal_Info() As String
        ' vp must already have been opened by Vidal_Init. The extraction date is queried again on
        ' every call.
        Dim Datext As Date = vp.GetService(Of DorroRo.Services.DatabaseInfoService).GetExtractionDate()
        Return Me.vp.Name & " " & Me.vp.Version & " - Édition du : " & Datext.ToShortDateString
    End Function


    ''' <summary>
    ''' initialise la base HAS de SHAMAN 
    ''' Renvoie les informations VIDAL 
    ''' Base de données utilisée et sa date d'extraction
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Vidal_Init() As String


        ' vp is shared, so the product line is opened once per process and reused by every Job
        ' until CloseJob clears it.
        If Me.vp Is Nothing Then
            Try
                Dim lst As New List(Of String)
                lst.Add("-Xms32m")
                lst.Add("-Xmx32m")
                lst.Add("-XX:PermSize=32m")
                lst.Add("-XX:MaxPermSize=32m")

                vp = DorroRo.ProductLine.GetProduct(DorroRo.ProductLineID.VIDALEXPERT_PRODUCTID)
            Catch ex As Exception
                ' On failure the error is shown, an empty string is returned and vp stays Nothing.
                MsgBox(ex.Message.ToString, MsgBoxStyle.Critical, "SHAMAN liaison Vidal Expert")
                Me.IsLoad = True
                Return ""
            End Try

        End If

        Me.IsLoad = True
        Dim Datext As Date = Me.vp.GetService(Of DorroRo.Services.DatabaseInfoService).GetExtractionDate()
        Return Me.vp.Name & " " & Me.vp.Version & " - édition du :" & Datext.ToShortDateString

    End Function
#End Region


#Region "Patient"

    Public Sub Vidal_SetPatient(ByVal Nom As String, ByVal Prenom As String, ByVal DateN As String, ByVal age As Single, ByVal poids As Single, ByVal Taille As Integer, ByVal creatin As Integer, ByVal clairance As Integer, ByVal sexe As String, ByVal hepatic As Integer, ByVal CodeAllaitement As Integer, ByVal ddr As String)
        Me.ThePatient.Nom = Nom
        Me.ThePatient.prenom = Prenom
        Me.ThePatient.Taille = Taille
        Me.ThePatient.Poids = poids
        Me.ThePatient.DateN = DateN
        Me.ThePatient.Age = age
        Me.ThePatient.Creatin = creatin
        Me.ThePatient.Clairance = clairance

        ' A sex code other than F or M leaves the gender, breastfeeding and DDR of the previous
        ' patient in place.
        Select Case sexe
            Case "F"
                Me.ThePatient.Gender = DorroRo.Domain.Gender.GENDER_FEMALE
                ' Weeks of amenorrhoea are computed only for a woman with a last-period date.
                ' Otherwise they are reset to 0.
                If ddr <> "" Then
                    Me.ThePatient.WeeksOfAmenorrhoea = GROS_SA(ddr)
                    Me.ThePatient.DDR = ddr
                Else
                    Me.ThePatient.DDR = ""
                    Me.ThePatient.WeeksOfAmenorrhoea = 0
                End If
                Call Vidal_SetAllaitement(CodeAllaitement)

            Case "M"
                Me.ThePatient.Gender = DorroRo.Domain.Gender.GENDER_MALE
                Me.ThePatient.Allaitement = DorroRo.Domain.Breastfeeding.BREASTFEEDING_NONE
                Me.ThePatient.WeeksOfAmenorrhoea = 0
                Me.ThePatient.DDR = ""
        End Select

        ' Codes outside 0 to 2 keep the previous hepatic state.
        Select Case hepatic
            Case 0
                Me.ThePatient.hepatic = DorroRo.Domain.HepaticInsufficiency.HEPATICINSUFFICIENCY_NONE
            Case 1
                Me.ThePatient.hepatic = DorroRo.Domain.HepaticInsufficiency.HEPATICINSUFFICIENCY_MODERATE
            Case 2
                Me.ThePatient.hepatic = DorroRo.Domain.HepaticInsufficiency.HEPATICINSUFFICIENCY_SEVERE
        End Select

    End Sub

    ''' <summary>
    ''' Paramètre l'allaitement !
    ''' </summary>
    ''' <param name="CodeAllaitement">0 = non; 1 = probable; 2 = occasionnel; 3 = homme</param>
    ''' <remarks></remarks>
    Public Sub Vidal_SetAllaitement(ByVal CodeAllaitement As Integer)
        ' Both -1 and 0 give NONE, and 1 to 3 give ALL. Any code not listed leaves the previous
        ' value in place.
        Select Case CodeAllaitement
            Case -1
                Me.ThePatient.Allaitement = DorroRo.Domain.Breastfeeding.BREASTFEEDING_NONE
            Case 0
                Me.ThePatient.Allaitement = DorroRo.Domain.Breastfeeding.BREASTFEEDING_NONE
            Case 1
                Me.ThePatient.Allaitement = DorroRo.Domain.Breastfeeding.BREASTFEEDING_ALL
            Case 2
                Me.ThePatient.Allaitement = DorroRo.Domain.Breastfeeding.BREASTFEEDING_ALL
            Case 3
                Me.ThePatient.Allaitement = DorroRo.Domain.Breastfeeding.BREASTFEEDING_ALL
        End Select
    End Sub

#End Region


#Region "ANTECEDENTS"

    ''' <summary>
    ''' Convertis Old CIM9 en idSubstance
    ''' </summary>
    ''' <param name="OlDCI"></param>
    ''' <returns></returns>
    ''' <remarks>CIM10 est déjà convertie</remarks>
    Public Function Convert_OldCI(ByVal OlDCI As String) As Integer

        Return 0

    End Function

#End Region

#Region "ATC ARBORESCENCE 2 ET POUR COMPTES RENDUS"

    ''' <summary>
    ''' Renvoie un dataset des codes Atc
    ''' </summary>
    ''' <param name="ByCode"></param>
    ''' <param name="ByName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetATCDataSet(ByVal ByCode As String, ByVal ByName As String) As DataTable
        Dim DataT As New DataTable

        DataT.Columns.Add("Id")
        DataT.Columns.Add("Classe ATC")
        DataT.Columns.Add("Code")

        Select Case LaBaseHAS
            'BASE VIDAL
            Case BaseHAS.BaseVidalExpert

                Dim x As DorroRo.Domain.AtcList

                ' A non-blank name takes priority, and the code is searched only when the name is
                ' blank.
                If ByName.Trim = "" Then
                    x = Me.vp.GetService(Of DorroRo.Services.AtcService).SearchByCode(ByCode)
                Else
                    x = Me.vp.GetService(Of DorroRo.Services.AtcService).SearchByName(ByName)
                End If
                Dim xx As DorroRo.Domain.Atc

                For i As Integer = 0 To x.Count - 1
                    xx = x.Item(i)
                    DataT.Rows.Add(xx.Id, xx.Name, xx.Code)

                    xx = Nothing
                Next

                Exit Select

                'BASE BCB
            Case BaseHAS.BaseBCB

                Dim retcodeBCB As Integer = 0
                If ByName.Trim = "" Then
                    retcodeBCB = BCB32.RechercheClasseATC_Bcb(ByCode, "", 0)
                Else
                    retcodeBCB = BCB32.RechercheClasseATCLexico_Bcb(ByName, "", "")
                End If


                If retcodeBCB >= 0 Then

                    Dim tabInfo() As String
                    Dim tabInfoPostape() As String
                    Dim tabinfoPost As String
                    Dim tabinfoAncien As String
                    Dim tabCode As String

                    tabinfoPost = My.Computer.Clipboard.GetText
                    ' Splitting on CR leaves each LF at the start of the next line, so LF and CR
                    ' are stripped from the code below.
                    tabInfoPostape = tabinfoPost.Split(Chr(13))

                    For Each ligneTab As String In tabInfoPostape
                        tabInfo = ligneTab.Split("@")
                        ' Lines without a separator, such as the empty text after the final CR,
                        ' are skipped. Field 0 is the class code and field 2 its label.
                        If tabInfo.Length > 1 Then
                            tabCode = tabInfo.GetValue(0)
                            tabinfoAncien = tabInfo.GetValue(2)
                            tabCode = tabCode.Replace(Chr(10), "")
                            tabCode = tabCode.Replace(Chr(13), "")
                            ' The class code fills both the Id and the Code columns.
                            DataT.Rows.Add(tabCode, tabinfoAncien, tabCode)
                        End If
                    Next

                End If

                Exit Select

        End Select

        Return DataT
    End Function


    ''' <summary>
    ''' Renvoie reponse VIDAL de la fonction SearchByCode ou SearchByName (pour debug)
    ''' </summary>
    ''' <param name="ByCode"></param>
    ''' <param name="ByName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetATCLIST2(ByVal ByCode As String, ByVal ByName As String) As DorroRo.Domain.AtcList

        If ByName.Trim = "" Then
            Return Me.vp.GetService(Of DorroRo.Services.AtcService).SearchByCode(ByCode)
        Else
            Return Me.vp.GetService(Of DorroRo.Services.AtcService).SearchByName(ByName)
        End If

    End Function

    ''' <summary>
    ''' renvoie l'arborescence Ephmra contenant le produit à partir du produit et de son arborescence (pour Pilulier!)
    ''' </summary>
    ''' <param name="ProductID">Id Ephmra du produit concerné</param>
    ''' <param name="VidalArbo"></param>
    Public Function GetProductEPHMRAArbo(ByVal ProductID As String, ByVal VidalArbo As TreeView) As String


        Dim ArboAtc As New ObjectModel.Collection(Of DorroRo.Domain.Ephmra)
        Dim AtcList As DorroRo.Domain.EphmraList
        Dim sb As New StringBuilder

        'on ajoute le premier nœud de l'atc le plus bas dans l'arboresence

        ArboAtc = New ObjectModel.Collection(Of DorroRo.Domain.Ephmra)

        AtcList = Me.vp.GetService(Of DorroRo.Services.EphmraService).SearchByProductId(CInt(ProductID))

        ' Only the first search result is used as the leaf of the branch.
        ArboAtc.Add(AtcList.Item(0))

        Dim AtcTreeNodeFils As TreeNode

        With AtcList.Item(0)
            Dim ligneItem As String = .Name & ";" & .Id & ";" & .Code
            sb.Append(ligneItem.Trim).Append(Chr(13) + Chr(10))
        End With

        Dim x As DorroRo.Domain.Ephmra = Me.vp.GetService(Of DorroRo.Services.EphmraService).GetParent(AtcList.Item(0).Id)

        'première partie de l'arborescence : trouver les pères
        'Tant qu'on a pas atcteint la racine (Id=1),
        'on continue
        'en remontant l'arbre

        ArboAtc.Add(x)

        ' The leaf line is written as Name;Id;Code, while ancestor lines are written as
        ' Id;Name;Code.
        Dim ligneItemp As String = x.Id & ";" & x.Name & ";" & x.Code
        sb.Append(ligneItemp.Trim).Append(Chr(13) + Chr(10))

        ' The climb stops when GetParent returns Nothing, so ArboAtc runs from leaf to root with
        ' the root last.
        Me.GetEPHMRAArbrePere(x, sb, ArboAtc)


        x = Nothing

        'on ajoute les branches filles

        'la variable contenant le précédent arbre fils
        Dim id1 = -1
        'on construit l'arborescence
        For index = ArboAtc.Count - 2 To 0 Step -1
            ' The loop starts at Count - 2, which leaves the root out. With ArboAtc = [L, P1, P2,
            ' R] the passes go 2, 1, 0: P2 becomes a top-level node, P1 nests under P2 and L under
            ' P1. The first pass adds at top level because id1 starts at -1, and each later index
            ' is smaller, so it nests under the node added just before.
            If id1 < index Then
                ' Nodes are appended to whatever VidalArbo already holds, because the view is not
                ' cleared here.
                AtcTreeNodeFils = VidalArbo.Nodes.Add(ArboAtc.Item(index).Id, ArboAtc.Item(index).Code & " : " & ArboAtc.Item(index).Name)
                ' The top node is tagged with its code and nested nodes with their Id.
                AtcTreeNodeFils.Tag = "atc" & ArboAtc.Item(index).Code
                id1 = index
            Else
                Dim AtcTreeNodeFils1 As TreeNode = AtcTreeNodeFils.Nodes.Add(ArboAtc.Item(index).Id, ArboAtc.Item(index).Code & " : " & ArboAtc.Item(index).Name)
                AtcTreeNodeFils1.Tag = "atc" & ArboAtc.Item(index).Id
                id1 = index
                AtcTreeNodeFils = AtcTreeNodeFils1
            End If
        Next

        Dim Info As String = sb.ToString


        Return Info
    End Function

    ''' <summary>
    ''' renvoie l'arborescence globale EPHMRA complète
    ''' </summary>
    ''' <param name="VidalArbo"></param>
    Public Sub GetEPHMRAArbre(ByVal VidalArbo As TreeView)

        VidalArbo.Nodes.Clear()

        Dim vtn As TreeNode
        Dim aRecherchertreeNode As DorroRo.Domain.Ephmra

        Select Case LaBaseHAS
            'BASE VIDAL
            Case BaseHAS.BaseVidalExpert

                aRecherchertreeNode = Me.vp.GetService(Of DorroRo.Services.EphmraService).GetRootNode
                vtn = VidalArbo.Nodes.Add(aRecherchertreeNode.Id, aRecherchertreeNode.Name)
                vtn.Tag = "ROOT"

                Dim sb As New StringBuilder

                'Création du premier élément de l'arborescence
                Dim c As String = "Root:" & VidalArbo.Nodes(0).Tag.ToString & "|" & VidalArbo.Nodes(0).Text
                sb.Append(c.Trim).Append(Chr(13) + Chr(10))

                'Récupération de son premier fils pour boucle de création de l'arborescence
                Dim r1 As DorroRo.Domain.EphmraList = Me.vp.GetService(Of DorroRo.Services.EphmraService).GetChildren(aRecherchertreeNode.Id)

                Dim itRoot As DorroRo.Domain.Ephmra

                For Each itRoot In r1
                    ' GetChildren is called once per node, recursively, so the whole
                    ' classification is loaded in one pass.
                    GetEPHMRAArbreFils(itRoot, vtn, sb)
                Next

                Exit Select

                'BASE BCB //
            Case BaseHAS.BaseBCB

                vtn = VidalArbo.Nodes.Add("ROOT", "Classification BCB")
                vtn.Tag = "ROOT"

                Dim retcodeBCB As Integer = 0
                retcodeBCB = BCB32.RechercheClasse_Bcb("", "", 0)
                ' Unlike the other BCB searches, a return code of 0 is treated here as no result.
                If retcodeBCB > 0 Then

                    Dim tabInfo() As String
                    Dim tabInfoPostape() As String
                    Dim tabinfoPost As String
                    Dim tabinfoAncien As String
                    Dim tabCode As String


                    tabinfoPost = My.Computer.Clipboard.GetText
                    tabInfoPostape = tabinfoPost.Split(Chr(13))

                    For Each ligneTab As String In tabInfoPostape
                        tabInfo = ligneTab.Split("@")
                        ' Lines with fewer than three fields are skipped. Tabs, LF and CR are
                        ' stripped from the code, and the label is upper-cased.
                        If tabInfo.Length > 2 Then
                            tabCode = Trim(tabInfo.GetValue(0))
                            tabCode = Replace(tabCode, Chr(9), "")
                            tabCode = Replace(tabCode, Chr(10), "")
                            tabCode = Replace(tabCode, Chr(13), "")
                            tabinfoAncien = UCase(tabInfo.GetValue(2))
                            GetBCB_BCBArbreFils(tabCode, tabinfoAncien, vtn)
                        End If
                    Next
                End If

                Exit Select

        End Select



    End Sub

    ''' <summary>
    ''' renvoie le noeud fils à partir d'un atc codé
    ''' </summary>
    ''' <param name="atc"></param>
    ''' <param name="Pnode"></param>
    ''' <param name="sb"></param>
    Private Sub GetEPHMRAArbreFils(ByVal atc As DorroRo.Domain.Ephmra, ByVal Pnode As TreeNode, ByVal sb As StringBuilder)

        'Création du noeud fils pour lancer la boucle PB la boucle affiche aussi ces noeuds + leurs fils pas bon             
        Dim t1 As TreeNode = Pnode.Nodes.Add(atc.Id, atc.Code & " : " & atc.Name)
        t1.Tag = atc.Id.ToString

        'Sauvegarde de l'arbre
        Dim ligneTN As String = "Sub:" & t1.Parent.Tag & "|" & t1.Tag & "|" & t1.Text & "|" & t1.Index
        ' Each line records the parent tag, the node's own tag, its text and its position among
        ' its siblings. First-level lines carry ROOT as the parent tag.
        sb.Append(ligneTN.Trim).Append(Chr(13) + Chr(10))

        'récupération des fils de l'atc passé en paramètres
        Dim AtcsChildren As DorroRo.Domain.EphmraList = Me.vp.GetService(Of DorroRo.Services.EphmraService).GetChildren(atc.Id)

        Dim itAtcChildren As DorroRo.Domain.Ephmra
        For Each itAtcChildren In AtcsChildren
            GetEPHMRAArbreFils(itAtcChildren, t1, sb)
        Next

    End Sub

    ''' <summary>
    ''' Adds each ancestor of atc to ArboAtc and sb, nearest first, until GetParent returns Nothing.
    ''' </summary>
    Private Sub GetEPHMRAArbrePere(ByVal atc As DorroRo.Domain.Ephmra, ByVal sb As StringBuilder, ByVal ArboAtc As ObjectModel.Collection(Of DorroRo.Domain.Ephmra))

        'récupération du père
        Dim x As DorroRo.Domain.Ephmra = Me.vp.GetService(Of DorroRo.Services.EphmraService).GetParent(atc.Id)

        If x Is Nothing Then
            Exit Sub
        Else
            ArboAtc.Add(x)
            Dim ligneItem As String = x.Id & ";" & x.Name & ";" & x.Code
            sb.Append(ligneItem.Trim).Append(Chr(13) + Chr(10))

            Me.GetEPHMRAArbrePere(x, sb, ArboAtc)

        End If
    End Sub

    ''' <summary>
    ''' renvoie l'arborescence Vidal contenant le produit à partir du produit et de son arborescence (pour Pilulier!)
    ''' </summary>
    ''' <param name="ProductID">Id Vidal du produit concerné</param>
    ''' <param name="VidalArbo"></param>
    Public Function GetProductVidalArbo(ByVal ProductID As String _
               , ByVal VidalArbo As TreeView) As String


        Dim ArboAtc As New ObjectModel.Collection(Of DorroRo.Domain.Dalverex)
        Dim AtcList As DorroRo.Domain.DalverexList
        Dim sb As New StringBuilder

        'on ajoute le premier nœud de l'atc le plus bas dans l'arboresence

        ArboAtc = New ObjectModel.Collection(Of DorroRo.Domain.Dalverex)

        AtcList = Me.vp.GetService(Of DorroRo.Services.DalverexService).SearchByProductId(CInt(ProductID))

        ArboAtc.Add(AtcList.Item(0))

        Dim AtcTreeNodeFils As TreeNode

        With AtcList.Item(0)
            Dim ligneItem As String = .Name & ";" & .Id & ";" & .Code
            sb.Append(ligneItem.Trim).Append(Chr(13) + Chr(10))
        End With

        Dim x As DorroRo.Domain.Dalverex = Me.vp.GetService(Of DorroRo.Services.DalverexService).GetParent(AtcList.Item(0).Id)

        'première partie de l'arborescence : trouver les pères
        'Tant qu'on a pas atcteint la racine (Id=1),
        'on continue
        'en remontant l'arbre

        ArboAtc.Add(x)

        Dim ligneItemp As String = x.Id & ";" & x.Name & ";" & x.Code
        sb.Append(ligneItemp.Trim).Append(Chr(13) + Chr(10))

        Me.GetVIDALArbrePere(x, sb, ArboAtc)

        x = Nothing

        'on ajoute les branches filles

        'la variable contenant le précédent arbre fils
        Dim id1 = -1
        'on construit l'arborescence
        For index = ArboAtc.Count - 2 To 0 Step -1
            ' The nesting follows the same index walk as the EPHMRA branch, but node text here is
            ' the name alone.
            If id1 < index Then
                AtcTreeNodeFils = VidalArbo.Nodes.Add(ArboAtc.Item(index).Id, ArboAtc.Item(index).Name)
                AtcTreeNodeFils.Tag = "atc" & ArboAtc.Item(index).Code
                id1 = index
            Else
                Dim AtcTreeNodeFils1 As TreeNode = AtcTreeNodeFils.Nodes.Add(ArboAtc.Item(index).Id, ArboAtc.Item(index).Name)
                AtcTreeNodeFils1.Tag = "atc" & ArboAtc.Item(index).Id
                id1 = index
                AtcTreeNodeFils = AtcTreeNodeFils1
            End If
        Next

        Dim Info As String = sb.ToString


        Return Info
    End Function

    Public Function GetProductBCBArbo(ByVal BCBCIP13 As String _
,  ByVal VidalArbo As TreeView) As String


        Dim ArboAtc As New ObjectModel.Collection(Of DorroRo.Domain.Dalverex)


        Dim RetCodeBCB As Integer = BCB32.ProduitClasse_Bcb(BCBCIP13, "")
        Dim BCBAtcList As New ObjectModel.Collection(Of String)


        Dim AtcTreeNodeFils As TreeNode

        If RetCodeBCB >= 0 Then

            Dim tabInfo() As String
            Dim tabinfoPost As String

            tabinfoPost = My.Computer.Clipboard.GetText
            tabInfo = tabinfoPost.Split("@")

            ' Field 0 is the product's class code and field 2 its label.
            Dim BCBCodeClasse As String = tabInfo.GetValue(0)
            BCBAtcList.Add(tabInfo.GetValue(0) & ";" & UCase(tabInfo.GetValue(2)))

            ' The class code is shortened one character at a time down to a single character, and
            ' each prefix is looked up as a parent class. For example, ABC yields ABC, AB and A in
            ' that order. Prefixes whose label lookup fails are left out of the chain.
            While Len(BCBCodeClasse) <> 1

                BCBCodeClasse = Left(BCBCodeClasse, Len(BCBCodeClasse) - 1)

                RetCodeBCB = BCB32.LibelleClasse_Bcb(BCBCodeClasse, "")


                If RetCodeBCB >= 0 Then
                    ' The label of each parent prefix is upper-cased like the leaf label.
                    tabinfoPost = UCase(My.Computer.Clipboard.GetText)
                    BCBAtcList.Add(BCBCodeClasse & ";" & tabinfoPost)
                End If
            End While

            Dim id1 = -1
            ' Walking from the shortest prefix makes it the top-level node, and each longer code
            ' nests under the one before.
            For index = BCBAtcList.Count - 1 To 0 Step -1
                Dim tabCodeLib() As String = BCBAtcList(index).Split(";")
                If id1 < index Then
                    AtcTreeNodeFils = VidalArbo.Nodes.Add(CStr(tabCodeLib.GetValue(0)), tabCodeLib.GetValue(0) & " : " & tabCodeLib.GetValue(1))
                    AtcTreeNodeFils.Tag = "atc" & tabCodeLib.GetValue(0)
                    id1 = index
                Else
                    Dim AtcTreeNodeFils1 As TreeNode = AtcTreeNodeFils.Nodes.Add(CStr(tabCodeLib.GetValue(0)), tabCodeLib.GetValue(0) & " : " & tabCodeLib.GetValue(1))
                    AtcTreeNodeFils1.Tag = "atc" & tabCodeLib.GetValue(0)
                    id1 = index
                    AtcTreeNodeFils = AtcTreeNodeFils1
                End If
            Next

            ' Returns the product's full class code. The empty string below is returned when
            ' ProduitClasse_Bcb fails.
            Return tabInfo.GetValue(0)

        End If

        Return ""
    End Function

    ''' <summary>
    ''' renvoie l'arborescence globale VIDAL complète
    ''' </summary>
    ''' <param name="VidalArbo"></param>
    Public Sub GetVIDALArbre(ByVal VidalArbo As TreeView)

        ' The view is cleared first here, while the product branch methods append.
        VidalArbo.Nodes.Clear()

        Dim atcRoot As DorroRo.Domain.Dalverex = Me.vp.GetService(Of DorroRo.Services.DalverexService).GetRootNode

        Dim atcVidal As DorroRo.Domain.DalverexList

        Dim aRecherchertreeNode As TreeNode = VidalArbo.Nodes.Add(atcRoot.Id, atcRoot.Name)
        aRecherchertreeNode.Tag = "ROOT"

        Dim sb As New StringBuilder

        'Création du premier élément de l'arborescence
        Dim c As String = "Root:" & VidalArbo.Nodes(0).Tag.ToString & "|" & VidalArbo.Nodes(0).Text
        sb.Append(c.Trim).Append(Chr(13) + Chr(10))

        'Récupération de son premier fils pour boucle de création de l'arborescence
        atcVidal = Me.vp.GetService(Of DorroRo.Services.DalverexService).GetChildren(atcRoot.Id)

        For Each atcVidalEle As DorroRo.Domain.Dalverex In atcVidal

            Me.GetVIDALArbreFils(atcVidalEle, aRecherchertreeNode, sb)

        Next

    End Sub

    ''' <summary>
    ''' Walks the Vidal classification the same way as GetEPHMRAArbreFils, with the name alone as
    ''' node text.
    ''' </summary>
    Private Sub GetVIDALArbreFils(ByVal atc As DorroRo.Domain.Dalverex, ByVal Pnode As TreeNode, ByVal sb As StringBuilder)

        'Création du noeud fils pour lancer la boucle PB la boucle affiche aussi ces noeuds + leurs fils pas bon             
        Dim t1 As TreeNode = Pnode.Nodes.Add(atc.Id, atc.Name)
        t1.Tag = atc.Id.ToString

        'Sauvegarde de l'arbre
        Dim ligneTN As String = "Sub:" & t1.Parent.Tag & "|" & t1.Tag & "|" & t1.Text & "|" & t1.Index
        sb.Append(ligneTN.Trim).Append(Chr(13) + Chr(10))

        'récupération des fils de l'atc passé en paramètres
        Dim AtcsChildren As DorroRo.Domain.DalverexList = Me.vp.GetService(Of DorroRo.Services.DalverexService).GetChildren(atc.Id)

        For Each itAtcChildren As DorroRo.Domain.Dalverex In AtcsChildren
            Me.GetVIDALArbreFils(itAtcChildren, t1, sb)
        Next


    End Sub

#End Region

End Class
