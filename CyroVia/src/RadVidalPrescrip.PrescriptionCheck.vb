
Partial Public Class RadVidalPrescrip
    Inherits Telerik.WinControls.UI.RadForm

    '---------------------------------------------------------------------
    '-  Description     : Analyse de l'ordonnance en cours (alertes)
    '---------------------------------------------------------------------

    ''' <summary>
    ''' Contrôle l'ordonnance en cours avec le profil du patient et ses traitements en cours :
    ''' remet à zéro lesAlertes et les marques des produits, relance les contrôles du Job, affiche
    ''' BtAlerte s'il y a des alertes, le volet surgissant si l'option VoletAlerte le demande, le
    ''' coût dans LabelCout, et avec AfficherSynthese la synthèse dans FormBCB.
    ''' </summary>
    Public Sub Verifier_OrdoEnCours(ByVal Prescription As Collection(Of PrescriptionItem), ByVal AfficherSynthese As Boolean)
        Dim Synthese As New StringBuilder
        Dim Flags As String = ""

        lesAlertes.Clear()
        For Each PI As PrescriptionItem In Prescription
            PI.alerte = 0
        Next
        If LesPathosDuPatient Is Nothing Then LesPathosDuPatient = New ObservableCollection(Of PathoItem)
        LabelCout.Text = "Coût de la prescription €"

        If Prescription.Count > 0 Then
            With GblShLAP
                Rubrique(Synthese, "Allergies", Function() .Verif_Allergies(Prescription, LesPathosDuPatient))
                Rubrique(Synthese, "Interactions", Function() CheckInteractionPrescrip(Prescription, True))
                Rubrique(Synthese, "Contre-indications", Function() .VerifCI_Or_Precaution(Prescription, LesPathosDuPatient, "CI"))
                Rubrique(Synthese, "Précautions d'emploi", Function() .VerifCI_Or_Precaution(Prescription, LesPathosDuPatient, "PE"))
                Rubrique(Synthese, "Redondances", Function() .Verif_Redondance(Prescription, LesPathosDuPatient))
                Rubrique(Synthese, "Données patient", Function() .Verif_Indicateurs(Prescription, LesPathosDuPatient))
                If LaBaseHAS = BaseHAS.BaseBCB Then
                    Rubrique(Synthese, "Incompatibilités physico-chimiques", Function() .Verif_BCBPhysico(Prescription, LesPathosDuPatient))
                Else
                    ' La synthèse Vidal relève aussi ce que les contrôles ligne à ligne ne donnent
                    ' pas (posologie, physico-chimie) : un "1" suffit à montrer BtAlerte.
                    Rubrique(Synthese, "Posologies", Function() .Verif_AlertePosologieAndSurveillance(Prescription, LesPathosDuPatient))
                    Try
                        Flags = .Verif_Alertes2Flag(Prescription, LesPathosDuPatient)
                    Catch ex As Exception
                    End Try
                End If
                Try
                    Dim Cout As String = .Verif_Cout(Prescription)
                    If Cout <> "" Then LabelCout.Text = Cout
                Catch ex As Exception
                End Try
            End With
        End If

        BtAlerte.Visible = Synthese.Length > 0 Or InStr(Flags, "1") <> 0
        If Synthese.Length > 0 And My.Settings.VoletAlerte Then
            With RadDesktopAlert1
                .PopupAnimation = False
                .FixedSize = New Size(500, 700)
                .Hide()
                .CaptionText = "Alertes sur cette ordonnance"
                .ContentText = Synthese.ToString
                .Show()
            End With
        Else
            RadDesktopAlert1.Hide()
        End If

        If AfficherSynthese And Prescription.Count > 0 Then Afficher_Synthese(Prescription)
    End Sub

    ''' <summary>Ajoute le texte d'un contrôle sous son titre ; un contrôle en erreur est signalé sans arrêter les autres.</summary>
    Private Sub Rubrique(ByVal Synthese As StringBuilder, ByVal Titre As String, ByVal Controle As Func(Of String))
        Dim Texte As String
        Try
            Texte = Controle()
        Catch ex As Exception
            Texte = "Contrôle impossible : " & ex.Message
        End Try
        If Trim(Texte) <> "" Then Synthese.Append(UCase(Titre)).Append(vbCrLf).Append(Texte.TrimEnd).Append(vbCrLf).Append(vbCrLf)
    End Sub

    ''' <summary>
    ''' Synthèse des alertes dans FormBCB. BCB : Verif_AlerteHTML écrit une page par type dans
    ''' CheminLocal et rend le libellé de chaque bouton ("0" : rien). Vidal : le rapport HTML est
    ''' affiché seul, les pages par type n'existant qu'en BCB.
    ''' </summary>
    Private Sub Afficher_Synthese(ByVal Prescription As Collection(Of PrescriptionItem))
        Dim Synthese As New FormBCB
        Dim Boutons() As Button = {Synthese.BtAllergies, Synthese.BtInter, Synthese.BtCI, Synthese.BtPoso, Synthese.BtPE, Synthese.BtRedondance, Synthese.BtPhysico}
        Dim Pages() As String = {"allergies", "interactions", "ci", "posologies", "pe", "redondances", "incompatibles"}
        Dim I As Integer

        Synthese.Tag = GblShLAP.CheminLocal()
        Synthese.Text = "Alertes sur cette ordonnance / Traitements en cours"
        With GblShLAP.ThePatient
            Synthese.RTFPatient.Text = .Nom & " " & .prenom & " - Age : " & Age_Patient(.DateN) & " - Poids : " & .Poids.ToString & " - Clairance : " & .Clairance.ToString
        End With
        For Each PI As PrescriptionItem In Prescription
            If PI.vigilance = "1" Then Synthese.PicVigilance.Visible = True
            If PI.toxique = "1" Then Synthese.PicToxique.Visible = True
            If PI.restreint = "1" Then Synthese.PicRestreint.Visible = True
            If PI.dopant = "1" Then Synthese.PicDopant.Visible = True
        Next
        Try
            If LaBaseHAS = BaseHAS.BaseBCB Then
                Dim Libelles() As String = GblShLAP.Verif_AlerteHTML(Prescription, LesPathosDuPatient, "1;1;1;1;1;1;1;;;").Split(";")
                For I = 0 To Boutons.Length - 1
                    Boutons(I).Enabled = Libelles(I) <> "0"
                    If Libelles(I) <> "0" Then Boutons(I).Text = Libelles(I)
                Next
                ' La première page qui a des alertes est ouverte d'emblée.
                For I = 0 To Boutons.Length - 1
                    If Boutons(I).Enabled Then Synthese.web.Navigate(Synthese.Tag & "\" & Pages(I) & ".htm") : Exit For
                Next
            Else
                For Each Bouton As Button In Boutons
                    Bouton.Visible = False
                Next
                Synthese.BtCout.Visible = False
                Synthese.web.DocumentText = GblShLAP.Verif_AlerteHTML(Prescription, LesPathosDuPatient)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Synthèse des alertes")
        End Try
        Synthese.ShowDialog(Me)
        Synthese.Dispose()
    End Sub

End Class
