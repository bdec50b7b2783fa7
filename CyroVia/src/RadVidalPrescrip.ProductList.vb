' The class fills the medication search grid, handles sorting and selection in it, restores
' today's open prescription, and opens the product menu, monograph and dosage windows.
' Charger_MedListDataSet picks one of three queries from its inputs, binds the result, adds an
' icon column and keeps the inputs in CurRechercheName, CurATCId, CurMoleculeId and CurTypeID, so
' a header click can rerun the same search with a new CurTri. Row clicks, Enter and favourite
' picks set shared Gbl_Module fields (ProductID or BCBCIP13, FormeGalenique, UnitID, zeroed Quand,
' Repas, Duree, Semaine) and then show the product menu tagged with the CIP code. TotalRecall
' rebuilds Gbl_Module.LesProduits from saved rows, then runs the interaction and prescription
' checks on the whole list.
Partial Public Class RadVidalPrescrip
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' The query is chosen as follows. A non-empty name with OptDCI checked runs the DCI search and
    ''' tags the grid "DCI". Otherwise a name or an ATC id runs the list query with TypeID and
    ''' CurTri. With both empty, the MoleculeId query runs. SelectionnerProduit later reads the grid
    ''' Tag to tell DCI rows from product rows.
    ''' </summary>
    Public Sub Charger_MedListDataSet(ByVal RechercheName As String, ByVal ATCId As String, ByVal MoleculeId As Integer, ByVal TypeID As String)
        Dim dta As DataTable
        Dim txtgen As String

        ' This blank 20x20 bitmap is the image placed in rows whose GenRef is neither "G" nor "R".
        Dim bm As New Bitmap(20, 20)
        Dim gr As Graphics = Graphics.FromImage(bm)
        gr.FillRectangle(Brushes.Transparent, 0, 0, 20, 20)
        gr.Dispose()
        ' Tag is reset to "PRODUCT" on every load because only the DCI branch changes it.
        DataGridMedList.Tag = "PRODUCT"

        If RechercheName <> "" And OptDCI.Checked Then  'Recherche par DCI
            dta = Gbl_Module.GblShLAP.GetDCIDataSet(RechercheName)
            DataGridMedList.Tag = "DCI"
        Else
            If RechercheName <> "" Or ATCId <> "" Then  'Recherche par IndicationLibre
                dta = Gbl_Module.GblShLAP.GetMedListDataSet(RechercheName, ATCId, TypeID, CurTri)
            Else
                dta = Gbl_Module.GblShLAP.GetMedListByPrincipeActif(MoleculeId, CurTri)  'Recherche par PrincipeSubstanceLibelle
            End If
        End If

        ' TooMuchProd is read right after the query. A non-empty value becomes the alert text;
        ' otherwise any alert still showing from an earlier search is hidden.
        If Gbl_Module.TooMuchProd <> "" Then        'Message de TooMuchProd
            With RadDesktopAlert1
                .PopupAnimation = False
                .FixedSize = New Size(500, 100)
                ' The alert is hidden before it is shown again, so one already on screen is
                ' redisplayed with the new text.
                .Hide()
                .CaptionText = "La recherche retourne beaucoup de résultats!"
                .ContentText = Gbl_Module.TooMuchProd
                .Show()
            End With
        Else
            RadDesktopAlert1.Hide()
        End If

        ' Clearing the columns removes the image column added by the previous load. The loop
        ' writes to index 6, so the image column must land there, after the query's six columns.
        DataGridMedList.Columns.Clear()
        DataGridMedList.DataSource = dta

        Dim img_col As New DataGridViewImageColumn()
        img_col.Image = My.Resources.ResourceLAP.Generique
        img_col.HeaderText = "-"
        img_col.Width = "50"
        DataGridMedList.Columns.Add(img_col)
        DataGridMedList.RowHeadersVisible = False

        ' Programmatic mode stops the grid from sorting itself on a header click.
        ' DataGridMedList_CellClick does the sorting by changing CurTri and running the query
        ' again.
        DataGridMedList.Columns(1).SortMode = DataGridViewColumnSortMode.Programmatic
        DataGridMedList.Columns(2).SortMode = DataGridViewColumnSortMode.Programmatic
        DataGridMedList.Columns(3).SortMode = DataGridViewColumnSortMode.Programmatic
        DataGridMedList.Columns(4).SortMode = DataGridViewColumnSortMode.Programmatic
        DataGridMedList.Columns(5).SortMode = DataGridViewColumnSortMode.Programmatic

        txtgen = ""

        ' GenRef is read through DefaultView(i), so view row i matches grid row i. "G" gets the
        ' Generique image and "R" the Referent image; anything else, including empty, gets the
        ' blank bitmap. The cell Tag keeps "G", "R" or "0".
        For i = 0 To dta.Rows.Count - 1
            DataGridMedList.DataSource = dta
            DataGridMedList.Update()
            txtgen = dta.DefaultView(i).Item("GenRef").ToString
            Select Case txtgen
                Case "G"
                    DataGridMedList.Item(6, i).Value = My.Resources.ResourceLAP.Generique
                    DataGridMedList.Item(6, i).Tag = "G"
                Case "R"
                    DataGridMedList.Item(6, i).Value = My.Resources.ResourceLAP.Referent
                    DataGridMedList.Item(6, i).Tag = "R"
                Case Else
                    DataGridMedList.Item(6, i).Value = bm
                    DataGridMedList.Item(6, i).Tag = "0"
            End Select
        Next

        DataGridMedList.DataSource = dta
        DataGridMedList.Update()
        ' DataGridMedList_KeyDown reads column 0 as the product id, so the column is hidden but
        ' stays bound.
        DataGridMedList.Columns(0).Visible = False
        DataGridMedList.Columns(5).Visible = False

        DataGridMedList.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridMedList.Columns(2).HeaderText = "Prix"
        DataGridMedList.Columns(2).Width = 50

        DataGridMedList.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridMedList.Columns(3).HeaderText = "Dose."
        DataGridMedList.Columns(3).Width = 50

        DataGridMedList.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridMedList.Columns(4).HeaderText = "%Remb."
        DataGridMedList.Columns(4).Width = 70

        ' In DCI mode the price, dose and reimbursement columns are hidden and the name column
        ' takes tab width minus 50. Otherwise it takes tab width minus 250, leaving room for
        ' 50+50+70 plus the 50 px image column. Example: a tab 800 wide gives 750 for DCI and 550
        ' for products.
        If DataGridMedList.Tag = "DCI" Then
            DataGridMedList.Columns(2).Visible = False
            DataGridMedList.Columns(3).Visible = False
            DataGridMedList.Columns(4).Visible = False
            DataGridMedList.Columns(1).Width = TabRecherche.Width - 50
        Else
            DataGridMedList.Columns(1).Width = TabRecherche.Width - 250
        End If

        ' These are kept so a header click can rerun the same search with only the sort order
        ' changed.
        CurRechercheName = RechercheName
        CurATCId = ATCId
        CurMoleculeId = MoleculeId
        CurTypeID = TypeID

        ' Columns.Clear removed the previous sort glyph, so it is drawn again from CurTri.
        Afficher_CurTri()

        dta.Dispose()
        dta = Nothing
        GC.Collect()
        GC.WaitForPendingFinalizers()

        DataGridMedList.Visible = True

    End Sub
    ''' <summary>
    ''' Selects PRESCRIP rows that are open, have a non-empty BULK, are dated today, and match the
    ''' current IDNAT, user and Numpa, ordered by COMPTEUR. After the user confirms, one
    ''' PrescriptionItem per row is appended to LesProduits. ToRecall starts at 0 and becomes 1 once
    ''' any item is added.
    ''' </summary>
    Public Sub TotalRecall()
        Dim ds As New DataSet()
        Gbl_Module.ToRecall = 0

        ' The shared connection is opened only when it is not already open, and it is left open
        ' afterwards.
        If Gbl_Module.ConnexionBasePatient.State <> ConnectionState.Open Then Gbl_Module.ConnexionBasePatient.Open()

        Dim cip13 As String
        Dim bulk As String
        Dim med As String
        Dim posotexte As String
        Dim i As Integer
        Dim FromDCI As Integer = 0
        Dim IdProduit As Integer
        Dim chronique As Integer

        Dim posol As String
        Dim icons As String
        Dim Icones() As String
        Dim unites As String
        Dim prods() As String
        Dim prod() As String
        Dim listeunitos() As String
        Dim aductotal As Single

        Dim my_adapt As OleDb.OleDbDataAdapter
        Dim sql As String
        Dim dr As DataRow
        Dim Compteur As Long
        Dim Ald As Integer

        Dim dci As String
        Dim foodinteraction As String
        Dim originepres As String
        Dim LesIndic As String

        Dim BaseVidal As Boolean

        ' Only IDNAT is a bound parameter. OleDb binds by position, so the single "?" gets the one
        ' value added below. Appending "" to UseridNat turns Nothing into an empty string.
        sql = "SELECT * FROM PRESCRIP WHERE OUVERTE = 1 and IDNAT = ? AND [BULK] <> '' AND DateP = " & Gbl_Module.DateSQL(Today) & " AND [USER] = " & Gbl_Module.UserBanqueMed.ToString() & " AND Numpa = " & Gbl_Module.Numpa.ToString() & " ORDER BY COMPTEUR;"
        my_adapt = New OleDb.OleDbDataAdapter(sql, Gbl_Module.ConnexionBasePatient)
        my_adapt.SelectCommand.Parameters.AddWithValue("@IDNAT", Gbl_Module.UseridNat & "")
        ds.Clear()
        Try
            my_adapt.Fill(ds)
        Catch
        End Try

        If ds.Tables(0).Rows.Count > 0 Then
            sql = "Si vous confirmez SHAMAN rechargera les produits dans le tableau et ré-initialisera le document en cours."
            ' Answering No exits before LesProduits is touched, so ToRecall stays 0.
            If MsgBox("Souhaitez vous reprendre la dernière prescription réalisée pour ce patient ?" & vbCrLf & sql, MsgBoxStyle.Question + vbYesNo, "Reprendre la prescription ?") = MsgBoxResult.No Then Exit Sub
            For i = 0 To ds.Tables(0).Rows.Count - 1

                dr = ds.Tables(0).Rows(i)

                cip13 = dr.Item("CIP13").ToString

                ' FromDCI is an Integer, so True is stored as -1, which still tests true. A CIP13
                ' beginning with "DCI" has the same form SelectionnerProduit builds for DCI rows,
                ' with the id after the prefix: "DCI123" gives IdProduit 123.
                FromDCI = False
                BaseVidal = False
                If Strings.Left(cip13, 3) = "DCI" Then
                    FromDCI = True
                    BaseVidal = True
                End If

                LesIndic = dr.Item("INDICATION").ToString
                med = dr.Item("MED").ToString
                posotexte = dr.Item("POSOTEXTE").ToString
                bulk = dr.Item("BULK").ToString
                Compteur = CLng(dr.Item("Compteur"))
                chronique = CInt(dr.Item("CHRONIQUE"))
                foodinteraction = dr.Item("INDICATION").ToString

                dci = ""
                originepres = ""
                icons = ""
                ' Math.Abs maps a stored -1 (VB True) to 1, so Ald is never negative.
                Ald = Math.Abs(CInt(dr.Item("ALD")))

                If FromDCI Then
                    IdProduit = CInt(cip13.Replace("DCI", ""))
                    dci = Gbl_Module.GblShLAP.GetDCIUnits(IdProduit, False)
                    ' DCI rows get a fixed icon string that splits into six fields, matching the
                    ' six Icones entries read when the item is built.
                    icons = ";0;0;;;"
                    originepres = "D"
                Else
                    IdProduit = Gbl_Module.GblShLAP.GetProductId(cip13)
                    dci = Gbl_Module.GblShLAP.GetProductUnits(IdProduit, False, cip13)
                    icons = Gbl_Module.GblShLAP.GetProductIDIcons(IdProduit, cip13)
                    originepres = "P"
                End If

                ' The units text holds lines split by Chr(13); only the first line is used, as
                ' "form;unit id". Example: "Comprimé;12" gives FormeGalenique "Comprimé" and
                ' UnitID 12. A missing or non-numeric second field throws inside the Try, and
                ' UnitID becomes -1.
                listeunitos = dci.Split(Chr(13))
                Icones = icons.Split(";")
                unites = listeunitos(0)
                prods = unites.Split(";")
                prod = listeunitos(0).Split(";")

                aductotal = 0

                If listeunitos(0) <> "" Then        'An Unit was specified.
                    Gbl_Module.FormeGalenique = prods(0)
                    Try
                        Gbl_Module.UnitID = CInt(prods(1))
                    Catch ex As Exception
                        Gbl_Module.UnitID = -1
                    End Try
                Else                                'User choose custominzed administration
                    Gbl_Module.UnitID = -1
                    Gbl_Module.FormeGalenique = ""
                End If

                posol = bulk

                ' BULK is split on ";". Field 0 feeds CalculDoseJ; fields 1 to 4 fill Quand,
                ' Repas, Duree and UnitDosage. The code needs at least five fields.
                Dim table() As String = bulk.Split(";")

                Gbl_Module.Quand = table(1)
                Gbl_Module.Repas = table(2)
                Gbl_Module.Duree = table(3)
                Gbl_Module.UnitDosage = table(4)

                ' A "~" anywhere in BULK sends the whole string to CalculDoseJFull; otherwise only
                ' field 0 goes to CalculDoseJ.
                If InStr(bulk, "~") <> 0 Then
                    aductotal = Gbl_Module.CalculDoseJFull(bulk)
                Else
                    aductotal = Gbl_Module.CalculDoseJ(table(0))
                End If

                ' The end date is counted from today, which is also the only DateP the query
                ' accepts.
                Dim enddate As Date = Gbl_Module.CalculFinTraitement(Gbl_Module.Duree, Today)

                dci = Gbl_Module.GblShLAP.GetProductFoodInteractions(IdProduit, FromDCI, cip13)

                foodinteraction = "0"

                ' Any non-empty food-interaction text sets the flag to "1"; empty leaves "0". The
                ' dci variable is reused here for that text.
                If dci <> "" Then foodinteraction = "1"

                Gbl_Module.LesProduits.Add(New PrescriptionItem(med, posotexte, Icones(0), Icones(1), Icones(2), Icones(3), Icones(4), Icones(5), LesIndic, IdProduit, 0, Gbl_Module.UnitID, aductotal, bulk, enddate, originepres, foodinteraction, chronique, Gbl_Module.UnitDosage, Ald, cip13))
                Gbl_Module.ToRecall = 1
            Next

            ' The list is bound, then interactions and the current prescription are checked once
            ' for the whole restored list rather than once per item.
            If Gbl_Module.LesProduits.Count > 0 Then
                PrescripView1.MedListBox.ItemsSource = Gbl_Module.LesProduits
                Gbl_Module.CheckInteractionPrescrip(Gbl_Module.LesProduits, True)
                Verifier_OrdoEnCours(Gbl_Module.LesProduits, False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' CurTri has the form "&lt;column&gt; &lt;ASC|DESC&gt;", and empty defaults to "Nom ASC".
    ''' Adding ";" and turning spaces into ";" gives tocalc at least two entries: "Nom" becomes
    ''' {"Nom",""}, and "Prix DESC" becomes {"Prix","DESC",""}, which puts a descending glyph on
    ''' column 2. Unknown names fall back to column 1, and an unknown direction leaves the glyph
    ''' unchanged.
    ''' </summary>
    Public Sub Afficher_CurTri()

        If CurTri = "" Then
            CurTri = "Nom ASC"
        End If

        Dim t As String = CurTri & ";"
        t = t.Replace(" ", ";")
        Dim tocalc() As String = t.Split(";")
        Dim Col As Integer = 1

        Select Case LCase(tocalc(0))
            Case "nom"
                Col = 1
            Case "prix"
                Col = 2
            Case "prixdose"
                Col = 3
            Case "txremb"
                Col = 4
        End Select

        Select Case LCase(tocalc(1))
            Case "desc"
                DataGridMedList.Columns(Col).HeaderCell.SortGlyphDirection = SortOrder.Descending
            Case "asc"
                DataGridMedList.Columns(Col).HeaderCell.SortGlyphDirection = SortOrder.Ascending
        End Select

    End Sub

    ''' <summary>
    ''' RowIndex -1 is the header row; a click on a data row selects that product. A header click on
    ''' columns 1 to 5 moves the glyph from None to Ascending to Descending to None, sets CurTri
    ''' from the column Name, and reloads. After Descending, CurTri goes back to ASC, and the reload
    ''' redraws an ascending glyph. Afficher_CurTri only recognises nom, prix, prixdose and txremb;
    ''' other names fall back to column 1.
    ''' </summary>
    Private Sub DataGridMedList_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridMedList.CellClick

        If e.RowIndex <> -1 Then
            SelectionnerProduit()
        Else
            Select Case e.ColumnIndex
                Case 1, 2, 3, 4, 5
                    Select Case DataGridMedList.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection
                        Case SortOrder.None
                            DataGridMedList.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending
                            CurTri = DataGridMedList.Columns(e.ColumnIndex).Name & " ASC"
                        Case SortOrder.Ascending
                            DataGridMedList.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Descending
                            CurTri = DataGridMedList.Columns(e.ColumnIndex).Name & " DESC"
                        Case SortOrder.Descending
                            DataGridMedList.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.None
                            CurTri = DataGridMedList.Columns(e.ColumnIndex).Name & " ASC"
                    End Select
                    Charger_MedListDataSet(CurRechercheName, CurATCId, CurMoleculeId, CurTypeID)
            End Select
        End If

    End Sub
    Private Sub DataGridMedList_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridMedList.CellFormatting

    End Sub

    ''' <summary>
    ''' Escape sends focus back to the search box. Enter is suppressed so the grid does not move to
    ''' the next row before SelectionnerProduit reads CurrentRow.
    ''' </summary>
    Private Sub DataGridMedList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridMedList.KeyDown
        Dim My_Keys As Keys = e.KeyCode
        Select Case My_Keys
            Case Keys.Escape
                txMed.Select()
            Case Keys.Enter
                e.SuppressKeyPress = True
                If DataGridMedList.CurrentRow Is Nothing Then Exit Sub
                Dim ProdID As Integer
                ProdID = DataGridMedList(0, DataGridMedList.CurrentRow.Index).Value
                SelectionnerProduit()
        End Select
    End Sub

    ''' <summary>
    ''' This does the same work as SelectionnerProduit, but from a favourite's CIP. With Vidal
    ''' Expert the id is looked up from the CIP. With BCB, ProductID is 0, so the unit lookup is
    ''' skipped, UnitID becomes -1, LireInfos is not called, and NumCIP stays the favourite's CIP.
    ''' </summary>
    Public Sub SelectionnerFavoris(ByVal CIPFavoris As String, ByVal LIBELLEFavoris As String)
        Dim NumCIP As String = CIPFavoris
        Dim NoCIP13 As String = CIPFavoris
        Gbl_Module.NomProduit = LIBELLEFavoris

        Select Case Gbl_Module.LaBaseHAS
            Case Gbl_Module.BaseHAS.BaseVidalExpert
                Gbl_Module.ProductID = Gbl_Module.GblShLAP.GetProductId(CIPFavoris)
            Case Gbl_Module.BaseHAS.BaseBCB
                Gbl_Module.ProductID = 0
                Gbl_Module.BCBCIP13 = CIPFavoris
        End Select

        If Gbl_Module.ProductID > 0 Then
            Dim unites As String = Gbl_Module.GblShLAP.GetProductUnits(Gbl_Module.ProductID, False, Gbl_Module.BCBCIP13)
            Dim prods() As String
            Dim listeunites() As String

            Gbl_Module.RechercheDCI = False
            LinkNomduProduit.Text = Gbl_Module.NomProduit
            LireInfos()

            NumCIP = Gbl_Module.GblShLAP.GetProductCIP13(Gbl_Module.ProductID, Gbl_Module.BCBCIP13)

            listeunites = unites.Split(Chr(13))
            prods = listeunites(0).Split(";")
            If listeunites(0) <> "" Then        'Une Unité est connue
                Gbl_Module.FormeGalenique = prods(0)
                Try
                    Gbl_Module.UnitID = CInt(prods(1))
                Catch ex As Exception

                    Gbl_Module.UnitID = -1
                End Try
            Else                                'Sinon Unité déconnue
                Gbl_Module.UnitID = -1
                Gbl_Module.FormeGalenique = ""
            End If
        Else
            Gbl_Module.UnitID = -1
            Gbl_Module.FormeGalenique = ""
        End If

        ' The timing fields are reset to fixed-length zero strings (8, 3, 4, 8 characters), so no
        ' schedule carries over from the previous product.
        Gbl_Module.Quand = "00000000"
        Gbl_Module.Repas = "000"
        Gbl_Module.Duree = "0000"
        Gbl_Module.Semaine = "00000000"

        Gbl_Module.OrigineSelectionProduit = Gbl_Module.OrigineSelection.Origine_Recherche
        ' The menu Tag carries the CIP code chosen here to the product menu.
        ContextMenuProduit.Tag = NumCIP
        AfficherMenuProduit()
    End Sub
    Private Sub CbFavoris_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CbFavoris.SelectedIndexChanged
        Dim dta As DataTable
        Dim dr As DataRow
        Dim LIBELLEFAVORIS As String
        Dim CIPFAVORIS As String

        ' While Tag is "INIT", selection changes are ignored.
        If CbFavoris.Tag.ToString = "INIT" Then Exit Sub

        If (Not (CbFavoris.SelectedItem Is Nothing)) Then
            dta = CbFavoris.DataSource
            ' The row is taken by SelectedIndex, so the combo's item order must match the
            ' DataTable row order.
            dr = dta.Rows(CbFavoris.SelectedIndex)
            CIPFAVORIS = CStr(dr("CIP"))
            LIBELLEFAVORIS = CStr(dr("LIBELLE"))
            SelectionnerFavoris(CIPFAVORIS, LIBELLEFAVORIS)
        End If
    End Sub
    Public Sub SelectionnerProduit()
        Dim NumCIP As String
        Dim NoCIP13 As String
        NumCIP = ""
        NoCIP13 = ""

        If DataGridMedList.CurrentRow.Index = -1 Then Exit Sub

        'Récupération ID
        Gbl_Module.NomProduit = CStr(DataGridMedList("Nom", DataGridMedList.CurrentRow.Index).Value)

        ' With Vidal Expert the numeric "Id" goes into ProductID. With BCB, ProductID is 0 and
        ' "Id" is kept as the CIP string in BCBCIP13, with line feeds removed.
        Select Case Gbl_Module.LaBaseHAS
            Case Gbl_Module.BaseHAS.BaseVidalExpert
                Gbl_Module.ProductID = CInt(DataGridMedList("Id", DataGridMedList.CurrentRow.Index).Value)
            Case Gbl_Module.BaseHAS.BaseBCB
                Gbl_Module.ProductID = 0
                Gbl_Module.BCBCIP13 = CStr(DataGridMedList("Id", DataGridMedList.CurrentRow.Index).Value)
                Gbl_Module.BCBCIP13 = Replace(Gbl_Module.BCBCIP13, Chr(10), "")
        End Select

        ' Product units are fetched first; in DCI mode they are replaced by the DCI units below.
        Dim unites As String = Gbl_Module.GblShLAP.GetProductUnits(Gbl_Module.ProductID, False, Gbl_Module.BCBCIP13)
        Dim prods() As String
        Dim listeunites() As String

        ' A row is a DCI link only when the grid came from a DCI search and the base is Vidal
        ' Expert. NumCIP then becomes "DCI" plus the id, the prefix TotalRecall checks for. The
        ' galenic form set here is overwritten below whenever the units text is non-empty.
        If DataGridMedList.Tag = "DCI" And Gbl_Module.LaBaseHAS = Gbl_Module.BaseHAS.BaseVidalExpert Then     'C'est un lien DCI
            Gbl_Module.RechercheDCI = True
            unites = Gbl_Module.GblShLAP.GetDCIUnits(Gbl_Module.ProductID, False)
            Gbl_Module.FormeGalenique = Gbl_Module.GblShLAP.GetDCIGalenique(Gbl_Module.ProductID)
            NumCIP = "DCI" & Gbl_Module.ProductID.ToString
        Else                                                                                                'sinon c'est un lien PRODUIT
            Gbl_Module.RechercheDCI = False
            LinkNomduProduit.Text = Gbl_Module.NomProduit

            LireInfos()

            'Récupération Forme Galénique - Récupération Unite de prise (Pour Vidal Expert)
            NumCIP = Gbl_Module.GblShLAP.GetProductCIP13(Gbl_Module.ProductID, Gbl_Module.BCBCIP13)
        End If

        listeunites = unites.Split(Chr(13))
        prods = listeunites(0).Split(";")
        If listeunites(0) <> "" Then        'Une Unité est connue
            Gbl_Module.FormeGalenique = prods(0)
            Try
                Gbl_Module.UnitID = CInt(prods(1))
            Catch ex As Exception

                Gbl_Module.UnitID = -1
            End Try
        Else                                'Sinon Unité déconnue
            Gbl_Module.UnitID = -1
            Gbl_Module.FormeGalenique = ""
        End If

        Gbl_Module.Quand = "00000000"
        Gbl_Module.Repas = "000"
        Gbl_Module.Duree = "0000"
        Gbl_Module.Semaine = "00000000"

        Gbl_Module.OrigineSelectionProduit = Gbl_Module.OrigineSelection.Origine_Recherche
        ContextMenuProduit.Tag = NumCIP
        AfficherMenuProduit()
    End Sub
    ''' <summary>
    ''' An empty URL shows nothing. Otherwise a non-modal window with a docked browser opens at this
    ''' form's top-left corner, at the same height and half the width. Width / 2 is a Double rounded
    ''' on assignment: 1001 gives 500.
    ''' </summary>
    Public Sub AfficherMonographie()
        Dim Url As String = Gbl_Module.GblShLAP.GetProductMonographie(Gbl_Module.ProductID, Gbl_Module.BCBCIP13)
        Dim wb As WebBrowser
        Dim wf As Form

        If Url.Length = 0 Then Exit Sub

        wb = New WebBrowser
        wf = New Form
        wf.Controls.Add(wb)
        wb.Dock = System.Windows.Forms.DockStyle.Fill
        wb.Navigate(Url)
        If Gbl_Module.RechercheDCI Then
            wf.Text = Gbl_Module.NomProduit & " - [Monographie d'un produit du même groupe DCI]"
        Else
            wf.Text = Gbl_Module.NomProduit & " - [Monographie]"
        End If
        wf.Top = Me.Top
        wf.Left = Me.Left
        wf.Height = Me.Height
        wf.Width = Me.Width / 2
        wf.Show()

    End Sub
    ''' <summary>
    ''' MousePosition is in screen coordinates, which is what the menu's Show overload takes, so the
    ''' menu opens at the cursor.
    ''' </summary>
    Public Sub AfficherMenuProduit()
        'Afficher context menu produit
        ChargerMenuProduit()
        ContextMenuProduit.Show(MousePosition.X, MousePosition.Y)
    End Sub
    ''' <summary>
    ''' A new ProduitPosologie is created each time and kept in FPosologieProduit. Setting BValid's
    ''' DialogResult to OK lets that button close the modal dialog. After it closes, a selection
    ''' that came from a search on the TabPageRechercheSpecia tab returns focus to txMed with its
    ''' text selected, ready for the next search.
    ''' </summary>
    Public Sub NouvellePosologie()
        'Ouvrir fenetre Posologie Produit
        FPosologieProduit = New ProduitPosologie()
        FPosologieProduit.Text = Gbl_Module.NomProduit & " - Posologie du traitement"
        FPosologieProduit.LinkNomProduit.Text = Gbl_Module.NomProduit
        FPosologieProduit.BValid.DialogResult = DialogResult.OK
        FPosologieProduit.ShowDialog()
        'Si recherche par libellé alors on sélectionne le champ de recherche
        If Gbl_Module.OrigineSelectionProduit = Gbl_Module.OrigineSelection.Origine_Recherche Then
            If TabModeRecherche.SelectedTab Is TabPageRechercheSpecia Then
                txMed.Select()
                txMed.SelectAll()
            End If
        End If

    End Sub

End Class
