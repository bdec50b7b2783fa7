' Fills the prescription form's patient lists and lets the user renew ongoing treatments. These
' lists are the patient's pathologies, past prescriptions, favourites and ongoing treatments. The
' history and ongoing-treatment loaders read rows through Gbl_Module and resolve each product code
' to an id. A code starting with "DCI" carries the id itself; any other code is looked up with
' GblShLAP.GetProductId. Unresolved rows are dropped, and the rest go into an eleven-column
' DataTable whose column positions the grids and handlers rely on by index. BtRenouv_Click reads
' the ticked rows back, rebuilds their posology and appends PrescriptionItem objects to
' LesProduits, then refreshes the prescription view.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports Telerik.WinControls
Imports Telerik.WinControls.Enumerations
Imports Telerik.WinControls.UI

Partial Public Class RadVidalPrescrip
    Inherits Telerik.WinControls.UI.RadForm

#Region "Historique"
    ''' <summary>
    ''' Reloads the patient's pathologies into Gbl_Module.LesPathosDuPatient and binds that list to
    ''' the grid. It then overwrites the first cell of each row with a localized type label and a
    ''' one-letter Tag (A, P, C, T or E) chosen by ePathoType. A type outside these five cases keeps
    ''' its bound value.
    ''' </summary>
    Public Sub Charger_PathoList()
        'CHARGEMENT DE LA LISTE DES PATHOS
        Gbl_Module.Lire_LesPathosDuPatient() ' global module diverse

        ' Clearing the DataSource before rebinding makes the grid rebuild its rows from the
        ' freshly read list instead of keeping old ones.
        DataGridPathoList.DataSource = Nothing
        DataGridPathoList.Refresh()
        DataGridPathoList.DataSource = Gbl_Module.LesPathosDuPatient

        Dim cpt As Integer
        ' Grid row cpt matches list item cpt because the grid is bound straight to the list in the
        ' same order; an empty list skips the loop.
        For cpt = 0 To Gbl_Module.LesPathosDuPatient.Count - 1
            Select Case Gbl_Module.LesPathosDuPatient(cpt).pathotype
                Case ePathoType.allergie
                    DataGridPathoList.Item(0, cpt).Value = My.Resources.ResourceLAP.allergie 'Allergie
                    DataGridPathoList.Item(0, cpt).Tag = "A" 'Allergie
                Case ePathoType.pathologie
                    DataGridPathoList.Item(0, cpt).Value = My.Resources.ResourceLAP.patho 'Pathologie
                    DataGridPathoList.Item(0, cpt).Tag = "P" 'Pathologie
                Case ePathoType.chronique
                    DataGridPathoList.Item(0, cpt).Value = My.Resources.ResourceLAP.chronique 'Chronique
                    DataGridPathoList.Item(0, cpt).Tag = "C" 'Chronique
                Case ePathoType.textelibre
                    DataGridPathoList.Item(0, cpt).Value = My.Resources.ResourceLAP.texte 'Texte libre
                    DataGridPathoList.Item(0, cpt).Tag = "T" 'Texte libre
                Case ePathoType.etatphysio
                    DataGridPathoList.Item(0, cpt).Value = My.Resources.ResourceLAP.etat 'Etat physiologique
                    DataGridPathoList.Item(0, cpt).Tag = "E" 'Etat physiologique
            End Select
        Next cpt
        DataGridPathoList.DataSource = Gbl_Module.LesPathosDuPatient

        DataGridPathoList.Update()
        ' Columns 2 to 4 are hidden and the description column fills the grid width minus 20
        ' pixels.
        DataGridPathoList.Columns(2).Visible = False
        DataGridPathoList.Columns(3).Visible = False
        DataGridPathoList.Columns(4).Visible = False
        DataGridPathoList.Columns(1).Width = DataGridPathoList.Width - 20
        DataGridPathoList.Refresh()
    End Sub

    ''' <summary>
    ''' Runs MySQL through Lire_PRESCRIP_SQL and copies the usable rows into a new table for the
    ''' history grid. The result must have CIP13, POSOTEXTE, BULK, Compteur, ALD, INDICATION and MED
    ''' columns. DateP and CHRONIQUE are also read, but only when FromChronique is False.
    ''' </summary>
    Public Sub Charger_Historique(MySQL As String, FromChronique As Boolean)
        Dim NV_dt2 As DataTable
        Dim DTHisto As DataTable
        Dim IdProduit As String
        Dim Poso As String
        Dim BulkP As String
        Dim DateP As String
        Dim Chronique As String
        Dim NumCompteur As Long
        Dim ALD As Integer
        Dim Indication As String
        Dim CIP07 As String

        DTHisto = Gbl_Module.Lire_PRESCRIP_SQL(MySQL) 'HISTORIQUE DONNEES SQL

        NV_dt2 = New DataTable()
        ' The grid stays hidden while it is rebuilt and is shown again once its columns are set.
        DataGridHistoList.Visible = False
        ' Column order matters: Id 0, Nom 1, Posologie 2, BULK 3, Date 4, select 5, and so on up
        ' to ALD 10, and the hiding code below uses these indices.
        NV_dt2.Columns.Add("Id")
        NV_dt2.Columns.Add("Nom")
        NV_dt2.Columns.Add("Posologie")
        NV_dt2.Columns.Add("BULK")
        NV_dt2.Columns.Add("Date")
        NV_dt2.Columns.Add("select")
        NV_dt2.Columns.Add("compteur")
        NV_dt2.Columns.Add("CIP13")
        NV_dt2.Columns.Add("CHRONIQUE")
        NV_dt2.Columns.Add("INDICATION")
        NV_dt2.Columns.Add("ALD")

        For Each SomeRow In DTHisto.Rows

            CIP07 = SomeRow("CIP13").ToString
            ' IdProduit is a String, so -1 and the resolved ids are stored as text and the
            ' comparison below converts them back to numbers under Option Strict Off.
            IdProduit = -1

            ' For example "DCI123" gives Mid from position 4 = "123", so id 123; a non-numeric
            ' suffix makes CInt throw.
            If Strings.Left(CIP07, 3) = "DCI" Then
                IdProduit = CInt(Strings.Mid(CIP07, 4))
            Else
                IdProduit = Gbl_Module.GblShLAP.GetProductId(CIP07)
            End If
            ' Rows whose code resolves to -1 are skipped without notice.
            If IdProduit <> -1 Then
                Poso = SomeRow("POSOTEXTE").ToString
                BulkP = SomeRow("BULK").ToString
                DateP = ""
                Chronique = ""
                ' Rows from the chronic source get no date and are all flagged "1"; other rows
                ' keep the first 10 characters of DateP's text.
                If FromChronique = False Then
                    DateP = Strings.Left(SomeRow("DateP").ToString, 10)
                    Chronique = Strings.LCase(SomeRow("CHRONIQUE").ToString)
                Else
                    Chronique = "1"
                End If
                ' Boolean text is normalized: "false" becomes "0", "true" becomes "1", and any
                ' other value, such as an existing "1", passes unchanged.
                Select Case Chronique
                    Case "false"
                        Chronique = "0"
                    Case "true"
                        Chronique = "1"
                End Select
                NumCompteur = SomeRow("Compteur")

                ' Math.Abs turns CInt(True), which is -1 in VB, into 1, so ALD is always 0 or 1
                ' for boolean data.
                ALD = Math.Abs(CInt(SomeRow("ALD")))
                Indication = SomeRow("INDICATION").ToString
                ' The select column starts False so no history row is pre-ticked.
                NV_dt2.Rows.Add(IdProduit, SomeRow("MED").ToString, Poso, BulkP, DateP, False, NumCompteur, CIP07, Chronique, Indication, ALD)
            End If
        Next

        DataGridHistoList.Columns.Clear()

        DataGridHistoList.DataSource = NV_dt2

        DataGridHistoList.RowHeadersVisible = False

        ' The name column takes the grid width minus 140 pixels and the date column 80.
        DataGridHistoList.Columns(1).Width = DataGridHistoList.Width - 140
        DataGridHistoList.Columns(4).Width = 80

        DataGridHistoList.Columns(0).Visible = False
        DataGridHistoList.Columns(2).Visible = False
        DataGridHistoList.Columns(3).Visible = False
        DataGridHistoList.Columns(5).Visible = False
        DataGridHistoList.Columns(6).Visible = False
        DataGridHistoList.Columns(7).Visible = False
        DataGridHistoList.Columns(8).Visible = False
        DataGridHistoList.Columns(9).Visible = False
        DataGridHistoList.Columns(10).Visible = False

        ' For the chronic list the date column is hidden, so the name column widens to the grid
        ' width minus 60.
        If FromChronique = True Then
            DataGridHistoList.Columns(1).Width = DataGridHistoList.Width - 60
            DataGridHistoList.Columns(4).Visible = False
        End If

        DataGridHistoList.Visible = True
        DataGridHistoList.Refresh()
        DataGridHistoList.SelectAll()
        NV_dt2.Dispose()
        GC.WaitForPendingFinalizers()
        GC.Collect()
    End Sub
#End Region

#Region "Favoris"
    ''' <summary>
    ''' Tag is "INIT" only while the favourites are bound and is cleared afterwards. Any handler
    ''' that tests Tag can therefore ignore selection changes caused by the load. Clearing
    ''' SelectedItem leaves no favourite preselected.
    ''' </summary>
    Public Sub Charger_Favoris()
        Dim DTFav As DataTable
        DTFav = Gbl_Module.Liste_Favoris()

        CbFavoris.Tag = "INIT"

        CbFavoris.DataSource = DTFav
        CbFavoris.DisplayMember = "Libelle"
        CbFavoris.Refresh()

        CbFavoris.SelectedItem = Nothing
        CbFavoris.Tag = ""
        CbFavoris.Visible = True
    End Sub

    ''' <summary>
    ''' Returns True when a row of Dt has exactly the same CIP13 and Posologie text. An empty table
    ''' returns False, the function's default value.
    ''' </summary>
    Public Function Trt_DejaPresent(CIP13 As String, Poso As String, Dt As DataTable) As Boolean
        For Each ROW As DataRow In Dt.Rows
            Trt_DejaPresent = False
            If ROW("CIP13").ToString = CIP13 And ROW("Posologie").ToString = Poso Then
                Trt_DejaPresent = True
                Exit For
            End If
        Next
        Return Trt_DejaPresent
    End Function


    ''' <summary>
    ''' Merges chronic orders from Lire_ORDOCHRONIQUE with the treatments in progress on date
    ''' DT1.Value, filtered by LibIndication ("*" or "" keeps all). Chronic rows are loaded first,
    ''' so an ongoing treatment with the same code and posology is skipped. Rows with CIP13 "?" are
    ''' kept even without a product id and are never deduplicated.
    ''' </summary>
    Public Sub Charger_TrtEnCours(LibIndication As String)
        Dim DTOrdoChronique As DataTable
        Dim DTTrtEnCours As DataTable
        Dim DT As DataTable

        DTOrdoChronique = Gbl_Module.Lire_ORDOCHRONIQUE()
        DTTrtEnCours = Gbl_Module.Lire_PRESCRIP_EnCours(DT1.Value)

        Dim ListCIP13 As String = ""
        Dim ListCIP13Ord As String = ""
        Dim DGVComboBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
        DT = New DataTable()
        Dim Appliquable As Boolean
        Dim ProductID As Integer
        Dim Poso As String
        Dim Indication As String

        Dim DATEF As String
        Dim BULK As String
        Dim DCINom As String
        Dim Chronique As String
        Dim NumCompteur As Long
        Dim CIP13 As String
        Dim ALD As Integer
        Dim Indication2 As String

        ' The indication combo is rebuilt with "*" as its first entry. Tag stays "INIT" during the
        ' fill and becomes "OK" at the end.
        With CbIndication
            .Tag = "INIT"
            .Items.Clear()
            .Items.Add("*")
        End With
        Dim ListIndication As String = ""
        If LibIndication = "*" Then LibIndication = ""
        DT.Columns.Add("Id")
        DT.Columns.Add("Nom")
        DT.Columns.Add("Posologie")
        DT.Columns.Add("BULK")
        DT.Columns.Add("Date Fin")
        DT.Columns.Add("select")
        DT.Columns.Add("compteur")
        DT.Columns.Add("CIP13")
        DT.Columns.Add("CHRONIQUE")
        DT.Columns.Add("INDICATION")
        DT.Columns.Add("ALD")

        For Each SomeRow In DTOrdoChronique.Rows
            CIP13 = SomeRow("CIP13").ToString
            Poso = SomeRow("POSOTEXTE").ToString

            ProductID = -1

            If Strings.Left(CIP13, 3) = "DCI" Then
                ProductID = CInt(Strings.Mid(CIP13, 4))
            Else
                ProductID = Gbl_Module.GblShLAP.GetProductId(CIP13)
            End If
            ' Accepts resolved products, plus the "?" placeholder, whose id stays -1.
            If ProductID <> -1 Or (ProductID = -1 And CIP13 = "?") Then

                Indication = SomeRow("INDICATION").ToString
                ' With LibIndication "HTA" only rows whose INDICATION is exactly "HTA" pass; an
                ' empty filter passes every row.
                Appliquable = (LibIndication = "") Or (LibIndication = Indication)
                Appliquable = Appliquable And ((CIP13 = "?") Or (Not Trt_DejaPresent(CIP13, Poso, DT)))

                If Appliquable Then ' on ne peut l'avoir que par la pathologie
                    Appliquable = Appliquable And ((CIP13 = "?") Or (InStr(ListCIP13, "," & CIP13 & ",") = 0))

                    'Il convient de charger la liste des INDICATIONS
                    If InStr(ListIndication, "~" & Indication & "~") = 0 Then
                        ' ListIndication wraps each indication in ~, so testing for "~HTA~" stops
                        ' "HTA" being added twice while still allowing a longer name that contains
                        ' it.
                        ListIndication = ListIndication + "~" + Indication + "~"
                        CbIndication.Items.Add(Indication)
                        ' When a filter is active, the indication just added is selected in the
                        ' combo.
                        If LibIndication <> "" Then CbIndication.SelectedIndex = CbIndication.Items.Count - 1
                    End If

                    DCINom = SomeRow("MED").ToString

                    BULK = SomeRow("BULK").ToString
                    ' Chronic orders show "CHRONIQUE" in the Date Fin column instead of an end
                    ' date.
                    DATEF = "CHRONIQUE"
                    NumCompteur = SomeRow("Compteur")
                    Chronique = "1"

                    Indication2 = SomeRow("INDICATION").ToString

                    ALD = Math.Abs(CInt(SomeRow("ALD")))
                    DT.Rows.Add(ProductID, DCINom, Poso, BULK, DATEF, False, NumCompteur, CIP13, Chronique, Indication2, ALD)

                End If
            End If
        Next SomeRow
        ' The second pass deduplicates against DT, which already holds the chronic rows and the
        ' ongoing rows added so far.
        For Each SomeRow In DTTrtEnCours.Rows
            CIP13 = SomeRow("CIP13").ToString
            Poso = SomeRow("POSOTEXTE").ToString
            Indication = SomeRow("INDICATION").ToString
            ProductID = -1
            Appliquable = (CIP13 = "?") Or (Not Trt_DejaPresent(CIP13, Poso, DT))

            Appliquable = Appliquable And ((LibIndication = "") Or (LibIndication = Indication))
            If Appliquable Then
                If Strings.Left(CIP13, 3) = "DCI" Then
                    ProductID = CInt(Strings.Mid(CIP13, 4))
                Else
                    ProductID = Gbl_Module.GblShLAP.GetProductId(CIP13)
                End If
                If (ProductID <> -1) Or (ProductID = -1 And CIP13 = "?") Then
                    If CIP13 <> "?" Then
                        ListCIP13Ord = ListCIP13Ord + "," + CIP13 + ","
                    End If

                    If InStr(ListIndication, "~" & Indication & "~") = 0 Then
                        ListIndication = ListIndication + "~" + Indication + "~"
                        CbIndication.Items.Add(Indication)
                        If LibIndication <> "" Then CbIndication.SelectedIndex = CbIndication.Items.Count - 1
                    End If

                    DCINom = SomeRow("MED").ToString
                    BULK = SomeRow("BULK").ToString
                    ' The end date keeps the first 10 characters of DateF's text, unless the row
                    ' is chronic.
                    DATEF = Strings.Left(SomeRow("DateF").ToString, 10)

                    NumCompteur = SomeRow("Compteur")

                    Chronique = Strings.LCase(SomeRow("CHRONIQUE").ToString)
                    Select Case Chronique
                        Case "false"
                            Chronique = "0"
                        Case "true"
                            Chronique = "1"
                    End Select
                    ' An ongoing treatment flagged chronic is also shown as "CHRONIQUE" rather
                    ' than by its end date.
                    If Chronique = "1" Then
                        DATEF = "CHRONIQUE"
                    End If

                    Indication2 = SomeRow("INDICATION").ToString
                    ALD = Math.Abs(CInt(SomeRow("ALD")))
                    DT.Rows.Add(ProductID, DCINom, Poso, BULK, DATEF, False, NumCompteur, CIP13, Chronique, Indication2, ALD)
                End If
            End If
        Next SomeRow

        DTTrtEnCours.Dispose()
        DTOrdoChronique.Dispose()
        DTTrtEnCours = Nothing
        DTOrdoChronique = Nothing

        DataGridEnCours.Columns.Clear()

        DataGridEnCours.DataSource = DT

        ' The checkbox column is bound to "select" and appended after the eleven data columns, so
        ' it sits at index 11, which CellContentClick watches. The width "50" is converted from
        ' text under Option Strict Off.
        DGVComboBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        DGVComboBoxColumn.HeaderText = "Sél"
        DGVComboBoxColumn.DataPropertyName = "select"
        DGVComboBoxColumn.Width = "50"


        DataGridEnCours.Columns.Add(DGVComboBoxColumn)

        DataGridEnCours.RowHeadersVisible = False
        DataGridEnCours.Columns(1).Width = DataGridEnCours.Width - 140
        DataGridEnCours.Columns(4).Width = 80
        DataGridEnCours.Columns(0).Visible = False
        DataGridEnCours.Columns(2).Visible = False
        DataGridEnCours.Columns(3).Visible = False

        DataGridEnCours.Columns(5).Visible = False
        DataGridEnCours.Columns(6).Visible = False
        DataGridEnCours.Columns(7).Visible = False
        DataGridEnCours.Columns(8).Visible = False
        DataGridEnCours.Columns(9).Visible = False
        DataGridEnCours.Columns(10).Visible = False
        DataGridEnCours.Refresh()
        ' When no indication was found, only "*" exists and it is selected.
        If CbIndication.Items.Count = 1 Then
            With CbIndication
                .SelectedIndex = 0
            End With
        End If
        CbIndication.Tag = "OK"

        DT.Dispose()
        GC.WaitForPendingFinalizers()
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Ticks the hidden select cell (column 5) of every row, which BtRenouv_Click reads; SelectAll
    ''' also highlights the rows.
    ''' </summary>
    Private Sub BtSel_Click(sender As Object, e As EventArgs) Handles BtSel.Click
        Dim cpt As Integer
        For cpt = 0 To DataGridEnCours.Rows.Count - 1
            DataGridEnCours.Item(5, cpt).Value = True
        Next
        DataGridEnCours.SelectAll()
    End Sub

    ''' <summary>
    ''' Clears the select cell of every row, so BtRenouv_Click will find nothing to renew.
    ''' </summary>
    Private Sub BtNoSel_Click(sender As Object, e As EventArgs) Handles BtNoSel.Click
        Dim cpt As Integer
        For cpt = 0 To DataGridEnCours.Rows.Count - 1
            DataGridEnCours.Item(5, cpt).Value = False
        Next
        DataGridEnCours.SelectAll()
    End Sub


    ''' <summary>
    ''' A click on the visible checkbox column (index 11) flips the hidden select cell at column 5.
    ''' Any exception, such as one from a header click with RowIndex -1, is ignored.
    ''' </summary>
    Private Sub DataGridEnCours_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridEnCours.CellContentClick
        Dim IndexCol As Integer
        Dim IndexRow As Integer
        Try
            IndexRow = e.RowIndex
            IndexCol = e.ColumnIndex

            If IndexCol = 11 Then
                If DataGridEnCours.Item(5, IndexRow).Value Then
                    DataGridEnCours.Item(5, IndexRow).Value = False
                Else
                    DataGridEnCours.Item(5, IndexRow).Value = True
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Shows the full posology text as the tooltip; the header row (-1) gets none.
    ''' </summary>
    Private Sub DataGridEnCours_CellToolTipTextNeeded(ByVal sender As Object, ByVal e As DataGridViewCellToolTipTextNeededEventArgs) Handles DataGridEnCours.CellToolTipTextNeeded
        If (e.RowIndex > -1) Then
            Dim dr As DataGridViewRow = DataGridEnCours.Rows(e.RowIndex)
            e.ToolTipText = dr.Cells("Posologie").Value.ToString
        End If
    End Sub


    ''' <summary>
    ''' Renews each ticked ongoing treatment into LesProduits, rebuilding its units, timing icons,
    ''' dose and end date.
    ''' </summary>
    Private Sub BtRenouv_Click(sender As Object, e As EventArgs) Handles BtRenouv.Click
        Dim IndexRow As Integer
        Dim QteSel As Integer = 0
        For IndexRow = 0 To DataGridEnCours.Rows.Count - 1

            ' Only rows whose select cell converts to True are renewed; QteSel counts them for the
            ' final check.
            If CBool(DataGridEnCours.Item(5, IndexRow).Value) Then
                'Reconstituer la ligne de posologie du produit sélectionné
                Dim LeTag As String
                Dim Ald As Integer
                Dim CIP13 As String
                Dim OrigineBulk As String
                Dim ItemTime As String
                Dim DTFin As DateTime

                Dim iii As Single
                Dim LesUnites As String
                Dim POSO() As String
                Dim POSOALD() As String
                Dim ItemTimeDecomp() As String
                Dim PosoTexte As String
                Dim Chronique As Integer
                Dim ChroniqueId As String

                Dim posoDecomp() As String

                LeTag = "P"
                QteSel = QteSel + 1

                CIP13 = DataGridEnCours.Item("CIP13", IndexRow).Value

                ItemTime = ""

                Ald = DataGridEnCours.Item("ALD", IndexRow).Value

                ProductID = DataGridEnCours.Item("Id", IndexRow).Value
                NomProduit = DataGridEnCours.Item("Nom", IndexRow).Value

                ' DCI rows take their units from GetDCIUnits, the fixed timing ";0;0;;;" and tag
                ' "D". Product rows take their units and icons from GblShLAP and tag "P".
                If Strings.Left(CIP13, 3) = "DCI" Then
                    LesUnites = Gbl_Module.GblShLAP.GetDCIUnits(ProductID, False) 'No Perfusion
                    ItemTime = ";0;0;;;"
                    LeTag = "D"
                Else
                    LesUnites = Gbl_Module.GblShLAP.GetProductUnits(ProductID, False, CIP13) 'No Perfusion
                    ItemTime = Gbl_Module.GblShLAP.GetProductIDIcons(ProductID, CIP13)
                    LeTag = "P"
                End If
                ' The units text has one entry per CR-separated line. The first line split on ";"
                ' gives the form at 0 and the unit id at 1, so "X;12" gives FormeGalenique "X" and
                ' UnitID 12.
                POSOALD = LesUnites.Split(Chr(13))
                ' ItemTime must split into at least six parts, because parts 0 to 5 are read when
                ' the item is built; ";0;0;;;" gives exactly six.
                ItemTimeDecomp = ItemTime.Split(";"c)

                POSO = POSOALD(0).Split(";"c) ' Voir si (0) a changé

                iii = CSng(0)

                ' An empty first units line or a non-numeric unit id leaves UnitID at -1.
                If POSOALD(0) = "" Then
                    UnitID = -1
                    FormeGalenique = ""
                Else
                    FormeGalenique = POSO(0)
                    Try
                        UnitID = CInt(POSO(1))
                    Catch ex As Exception
                        UnitID = -1
                    End Try
                End If
                OrigineBulk = DataGridEnCours.Item("BULK", IndexRow).Value

                PosoTexte = DataGridEnCours.Item("Posologie", IndexRow).Value

                ' With no stored BULK, the posology dialog opens on zeroed Quand, Repas and Duree
                ' patterns. On OK the dialog adds the line itself and the loop moves on. Any other
                ' result leaves the whole sub, skipping later rows and the final refresh.
                If OrigineBulk = "" Then    'Default value
                    Quand = "00000000"
                    Repas = "000"
                    Duree = "0000"
                    OrigineSelectionProduit = OrigineSelection.Origine_Encours
                    LinkNomduProduit.Text = Gbl_Module.NomProduit
                    LireInfos()
                    FPosologieProduit = New ProduitPosologie()
                    FPosologieProduit.LinkNomProduit.Text = NomProduit
                    ' A palette location of (0,0) means no remembered position, so the dialog is
                    ' centered.
                    If PalettePosologieLocation.X = 0 And PalettePosologieLocation.Y = 0 Then
                        FPosologieProduit.StartPosition = FormStartPosition.CenterScreen
                    Else
                        FPosologieProduit.StartPosition = FormStartPosition.Manual
                        FPosologieProduit.Location = PalettePosologieLocation
                    End If
                    FPosologieProduit.CheckALD.Checked = Ald = 1

                    FPosologieProduit.BValid.DialogResult = System.Windows.Forms.DialogResult.OK
                    Dim ResultatPoso As System.Windows.Forms.DialogResult = FPosologieProduit.ShowDialog()
                    FPosologieProduit.Dispose()
                    If ResultatPoso <> System.Windows.Forms.DialogResult.OK Then
                        Exit Sub
                    End If
                    ' Valid has added the line with the posology just built.
                    Continue For
                Else
                    ' Appending six ";" ensures indices 0 to 5 exist. For example "2;1;0;7" gives
                    ' dose "2", Quand "1", Repas "0", Duree "7", UnitDosage "" and InfoPerso "".
                    posoDecomp = (OrigineBulk + ";;;;;;").Split(";"c)    'To avoid errors messages later
                    Quand = posoDecomp(1)
                    Repas = posoDecomp(2)
                    Duree = posoDecomp(3)
                    UnitDosage = posoDecomp(4)
                    InfoPerso = posoDecomp(5)
                    ' A BULK containing "~" goes whole to CalculDoseJFull. Otherwise the first
                    ' field goes to CalculDoseJ and is scaled by InfoPerso after its first
                    ' character, so "x2" doubles it.
                    If InStr(OrigineBulk, "~") <> 0 Then
                        iii = CalculDoseJFull(OrigineBulk)
                    Else
                        iii = CalculDoseJ(posoDecomp(0))
                        If InfoPerso <> "" Then iii = iii * CDbl(Mid(InfoPerso, 2)) 'Scale factor modulation
                    End If
                End If

                ' The end date is derived from Duree counted from the prescription date DT1.Value.
                DTFin = CalculFinTraitement(Duree, DT1.Value)
                Dim DejaRemis As String = Gbl_Module.GblShLAP.GetProductFoodInteractions(ProductID, False, CIP13)
                Dim Vidal3 As String
                Vidal3 = "0"
                ' Vidal3 is "1" when the product returns any food-interaction text, otherwise "0".
                If DejaRemis <> "" Then Vidal3 = "1"
                Chronique = DataGridEnCours.Item("CHRONIQUE", IndexRow).Value
                ChroniqueId = DataGridEnCours.Item("INDICATION", IndexRow).Value

                LesProduits.Add(New PrescriptionItem(NomProduit, PosoTexte, ItemTimeDecomp(0), ItemTimeDecomp(1), ItemTimeDecomp(2), ItemTimeDecomp(3), ItemTimeDecomp(4), ItemTimeDecomp(5), ChroniqueId, ProductID, 0, UnitID, iii, OrigineBulk, DTFin, LeTag, Vidal3, Chronique, UnitDosage, Ald, CIP13))
            End If
        Next
        ' With nothing ticked the user is told to select products first. Otherwise the view is
        ' rebound to LesProduits and the updated list is checked by Verifier_OrdoEnCours.
        If QteSel = 0 Then
            MsgBox("Il convient de sélectionner les produits à renouveler au préalable !", MsgBoxStyle.Information, "Information")
        Else
            PrescripView1.MedListBox.ItemsSource = LesProduits
            Verifier_OrdoEnCours(LesProduits, False)
        End If
    End Sub
#End Region
End Class
