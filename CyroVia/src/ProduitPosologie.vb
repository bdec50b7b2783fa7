' Builds a French posology sentence for one product from compact codes kept in shared variables
' (Quand, Repas, Semaine, Duree) and from the chosen dose. It then checks the daily dose and the
' treatment length against the drug base and shows the alerts. Each button handler edits one code
' string and calls FabriquePosologie, which rewrites only the current step of txPosologie.
' Button21 stores the finished step in txPosologie.Tag as a BULK record and starts a new step
' after a "<puis>" line. Saved posologies are read, applied, inserted and deleted in MEDICAMENT,
' and ValiderPosologie hands the result to the screen chosen by OrigineSelectionProduit.
Imports System.Data.OleDb
Imports System.Windows.Forms


Partial Public Class ProduitPosologie
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moment labels read from the BQuand buttons' Tags; entry i names place i of Quand.
    ''' </summary>
    Dim BQuand() As String
    ''' <summary>
    ''' Meal labels; entry i names place i of Repas.
    ''' </summary>
    Dim BRepas() As String
    ''' <summary>
    ''' Duration labels; entries 1 to 4 match the four places of Duree, which
    ''' Alerte_Duree_Traitement weights as days, weeks, months and years.
    ''' </summary>
    Dim BDuree() As String
    ''' <summary>
    ''' Week labels; entries 1 to 7 match the day places of Semaine, and entry 8 matches its count
    ''' place.
    ''' </summary>
    Dim BSemaine() As String
    ''' <summary>
    ''' Number taken from the last character of the dose button's name; RemettreDose puts it back to
    ''' 4, matching Opt4.
    ''' </summary>
    Dim CurNb As Integer
    ' True once FabriquePosologie has run, so the codes in Quand, Repas and Duree describe the text.
    Dim Construite As Boolean

    Friend WithEvents GroupDosage As System.Windows.Forms.GroupBox
    Friend WithEvents NumericUpDosage As System.Windows.Forms.NumericUpDown
    Friend WithEvents CbDosage As System.Windows.Forms.ComboBox
    Friend WithEvents RadioPosoLibre As System.Windows.Forms.RadioButton
    Friend WithEvents CbComprime As System.Windows.Forms.ComboBox
    Friend WithEvents PanelLibre As System.Windows.Forms.Panel
    Friend WithEvents txPosologie As System.Windows.Forms.TextBox
    Friend WithEvents NumericUpDosageLibre As System.Windows.Forms.NumericUpDown
    Friend WithEvents CbDosageLibre As System.Windows.Forms.ComboBox
    Friend WithEvents CbVoie As System.Windows.Forms.ComboBox


    ''' <summary>
    ''' Rebuilds the current step's text from the codes and controls, keeps any earlier steps, then
    ''' recomputes both alerts. The eighth place of Quand goes through CSng unless it is "H", so it
    ''' must be "H" or a number. Duree must be "J" followed by a number, or hexadecimal digits.
    ''' </summary>
    Public Sub FabriquePosologie()
        Construite = True

        Dim debPuis As String
        Dim dosekj As Single

        Dim laFormeGal As String

        laFormeGal = FormeGalenique
        ' The form name follows the dose: it comes from the free list CbComprime when
        ' RadioPosoLibre is checked, else from the product's FormeGalenique. The route is added in
        ' brackets when a route is shown and chosen.
        If RadioPosoLibre.Checked Then
            laFormeGal = CbComprime.Text
        Else
            laFormeGal = FormeGalenique
        End If

        If CbVoie.Visible And Not CbVoie.SelectedItem Is Nothing Then
            laFormeGal = laFormeGal & " (" & CbVoie.SelectedItem.ToString & ")"
        End If

        Dim laPosoRepas As String = ""
        Dim laPosoSemaine As String = ""
        Dim laPosoQuand As String = ""
        Dim laPosoDuree As String = ""
        Dim lePlu As String = ""
        Dim lesOptionsS As String = ""
        Dim posodeb As String
        Dim posofin As String
        Dim indexPuis As Integer

        ' With Qte at zero, the amount comes from the dose buttons, whose text Nombre_Click keeps
        ' in Opt4.Tag. A fraction such as "1/2" stays singular; a whole amount above 1 makes the
        ' form plural.
        If Val(Qte.Text) = 0 Then         ' le "<Toujours>" est sélectionné ex: "1 comprimé"
            posodeb = Opt4.Tag & " " & laFormeGal ' posologie de début pr la m^même prise ex "1 comprimé 4 fois par jour"
            If InStr(Opt4.Tag.ToString, "/") = 0 Then ' pas de frac ex:1/2
                If Val(Opt4.Tag) > 1 Then
                    ' Spoon and injection words take their own "s". A form already holding
                    ' "(injection" gets the "s" before its first bracket, e.g. "2 ampoule
                    ' (injection" becomes "2 ampoules (injection". Any other form takes a final
                    ' "s", and a resulting " mls" goes back to " ml", e.g. "3 ml".
                    If InStr(posodeb, "cuillère") <> 0 Then
                        posodeb = Replace(posodeb, "cuillère", "cuillères")
                    ElseIf InStr(posodeb, "injection") <> 0 Then
                        If InStr(posodeb, "(injection") = 0 Then
                            posodeb = Replace(posodeb, "injection", "injections")
                        Else
                            posodeb = Replace(posodeb, " (", "s (", 1, 1)
                            posodeb = Replace(posodeb, " mls", " ml")
                        End If
                    Else
                        posodeb = posodeb & "s"
                        posodeb = Replace(posodeb, " mls", " ml")
                    End If
                End If
            End If
        Else        'chiffre avec Un comprimé pendant 3 jours
            ' A typed amount wins and is copied into Opt4.Tag, so the dose checks and EtapeBulk
            ' use it, e.g. 3 with "comprimé" gives "3 comprimés".
            Opt4.Tag = Qte.Value.ToString
            posodeb = Qte.Value.ToString & " " & laFormeGal
            If Val(Qte.Text) > 1 Then
                If InStr(posodeb, "cuillère") <> 0 Then
                    posodeb = Replace(posodeb, "cuillère", "cuillères")
                ElseIf InStr(posodeb, "unité ") <> 0 Then
                    posodeb = Replace(posodeb, "unité", "unités")
                ElseIf InStr(posodeb, "injection") <> 0 Then
                    If InStr(posodeb, "(injection") = 0 Then
                        posodeb = Replace(posodeb, "injection", "injections")
                    Else
                        posodeb = Replace(posodeb, " (", "s (", 1, 1)
                        posodeb = Replace(posodeb, " mls", " ml")
                    End If
                Else
                    posodeb = posodeb & "s"
                    posodeb = Replace(posodeb, " mls", " ml")
                End If
            End If
        End If


        ' A shown dosage group replaces the whole dose text with the strength and its unit, e.g.
        ' 500 and "mg" give "500 mg". It also sets UnitDosage, which EtapeBulk stores and
        ' ValiderPosologie copies into the item. Without the group, UnitDosage is emptied.
        If GroupDosage.Visible Then
            posodeb = NumericUpDosage.Value.ToString & " " & CbDosage.SelectedItem.ToString
            If CbVoie.Visible And Not CbVoie.SelectedItem Is Nothing Then
                posodeb = posodeb & " (" & CbVoie.SelectedItem.ToString & ")"
            End If
            If NumericUpDosage.Value > 1 AndAlso InStr(posodeb, "cuillère") <> 0 Then
                posodeb = Replace(posodeb, "cuillère", "cuillères")
            End If
            If NumericUpDosage.Value > 1 AndAlso InStr(posodeb, "unité ") <> 0 Then
                posodeb = Replace(posodeb, "unité", "unités")
            End If
            posodeb = Replace(posodeb, " mls", " ml")
            UnitDosage = CbDosage.SelectedItem.ToString
        Else
            UnitDosage = ""
        End If


        ' In the free panel, the enabled free dosage list's unit overrides the unit set above.
        If PanelLibre.Visible = True Then
            If CbDosageLibre.Enabled = True Then
                UnitDosage = CbDosageLibre.SelectedItem.ToString
            End If

        End If

        Dim i As Integer
        Dim j As Integer

        'Calcul du Quand 
        'Le Quand de la base comporte des 0 et des 1 placés dans un ordre particulier
        'on veut afficher les libellés de l'opri (ds le tableau Bquant) correspondants


        For i = 1 To 7
            ' Places 1 to 6 are moments, each adding its label. Place 7 holds a per-day count set
            ' by BQuand7. When the count comes first, 1 uses the label and a larger count reads
            ' e.g. "3 fois par jour". After other moments, only its label is added.
            If Mid(Quand, i, 1) <> "0" Then
                If laPosoQuand = "" Then
                    If i = 7 Then
                        j = CInt(Mid(Quand, 7, 1))
                        If j = 1 Then
                            laPosoQuand = BQuand(i)
                        Else
                            laPosoQuand = j.ToString & " fois par jour"

                        End If
                    Else

                        laPosoQuand = BQuand(i)
                    End If

                Else
                    laPosoQuand = laPosoQuand & ", " & BQuand(i)
                End If
            End If
        Next


        Dim tempquand As String
        ' The eighth place is "H" or a number n of intakes per day. A number above zero replaces
        ' the moments by an interval of 24/n hours, e.g. "3" gives "toutes les 8 heures" and "1"
        ' gives "toutes les heures"; "0" keeps the moments.
        tempquand = Mid(Quand, 8)

        If tempquand = "H" Then
            ' With "H", the interval is read from NumericUpDownHeure at each rebuild and is not
            ' stored in Quand, so a saved BULK keeps only "H".
            laPosoQuand = "toutes les " & NumericUpDownHeure.Value.ToString & " heures"
        ElseIf CSng(tempquand) > 0 Then
            dosekj = CSng(24 / CDbl(tempquand))
            laPosoQuand = "toutes les " & dosekj.ToString & " heures"
            If CDbl(tempquand) = 1 Then
                laPosoQuand = "toutes les heures"
            End If
        End If


        ' Each "1" in Repas adds its meal label, joined to the others by commas.
        For i = 1 To Len(Repas)
            If Mid(Repas, i, 1) = "1" Then
                If laPosoRepas = "" Then
                    laPosoRepas = BRepas(i)
                Else
                    laPosoRepas = laPosoRepas & ", " & BRepas(i)
                End If
            End If
        Next


        ' Places 1 to 7 are days. Place 8 holds a weekly count from BSemaine8 or "U" from
        ' BSemaine9. A count of 1 uses BSemaine(8) and a larger one reads e.g. "2 fois par
        ' semaine"; "U" reads "une fois par semaine ce jour".
        For i = 1 To Len(Semaine)
            If Mid(Semaine, i, 1) <> "0" Then
                If laPosoSemaine = "" Then
                    If i = 8 Then
                        If Microsoft.VisualBasic.Right(Semaine, 1) = "U" Then
                            laPosoSemaine = "une fois par semaine ce jour"
                        Else
                            j = CInt(Microsoft.VisualBasic.Right(Semaine, 1))

                            If j = 1 Then
                                laPosoSemaine = BSemaine(i)
                            Else
                                laPosoSemaine = j.ToString & " fois par semaine"
                            End If
                        End If
                    Else
                        laPosoSemaine = BSemaine(i)
                    End If

                Else
                    laPosoSemaine = laPosoSemaine & ", " & BSemaine(i)
                End If
            End If
        Next


        ' Duree is either "J" and a day count from FrmNbJour, e.g. "J10" gives "pendant 10 jours",
        ' or four hexadecimal digits counting days, weeks, months and years.
        If Microsoft.VisualBasic.Left(Duree, 1) = "J" Then
            laPosoDuree = "pendant " & Trim(CInt(Mid(Duree, 2)).ToString) & " jours"
        Else
            ' Each non-zero digit adds a part. Above 1, the weeks, months and years digits use a
            ' set word with the number, e.g. "0200" gives "pendant 2 semaines". A count of 1, or
            ' any days digit, uses the BDuree label instead, and a label holding "jours" is used
            ' without the number.
            For i = 1 To Len(Duree)

                If Val("&h" & Mid(Duree, i, 1)) > 0 Then

                    If Val("&h" & Mid(Duree, i, 1)) > 1 Then
                        lePlu = "s"
                    Else
                        lePlu = ""
                    End If

                    If laPosoDuree = "" Then
                        If i > 1 And lePlu = "s" Then
                            Select Case i
                                Case 2
                                    laPosoDuree = "pendant " & Val("&h" & Mid(Duree, i, 1)) & " semaine" & lePlu
                                Case 3
                                    laPosoDuree = "pendant " & Val("&h" & Mid(Duree, i, 1)) & " mois" & lePlu
                                Case 4
                                    laPosoDuree = "pendant " & Val("&h" & Mid(Duree, i, 1)) & " an" & lePlu
                            End Select
                        Else
                            If InStr(BDuree(i), "jours") <> 0 Then
                                laPosoDuree = "pendant " & BDuree(i) & lePlu
                            Else
                                laPosoDuree = "pendant " & Val("&h" & Mid(Duree, i, 1)) & " " & BDuree(i) & lePlu
                            End If
                        End If

                    Else
                        If i > 1 And lePlu = "s" Then
                            Select Case i
                                Case 2
                                    laPosoDuree = laPosoDuree & ", " & Val("&h" & Mid(Duree, i, 1)) & " semaine" & lePlu
                                Case 3
                                    laPosoDuree = laPosoDuree & ", " & Val("&h" & Mid(Duree, i, 1)) & " mois" & lePlu
                                Case 4
                                    laPosoDuree = laPosoDuree & ", " & Val("&h" & Mid(Duree, i, 1)) & " an" & lePlu
                            End Select
                        Else
                            If InStr(BDuree(i), "jours") <> 0 Then
                                laPosoDuree = laPosoDuree & ", " & BDuree(i) & lePlu
                            Else
                                laPosoDuree = laPosoDuree & ", " & Val("&h" & Mid(Duree, i, 1)) & " " & BDuree(i) & lePlu
                            End If
                        End If

                    End If

                    ' Collapses a doubled "s", e.g. "mois" plus the plural "s" in "0020" gives
                    ' back "pendant 2 mois".
                    laPosoDuree = Replace(laPosoDuree, "ss", "s")
                End If

            Next
        End If

        ' The plural rules above can put an "s" on these words, which must stay singular in the
        ' text.
        posodeb = Replace(posodeb, "cafés", "café")
        posodeb = Replace(posodeb, "soupes", "soupe")

        ' Parts join with single spaces in the order dose, moment, meal, week, duration, and Trim
        ' drops the spaces that empty parts leave at the ends.
        If laPosoSemaine <> "" Then

            posofin = posodeb & " " & laPosoQuand & " " & laPosoRepas & " " & laPosoSemaine & " " & laPosoDuree
        Else

            posofin = posodeb & " " & laPosoQuand & " " & laPosoRepas & " " & laPosoDuree

        End If

        posofin = Trim(posofin)

        ' Only a selected mention is printed, on its own line; text typed in CbMention without
        ' Enter is left out.
        If CbMention.SelectedItem Is Nothing Then
        Else
            posofin = posofin & vbCrLf & CbMention.SelectedItem.ToString
        End If

        ' Only the current step is replaced. If the text after the last "<puis>" line holds " et
        ' ", the part before it is kept and the new step follows " et ". Otherwise everything
        ' before the last "<puis>" line is kept and the new step follows it. Comparing with
        ' Nothing tests for a non-zero position, as InStrRev gives 0 when nothing is found.
        debPuis = txPosologie.Text
        indexPuis = InStrRev(debPuis, " et ")
        If indexPuis <> Nothing AndAlso indexPuis > InStrRev(debPuis, vbCrLf & "<puis>") Then
            debPuis = Microsoft.VisualBasic.Left(debPuis, indexPuis - 1)
            txPosologie.Text = debPuis & " et " & posofin
            posofin = txPosologie.Text
            ' Emptying debPuis makes the "<puis>" search below find nothing, so the text just
            ' joined, now in posofin, is written unchanged.
            debPuis = ""
        Else
            txPosologie.Text = posofin
        End If
        indexPuis = InStrRev(debPuis, vbCrLf & "<puis>")

        If indexPuis <> Nothing Then
            debPuis = Microsoft.VisualBasic.Left(debPuis, indexPuis - 1)
            txPosologie.Text = debPuis & vbCrLf & "<puis>" & vbCrLf & posofin
        Else
            txPosologie.Text = posofin
        End If



        ' The alerts are computed after the text is written, so the "<puis>" test below sees the
        ' steps as now shown.
        Dim ResultAlerteDureeT As String
        ResultAlerteDureeT = Alerte_Duree_Traitement()

        Dim ResultAlerteDoseJ As String
        Dim DoseCalcJ As Double

        ResultAlerteDoseJ = ""
        DoseCalcJ = 0

        'Calcul de la dose totale en 24H
        If InStr(txPosologie.Text, "<puis>") <> 0 Then
            If GroupDosage.Visible Then
                DoseCalcJ = CalculDoseJ(NumericUpDosage.Value.ToString)
                Dim sauvQuand As String = Quand
                Dim tempRepas As String = Repas
                Dim monPos() As String
                Dim maPos() As String
                ' The trailing "~" leaves an empty last element, which the test below skips.
                monPos = txPosologie.Tag.ToString.Split("~")
                Dim p As Integer
                For p = 0 To monPos.Length - 1
                    If monPos(p) <> "" Then
                        maPos = monPos(p).Split(";")
                        Quand = maPos(1)
                        Repas = maPos(2)
                        DoseCalcJ += CalculDoseJ(maPos(0))
                    End If
                Next
                Quand = sauvQuand
                Repas = tempRepas
                ' With the dosage group, the sum is checked in the CbDosage strength unit; the
                ' other branch checks it against the product unit UnitID.
                ResultAlerteDoseJ = GblShLAP.CheckDailyPosologyByIDWithDosage(ProductID, DoseCalcJ, CbDosage.SelectedItem.ToString, "J", BCBCIP13)
            Else
                DoseCalcJ = CalculDoseJ(Opt4.Tag.ToString)
                Dim sauvQuand As String = Quand
                Dim tempRepas As String = Repas
                Dim monPos() As String
                Dim maPos() As String
                monPos = txPosologie.Tag.ToString.Split("~")
                Dim p As Integer
                For p = 0 To monPos.Length - 1
                    If monPos(p) <> "" Then
                        maPos = monPos(p).Split(";")
                        Quand = maPos(1)
                        Repas = maPos(2)
                        DoseCalcJ += CalculDoseJ(maPos(0))
                    End If
                Next
                Quand = sauvQuand
                Repas = tempRepas

                ResultAlerteDoseJ = GblShLAP.CheckDailyPosologyByID(ProductID, DoseCalcJ, UnitID, "J", BCBCIP13)
            End If
        Else
            'Traitement des formes Libres
            If GroupDosage.Visible Then
                If CbDosage.Enabled = True Then
                    DoseCalcJ = CalculDoseJ(NumericUpDosage.Value.ToString)
                    ResultAlerteDoseJ = GblShLAP.CheckDailyPosologyByIDWithDosage(ProductID, DoseCalcJ, CbDosage.SelectedItem.ToString, "J", BCBCIP13)
                Else
                    ResultAlerteDoseJ = "Ce produit n'est pas référencé dans la base, aucune détection n'est possible !"
                    DoseCalcJ = 0
                End If
            ElseIf PanelLibre.Visible = True Then
                If CbDosageLibre.Enabled = True Then
                    DoseCalcJ = CalculDoseJ(Opt4.Tag.ToString) * CSng(NumericUpDosageLibre.Value)
                    Select Case Opt4.Tag.ToString
                        Case "1/4"
                            DoseCalcJ = 0.25 * CalculDoseJ("1") * NumericUpDosageLibre.Value
                        Case "1/2"
                            DoseCalcJ = 0.5 * CalculDoseJ("1") * NumericUpDosageLibre.Value
                        Case "3/4"
                            DoseCalcJ = 0.75 * CalculDoseJ("1") * NumericUpDosageLibre.Value
                        Case Else
                            NumericUpDosage.Value = NumericUpDosageLibre.Value * CDbl(Opt4.Tag.ToString)
                    End Select

                    CbDosage.SelectedItem = CbDosageLibre.SelectedItem
                    ResultAlerteDoseJ = GblShLAP.CheckDailyPosologyByIDWithDosage(ProductID, DoseCalcJ, CbDosageLibre.SelectedItem.ToString, "J", BCBCIP13)
                Else
                    ' Otherwise the check falls back to Alerte_Dose_Journaliere, which uses
                    ' Opt4.Tag and UnitID.
                    ResultAlerteDoseJ = Alerte_Dose_Journaliere()
                End If
            Else
                ResultAlerteDoseJ = Alerte_Dose_Journaliere()
                DoseCalcJ = 0
            End If
        End If


        'Ajustement de la Sortie de doses en mode BCB
        If LaBaseHAS = BaseHAS.BaseBCB Then
            ' In BCB mode, the messages break after "Attention" and "est de", so each part reads
            ' on its own line in txAlert.
            ResultAlerteDoseJ = ResultAlerteDoseJ.Replace("Attention, ", "Attention :" & vbCrLf)
            ResultAlerteDoseJ = ResultAlerteDoseJ.Replace("est de : ", "est de :" & vbCrLf)
            ResultAlerteDureeT = ResultAlerteDureeT.Replace("Attention, ", "Attention :" & vbCrLf)
            ResultAlerteDureeT = ResultAlerteDureeT.Replace("est de : ", "est de " & vbCrLf)
        End If

        ' The duration alert comes first and the daily-dose alert second; both are recomputed on
        ' every rebuild.
        txAlert.Text = ResultAlerteDureeT & vbCrLf & ResultAlerteDoseJ

    End Sub



    ''' <summary>
    ''' Shared handler of the twelve dose buttons. The button's text becomes the amount in Opt4.Tag,
    ''' which FabriquePosologie reads when Qte is zero. Qte is zeroed under the "*" guard, so
    ''' Qte_ValueChanged does not rebuild a second time.
    ''' </summary>
    Public Sub Nombre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles Opt2.Click, Opt12.Click, Opt11.Click, Opt3.Click, Opt10.Click, Opt9.Click, Opt1.Click, _
           Opt8.Click, Opt7.Click, Opt6.Click, Opt5.Click, Opt4.Click

        Dim n As RadioButtonYM
        n = sender

        Qte.Tag = "*"
        Qte.Text = "0"

        ' Right takes only the last character of the name, e.g. "Opt7" gives 7.
        Dim n1 As Integer = Microsoft.VisualBasic.Right(n.Name, 1)
        CurNb = n1

        Opt4.Tag = n.Text

        FabriquePosologie()

        Qte.Tag = ""
    End Sub

    ''' <summary>
    ''' Returns a set message without calling the base when ProductID is -1 or BCBCIP13 starts with
    ''' "CIP". Otherwise it checks CalculDoseJ of Opt4.Tag in UnitID.
    ''' </summary>
    Public Function Alerte_Dose_Journaliere() As String
        'Ce module calcule la Dose J en fonction des critères renseignés par le prescripteur 
        'Vérifie sa valeur par rapport aux restrictions reportées dans la BD

        Dim DoseCalcJ As Double


        If ProductID = -1 Or (Microsoft.VisualBasic.Left(BCBCIP13, 3) = "CIP") Then
            Alerte_Dose_Journaliere = "Ce produit n'est pas référencé dans la base ! " & vbCrLf & "pas de contrôle sur le dosage !"
            Exit Function
        End If
        DoseCalcJ = CalculDoseJ(Opt4.Tag.ToString)

        Dim ResultAlerteDoseJ As String
        ResultAlerteDoseJ = GblShLAP.CheckDailyPosologyByID(ProductID, DoseCalcJ, UnitID, "J", BCBCIP13)

        Alerte_Dose_Journaliere = ResultAlerteDoseJ


    End Function

    ''' <summary>
    ''' Converts Duree to days and checks that against the base, behind the same guard as the dose
    ''' check; "0000" gives an empty alert. The hexadecimal digits are weighted 1, 7, 30 and 365,
    ''' e.g. "3210" gives 3 + 14 + 30 = 47 days, while "J47" gives 47 directly.
    ''' </summary>
    Public Function Alerte_Duree_Traitement() As String
        'Ce module calcule la Durée Traitement en fonction des critères renseignés par le prescripteur - 
        'Vérifie sa valeur par rapport aux restrictions reportées dans la BD

        Dim DureeCalcT As Integer
        DureeCalcT = 0
        Dim I As Integer
        I = 0

        If ProductID = -1 Or (Microsoft.VisualBasic.Left(BCBCIP13, 3) = "CIP") Then
            Alerte_Duree_Traitement = "Ce produit n'est pas référencé dans la base ! " & vbCrLf & "pas de contrôle sur la durée !"
            Exit Function
        End If

        'every time without 0000 value
        If Duree = "0000" Then
            Return ""
        End If

        'Calcul de la durée du traitement
        If Microsoft.VisualBasic.Left(Duree, 1) = "J" Then
            DureeCalcT = Val(Mid(Duree, 2))
        Else
            DureeCalcT = Val("&h" & Mid(Duree, 1, 1))
            DureeCalcT = DureeCalcT + 7 * Val("&h" & Mid(Duree, 2, 1))
            DureeCalcT = DureeCalcT + 30 * Val("&h" & Mid(Duree, 3, 1))
            DureeCalcT = DureeCalcT + 365 * Val("&h" & Mid(Duree, 4, 1))
        End If

        Dim ResultAlerteDureeT As String
        ResultAlerteDureeT = GblShLAP.CheckTreatmentDurationByID(ProductID, DureeCalcT, "J", BCBCIP13)

        Alerte_Duree_Traitement = ResultAlerteDureeT

    End Function

    ''' <summary>
    ''' Buttons 1 to 6 only switch their moment on; BQuandRAZ clears them. Button 7 keeps only a
    ''' per-day count, stepping it 0, 1 … 8 and back to 0, and wipes the moments and the interval,
    ''' e.g. "00000030" becomes "00000040".
    ''' </summary>
    Public Sub Quand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles BQuand7.Click, BQuand6.Click, BQuand5.Click, BQuand4.Click, BQuand3.Click, _
        BQuand2.Click, BQuand1.Click

        Dim n As System.Windows.Forms.Button
        n = sender

        Dim n1 As Integer
        n1 = Microsoft.VisualBasic.Right(n.Name, 1)

        If n1 <> 7 Then
            Mid(Quand, n1, 1) = "1"
            ' Keeps places 1 to 7 and sets place 8 to "0", so an "H" or numeric interval no longer
            ' overrides the moments.
            Quand = Microsoft.VisualBasic.Left(Quand, 7) & "0"
            'La plage horaire no utilisée, je recupére la valeur itérative
        Else
            Dim CTmp As Integer = CInt(Mid(Quand, 7, 1))
            If CTmp > 7 Then
                CTmp = 0
            Else
                CTmp = CTmp + 1
            End If

            'la dose du matin vaut zéro !!
            Quand = "000000" & Microsoft.VisualBasic.Trim(CTmp.ToString) & "0"

        End If

        FabriquePosologie()

    End Sub

    ''' <summary>
    ''' Day buttons 1 to 7 switch their day on and clear place 8. BSemaine8 steps a weekly count 1
    ''' to 7, wraps to 1 and clears the days; from "U", it goes through "00000001" and lands on 2.
    ''' BSemaine9 sets "0000000U".
    ''' </summary>
    Public Sub Semaine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles BSemaine1.Click, BSemaine2.Click, BSemaine3.Click, BSemaine4.Click, BSemaine5.Click, _
        BSemaine6.Click, BSemaine7.Click, BSemaine8.Click, BSemaine9.Click

        Dim n As System.Windows.Forms.Button
        n = sender


        Dim n1 As Integer
        n1 = Microsoft.VisualBasic.Right(n.Name, 1)


        Select Case n1
            Case 8
                If Semaine = "0000000U" Then
                    Semaine = "00000001"
                End If
                Dim CTmp As Integer = CInt(Microsoft.VisualBasic.Right(Semaine, 1))
                If CTmp > 6 Then
                    CTmp = 1
                Else
                    CTmp = CTmp + 1
                End If
                Semaine = "0000000" & Trim(CTmp.ToString)

            Case 9
                Semaine = "0000000U"
            Case Else
                Mid(Semaine, n1, 1) = "1"
                Semaine = Microsoft.VisualBasic.Left(Semaine, 7) & "0"
        End Select

        FabriquePosologie()

    End Sub

    ''' <summary>
    ''' Meal buttons only switch their place on; BRepasRAZ clears them.
    ''' </summary>
    Public Sub Repas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles BRepas3.Click, BRepas2.Click, BRepas1.Click

        Dim n As System.Windows.Forms.Button
        n = sender


        Dim n1 As Integer
        n1 = Microsoft.VisualBasic.Right(n.Name, 1)
        Mid(Repas, n1, 1) = "1"

        FabriquePosologie()

    End Sub

    ''' <summary>
    ''' Buttons 2 to 4 step the weeks, months or years digit of Duree through 1 … 9, A … F. A to E
    ''' are stepped one by one because Val reads a lone letter as 0, so F takes the last path and
    ''' goes back to 1. A "J" day count cannot be mixed with these digits, so the click is ignored
    ''' until the duration is reset.
    ''' </summary>
    Public Sub Duree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles BDuree4.Click, BDuree3.Click, BDuree2.Click

        Dim n As System.Windows.Forms.Button
        n = sender


        Dim n1 As Integer
        n1 = Microsoft.VisualBasic.Right(n.Name, 1)

        If Microsoft.VisualBasic.Left(Duree, 1) = "J" Then
            Exit Sub
        End If
        Dim TmpA As String
        TmpA = Mid(Duree, n1, 1)
        If TmpA = "A" Then
            Mid(Duree, n1, 1) = Hex(11)
        Else
            If TmpA = "B" Then
                Mid(Duree, n1, 1) = Hex(12)
            Else
                If TmpA = "C" Then
                    Mid(Duree, n1, 1) = Hex(13)
                Else
                    If TmpA = "D" Then
                        Mid(Duree, n1, 1) = Hex(14)
                    Else
                        If TmpA = "E" Then
                            Mid(Duree, n1, 1) = Hex(15)
                        Else
                            Mid(Duree, n1, 1) = Hex(Val(Mid(Duree, n1, 1)) + 1)
                        End If
                    End If
                End If
            End If
        End If

        FabriquePosologie()

    End Sub

    ''' <summary>
    ''' FabriquePosologie reads its labels from tables filled here from the buttons' Tags (index 0
    ''' unused). No caller passes a week rhythm or a dose factor, so both start empty.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        BQuand = New String() {"", BQuand1.Tag, BQuand2.Tag, BQuand3.Tag, BQuand4.Tag, BQuand5.Tag, BQuand6.Tag, BQuand7.Tag}
        BRepas = New String() {"", BRepas1.Tag, BRepas2.Tag, BRepas3.Tag}
        BDuree = New String() {"", BDuree1.Tag, BDuree2.Tag, BDuree3.Tag, BDuree4.Tag}
        BSemaine = New String() {"", BSemaine1.Tag, BSemaine2.Tag, BSemaine3.Tag, BSemaine4.Tag, BSemaine5.Tag, BSemaine6.Tag, BSemaine7.Tag, BSemaine8.Tag}
        Semaine = "00000000"
        InfoPerso = ""
    End Sub

    Private Sub ProduitPosologie_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Saved posologies need the prescription database connection; without it, the list stays
        ' empty.
        If ConnexionOrdoDb IsNot Nothing Then ChargerPosologies()
    End Sub

    ''' <summary>The callers open the next posology window where this one was left.</summary>
    Private Sub ProduitPosologie_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        PalettePosologieLocation = Me.Location
    End Sub

    Public Sub Qte_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Qte.ValueChanged
        ' "*" while Nombre_Click or a reset sets the value itself.
        If Qte.Tag <> "*" Then FabriquePosologie()
    End Sub

    ''' <summary>Back to one unit of the form, taken from Opt4.</summary>
    Private Sub RemettreDose()
        ' The "*" guard stops Qte_ValueChanged from rebuilding while the value is reset.
        Qte.Tag = "*"
        Qte.Value = 0
        Qte.Tag = ""
        ' Opt4 stands for one unit, and its Tag carries the amount FabriquePosologie reads.
        Opt4.Checked = True
        Opt4.Tag = "1"
        CurNb = 4
    End Sub

    ''' <summary>Each reset button clears its own part of the current step, then the text is rebuilt.</summary>
    Public Sub RAZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles BRAZ.Click, BQuandRAZ.Click, BHeureRAZ.Click, BRepasRAZ.Click, BDureeRAZ.Click, BRazSemaine.Click
        ' BQuandRAZ and BHeureRAZ both reach the last branch, since the moments and the interval
        ' share Quand.
        If sender Is BRAZ Then
            RemettreDose()
        ElseIf sender Is BRepasRAZ Then
            Repas = "000"
        ElseIf sender Is BDureeRAZ Then
            Duree = "0000"
        ElseIf sender Is BRazSemaine Then
            Semaine = "00000000"
        Else
            Quand = "00000000"
        End If
        FabriquePosologie()
    End Sub

    ''' <summary>
    ''' Starts over: all codes, the dose, the text and the earlier steps in txPosologie.Tag are
    ''' cleared before a single rebuild.
    ''' </summary>
    Public Sub BtNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNew.Click
        Quand = "00000000"
        Repas = "000"
        Duree = "0000"
        Semaine = "00000000"
        RemettreDose()
        txPosologie.Text = ""
        txPosologie.Tag = ""
        CbPosologie.SelectedIndex = -1
        CbMention.SelectedIndex = -1
        CbMention.Text = ""
        FabriquePosologie()
    End Sub

    ''' <summary>"Toutes les": the eighth place "H" makes the interval of NumericUpDownHeure replace the moments.</summary>
    Public Sub BHeure1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BHeure1.Click
        Quand = "0000000H"
        FabriquePosologie()
    End Sub

    ''' <summary>A number of days asked in FrmNbJour, kept in Duree as "J" and the number.</summary>
    Public Sub BDuree1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BDuree1.Click
        ' The dialog is disposed whatever the answer; Cancel leaves Duree unchanged.
        Dim F As New FrmNbJour
        If F.ShowDialog(Me) = DialogResult.OK Then DureeEnJours(CInt(F.NumericUpDownJ.Value))
        F.Dispose()
    End Sub

    ''' <summary>
    ''' A "J" duration makes Duree_Click ignore clicks until the duration is reset.
    ''' </summary>
    Public Sub DureeEnJours(ByVal NbJours As Integer)
        Duree = "J" & NbJours.ToString
        FabriquePosologie()
    End Sub

    ''' <summary>
    ''' "Puis": the finished step goes into txPosologie.Tag, where FabriquePosologie adds up the
    ''' earlier steps' daily dose, and the next step is built after a "&lt;puis&gt;" line.
    ''' </summary>
    Public Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        ' The Tag gets the earlier steps, this step and a closing "~", the shape that
        ' AppliquerPosologie and the multi-step dose sum split again.
        txPosologie.Tag = EtapesPrecedentes() & EtapeBulk() & "~"
        ' The text ends with the marker until the next rebuild, which writes the new step after
        ' the last "<puis>" line.
        txPosologie.Text = txPosologie.Text & vbCrLf & "<puis>" & vbCrLf
        ' Moments and meals start over for the next step, while Duree, Semaine and the dose carry
        ' on.
        Quand = "00000000"
        Repas = "000"
    End Sub

    ''' <summary>
    ''' Picking a mention adds it to the text at once.
    ''' </summary>
    Public Sub CbMention_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CbMention.SelectedIndexChanged
        FabriquePosologie()
    End Sub

    ''' <summary>Enter takes a typed mention into the list and selects it (only the selected item is printed); Escape drops the mention.</summary>
    Public Sub CbMention_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CbMention.KeyDown
        Dim T As String = Trim(CbMention.Text)
        If e.KeyCode = Keys.Enter Then
            If T <> "" And CbMention.FindStringExact(T) < 0 Then CbMention.Items.Add(T)
            CbMention.SelectedIndex = CbMention.FindStringExact(T)
            ' Suppressing the key keeps the Enter press from reaching the combo box.
            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.Escape Then
            CbMention.SelectedIndex = -1
            CbMention.Text = ""
        End If
    End Sub

    Private Sub LinkNomProduit_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkNomProduit.LinkClicked
        ' The monograph opens only when the prescription screen exists and the product has an id
        ' or a code.
        If LeRadVidalPrescrip IsNot Nothing And (ProductID > 0 Or BCBCIP13 <> "") Then LeRadVidalPrescrip.AfficherMonographie()
    End Sub

    ''' <summary>
    ''' The current step as the prescription screens read it: dose;Quand;Repas;Duree;UnitDosage;InfoPerso.
    ''' </summary>
    Public Function EtapeBulk() As String
        ' The amount is Opt4.Tag, or the strength when the dosage group is shown, matching the
        ' dose FabriquePosologie checks.
        Dim Dose As String = Opt4.Tag
        If GroupDosage.Visible Then Dose = NumericUpDosage.Value.ToString
        ' Six fields separated by ";". AppliquerPosologie pads missing fields, and the multi-step
        ' sum reads fields 0 to 2.
        Return Dose & ";" & Quand & ";" & Repas & ";" & Duree & ";" & UnitDosage & ";" & InfoPerso
    End Function

    ''' <summary>
    ''' The earlier steps, each ended by "~". A Tag copied from a prescribed item (ModifierPosologie)
    ''' still holds its last step, which is the one being rebuilt, so that step is dropped.
    ''' </summary>
    Private Function EtapesPrecedentes() As String
        ' Appending "" turns an unset Tag into an empty string. Example: "a~b" becomes "a~", while
        ' "" stays "" because InStrRev gives 0.
        Dim Avant As String = txPosologie.Tag & ""
        If Not Avant.EndsWith("~") Then Avant = Microsoft.VisualBasic.Left(Avant, InStrRev(Avant, "~"))
        Return Avant
    End Function

    Public Function PosologieBulk() As String
        ' Steps joined by "~" with no trailing "~"; the last step is the current one.
        Return EtapesPrecedentes() & EtapeBulk()
    End Function

    ''' <summary>Daily dose of a BULK; CalculDoseJFull moves Quand and Repas, so both are put back.</summary>
    Public Function PosologieDoseJ(ByVal Bulk As String) As Single
        ' Several steps go to CalculDoseJFull; for a single step, only the dose field is passed to
        ' CalculDoseJ.
        Dim Q As String = Quand, R As String = Repas
        If InStr(Bulk, "~") <> 0 Then
            PosologieDoseJ = CalculDoseJFull(Bulk)
        Else
            PosologieDoseJ = CalculDoseJ(Bulk.Split(";"c)(0))
        End If
        Quand = Q
        Repas = R
    End Function

    ''' <summary>Code of the product in MEDICAMENT and in the prescription: its CIP13, or "DCI" and the id.</summary>
    Public Function CodeProduit() As String
        ' A DCI search has no CIP13, so the code is "DCI" followed by ProductID, e.g. "DCI42".
        If RechercheDCI Then Return "DCI" & ProductID.ToString
        Return GblShLAP.GetProductCIP13(ProductID, BCBCIP13)
    End Function

    ''' <summary>The new prescription line, built as the other screens build theirs.</summary>
    Public Function NouvelItem() As PrescriptionItem
        ' The BULK is built once and used for both the stored codes and the daily dose.
        Dim Bulk As String = PosologieBulk()
        Dim CIP13 As String = CodeProduit()
        ' A DCI line has no product icons, so it takes this default and type "D"; a product takes
        ' its icons from the base and type "P".
        Dim FG As String = ";0;0;;;"
        Dim TypeID As String = "D"
        If Not RechercheDCI Then
            FG = GblShLAP.GetProductIDIcons(ProductID, CIP13)
            TypeID = "P"
        End If
        ' Padding with empty fields makes indexes 0 to 5 exist even when the icon string is short.
        Dim Icons() As String = (FG & ";;;;;;").Split(";"c)
        Dim Food As String = "0"
        ' Food is "1" when the base returns any food-interaction text for the product.
        If GblShLAP.GetProductFoodInteractions(ProductID, False, CIP13) <> "" Then Food = "1"
        Return New PrescriptionItem(NomProduit, txPosologie.Text, Icons(0), Icons(1), Icons(2), Icons(3), Icons(4), Icons(5), _
            CbIndication.Text, ProductID, 0, UnitID, PosologieDoseJ(Bulk), Bulk, CalculFinTraitement(Duree, DateDeLaPrescription), _
            TypeID, Food, IIf(CheckChronique.Checked, 1, 0), UnitDosage, IIf(CheckALD.Checked, 1, 0), CIP13)
    End Function

    Public Sub BValid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BValid.Click
        ValiderPosologie()
        ' Setting DialogResult closes the form when it was shown with ShowDialog.
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Hands the posology to the screen that opened this one. ModifierPosologie's item is updated;
    ''' a treatment template reads the text and BULK back from the Tags of BtTrtTypeApply and
    ''' BtTrtTypeDelete; a treatment recorded as earlier (GroupPAnterieure shown) is written by its
    ''' caller; every other origin adds the line to the prescription.
    ''' </summary>
    Public Sub ValiderPosologie()
        ' A form validated without any click still gets its text built once, while a text typed by
        ' hand is kept as it is.
        If Not Construite And Trim(txPosologie.Text) = "" Then FabriquePosologie()
        Select Case OrigineSelectionProduit
            Case OrigineSelection.Origine_Ordonnance
                CurItem.Posologie = txPosologie.Text
                ' A text only retyped keeps the codes of the item.
                If Construite Then
                    CurItem.bulk = PosologieBulk()
                    CurItem.Dose = PosologieDoseJ(CurItem.bulk)
                    CurItem.datefin = CalculFinTraitement(Duree, DateDeLaPrescription)
                    CurItem.unitdosage = UnitDosage
                End If
                ' The prescription screen is refreshed only when it is open.
                If LeRadVidalPrescrip IsNot Nothing Then ActualiserOrdonnance()
            Case OrigineSelection.Origine_TrtType
                RenvoyerTrtType()
            Case Else
                If GroupPAnterieure.Visible Then Exit Sub
                LesProduits.Add(NouvelItem())
                If LeRadVidalPrescrip IsNot Nothing Then ActualiserOrdonnance()
        End Select
    End Sub

    ' The prescription screen is touched only in these two, so that the rest of this form runs
    ' where that screen's type cannot be loaded.
    Private Sub ActualiserOrdonnance()
        ' PrescriptionItem raises no change event, so the list is bound again, then checked.
        LeRadVidalPrescrip.PrescripView1.MedListBox.ItemsSource = Nothing
        LeRadVidalPrescrip.PrescripView1.MedListBox.ItemsSource = LesProduits
        ' The whole prescription is checked again after each change.
        LeRadVidalPrescrip.Verifier_OrdoEnCours(LesProduits, False)
    End Sub

    Private Sub RenvoyerTrtType()
        LeRadVidalPrescrip.BtTrtTypeApply.Tag = txPosologie.Text
        LeRadVidalPrescrip.BtTrtTypeDelete.Tag = PosologieBulk()
    End Sub

    ''' <summary>The posologies saved for this product (Lire_Posologies), none selected.</summary>
    Public Sub ChargerPosologies()
        Dim dt As DataTable = Lire_Posologies(CodeProduit(), True)
        ' Saved rows with an empty Posologie are hidden from the list.
        dt.DefaultView.RowFilter = "Posologie <> ''"
        ' "INIT" keeps CbPosologie_SelectedIndexChanged from applying a row while the source is
        ' bound and the selection cleared.
        CbPosologie.Tag = "INIT"
        CbPosologie.DisplayMember = "Posologie"
        CbPosologie.ValueMember = "Compteur"
        CbPosologie.DataSource = dt.DefaultView
        CbPosologie.SelectedIndex = -1
        CbPosologie.Tag = ""
    End Sub

    Public Sub CbPosologie_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CbPosologie.SelectedIndexChanged
        ' Ignores the binding done in ChargerPosologies and a cleared selection.
        If CbPosologie.Tag = "INIT" Or CbPosologie.SelectedIndex < 0 Then Exit Sub
        Dim R As DataRowView = CbPosologie.SelectedItem
        AppliquerPosologie(R("Posologie").ToString, R("BULK").ToString)
    End Sub

    ''' <summary>
    ''' Takes back a saved posology: its last step's codes go to the globals and the dose, the
    ''' earlier steps to txPosologie.Tag, and its text stays as saved once the alerts are computed.
    ''' </summary>
    Public Sub AppliquerPosologie(ByVal Texte As String, ByVal Bulk As String)
        ' i is the place of the last "~", or 0 for a single step; then Mid takes the whole BULK
        ' and the Tag becomes empty. Padding gives six fields even for short records.
        Dim i As Integer = InStrRev(Bulk, "~")
        Dim P() As String = (Mid(Bulk, i + 1) & ";;;;;;").Split(";"c)
        ' The Tag keeps its trailing "~", the same shape Button21 leaves.
        txPosologie.Tag = Microsoft.VisualBasic.Left(Bulk, i)
        RemettreDose()
        If P(0) <> "" Then Opt4.Tag = P(0)
        ' Empty codes fall back to zeros of the right length, so FabriquePosologie can scan them.
        Quand = IIf(P(1) = "", "00000000", P(1))
        Repas = IIf(P(2) = "", "000", P(2))
        Duree = IIf(P(3) = "", "0000", P(3))
        UnitDosage = P(4)
        InfoPerso = P(5)
        ' The saved text is set before the rebuild, so its "<puis>" lines are kept and the
        ' multi-step dose sum runs. It is set again afterwards, so the alerts are computed while
        ' the text stays exactly as saved.
        txPosologie.Text = Texte
        FabriquePosologie()
        txPosologie.Text = Texte
    End Sub

    Public Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
        ' An empty posology is not saved; the list is reloaded afterwards so the new row appears.
        If Trim(txPosologie.Text) = "" Then Exit Sub
        EnregistrerPosologie()
        ChargerPosologies()
    End Sub

    ''' <summary>Saves the posology in MEDICAMENT for this product and user, where Lire_Posologies reads it.</summary>
    Public Sub EnregistrerPosologie()
        Dim CIP13 As String = CodeProduit()
        ' Values follow the order of the "?" placeholders. The user column takes PosoUsercpt when
        ' it is positive, else UserBanqueMed, and CIP is the CIP7 derived from the product code.
        ExecuterSQL(ConnexionOrdoDb, "INSERT INTO MEDICAMENT (LIB,POSOLOGIE,[BULK],CIP13,CIP,[USER]) VALUES (?,?,?,?,?,?);", _
            NomProduit, txPosologie.Text, PosologieBulk(), CIP13, GblShLAP.GetProductCIP7_By_CIP13(CIP13), IIf(PosoUsercpt > 0, PosoUsercpt, UserBanqueMed))
    End Sub

    Public Sub BtDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDelete.Click
        ' SelectedValue is the Compteur column, as bound in ChargerPosologies.
        If CbPosologie.SelectedIndex < 0 Then Exit Sub
        SupprimerPosologie(CInt(CbPosologie.SelectedValue))
        ChargerPosologies()
    End Sub

    Public Sub SupprimerPosologie(ByVal Compteur As Integer)
        ExecuterSQL(ConnexionOrdoDb, "DELETE FROM MEDICAMENT WHERE COMPTEUR = ?;", Compteur)
    End Sub

    ''' <summary>"Ajouter / Supprimer des formes...": the personal units kept in FrmComprime join the form list.</summary>
    Private Sub BtFormeLibre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtFormeLibre.Click
        Dim F As New FrmComprime
        F.ShowDialog(Me)
        ' Units are merged once the dialog closes, whatever its result, skipping names already in
        ' CbComprime.
        For Each L As String In F.Unites.Items
            If CbComprime.FindStringExact(L) < 0 Then CbComprime.Items.Add(L)
        Next
        F.Dispose()
    End Sub

End Class
