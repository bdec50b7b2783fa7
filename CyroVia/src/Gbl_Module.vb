' Shared state and helpers for a prescription front end: global lists of prescribed items, ongoing
' treatments, alerts and conditions, and the GblShLAP job through which drug lookups go. Main
' initialises a drug base from the command line, writes READY to a file and runs a message loop.
' The Open functions only build OleDb connections; readers open them on demand and leave them
' open. Lire_Patient, Lire_LesPathosDuPatient and Poser_LesProduitsEnCours load the patient side;
' Poser_LesProduits writes LesProduits back to the patient base and a text file. Dose helpers read
' the fields Quand, Repas and Duree, which callers set from a posology bulk string first.
#Region "Imports"

Imports System.Data
Imports System.Data.OleDb
Imports ADODB
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Diagnostics
Imports System.Text
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Text.RegularExpressions
Imports Telerik.WinControls.UI
Imports System.Threading


#End Region

Module Gbl_Module
    Public Const Repere_texte = "(!) "

    Public Enum BaseHAS
        BaseVidalExpert = 1
        BaseBCB = 2
    End Enum
    ''' <summary>
    ''' InitGblShLAP overwrites this for modes 1 and 2 and keeps the current value for any other
    ''' mode; Lire_Patient passes it back to InitGblShLAP, so the base chosen first stays in force.
    ''' </summary>
    Public LaBaseHAS As BaseHAS = BaseHAS.BaseVidalExpert
    ''' <summary>
    ''' Created once by InitGblShLAP; every function below that calls one of its members needs that
    ''' call to have happened first, or it meets a Nothing reference.
    ''' </summary>
    Public GblShLAP As Job
    Public LesPathosDuPatient As ObservableCollection(Of PathoItem)

    Public LeProfilPatho As ProfilPatho
    Public LeRadVidalPrescrip As RadVidalPrescrip

    ''' <summary>
    ''' Items of the prescription being written; Poser_LesProduits saves them, and the
    ''' CIP13-plus-posology check in ProduitEnCours_DejaPresentDansPrescription keeps ongoing
    ''' treatments from repeating one of them.
    ''' </summary>
    Public LesProduits As New ObservableCollection(Of PrescriptionItem)
    ''' <summary>
    ''' Rebuilt from scratch by Poser_LesProduitsEnCours; CheckInteractionPrescrip adds these
    ''' entries to the interaction check when asked.
    ''' </summary>
    Public LesProduitsEnCours As New ObservableCollection(Of PrescriptionItem)
    ''' <summary>
    ''' CheckInteractionPrescrip appends to this list and does not clear it, so alerts from
    ''' successive checks pile up until a caller clears it.
    ''' </summary>
    Public lesAlertes As New ObservableCollection(Of AlerteItem)
    Public FormeGalenique As String
    Public NomProduit As String
    Public ProductID As Integer
    Public BCBCIP13 As String
    Public UnitID As Integer
    Public CIP As String

    ' Menu contextuel
    Private CurPoint As System.Drawing.Point
    Public CurItem As PrescriptionItem

    Public Enum OrigineSelection

        Origine_Recherche = 0
        Origine_Ordonnance = 1
        Origine_Encours = 2
        Origine_ProfilTherapeutique = 3
        Origine_Historique = 3
        Origine_TrtType = 4

    End Enum
    Public OrigineSelectionProduit As OrigineSelection

    Public PalettePosologieLocation As Drawing.Point
    Public FiltreProduit As String = "10000000"
    Public FiltreGenerique As String = "111"
    Public FiltreAlertes As String = "111111"
    Public FiltreCommercialisation As String = "1100"
    Public FiltreDelivrance As String = "10"
    Public RechercheDCI As Boolean = False
    Public PosoUsercpt As Integer = 0
    ''' <summary>
    ''' CalculNbPriseMomentBCB splits each entry on "@": field 0 is compared with the moment code
    ''' and field 2 is read as the number of takes, so the array must be filled before that function
    ''' runs.
    ''' </summary>
    Public BCBInfoMoment() As String
    ''' <summary>
    ''' Formats a date as a literal for the patient base, which is either a SQL Server base or an
    ''' Access file depending on IsSQL.
    ''' </summary>
    Public Function DateSQL(ByVal ADate As Date) As String
        Dim Moisdeb, Jourdeb As Integer
        Dim SqlMoisdeb, SqlJourdeb As String

        ' On the SQL side the culture's short date is quoted as text, so the server has to accept
        ' the current culture's date format.
        If IsSQL Then Return "'" & ADate.ToShortDateString & "'"

        Moisdeb = Month(ADate)
        Jourdeb = Microsoft.VisualBasic.DateAndTime.Day(ADate)
        SqlMoisdeb = ""
        SqlJourdeb = ""

        ' Month and day are zero-padded to two digits; month 3, day 5 gives "#03/05/" followed by
        ' the four-digit year.
        If Moisdeb < 10 Then
            SqlMoisdeb = "0" & Moisdeb.ToString
        Else
            SqlMoisdeb = Moisdeb.ToString
        End If

        If Jourdeb < 10 Then
            SqlJourdeb = "0" & Jourdeb.ToString
        Else
            SqlJourdeb = Jourdeb.ToString
        End If

        ' The #...# form is the Jet date literal, which the engine reads month first whatever the
        ' machine's culture is.
        Return "#" & SqlMoisdeb & "/" & SqlJourdeb & "/" & Year(ADate).ToString & "#"

    End Function
    ''' <summary>
    ''' Turns "H:M" into minutes since midnight as text; "9:05" gives 9 × 60 + 5 = 545, and Val also
    ''' reads an unpadded "9:5" as 545. Input without a colon leaves TabHeure(1) missing and throws.
    ''' </summary>
    Public Function HeureToMinutes(ByVal HHMM As String) As String
        Dim CD As String
        Dim TabHeure() As String
        Dim LongTemp As Long
        TabHeure = Split(UCase(HHMM), ":")
        LongTemp = CLng(Val(TabHeure(0)) * 60 + Val(TabHeure(1)))
        CD = Format(LongTemp, "0")
        Return CD

    End Function
    ''' <summary>
    ''' Adds a coded duration to DateActuelle; the same decoding is repeated in CalculNbBoitesVidal
    ''' and CalculNbPrisesTrt, so a change to the format has to be made in all three.
    ''' </summary>
    Public Function CalculFinTraitement(ByVal Duree As String, ByVal DateActuelle As Date) As Date
        Dim i As Integer
        Dim JJ As Integer = 0
        ' A leading "J" means a plain day count: "J10" adds 10 days, and a bare "J" adds nothing.
        If Microsoft.VisualBasic.Left(Duree, 1) = "J" Then
            JJ = Val(Microsoft.VisualBasic.Mid(Duree, 2))
        Else
            ' Otherwise the first four characters are hex digits weighted 1, 7, 30 and 365 days;
            ' characters past the fourth are ignored. "0210" gives 0 + 2×7 + 1×30 + 0 = 44 days,
            ' and "F000" gives 15.
            For i = 1 To Duree.Length
                Select Case i
                    Case 1
                        JJ += CInt(Val("&h" & Microsoft.VisualBasic.Mid(Duree, i, 1)))
                    Case 2
                        JJ += CInt(Val("&h" & Microsoft.VisualBasic.Mid(Duree, i, 1)) * 7)
                    Case 3
                        JJ += CInt(Val("&h" & Microsoft.VisualBasic.Mid(Duree, i, 1)) * 30)
                    Case 4
                        JJ += CInt(Val("&h" & Microsoft.VisualBasic.Mid(Duree, i, 1)) * 365)
                End Select
            Next i
        End If
        Return DateActuelle.AddDays(JJ)
    End Function
    ''' <summary>
    ''' Number of packs to dispense: Prise is the quantity per take, while the duration comes from
    ''' the module field Duree and the product from the module field ProductID, not from arguments.
    ''' </summary>
    Public Function CalculNbBoitesVidal(ByVal Prise As String) As Integer
        Dim NbUnit As Integer

        Dim JJ As Integer = 0
        Dim i As Integer
        Dim NbBoites As Single
        Dim NbUnitsPack As Single
        Dim NbUnitsPatient As Single
        Dim NbUnitsParPrise As Single
        If Microsoft.VisualBasic.Left(Duree, 1) = "J" Then
            JJ = Val(Microsoft.VisualBasic.Mid(Duree, 2))
        Else
            For i = 1 To Duree.Length
                Select Case i
                    Case 1
                        JJ += CInt(Val("&h" & Microsoft.VisualBasic.Mid(Duree, i, 1)))
                    Case 2
                        JJ += CInt(Val("&h" & Microsoft.VisualBasic.Mid(Duree, i, 1)) * 7)
                    Case 3
                        JJ += CInt(Val("&h" & Microsoft.VisualBasic.Mid(Duree, i, 1)) * 30)
                    Case 4
                        JJ += CInt(Val("&h" & Microsoft.VisualBasic.Mid(Duree, i, 1)) * 365)
                End Select
            Next i
        End If

        ' CalculDoseJ reads the module field Quand, so the caller must have loaded Quand for this
        ' posology before calling.
        NbUnitsParPrise = CalculDoseJ(Prise)
        NbUnitsPack = GblShLAP.GetPackNbPills(CObj(ProductID))
        NbUnitsPatient = NbUnitsParPrise * JJ
        ' A pack count of zero makes the division infinite and the CInt below throws.
        NbBoites = NbUnitsPatient / NbUnitsPack
        NbUnit = CInt(NbBoites)
        ' CInt rounds to nearest (half to even), so this comparison turns the result into a
        ' ceiling: 40 units over packs of 30 gives 1.33, CInt gives 1, and the check raises it to
        ' 2; 28 over 30 gives 0.93, CInt gives 1 and nothing is added.
        If NbBoites > NbUnit Then
            NbUnit = NbUnit + 1
        End If
        Return NbUnit
    End Function
    ''' <summary>
    ''' Total quantity over the whole treatment: the daily dose from CalculDoseJ times the days
    ''' decoded from the module field Duree.
    ''' </summary>
    Public Function CalculNbPrisesTrt(ByVal Prise As String) As Single
        Dim JJ As Integer = 0
        Dim i As Integer
        Dim DoseJ, NbPrises As Single
        If Microsoft.VisualBasic.Left(Duree, 1) = "J" Then
            JJ = Val(Microsoft.VisualBasic.Mid(Duree, 2))
        Else
            For i = 1 To Duree.Length
                Select Case i
                    Case 1
                        JJ += CInt(Val("&h" & Microsoft.VisualBasic.Mid(Duree, i, 1)))
                    Case 2
                        JJ += CInt(Val("&h" & Microsoft.VisualBasic.Mid(Duree, i, 1)) * 7)
                    Case 3
                        JJ += CInt(Val("&h" & Microsoft.VisualBasic.Mid(Duree, i, 1)) * 30)
                    Case 4
                        JJ += CInt(Val("&h" & Microsoft.VisualBasic.Mid(Duree, i, 1)) * 365)
                End Select
            Next i
        End If

        ' A zero duration counts as one day, so the result is at least one day's dose.
        If JJ = 0 Then JJ = 1
        DoseJ = CalculDoseJ(Prise)
        NbPrises = DoseJ * JJ
        Return NbPrises
    End Function
    ''' <summary>
    ''' Daily total for a multi-line posology: lines are separated by "~" and each line is
    ''' "quantity;Quand;Repas;...". With Quand "10100000" for 1 and "01000000" for 2, the result is
    ''' 1×2 + 2×1 = 4.
    ''' </summary>
    Public Function CalculDoseJFull(ByVal BulkPosologie As String) As Single
        Dim i As Integer
        Dim Bulk() As String
        Dim BulkItem() As String

        CalculDoseJFull = 0
        Bulk = BulkPosologie.Split(CChar("~"))
        For i = 0 To Bulk.Length - 1
            If Bulk(i) <> "" Then
                BulkItem = Bulk(i).Split(CChar(";"))
                ' Quand and Repas are written to the module fields before CalculDoseJ runs,
                ' because CalculDoseJ reads Quand and not an argument; each line needs at least
                ' three fields or indexing throws.
                Quand = BulkItem(1)
                Repas = BulkItem(2)
                ' An empty moment string becomes eight zeros so CalculDoseJ can parse it; that
                ' leaves a count of zero, which CalculDoseJ treats as one.
                If Quand = "" Then Quand = "00000000"
                CalculDoseJFull = CalculDoseJFull + CalculDoseJ(BulkItem(0))
            End If
        Next
    End Function
    ''' <summary>
    ''' Retourne le nombre de prise/jours en fonction de la posologie BCB
    ''' </summary>
    ''' <param name="PosoType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CalculNbPriseMomentBCB(ByVal PosoType As BCB32.Type_Posologie) As Single

        ' Returns takes per day: a moment code found in BCBInfoMoment wins; otherwise the "every
        ' X" interval is turned into a count according to Code_Duree1.
        Dim i As Integer
        Dim TabMoment() As String

        ''Moment de prise
        If CLng(PosoType.Code_Moment) > 0 Then
            ' The first entry whose field 0 equals the moment code supplies the count in field 2;
            ' with no match the result falls back to 1.
            For i = 0 To BCBInfoMoment.Count - 1
                TabMoment = BCBInfoMoment(i).Split(CChar("@"))
                If PosoType.Code_Moment = TabMoment(0) Then Return CSng(TabMoment(2))
            Next
            Return 1
        End If

        '' Prise donnée tous les X
        CalculNbPriseMomentBCB = 1
        ' Code "20" with Tous_Les 8 gives 24 / 8 = 3, code "10" with Tous_Les 480 gives 1440 / 480
        ' = 3, code "40" returns the interval itself, and every other code, listed or not, leaves
        ' 1.
        If CLng(PosoType.Tous_Les) > 0 Then
            Select Case PosoType.Code_Duree1
                Case "10"
                    CalculNbPriseMomentBCB = 1440 / CInt(PosoType.Tous_Les)
                Case "20"
                    CalculNbPriseMomentBCB = 24 / CInt(PosoType.Tous_Les)
                Case "40"
                    CalculNbPriseMomentBCB = CSng(PosoType.Tous_Les)
                Case "50"
                    CalculNbPriseMomentBCB = 1
                Case "70"
                    CalculNbPriseMomentBCB = 1
                Case "100"
                    CalculNbPriseMomentBCB = 1
            End Select
        End If
    End Function
    ''' <summary>
    ''' Module-wide posology state shared by CalculDoseJ, the duration helpers and
    ''' Poser_LesProduitsEnCours; these fields keep whatever the last caller wrote into them.
    ''' </summary>
    Public Quand As String = "00000000"
    Public Semaine As String = "00000000"
    Public Duree As String = "0000"
    Public Repas As String = "000"
    Public UnitDosage As String = ""
    Public InfoPerso As String = ""
    Private CurNb As Integer = 4
    ''' <summary>
    ''' Daily quantity: the per-take quantity times the number of takes per day read from the module
    ''' field Quand. Quand "11100000" with "2" gives 3 takes and 6 units; with "1/2" it gives 1.5.
    ''' </summary>
    Public Function CalculDoseJ(ByVal Nbtext As String) As Single
        Dim NbJour As Integer
        Dim i As Integer

        CalculDoseJ = 0
        NbJour = 0
        For i = 1 To 7
            ' The first seven characters are summed as digits, so a "2" counts as two takes; Quand
            ' must hold at least eight characters with digits in these places, or CInt throws on
            ' an empty or non-numeric character.
            NbJour = NbJour + CInt(Mid(Quand, i, 1))
        Next

        ' An "H" in position 8 adds one take; any other text from position 8 to the end is read as
        ' a single number, so "1000000H" gives 2.
        If Mid(Quand, 8, 1) = "H" Then NbJour += 1 Else NbJour += CInt(CSng(Mid(Quand, 8)))

        ' A zero count is treated as one take, so a posology with no moments still yields the
        ' plain quantity.
        If NbJour = 0 Then NbJour = 1
        ' Without a slash the text must parse as a number, or CSng throws.
        If InStr(Nbtext, "/") = 0 Then
            CalculDoseJ = CSng(Nbtext) * NbJour
        Else
            ' Only quarter, half and three-quarter fractions are known; any other fraction leaves
            ' the result at 0.
            Select Case Nbtext
                Case "1/4"
                    CalculDoseJ = 0.25 * NbJour
                Case "1/2"
                    CalculDoseJ = 0.5 * NbJour
                Case "3/4"
                    CalculDoseJ = 0.75 * NbJour
            End Select
        End If
        Return CalculDoseJ
    End Function

    ''' <summary>Initialiser l'objet global avec sélection de la banque VIDAL ou BCB</summary>
    ''' <param name="mode">1 = VIDAL et 2 = BCB</param>
    ''' <remarks></remarks>
    Public Sub InitGblShLAP(ByVal mode As Integer)
        ' Mode 1 and mode 2 pick the drug base; other values keep the current choice.
        Select Case mode
            Case 1
                LaBaseHAS = BaseHAS.BaseVidalExpert
            Case 2
                LaBaseHAS = BaseHAS.BaseBCB
        End Select
        ' The job object is created on the first call only, and later calls reuse it with whatever
        ' state it holds.
        If GblShLAP Is Nothing Then GblShLAP = New Job()
    End Sub

    Public Sub VidalMenuDelete()
        ' Removes the "Vidal Menu.lnk" shortcut from the current user's Startup folder, if
        ' present, so it no longer starts at logon.
        Dim sDossierDemarrage As String = Environment.GetFolderPath(Environment.SpecialFolder.Startup)
        Dim sNomRaccourci As String = sDossierDemarrage & "\Vidal Menu.lnk"

        If System.IO.File.Exists(sNomRaccourci) Then System.IO.File.Delete(sNomRaccourci)
    End Sub
    ''' <summary>
    ''' Age as French text for display: years above one month of life, then "N mois et N jours"
    ''' below 30 months; an empty string when the birth date is not in the past.
    ''' </summary>
    Public Function Age_Patient(ByVal DatPat As String) As String
        Dim MM As String, AA As String, MS As String, JJ As String
        Dim Age_Dpat As Long

        ' With Resume Next any failing step, such as an unparsable DatPat, is skipped and the
        ' function carries on with the values it has.
        On Error Resume Next
        Dim DATENN As Date = DateValue(DatPat)
        Age_Dpat = DATENN.ToOADate()
        DATENN = Now
        If DATENN.ToOADate() > Age_Dpat Then
            DATENN = DateValue(Now())
            ' Years use 364.25-day years, months use 30.5-day months on the remainder, and JJ
            ' holds the total age in 30.5-day months. 1100 days gives 3 years, 0 months and 36
            ' total months, so the result is " 3 ans" with Str's leading space.
            AA = Str(Int((DATENN.ToOADate() - Age_Dpat) / 364.25))
            DATENN = DateValue(Now())
            MM = Str(Int(((DATENN.ToOADate() - Age_Dpat) Mod 364.25) / 30.5))
            DATENN = DateValue(Now())
            JJ = Str(Int((DATENN.ToOADate() - Age_Dpat) / 30.5))
            If Val(MM) = 0 And Val(AA) = 0 Then
                DATENN = DateValue(Now())
                MS = Str(Int(DATENN.ToOADate() - Age_Dpat))
                ' Chr(32 - 83 × (Not condition)) picks Chr(115) "s" when MM is not 1 and Chr(32),
                ' a space, when it is, because Not True is 0 and Not False is -1 in VB.
                MM = MS & " jour" & Chr(32 - 83 * (Not (Val(MM) = 1)))
            Else
                ' Past 20 years the birthday is rebuilt in the current year from the "dd/MM" text,
                ' the year count drops by one when that birthday is more than 10 days away, and
                ' months are dropped.
                If Val(AA) > 20 Then
                    DATENN = DateValue(Format(Now, "dd/MM") + "/" + Format(Year(Now) - Val(AA), "0000"))
                    If (Age_Dpat - DATENN.ToOADate()) > 10 Then AA = " " & Val(Trim(AA) - 1)
                    MM = ""
                End If
                If Val(MM) > 0 Then
                    MM = MM & " mois"
                Else
                    MM = ""
                End If
            End If
            If Val(AA) = 0 Then AA = ""
            If Val(AA) = 1 Then AA = AA & " an"
            If Val(AA) > 1 Then AA = AA & " ans"
            ' Under 30 total months the years are cleared and months plus days are shown instead.
            ' 366 days gives 12 months and 367 − 12×30.5 = 1 day, so "12 mois et un jour"; a
            ' remainder above 29 days is rounded up to another month.
            If Val(Trim(JJ)) < 30 Then
                AA = ""
                DATENN = DateValue(Now())
                MM = Format(Int((DATENN.ToOADate() - Age_Dpat) / 30.5), "0")
                DATENN = DateValue(Now())
                MS = Format(Int(DATENN.ToOADate() - Age_Dpat) + 1, "0")
                MS = Format(Val(MS) - Val(MM) * 30.5, "0")
                If Val(MS) <> 0 Then
                    If Val(MS) > 29 Then
                        MM = Format(Val(MM) + 1, "0") & " mois"
                    Else
                        If Val(MS) > 1 Then
                            MM = MM & " mois et " & MS & " jours"
                        Else
                            MM = MM & " mois et un jour"
                        End If
                    End If
                Else
                    MM = MM & " mois"
                End If
            End If
            Age_Patient = AA & MM
            Exit Function
        End If
        ' Reached when the birth date is today or later, or could not be read.
        Age_Patient = ""
    End Function
    ''' <summary>
    ''' Whole years of age: DateDiff("YYYY") counts only the change in year number, so one is taken
    ''' off when this year's birthday is still ahead. Born in month 9 with today in month 4, the
    ''' difference of year numbers is reduced by one; any exception returns the default 0.
    ''' </summary>
    Public Function Age(ByVal Birthdate As DateTime) As Long
        Dim AgeToday As Date
        Dim BirthMonth As Integer
        Dim BirthDay As Integer

        Try
            AgeToday = Date.Today
            BirthMonth = Birthdate.Month
            '...Add 1 year to result if birthdate (in current year) comes on	
            '...or before the current date (in current year)

            If BirthMonth < Date.Today.Month Then
                'If birthmonth is in past, return normal calculation
                Age = DateDiff("YYYY", Birthdate, Now)

            ElseIf BirthMonth = Date.Today.Month Then
                '..We know that the birthmonth IS the current
                '....month, so now test for the birthday

                BirthDay = Birthdate.Day
                If BirthDay < AgeToday.Day Then
                    Age = DateDiff("YYYY", Birthdate, Now)

                ElseIf BirthDay = AgeToday.Day Then
                    Age = DateDiff("YYYY", Birthdate, Now)

                ElseIf BirthDay > AgeToday.Day Then
                    'Remove one year form normal calc'n
                    Age = DateDiff("YYYY", Birthdate, Now) - 1

                End If

            ElseIf BirthMonth > Date.Today.Month Then
                'If birthmonth is in the future, subtract 1 year from
                '...the normal calc'n.
                Age = DateDiff("YYYY", Birthdate, Now) - 1
            Else : Age = 0
            End If
        Catch eError As Exception

        End Try

    End Function

    ''' <summary>
    ''' Date text 14 days after the date given in DDR; CDate parses DDR with the current culture.
    ''' </summary>
    Public Function GROS_DDG(ByVal DDR As String) As String
        Dim DateDonnee As Date

        DateDonnee = CDate(DDR)
        DateDonnee = DateDonnee.AddDays(14)
        Return DateDonnee.ToShortDateString
    End Function
    ''' <summary>
    ''' Date text 287 days, that is 41 weeks, after DDR.
    ''' </summary>
    Public Function GROS_TERME(ByVal DDR As String) As String
        Dim DateDonnee As Date

        DateDonnee = CDate(DDR)
        DateDonnee = DateDonnee.AddDays(287)
        Return DateDonnee.ToShortDateString
    End Function
    ''' <summary>
    ''' Whole weeks from DDR to today, rounded by CInt rather than truncated: 66 days gives 9.43 and
    ''' 9, 67 days gives 9.57 and 10.
    ''' </summary>
    Public Function GROS_SA(ByVal DDR As String) As Integer
        Dim TotDays As Long
        Dim DateDonnee As Date
        DateDonnee = CDate(DDR)
        TotDays = DateDiff(DateInterval.Day, DateDonnee, Date.Today)
        GROS_SA = CInt(TotDays / 7)
        Return GROS_SA
    End Function
    ''' <summary>
    ''' One label combining the week count and the expected end date; Lire_LesPathosDuPatient shows
    ''' it as a patient condition.
    ''' </summary>
    Public Function GROS_SA_LIB(ByVal DDR As String) As String
        GROS_SA_LIB = GROS_SA(DDR).ToString & " SA en cours terme prévu vers le " & GROS_TERME(DDR)
    End Function

    ''' <summary>
    ''' French number words from "un" to "seize" become digits by plain substring replacement in
    ''' this order, so "un" inside a longer word is replaced as well, for example "une" becomes
    ''' "1e".
    ''' </summary>
    Public Function PosologieEnChiffre(ByVal t As String) As String
        t = Replace(t, "un", "1")
        t = Replace(t, "deux", "2")
        t = Replace(t, "trois", "3")
        t = Replace(t, "quatre", "4")
        t = Replace(t, "cinq", "5")
        t = Replace(t, "six", "6")
        t = Replace(t, "sept", "7")
        t = Replace(t, "huit", "8")
        t = Replace(t, "neuf", "9")
        t = Replace(t, "dix", "10")
        t = Replace(t, "onze", "11")
        t = Replace(t, "douze", "12")
        t = Replace(t, "treize", "13")
        t = Replace(t, "quatorze", "14")
        t = Replace(t, "quinze", "15")
        t = Replace(t, "seize", "16")
        Return t
    End Function
    ''' <summary>
    ''' French wording of a posology: decimals become "virgule", each run of digits is spelled with
    ''' MontantEnLettre, then gender agreement and fractions are fixed. "1/2 comprimé" gives "un
    ''' demi comprimé" and "12.5 ml" gives "douze virgule cinq ml".
    ''' </summary>
    Public Function PosologieEnLettre(ByVal t As String) As String
        Dim i As Integer
        Dim n As String = ""
        Dim fin As String = ""
        Dim FinTempo As String = ""
        n = ""
        fin = ""
        FinTempo = ""

        n = ""

        ' Two-digit numbers before a point go first; otherwise the single-digit replacements below
        ' would turn the "0." of "10.5" into "1zéro virgule 5".
        t = Regex.Replace(t, "(\d\d)\.", "$1 virgule ")
        t = Replace(t, "0.", "zéro virgule ")
        t = Replace(t, "1.", "un virgule ")
        t = Replace(t, "2.", "deux virgule ")
        t = Replace(t, "3.", "trois virgule ")
        t = Replace(t, "4.", "quatre virgule ")
        t = Replace(t, "5.", "cinq virgule ")
        t = Replace(t, "6.", "six virgule ")
        t = Replace(t, "7.", "sept virgule ")
        t = Replace(t, "8.", "huit virgule ")
        t = Replace(t, "9.", "neuf virgule ")

        ' Digits gather in n; a space or any other character flushes n as words. After a space the
        ' words get their own trailing space, while other characters such as "/" are appended
        ' right after the words, which is what makes "1/2" become "un/deux".
        For i = 1 To Len(t)
            Select Case Asc(Mid(t, i, 1))
                Case 48 To 57
                    n = n + Mid(t, i, 1)
                Case 32
                    If n <> "" Then
                        FinTempo = Trim(LCase(MontantEnLettre(n, "", "", False)))
                        n = ""
                        fin = fin + FinTempo + " "
                    Else
                        fin = fin + Mid(t, i, 1)
                    End If
                Case Else
                    If n <> "" Then
                        FinTempo = Trim(LCase(MontantEnLettre(n, "", "", False)))
                        n = ""
                        fin = fin + FinTempo
                    End If
                    fin = fin + Mid(t, i, 1)
            End Select
        Next i
        ' A number at the very end of the text is flushed here, followed by a space.
        If n <> "" Then
            FinTempo = Trim(LCase(MontantEnLettre(n, "", "", False)))
            n = ""
            fin = fin + FinTempo + " "
        End If
        fin = LCase(fin)
        ' MontantEnLettre always says "un", so the feminine nouns of common posology units are
        ' corrected afterwards on the lower-cased text.
        fin = Replace(fin, "un ampoule", "une ampoule")
        fin = Replace(fin, "un application", "une application")
        fin = Replace(fin, "un aspiration", "une aspiration")
        fin = Replace(fin, "un injection", "une injection")
        fin = Replace(fin, "un bouffée", "une bouffée")
        fin = Replace(fin, "un pulvérisation", "une pulvérisation")
        fin = Replace(fin, "un goutte", "une goutte")
        fin = Replace(fin, "un boîte", "une boîte")
        fin = Replace(fin, "un boite", "une boite")
        fin = Replace(fin, "un capsule", "une capsule")
        fin = Replace(fin, "un gélule", "une gélule")
        fin = Replace(fin, "un dose", "une dose")
        fin = Replace(fin, "un semaine", "une semaine")
        fin = Replace(fin, "un instillation", "une instillation")
        fin = Replace(fin, "un cuillère", "une cuillère")
        ' Fractions written as "number/number" now read "un/deux" and so on and are replaced by
        ' their French names; other fractions stay in the slash form.
        fin = Replace(fin, "un/quatre", "un quart")
        fin = Replace(fin, "trois/quatre", "trois quarts")
        fin = Replace(fin, "un/deux", "un demi")
        fin = Replace(fin, "un/trois", "un tiers")
        fin = Replace(fin, "deux/trois", "deux tiers")
        fin = Replace(fin, "un/cinq", "un cinquième")
        fin = Replace(fin, "deux/cinq", "deux cinquièmes")
        fin = Replace(fin, "trois/cinq", "trois cinquièmes")

        Return fin
    End Function

    ''' <summary>
    ''' Spells a decimal number in French: millions, thousands and hundreds of the integer part,
    ''' then the two decimal digits as a second number, with optional unit words for each part.
    ''' "250" gives "Deux Cent Cinquante"; "1.5" gives "Un" for the integer part and "Cinquante" for
    ''' the decimals.
    ''' </summary>
    Public Function MontantEnLettre(ByVal pMontant As String, ByVal pUPE As String, ByVal pUPD As String, ByVal SI_0_Zero As Boolean) As String
        Dim xMontant As Object
        Dim xEnt As Object, xDec As Object
        Dim xCentMillion As Integer, xCentMille As Integer, xCent As Integer, xUnite As Integer
        Dim xPartMillion As String, xPartMille As String, xPartCent As String, xPartUnite As String

        MontantEnLettre = ""
        On Error GoTo HandleError

        ' CDec and Format both follow the current culture, so the decimal separator in pMontant
        ' must be the culture's one.
        xMontant = CDec(pMontant)
        xMontant = Format(xMontant, "0.00")
        ' Format "0.00" always ends with a separator and two digits, so dropping three characters
        ' leaves the integer part and the last two give the decimals.
        xEnt = Microsoft.VisualBasic.Left(xMontant, Len(xMontant) - 3)
        xDec = Microsoft.VisualBasic.Right(xMontant, 2)

        '=== Initialisation
        xPartMillion = ""
        xPartMille = ""
        xPartCent = ""
        xPartUnite = ""

        '=== Récupération des millions
        xCentMillion = xEnt \ 1000000
        '=== Récupération des milliers
        xCentMille = (xEnt Mod 1000000) \ 1000
        '=== Récupération des centaines
        xCent = xEnt Mod 1000
        '=== Récupération des unités
        xUnite = CInt(xDec)

        '=== Traitement sur les millions
        If xCentMillion > 0 Then
            ' Each group is spelled by ChiffreEnLettre, with "s" added to Million when the group
            ' is above one.
            xPartMillion = ChiffreEnLettre(xCentMillion, " Million")
            If xCentMillion > 1 Then xPartMillion = xPartMillion & "s"
        End If

        '=== Traitement sur les milliers
        If xCentMille > 0 Then
            ' Exactly one thousand reads "mille " without a number word; other thousand groups get
            ' " Mille" as the adjective, which also blocks the plural "s" on round hundreds.
            If xCentMille = 1 Then
                xPartMille = "mille "
            Else
                xPartMille = ChiffreEnLettre(xCentMille, " Mille")
            End If
        End If

        '=== Traitement sur les centaines
        If xCent > 0 Then
            xPartCent = ChiffreEnLettre(xCent, "")
        End If
        '=== Traitement sur les unités
        If xUnite > 0 Then
            xPartUnite = ChiffreEnLettre(xUnite, "")
        End If

        '=== Résultat 
        If pUPE <> "" Then
            ' Unit words get a leading space, become "Zéro ..." or disappear for a zero part
            ' depending on SI_0_Zero, and take an "s" when the part is above one.
            pUPE = " " & pUPE
            If xEnt = 0 Then
                If SI_0_Zero Then
                    pUPE = "Zéro" & pUPE
                Else
                    pUPE = ""
                End If
            End If
            If xEnt > 1 Then
                pUPE = pUPE & "s"
            End If
        End If
        If pUPD <> "" Then
            pUPD = " " & pUPD
            If xDec = 0 Then
                If SI_0_Zero Then
                    pUPD = " Zéro" & pUPD
                Else
                    pUPD = ""
                End If
            End If
            If xDec > 1 Then
                pUPD = pUPD & "s"
            End If
        End If

        ' Parts are joined in the order millions, thousands, hundreds, integer unit word, decimal
        ' words, decimal unit word; only the ends are trimmed, so inner double spaces can remain.
        MontantEnLettre = Trim(xPartMillion & xPartMille & xPartCent & pUPE & xPartUnite & pUPD)
        Exit Function

' A failed conversion shows the error text and returns the empty string set at the start.
HandleError:
        MsgBox(Err.Description)
        Exit Function
    End Function
    ''' <summary>
    ''' Spells 1 to 999 in French, followed by xAdj; zero returns an empty string. Words carry
    ''' leading spaces, except a single hundred, which starts with "Cent".
    ''' </summary>
    Public Function ChiffreEnLettre(ByVal xNombre As Integer, ByVal xAdj As String) As String
        Dim xCentaine As Integer, xDizaine As Integer, xRestantCentaine As Integer, xUnite As Integer

        Dim xTmpC As String, xAdjU As String
        Dim Unites(19) As String
        Dim Dizaines(9) As String
        ChiffreEnLettre = ""
        If xNombre = 0 Then Exit Function

        '=== Initialisation
        xTmpC = ""
        xAdjU = ""
        xAdjU = xAdj
        Unites(1) = " Un"
        Unites(2) = " Deux"
        Unites(3) = " Trois"
        Unites(4) = " Quatre"
        Unites(5) = " Cinq"
        Unites(6) = " Six"
        Unites(7) = " Sept"
        Unites(8) = " Huit"
        Unites(9) = " Neuf"
        Unites(10) = " Dix"
        Unites(11) = " Onze"
        Unites(12) = " Douze"
        Unites(13) = " Treize"
        Unites(14) = " Quatorze"
        Unites(15) = " Quinze"
        Unites(16) = " Seize"
        Unites(17) = " Dix-Sept"
        Unites(18) = " Dix-Huit"
        Unites(19) = " Dix-Neuf"
        Dizaines(1) = " Dix"
        Dizaines(2) = " Vingt"
        Dizaines(3) = " Trente"
        Dizaines(4) = " Quarante"
        Dizaines(5) = " Cinquante"
        Dizaines(6) = " Soixante"
        Dizaines(7) = " Soixante-Dix"
        Dizaines(8) = " Quatre-Vingt"
        Dizaines(9) = " Quatre-Vingt-Dix"

        '=== Récupération des centaines
        xCentaine = xNombre \ 100
        '=== Récupération des dizaines
        xRestantCentaine = xNombre Mod 100
        ' 257 splits into 2 hundreds, remainder 57, tens 5 and units 7.
        xDizaine = xRestantCentaine \ 10
        xUnite = xRestantCentaine Mod 10

        '=== Traitement sur les centaines
        If xCentaine > 0 Then
            ' One hundred is "Cent" alone; higher hundreds put the unit word first, as in " Deux
            ' Cent".
            If xCentaine = 1 Then
                xTmpC = "Cent"
            Else
                xTmpC = Unites(xCentaine) & " Cent"
            End If
        End If

        '=== Traitement sur le reste
        Select Case xRestantCentaine
            Case 0
                ' Round hundreds above one take "s" only when no adjective follows: 300 gives
                ' "Trois Cents" but 300 with " Mille" gives "Trois Cent Mille".
                If xCentaine > 1 And xAdj = "" Then xTmpC = xTmpC & "s"
            Case 1
                xTmpC = xTmpC & Unites(xUnite)

            Case 2 To 9
                xTmpC = xTmpC & Unites(xUnite)

            ' Ten to nineteen have their own words, read straight from Unites by the whole
            ' remainder.
            Case 10 To 19
                xTmpC = xTmpC & Unites(xRestantCentaine)

            Case Else
                ' Round tens use the tens word; 80 alone becomes "Quatre-Vingts", with no "s"
                ' before an adjective.
                If xUnite = 0 Then
                    xTmpC = xTmpC & Dizaines(xDizaine)
                    If xDizaine = 8 Then
                        If xAdj = "" Then xTmpC = xTmpC & "s"
                    End If
                Else
                    '-- Cas spécial
                    If xDizaine = 7 Or xDizaine = 9 Then
                        ' Seventies and nineties are the previous tens word plus eleven to
                        ' nineteen: 75 gives "Soixante Quinze", 92 gives "Quatre-Vingt Douze", and
                        ' 71 gives "Soixante et Onze".
                        If xUnite = 1 Then
                            xTmpC = xTmpC & Dizaines(xDizaine - 1) & " et " & Unites(11)
                        Else
                            xTmpC = xTmpC & Dizaines(xDizaine - 1) & Unites(10 + xUnite)
                        End If
                    Else
                        ' 21 to 61 and 81 take "Et Un"; other units are appended directly, as in
                        ' 34 giving "Trente Quatre".
                        If xUnite = 1 Then
                            xTmpC = xTmpC & Dizaines(xDizaine) & " Et Un"
                        Else
                            xTmpC = xTmpC & Dizaines(xDizaine) & Unites(xUnite)
                        End If
                    End If
                End If
        End Select

        '=== Résultat 
        ChiffreEnLettre = xTmpC & xAdjU
        Exit Function

    End Function
    ''' <summary>
    ''' Steps opacity from 0.9 down to 0.1 in tenths, 50 ms apart, about 450 ms in all, blocking the
    ''' calling thread; Refresh forces each repaint since no messages are processed in between, and
    ''' the form is left at 0.1.
    ''' </summary>
    Public Sub fade_out(ByVal Aform As Form)
        Dim Fade As Integer = 90 ' percent
        Do Until Fade < 10
            Aform.Opacity = Fade / 100
            Aform.Refresh()
            Thread.Sleep(50)
            Fade -= 10
        Loop
    End Sub

    ''' <summary>
    ''' Raises opacity in steps of 0.1 every 100 ms on the calling thread until the counter passes
    ''' 1.1.
    ''' </summary>
    Public Sub fade_in(ByVal Aform As Form)
        Dim op As Double = 0
        Do Until op > 1.1
            Aform.Opacity = op
            Aform.Refresh()
            Thread.Sleep(100)
            op += 0.1
        Loop
    End Sub
    ''' <summary>
    ''' Removes the border and clips the form to a rounded rectangle whose 40 × 40 arc boxes give
    ''' 20-pixel corner radii; the region uses the size at call time, so a later resize is not
    ''' followed.
    ''' </summary>
    Public Sub RoundForm(ByVal f As Form)
        f.FormBorderStyle = FormBorderStyle.None

        Dim gPath As New GraphicsPath
        gPath.StartFigure()
        'CREATE A PATH FOR FORM AS YOU WISH
        gPath.AddArc(New Rectangle(0, 0, 40, 40), 180, 90)
        gPath.AddLine(40, 0, f.Width - 40, 0)
        gPath.AddArc(New Rectangle(f.Width - 40, 0, 40, 40), -90, 90)
        gPath.AddLine(f.Width, 40, f.Width, f.Height - 40)
        gPath.AddArc(New Rectangle(f.Width - 40, f.Height - 40, 40, 40), 0, 90)
        gPath.AddLine(f.Width - 40, f.Height, 40, f.Height)
        gPath.AddArc(New Rectangle(0, f.Height - 40, 40, 40), 90, 90)
        gPath.CloseFigure()
        f.Region = New Region(gPath)
    End Sub
    ''' <summary>
    ''' Doubling single quotes keeps a value inside a quoted SQL literal; Poser_LesProduits wraps
    ''' its text values with it before concatenating them.
    ''' </summary>
    Public Function pSQL(ByVal Astr As String) As String
        Return Replace(Astr, "'", "''")
    End Function

#Region "Access ORDOB"

    ''' <summary>
    ''' Built by ConnexionOrdoDb_Open and opened on first use by each function that queries it;
    ''' nothing in this module closes it.
    ''' </summary>
    Public ConnexionOrdoDb As OleDbConnection = Nothing

    ''' <summary>
    ''' Runs one statement with no result set; the adapter only serves as a holder for the command.
    ''' ConnexionOrdoDb_Open must have run, or the connection is Nothing.
    ''' </summary>
    Public Sub ConnexionOrdoDb_ExecuteSQL(ByVal MySQL As String)
        Dim Adapt = New OleDbDataAdapter
        If ConnexionOrdoDb.State <> ConnectionState.Open Then ConnexionOrdoDb.Open()
        Adapt.UpdateCommand = ConnexionOrdoDb.CreateCommand
        Adapt.UpdateCommand.CommandText = MySQL
        Adapt.UpdateCommand.ExecuteNonQuery()
    End Sub

    ''' <summary>Runs one statement whose "?" take Valeurs in order, opening the connection if needed.</summary>
    Public Sub ExecuterSQL(ByVal Connexion As OleDbConnection, ByVal Sql As String, ByVal ParamArray Valeurs() As Object)
        If Connexion.State <> ConnectionState.Open Then Connexion.Open()
        Dim Cmd As OleDbCommand = Connexion.CreateCommand
        Cmd.CommandText = Sql
        For I As Integer = 0 To Valeurs.Length - 1
            ' OleDb binds parameters by position, not by name, so the "@P" names are ignored and
            ' the order of Valeurs must match the order of the "?" marks.
            Cmd.Parameters.AddWithValue("@P" & I.ToString, Valeurs(I))
        Next
        Cmd.ExecuteNonQuery()
    End Sub
    ''' <summary>
    ''' When a connection already exists its string is returned and OrdoDbName is ignored, so the
    ''' first database opened stays in use for the process; the connection is created here but not
    ''' opened.
    ''' </summary>
    Public Function ConnexionOrdoDb_Open(ByVal OrdoDbName As String) As String
        If ConnexionOrdoDb IsNot Nothing Then Return ConnexionOrdoDb.ConnectionString
        Dim myProvider As String = ""
        ' A pointer size of 8 means a 64-bit process, which needs the ACE 12.0 provider; a 32-bit
        ' process uses Jet 4.0, which has no 64-bit build.
        If IntPtr.Size <> 8 Then 'X32 bits
            myProvider = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & OrdoDbName & ";Jet OLEDB:Database Password=DB_PASSWORD;"
        Else 'X64 bits
            myProvider = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & OrdoDbName & ";Jet OLEDB:Database Password=DB_PASSWORD;"
        End If
        ConnexionOrdoDb = New OleDbConnection(myProvider)
        Return myProvider
    End Function

    'Traitements types
    Public Function Liste_TrtType() As DataTable
        Dim Sql As String
        Dim DsTrtType As New Data.DataSet
        If ConnexionOrdoDb.State <> ConnectionState.Open Then ConnexionOrdoDb.Open()
        ' One row per distinct treatment label stored for the current user.
        Sql = "SELECT TRTTYPE.Libelle From TRTTYPE GROUP BY TRTTYPE.Libelle,  TRTTYPE.User HAVING (TRTTYPE.User=" + UserBanqueMed.ToString + ");"
        ' A positive PosoUsercpt replaces UserBanqueMed as the owner of the stored data here and
        ' in the other reads of the prescription store.
        If PosoUsercpt > 0 Then Sql = "SELECT TRTTYPE.Libelle From TRTTYPE GROUP BY TRTTYPE.Libelle,  TRTTYPE.User HAVING (TRTTYPE.User=" + PosoUsercpt.ToString + ");"
        Dim adapter = New OleDbDataAdapter(Sql, ConnexionOrdoDb)
        DsTrtType.Clear()
        Try
            adapter.Fill(DsTrtType)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return (DsTrtType.Tables(0))
    End Function
    'Favoris
    Public Function Liste_Favoris() As DataTable
        Dim Sql As String
        Dim DsTrtType As New Data.DataSet
        If ConnexionOrdoDb.State <> ConnectionState.Open Then ConnexionOrdoDb.Open()
        ' Older rows that only have CIP get it copied into CIP13 before the read, so they appear
        ' in the list.
        Sql = "UPDATE MEDICAMENT SET CIP13 = CIP WHERE CIP13 IS NULL ;"
        ConnexionOrdoDb_ExecuteSQL(Sql)

        ' Distinct label and code pairs with a non-empty CIP13, sorted by label; without
        ' PosoUsercpt the rows of every user are listed.
        Sql = "SELECT MEDICAMENT.Lib as LIBELLE, MEDICAMENT.CIP13 as CIP From MEDICAMENT GROUP BY MEDICAMENT.Lib, MEDICAMENT.CIP13 HAVING ((MEDICAMENT.CIP13)<>'') ORDER BY MEDICAMENT.Lib;"
        If PosoUsercpt > 0 Then Sql = "SELECT MEDICAMENT.Lib as LIBELLE, MEDICAMENT.CIP13 as CIP, MEDICAMENT.USER  From MEDICAMENT GROUP BY MEDICAMENT.Lib, MEDICAMENT.CIP13,MEDICAMENT.USER HAVING ((MEDICAMENT.CIP13)<>'' AND MEDICAMENT.USER= " + PosoUsercpt.ToString + ") ORDER BY MEDICAMENT.Lib;"

        Dim adapter = New OleDbDataAdapter(Sql, ConnexionOrdoDb)
        DsTrtType.Clear()
        Try
            adapter.Fill(DsTrtType)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return (DsTrtType.Tables(0))
    End Function
    Public Function Contenu_TrtType(ByVal TrtType As String) As DataTable
        Dim Sql As String
        Dim DsTrtType As New Data.DataSet
        If ConnexionOrdoDb.State <> ConnectionState.Open Then ConnexionOrdoDb.Open()
        ' All stored lines of one treatment, ordered by COMPTEUR so they come back in insertion
        ' order.
        Sql = "SELECT * FROM TRTTYPE WHERE Libelle = ? AND USER = " + UserBanqueMed.ToString + " ORDER BY COMPTEUR;"
        If PosoUsercpt > 0 Then Sql = "SELECT * FROM TRTTYPE WHERE Libelle = ? AND USER = " + PosoUsercpt.ToString + " ORDER BY COMPTEUR;"
        Dim adapter = New OleDbDataAdapter(Sql, ConnexionOrdoDb)
        ' A Nothing label is sent as an empty string so the parameter always has a value.
        adapter.SelectCommand.Parameters.AddWithValue("@Libelle", If(TrtType, ""))
        DsTrtType.Clear()
        Try
            adapter.Fill(DsTrtType)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return (DsTrtType.Tables(0))
    End Function

#End Region

#Region "Access PATIENT"

    ''' <summary>
    ''' Set by ConnexionBasePatient_Open; chooses the date literal form in DateSQL and whether
    ''' Poser_LesProduits deletes today's open lines before writing.
    ''' </summary>
    Public IsSQL As Boolean
    Public ServeurSQL, LaBase As String
    Public Numpa As Long
    Public UserBanqueMed As Integer
    Public UseridNat As String
    Public ConnexionBasePatient As OleDbConnection = Nothing
    Public VersionBanqueVidal As String


    ''' <summary>
    ''' Same pattern as ConnexionOrdoDb_ExecuteSQL on the patient connection; used both for deletes
    ''' and for inserts.
    ''' </summary>
    Public Sub ConnexionBasePatient_ExecuteSQL(ByVal MySQL As String)
        Dim Adapt = New OleDbDataAdapter
        If ConnexionBasePatient.State <> ConnectionState.Open Then ConnexionBasePatient.Open()
        Adapt.DeleteCommand = ConnexionBasePatient.CreateCommand
        Adapt.DeleteCommand.CommandText = MySQL
        Adapt.DeleteCommand.ExecuteNonQuery()
    End Sub
    ''' <summary>
    ''' The patient number, national id, user and mode are stored on every call, before the early
    ''' return, so a second call switches the patient while reusing the existing connection and its
    ''' provider.
    ''' </summary>
    Public Function ConnexionBasePatient_Open(ByVal aNumpa As Long, ByVal IdNat As String, ByVal userbanque As Integer, ByVal EnSQL As Integer, ByVal DossDbOrOdbcName As String) As String
        Numpa = aNumpa
        IsSQL = CBool(EnSQL)
        UserBanqueMed = userbanque
        UseridNat = IdNat
        If ConnexionBasePatient IsNot Nothing Then Return ConnexionBasePatient.ConnectionString
        Dim myProvider As String = ""
        If IsSQL Then
            Dim TabString() As String
            Dim RegKey As Microsoft.Win32.RegistryKey
            ' In SQL mode DossDbOrOdbcName is read as "name=value"; the text after the first "="
            ' names an ODBC data source key under HKLM\Software\ODBC\ODBC.INI. Text without "="
            ' makes TabString(1) throw.
            TabString = DossDbOrOdbcName.Split(CChar("="))
            RegKey = My.Computer.Registry.LocalMachine.OpenSubKey("Software").OpenSubKey("ODBC").OpenSubKey("ODBC.INI").OpenSubKey(TabString(1))
            Dim Dossier As String = ""
            RegKey = My.Computer.Registry.LocalMachine.OpenSubKey("Software").OpenSubKey("ODBC").OpenSubKey("ODBC.INI").OpenSubKey(TabString(1))
            If RegKey IsNot Nothing Then
                ' When Server or DataBase is missing, ServeurSQL and LaBase keep their earlier
                ' values, which are empty on a first call.
                If (RegKey.GetValue("Server") Is Nothing) Or (RegKey.GetValue("DataBase") Is Nothing) Then
                Else
                    ServeurSQL = RegKey.GetValue("Server").ToString
                    LaBase = RegKey.GetValue("DataBase").ToString
                End If
            End If
            myProvider = _
            "Provider=SQLOLEDB;Data source=" + ServeurSQL + ";Initial Catalog = " + LaBase + ";User ID=user;Password=SQL_PASSWORD;"
        Else
            If IntPtr.Size <> 8 Then 'X32 bits
                myProvider = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DossDbOrOdbcName & ";Jet OLEDB:Database Password=DB_PASSWORD;"
            Else 'X64 bits
                myProvider = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & DossDbOrOdbcName & ";Jet OLEDB:Database Password=DB_PASSWORD;" 'Tables Attachées
            End If
        End If
        ' Only built here; the readers open it when they find it closed.
        ConnexionBasePatient = New OleDbConnection(myProvider)
        Return myProvider
    End Function

    ''' <summary>Traitement du patient en cours </summary>
    Public Sub Lire_Patient()
        Dim Sql As String
        Dim DS As Data.DataSet
        Dim Adapt As OleDbDataAdapter
        Dim Lerow As DataRow

        ' Loads the current patient from ADMIN and passes name, birth date, age, weight, height,
        ' renal and hepatic values, breastfeeding and the DDR text to GblShLAP.
        Sql = "SELECT * FROM ADMIN WHERE NUMPA = " + Numpa.ToString + ";"
        Dim strNom As String = ""
        Dim strPrenom As String = ""
        Dim strSexe As String = ""
        Dim Datenn As Date
        Dim StrDdr As String
        Dim AgePatient As Single
        Dim strPoids As Single
        Dim TailleCm As Single


        DS = New DataSet
        If ConnexionBasePatient.State <> ConnectionState.Open Then ConnexionBasePatient.Open()
        Adapt = New OleDbDataAdapter(Sql, ConnexionBasePatient)
        DS.Clear()

        Try
            Adapt.Fill(DS)
        Catch
            Throw
        End Try

        ' The ADMIN row must exist. Fill errors are passed on to the caller, and an empty result
        ' makes Rows(0) throw.
        Lerow = DS.Tables(0).Rows(0)
        strNom = CStr(Lerow("NOM"))
        strPrenom = CStr(Lerow("PRENOM"))
        strSexe = CStr(Lerow("SEXE"))
        Datenn = CDate(Lerow("DATEN"))
        Dim DateNsql As String = Datenn.ToShortDateString
        StrDdr = Lerow("DDR").ToString

        AgePatient = Age(Datenn)
        strPoids = 0
        Dim CreatinineClearance As Single = 0
        TailleCm = 0
        Dim ClearanceRenal As Integer = 0
        Dim CreatinineSerum As Integer = 0
        Dim Allaitement As Integer = 0
        Dim Hepatique As Integer = 0

        ' Empty columns leave their numeric values at 0 rather than failing the conversion.
        If Lerow("POIDS").ToString <> "" Then strPoids = CSng(Lerow("POIDS"))
        If Lerow("POIDS").ToString <> "" Then strPoids = CSng(Lerow("POIDS"))
        If Lerow("TAILLE").ToString <> "" Then TailleCm = CSng(Lerow("TAILLE"))
        If Lerow("CLAIRANCE").ToString <> "" Then ClearanceRenal = CLng(Lerow("CLAIRANCE"))
        If Lerow("CREATIN").ToString <> "" Then CreatinineSerum = CLng(Lerow("CREATIN"))
        If Lerow("ALLAITEMENT").ToString <> "" Then Allaitement = CInt(Lerow("ALLAITEMENT"))
        If Lerow("HEPATIQUE").ToString <> "" Then Hepatique = CInt(Lerow("HEPATIQUE"))
        Adapt = Nothing
        DS.Clear()
        DS.Dispose()
        ' Passing LaBaseHAS keeps the current base and only makes sure the job object exists
        ' before the patient is set on it.
        InitGblShLAP(LaBaseHAS)
        GblShLAP.Vidal_SetPatient(strNom, strPrenom, DateNsql, AgePatient, strPoids, CInt(TailleCm), CreatinineSerum, ClearanceRenal, strSexe, Hepatique, Allaitement, StrDdr)
    End Sub

#End Region

#Region "DbCoeur ACCESS"

    ''' <summary>
    ''' Path of the Access file read by Lire_COMPRIME and Lire_Modeles; it must be set before either
    ''' runs.
    ''' </summary>
    Public ExamDbName As String

    ''' <summary>Charge la liste des comprimés de la base DbCoeur</summary>
    ''' <remarks>Table DbCoeur}LISTE_COMPRIME</remarks>
    Public Function Lire_COMPRIME() As DataTable
        ' Unlike the shared connections, this opens its own connection and closes it before
        ' returning, also when Fill failed and a message was shown.
        Dim Sql As String
        Sql = "SELECT Libelle FROM LISTE_COMPRIME ORDER BY Libelle;"

        Dim myProvider As String = ""
        If IntPtr.Size <> 8 Then 'X32 bits
            myProvider = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ExamDbName & ";Jet OLEDB:Database Password=DB_PASSWORD;"
        Else 'X64 bits
            myProvider = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & ExamDbName & ";Jet OLEDB:Database Password=DB_PASSWORD;"
        End If
        Dim DBCOEUR = New OleDbConnection(myProvider)

        Dim DsCompoz As New Data.DataSet
        If DBCOEUR.State <> ConnectionState.Open Then DBCOEUR.Open()

        Dim Adapt = New OleDbDataAdapter(Sql, DBCOEUR)
        DsCompoz.Clear()
        Try
            Adapt.Fill(DsCompoz)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        DBCOEUR.Close()
        Return (DsCompoz.Tables(0))
    End Function

#End Region

#Region "DbCoeur ACCESS conservation provisoire due au cadre compte rendu"

    Public CurClasseur As String
    Public CurModele As Integer
    Public CurChronique As String

    Public ToRecall As Integer 'ToRecall=0 : Modele Compte Rendu Nouveau
    '   ToRecall=1 : On rappel tout
    '   ToRecall=2 : On garde le classeur,modele,Chronique
    ''' <summary>Tous les modèles d'un classeur donné pour Vidal : Table Interface DbCoeur}PRESCRIPTION</summary>
    Public Function Lire_Modeles() As DataTable
        ' Models of the current CurClasseur for the current user, sorted by name; the classeur
        ' comes from the module field, not an argument.
        Dim Sql As String
        Sql = "SELECT COMPTEUR,NOM FROM PRESCRIPTION WHERE CLASSEUR =? " + _
                "AND [User] = " + UserBanqueMed.ToString + " ORDER BY NOM;"

        Dim myProvider As String = ""
        If IntPtr.Size <> 8 Then 'X32 bits
            myProvider = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ExamDbName & ";Jet OLEDB:Database Password=DB_PASSWORD;"
        Else 'X64 bits
            myProvider = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & ExamDbName & ";Jet OLEDB:Database Password=DB_PASSWORD;"
        End If
        Dim DBCOEUR = New OleDbConnection(myProvider)

        Dim DS As New Data.DataSet
        If DBCOEUR.State <> ConnectionState.Open Then DBCOEUR.Open()

        Dim Adapt = New OleDbDataAdapter(Sql, DBCOEUR)
        Adapt.SelectCommand.Parameters.AddWithValue("@Classeur", If(CurClasseur, ""))
        DS.Clear()
        Try
            Adapt.Fill(DS)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        DBCOEUR.Close()
        Return (DS.Tables(0))
    End Function
    ''' <summary>Posologies enregistrées pour un produit (par CIP13 ou CIP7)</summary>
    Public Function Lire_Posologies(ByVal CIP13 As String, ByVal Full As Boolean) As DataTable
        ' Stored posologies for a product; CIP7 comes from GblShLAP even when only CIP13 is used.
        Dim CIP7 As String = GblShLAP.GetProductCIP7_By_CIP13(CIP13)
        Dim Sql As String
        Dim DS As Data.DataSet

        Sql = "SELECT TOP 7 Posologie,[BULK],Compteur FROM MEDICAMENT WHERE ((CIP13 = ?) OR (CIP = ?)) AND [USER] = " + UserBanqueMed.ToString + " order by compteur desc ;"
        If PosoUsercpt > 0 Then Sql = "SELECT TOP 7 Posologie,[BULK],Compteur FROM MEDICAMENT WHERE ((CIP13 = ?) OR (CIP = ?)) AND [USER] = " + PosoUsercpt.ToString + " order by compteur desc ;"
        ' Without Full, the seven highest COMPTEUR rows matching either code are read; with Full,
        ' every row for CIP13 alone.
        If Full Then
            Sql = "SELECT Posologie,[BULK],Compteur FROM MEDICAMENT WHERE CIP13 = ? AND [USER] = " + UserBanqueMed.ToString + " order by compteur desc ;"
            If PosoUsercpt > 0 Then Sql = "SELECT Posologie,[BULK],Compteur FROM MEDICAMENT WHERE CIP13 = ? AND [USER] = " + PosoUsercpt.ToString + " order by compteur desc ;"
        End If

        DS = New DataSet
        If ConnexionOrdoDb.State <> ConnectionState.Open Then ConnexionOrdoDb.Open()
        Dim Adapt = New OleDbDataAdapter(Sql, ConnexionOrdoDb)
        Adapt.SelectCommand.Parameters.AddWithValue("@CIP13", If(CIP13, ""))
        ' Full uses a single "?", so the CIP7 value is bound only when there are two markers;
        ' bound values fill the "?" marks in order.
        If Not Full Then Adapt.SelectCommand.Parameters.AddWithValue("@CIP", If(CIP7, ""))
        DS.Clear()
        Try
            Adapt.Fill(DS)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return DS.Tables(0)
    End Function
    Public Function ProduitEnCours_DejaPresent(ByVal CIP13 As String, ByVal Posologie As String) As Boolean
        For Each PI As PrescriptionItem In LesProduitsEnCours
            ' True as soon as an entry matches both the code and the posology text; the same
            ' product with another posology counts as absent.
            ProduitEnCours_DejaPresent = PI.CIP13 = CIP13 And PI.Posologie = Posologie
            If ProduitEnCours_DejaPresent Then Exit Function
        Next
        Return False
    End Function
    Public Function ProduitEnCours_DejaPresentDansPrescription(ByVal CIP13 As String, ByVal Posologie As String) As Boolean
        For Each PI As PrescriptionItem In LesProduits
            ProduitEnCours_DejaPresentDansPrescription = PI.CIP13 = CIP13 And PI.Posologie = Posologie
            If ProduitEnCours_DejaPresentDansPrescription Then Exit Function
        Next
        Return False
    End Function
#End Region

    ''' <summary>Charge les produits en cours du patient (traitements chroniques et prescriptions non terminées)</summary>
    ''' <remarks></remarks>
    Public Sub Poser_LesProduitsEnCours(ByVal DateP As Date)

        Dim DT As DataTable
        Dim DTPrescrip As DataTable
        Dim NomUnite As String
        ' Rebuilds the ongoing list: chronic treatments first, then prescriptions still running at
        ' DateP. Since each row is first checked against entries already added, a code and
        ' posology found in both keeps its chronic entry.
        LesProduitsEnCours.Clear()
        DT = Lire_ORDOCHRONIQUE()
        DTPrescrip = Lire_PRESCRIP_EnCours(DateP)
        Dim TypeDrug As String = "P"
        For Each MyRow In DT.Rows
            Dim CodeCip, Poso As String
            Dim IDRecherche As Integer = -1
            CodeCip = MyRow("CIP13").ToString
            Poso = MyRow("POSOTEXTE").ToString
            ' Duplicates are dropped before any lookup on GblShLAP.
            If ProduitEnCours_DejaPresent(CodeCip, Poso) Then Continue For
            ' Codes of the form "DCI" plus a number name a substance by id; any other code is
            ' looked up as a product.
            If Microsoft.VisualBasic.Left(CodeCip, 3) = "DCI" Then
                IDRecherche = CInt(Microsoft.VisualBasic.Mid(CodeCip, 4))
                TypeDrug = "D"
                NomUnite = GblShLAP.GetDCIUnits(IDRecherche, False)
            Else
                IDRecherche = GblShLAP.GetProductId(CodeCip)
                TypeDrug = "P"
                NomUnite = GblShLAP.GetProductUnits(IDRecherche, False, CodeCip)
            End If
            ' An empty unit description becomes "0;0;", so the count below reads 0 instead of
            ' failing.
            If NomUnite = "" Then NomUnite = "0;0;" & vbCrLf
            If IDRecherche <> -1 Then
                If ProduitEnCours_DejaPresentDansPrescription(CodeCip, Poso) Then Continue For
                ' CChar of a two-character string keeps the first character, so the text is split
                ' on carriage returns; the first line holds "dosage;count;..." and its second
                ' field must be numeric here.
                Dim TabBulksPrise() As String = NomUnite.Split(CChar(vbCrLf))
                Dim TabBulk() As String = TabBulksPrise(0).Split(CChar(";"))
                Dim TabAdosage As String = TabBulk(0)
                Dim TabMoment() As String
                Dim Cpt As String = CStr(CInt(TabBulk(1)))
                Dim HCOMP As String
                HCOMP = MyRow("MED").ToString
                Dim BulkPosologie As String = MyRow("BULK").ToString
                ' The bulk string is "quantity;Quand;Repas;Duree;UnitDosage" and needs those five
                ' fields. The module fields are set before CalculDoseJ because it reads Quand from
                ' them, and they keep the last row's values afterwards.
                TabMoment = BulkPosologie.Split(CChar(";"))
                Dim datefin As Date = MyRow("DateF")
                Quand = TabMoment(1)
                Repas = TabMoment(2)
                Duree = TabMoment(3)
                UnitDosage = TabMoment(4)
                Dim Chronique As Integer = 1

                Dim nbprises As Single = CalculDoseJ(TabMoment(0))
                LesProduitsEnCours.Add(New PrescriptionItem(HCOMP, Poso, "", "", "", "", "", "", "", IDRecherche, 0, CInt(Cpt), nbprises, BulkPosologie, datefin, TypeDrug, "", Chronique, UnitDosage, 0, CodeCip))

            Else
                ' An id of -1 means the chronic product could not be found: the user is told and
                ' its ORDOCHRONIQUE row is deleted by COMPTEUR.
                MsgBox("Le produit <" + MyRow("MED").ToString + "> n'est plus référencé dans la base Vidal Expert !" & vbCrLf & "Ce produit sera supprimé des traitements chronique !", MsgBoxStyle.Critical, "Produit non référencé !")

                ConnexionBasePatient_ExecuteSQL("DELETE FROM ORDOCHRONIQUE WHERE COMPTEUR = " + MyRow("COMPTEUR").ToString + ";")

            End If
        Next MyRow
        ' Running prescriptions from Lire_PRESCRIP_EnCours go through the same steps, but an
        ' unknown product is skipped without deleting anything.
        For Each MyRow In DTPrescrip.Rows
            Dim CodeCip, Poso As String
            Dim IDRecherche As Integer = -1
            CodeCip = MyRow("CIP13").ToString
            Poso = MyRow("POSOTEXTE").ToString
            If ProduitEnCours_DejaPresent(CodeCip, Poso) Then Continue For
            If Microsoft.VisualBasic.Left(CodeCip, 3) = "DCI" Then
                IDRecherche = CInt(Microsoft.VisualBasic.Mid(CodeCip, 4))
                TypeDrug = "D"
                NomUnite = GblShLAP.GetDCIUnits(IDRecherche, False)
            Else
                IDRecherche = GblShLAP.GetProductId(CodeCip)
                TypeDrug = "P"
                NomUnite = GblShLAP.GetProductUnits(IDRecherche, False, CodeCip)
            End If
            Dim TabBulksPrise() As String = NomUnite.Split(CChar(vbCrLf))
            Dim TabBulk() As String = TabBulksPrise(0).Split(CChar(";"))
            Dim TabAdosage As String = ""
            Dim Cpt As String = ""
            ' Here an empty or non-numeric unit line gives a count of -1 instead of an exception.
            If TabBulksPrise(0) <> "" Then
                TabAdosage = TabBulk(0)
                Try
                    Cpt = CStr(CInt(TabBulk(1)))
                Catch ex As Exception
                    Cpt = -1
                End Try
            Else
                Cpt = -1
                TabAdosage = ""
            End If
            If IDRecherche <> -1 Then
                If ProduitEnCours_DejaPresentDansPrescription(CodeCip, Poso) Then Continue For

                Dim HCOMP As String
                HCOMP = MyRow("MED").ToString
                Dim BulkPosologie As String = MyRow("BULK").ToString
                Dim TabMoment() As String = BulkPosologie.Split(CChar(";"))
                Dim datefin As Date = MyRow("DateF")
                Quand = TabMoment(1)
                Repas = TabMoment(2)
                Duree = TabMoment(3)
                UnitDosage = TabMoment(4)
                Dim Chronique As Integer = 0

                ' Poser_LesProduits writes the chronic label into this column only for chronic
                ' items, so a non-empty value marks the row as chronic.
                If MyRow("ORDOCHRONIQUE").ToString <> "" Then Chronique = 1

                Dim nbprises As Single = CalculDoseJ(TabMoment(0))
                LesProduitsEnCours.Add(New PrescriptionItem(HCOMP, Poso, "", "", "", "", "", "", "", IDRecherche, 0, CInt(Cpt), nbprises, BulkPosologie, datefin, TypeDrug, "", Chronique, UnitDosage, 0, CodeCip))

            End If
        Next MyRow

    End Sub

    Public TooMuchProd As String = ""
    Public Function Poser_LesProduits(ByVal DateP As Date, ByVal IsDCI As Boolean, ByVal IsEnLettre As Boolean) As String
        Dim PrescripSql As String = ""
        Dim MyLigne As String = ""
        Dim MySql As String
        Dim hDeb As String
        Dim NomUnit As String() = Nothing
        Dim LABO, SQLCIP, DCI, ATC As String
        Dim PROD As String

        '=====================================
        ' on vide la table PRESCRIP de toutes les lignes du patient
        '=====================================

        If IsSQL Then
            ' In SQL mode, today's open lines of this patient, user and national id are deleted
            ' first, so saving again replaces them; in Access mode nothing is deleted before the
            ' inserts.
            MySql = "DELETE FROM PRESCRIP WHERE OUVERTE = 1 and IDNAT = '" & pSQL(UseridNat) & "' AND [BULK] <> '' AND DateP = " & DateSQL(Today) & " AND [USER] = " & UserBanqueMed.ToString & " AND Numpa = " & Numpa.ToString & ";"
            ConnexionBasePatient_ExecuteSQL(MySql)
        End If

        '=====================================
        ' On ajoute une ligne dans la table prescrip pour chaque produit
        '=====================================
        Dim ParaSQL As New System.Text.StringBuilder
        MyLigne = ""
        Dim chron As String = ""
        ' Hour and Minute are not zero-padded ("9:5"), which HeureToMinutes still reads as 545.
        hDeb = HeureToMinutes(Hour(TimeOfDay).ToString + ":" + Minute(TimeOfDay).ToString)

        For i As Integer = 0 To LesProduits.Count - 1
            Dim PI As PrescriptionItem
            PI = LesProduits(i)

            LABO = ""
            SQLCIP = ""
            DCI = ""
            ATC = ""
            PROD = ""

            ' Products take company, CIP13, substance and ATC from GblShLAP; a substance is stored
            ' under the code "DCI" plus its id and uses its own name as product and substance.
            Select Case PI.DrugType
                Case "P"
                    LABO = GblShLAP.GetProductCOMPANY(PI.ProductId, PI.CIP13)
                    SQLCIP = GblShLAP.GetProductCIP13(PI.ProductId, PI.CIP13)
                    DCI = GblShLAP.GetProductDCI(PI.ProductId, PI.CIP13)
                    ATC = GblShLAP.GetProductATC(PI.ProductId, PI.CIP13)
                    PROD = PI.ProduitPresentation
                Case "D"
                    LABO = ""
                    SQLCIP = "DCI" + PI.ProductId.ToString
                    DCI = PI.NomProduit
                    ATC = GblShLAP.GetDCIATC(PI.ProductId)
                    PROD = PI.NomProduit
                    Dim MyDefaultSetting As String = My.Settings.DCIPlusNomCommercial 'valeur inutilisée, pour spécifier l'utilisation du Module Settings
            End Select
            Dim NbUnit As Integer = 1

            ' Only the text before the first ";" of the ATC value is stored in the ATC column.
            NomUnit = ATC.Split(CChar(";"))


            Dim TxPosologie As String = PI.Posologie
            ' The posology is spelled out when the product is marked toxic, when the caller asks,
            ' or when the PosoEnLettre setting is on.
            If PI.toxique = "1" Or IsEnLettre = True Or My.Settings.PosoEnLettre = True Then  'Accent grave ou produit toxique
                TxPosologie = PosologieEnLettre(PI.Posologie)
            End If

            ' Padding to 50 then taking 50 characters cuts the indication to at most 50
            ' characters; Trim drops the padding again.
            PI.Indications = Trim(Microsoft.VisualBasic.Left(PI.Indications + Space(50), 50))
            ' chron is only set for chronic items and keeps its value across iterations, so it is
            ' returned as the label of the last chronic item, or "" when there is none.
            If PI.Chronique = 1 Then
                If PI.Indications = "" Then
                    chron = "Chronique"
                Else
                    chron = PI.Indications
                End If

            End If

            ' OUVERTE receives NbUnit, which is 1, marking these rows as open: the SQL-mode delete
            ' above removes them on the next save, and Lire_PRESCRIP_EnCours reads only rows with
            ' OUVERTE = 0.
            PrescripSql = "INSERT INTO PRESCRIP (Version,Numpa,DateP,DateF,ALD,INDICATION, ATC, CIP13,MED,POSOTEXTE,DCI,LABO,ORDOCHRONIQUE,MINUTES,OUVERTE,IDNAT,[BULK],[USER],chronique,ARRET) VALUES (" & _
                            "'" & VersionBanqueVidal & "'," & Numpa.ToString & "," & DateSQL(DateP) & "," & DateSQL(PI.datefin) & "," & PI.Ald.ToString & ",'" & pSQL(PI.Indications) & "','" & pSQL(NomUnit(0)) & "','" & pSQL(SQLCIP) & "','" & pSQL(PROD) & "','" & pSQL(TxPosologie)

            PrescripSql = PrescripSql & "','" & pSQL(DCI) & "','" & pSQL(LABO) & "','" & pSQL(If(PI.Chronique = 1, chron, "")) & "'," & hDeb & "," & NbUnit.ToString & ",'" & pSQL(UseridNat) & "','" & pSQL(PI.bulk) & "'," & UserBanqueMed.ToString & "," & PI.Chronique.ToString & ",0);"
            ConnexionBasePatient_ExecuteSQL(PrescripSql)

            If PI.Chronique = 1 Then
                'Suppression des doublons , sinon on prend le dernier
                MySql = "DELETE FROM ORDOCHRONIQUE WHERE CIP13='" & pSQL(SQLCIP) & "' AND NUMPA = " & Numpa.ToString + ";"
                ConnexionBasePatient_ExecuteSQL(MySql)
                PrescripSql = "INSERT INTO ORDOCHRONIQUE (Numpa,DateF,ALD,INDICATION, ATC, CIP13,MED,POSOTEXTE,DCI,LABO,LIBELLE,[BULK],[USER],Arret) VALUES (" & _
                                Numpa.ToString & "," & DateSQL(PI.datefin) & "," & PI.Ald.ToString & ",'" & pSQL(PI.Indications) & "','" & pSQL(NomUnit(0)) & "','" & pSQL(SQLCIP) & "','" & pSQL(PROD) & "','" & pSQL(TxPosologie)
                PrescripSql = PrescripSql & "','" & pSQL(DCI) & "','" & pSQL(LABO) & "','" & pSQL(chron) & "','" & pSQL(PI.bulk) & "'," & UserBanqueMed.ToString & ",0);"
                ConnexionBasePatient_ExecuteSQL(PrescripSql)
            End If

            ' Line breaks become "{}" only after the database writes, so the bases keep real
            ' breaks while the one-line text output keeps a marker.
            TxPosologie = TxPosologie.Replace(vbCrLf, "{}")
            TxPosologie = TxPosologie.Replace("dose-graduation", "dose-graduation " + GblShLAP.ThePatient.Poids.ToString + " kg")

            ' When the displayed name equals the substance name and the DCIPlusNomCommercial
            ' setting is on, the presentation is added in brackets; for substance items PROD
            ' equals DCI, so they keep the plain name.
            If PI.NomProduit = DCI And My.Settings.DCIPlusNomCommercial = True And PROD <> DCI Then
                PROD = PI.NomProduit.Replace(";", "-") + " (" + PROD + ")"
            Else
                PROD = PI.NomProduit.Replace(";", "-")
            End If

            ' One output line is "ALD;product;posology;"; semicolons in the product name were
            ' replaced by "-" above so the field count holds, and any remaining CR or LF is
            ' stripped.
            MyLigne = PI.Ald.ToString + ";" + PROD + ";" + TxPosologie + ";"
            MyLigne = MyLigne.Replace(vbCrLf, "")
            MyLigne = MyLigne.Replace(vbCr, "")
            MyLigne = MyLigne.Replace(vbLf, "")

            ParaSQL.Append(MyLigne.Trim).Append(vbCrLf)

        Next
        ' Opened in append mode with code page 1252, so each call adds its lines after those
        ' already in the file.
        Dim MyOutputFile = New StreamWriter(GblShLAP.CheminLocal + "\prescriptionlapvidal.txt", True, System.Text.Encoding.GetEncoding(1252))
        Using (MyOutputFile)
            MyOutputFile.Write(ParaSQL.ToString)
        End Using

        Return chron
    End Function

#Region "Access Patient"
    ''' <summary>Liste toutes les lignes de prescription d'un patient</summary>
    Public Function Lire_PRESCRIP_EnCours(ByVal DateP As Date) As DataTable
        Dim Sql As String
        ' Closed, not stopped, non-chronic lines of the patient whose end date is not before
        ' DateP, so a line ending on DateP is included; the date goes through a string and back to
        ' Date before DateSQL formats it.
        Sql = "SELECT * FROM PRESCRIP WHERE OUVERTE = 0 AND ARRET = 0 AND CHRONIQUE = 0 AND NUMPA = " + Numpa.ToString + " and Not (DateF < " + DateSQL(DateP.ToShortDateString()) + ") order by dateF desc ;"
        Dim Ds As DataSet
        Dim Adapt As OleDbDataAdapter

        Ds = New DataSet
        If ConnexionBasePatient.State <> ConnectionState.Open Then ConnexionBasePatient.Open()
        Adapt = New OleDbDataAdapter(Sql, ConnexionBasePatient)
        Ds.Clear()
        Try
            Adapt.Fill(Ds)
        Catch es As Exception
            Throw
        End Try
        Return Ds.Tables(0)
    End Function

    ''' <summary>Liste toutes les lignes de traitement chronique d'un patient</summary>
    Public Function Lire_ORDOCHRONIQUE() As DataTable
        Dim Sql As String
        ' Chronic lines that have a bulk posology and are not stopped, newest end date first;
        ' Poser_LesProduitsEnCours relies on the five-field bulk being present.
        Sql = "SELECT * FROM ORDOCHRONIQUE WHERE [BULK] <> '' AND ARRET = 0 AND NUMPA = " + Numpa.ToString + " order by dateF desc ;"
        Dim Ds As DataSet
        Dim Adapt As OleDbDataAdapter

        Ds = New DataSet
        If ConnexionBasePatient.State <> ConnectionState.Open Then ConnexionBasePatient.Open()
        Adapt = New OleDbDataAdapter(Sql, ConnexionBasePatient)
        Ds.Clear()
        Try
            Adapt.Fill(Ds)
        Catch es As Exception
            Throw
        End Try
        Return Ds.Tables(0)
    End Function

    ''' <summary>
    ''' Runs the caller's query on the patient base; a Fill error is discarded without a message.
    ''' </summary>
    Public Function Lire_PRESCRIP_SQL(ByVal MySQL As String) As DataTable

        Dim DS As DataSet
        Dim Adapt As OleDbDataAdapter

        DS = New DataSet
        If ConnexionBasePatient.State <> ConnectionState.Open Then ConnexionBasePatient.Open()
        Adapt = New OleDbDataAdapter(MySQL, ConnexionBasePatient)
        DS.Clear()
        Try
            Adapt.Fill(DS)
        Catch es As Exception
        End Try
        Return DS.Tables(0)
    End Function
    ''' <summary>
    ''' Same as Lire_PRESCRIP_SQL, except that a Fill error is shown to the user.
    ''' </summary>
    Public Function Liste_Historique(ByVal MySQL As String) As DataTable

        Dim DS As DataSet
        Dim Adapt As OleDbDataAdapter

        DS = New DataSet
        If ConnexionBasePatient.State <> ConnectionState.Open Then ConnexionBasePatient.Open()
        Adapt = New OleDbDataAdapter(MySQL, ConnexionBasePatient)
        DS.Clear()
        Try
            Adapt.Fill(DS)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return DS.Tables(0)
    End Function
#End Region

#Region "Gestion Pathologies du patient"

    Public Sub Lire_LesPathosDuPatient()
        Dim Sql As String
        Dim DS As Data.DataSet
        Dim Adapt As OleDbDataAdapter
        Dim Lerow As DataRow
        Dim I As Integer

        DS = New DataSet
        ' With no patient number the method returns before the list is rebuilt, so the previous
        ' conditions stay in place.
        If Numpa = -1 Then Exit Sub
        If ConnexionBasePatient.State <> ConnectionState.Open Then ConnexionBasePatient.Open()
        Sql = "SELECT * FROM X_PAT_VIDAL WHERE NUMPA = " + Numpa.ToString + ";"
        Adapt = New OleDbDataAdapter(Sql, ConnexionBasePatient)
        DS.Clear()

        Try
            Adapt.Fill(DS)
        Catch
        End Try

        ' The collection is cleared rather than replaced once it exists, so bindings to it keep
        ' the same instance.
        If LesPathosDuPatient Is Nothing Then
            LesPathosDuPatient = New ObservableCollection(Of PathoItem)
        Else
            LesPathosDuPatient.Clear()
        End If
        With GblShLAP
            ' Pregnancy, breastfeeding and hepatic state come from the patient already set on
            ' GblShLAP, so Lire_Patient has to run first; these derived entries use code 14 and id
            ' -1 and are placed before the stored rows.
            If .ThePatient.DDR <> "" Then
                .ThePatient.WeeksOfAmenorrhoea = GROS_SA(.ThePatient.DDR)
                LesPathosDuPatient.Add(New PathoItem(GROS_SA_LIB(.ThePatient.DDR), "DDR", 14, -1))
            End If

            Select Case .ThePatient.Allaitement
                Case DorroRo.Domain.Breastfeeding.BREASTFEEDING_ALL
                    LesPathosDuPatient.Add(New PathoItem("Allaitement sans précision", "LAIT", 14, -1))
                Case DorroRo.Domain.Breastfeeding.BREASTFEEDING_LESS_THAN_ONE_MONTH
                    LesPathosDuPatient.Add(New PathoItem("Allaitement d'un enfant de moins d'1 mois", "LAIT", 14, -1))
                Case DorroRo.Domain.Breastfeeding.BREASTFEEDING_MORE_THAN_ONE_MONTH
                    LesPathosDuPatient.Add(New PathoItem("Allaitement d'un enfant de plus d'1 mois", "LAIT", 14, -1))
            End Select

            Select Case .ThePatient.hepatic
                Case DorroRo.Domain.HepaticInsufficiency.HEPATICINSUFFICIENCY_MODERATE
                    LesPathosDuPatient.Add(New PathoItem("Insuffisance hépatique modérée", "HEPATIC", 14, -1))
                Case DorroRo.Domain.HepaticInsufficiency.HEPATICINSUFFICIENCY_SEVERE
                    LesPathosDuPatient.Add(New PathoItem("Insuffisance hépatique sévère", "HEPATIC", 14, -1))
            End Select

            ' Stored rows keep their COMPTEUR as id and get 10 to 13 by DICO type; an unknown type
            ' is shown as free text (13).
            For I = 0 To DS.Tables(0).Rows.Count - 1
                Lerow = CType(DS.Tables(0).Rows(I), DataRow)
                Select Case Lerow("DICO")
                    Case ePathoType.allergie
                        LesPathosDuPatient.Add(New PathoItem(CStr(Lerow("LIBELLE")), CStr(Lerow("CODE")), 10, CLng(Lerow("COMPTEUR"))))
                    Case ePathoType.pathologie
                        LesPathosDuPatient.Add(New PathoItem(CStr(Lerow("LIBELLE")), CStr(Lerow("CODE")), 11, CLng(Lerow("COMPTEUR"))))
                    Case ePathoType.chronique
                        LesPathosDuPatient.Add(New PathoItem(CStr(Lerow("LIBELLE")), CStr(Lerow("CODE")), 12, CLng(Lerow("COMPTEUR"))))
                    Case ePathoType.textelibre
                        LesPathosDuPatient.Add(New PathoItem(CStr(Lerow("LIBELLE")), CStr(Lerow("CODE")), 13, CLng(Lerow("COMPTEUR"))))
                    Case Else
                        LesPathosDuPatient.Add(New PathoItem(CStr(Lerow("LIBELLE")), CStr(Lerow("CODE")), 13, CLng(Lerow("COMPTEUR"))))
                End Select
            Next
        End With
        DS.Clear()
        DS.Dispose()
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

#End Region

#Region "MainFonction"

    Public Sub _SeSouvenir()

    End Sub

    Public NbLancementPrescription As Integer = 0

    Public VersionInterface As String = "2.80.6"
    Public DateDeLaPrescription As Date = Today
    Public Test As New LAPWrapper
    Public ShamanMsgClass As clsWindowMessaging
#End Region

    Private Sub MessageFile_Changed(ByVal sender As Object, ByVal e As FileSystemEventArgs)

    End Sub

    Public IDEProcess As Process
    Sub Main()

        ' The first argument picks the base to initialise; a value other than "VIDAL" or "BCB"
        ' starts without initialising one, and no argument ends the process after a message.
        If My.Application.CommandLineArgs.Count <> 0 Then
            Dim LaBase As String
            LaBase = My.Application.CommandLineArgs.Item(0)
            Select Case LaBase
                Case "VIDAL" : Test.InitVidal()
                Case "BCB" : Test.InitBCB()
            End Select
        Else
            MsgBox("Lancement de l'interface de prescription non réalisée !", MsgBoxStyle.Exclamation, "Fin Lancement")
            End
        End If
        ' The messaging object is created before READY is written, so the window exists when the
        ' launcher sees the file.
        ShamanMsgClass = New clsWindowMessaging
        ' Under Mono the window reaches the X server only when messages are next processed: READY
        ' must not be written before FindWindow can see it.
        Application.DoEvents()
        ' READY is appended to CYROVIA.OUT in the startup folder, which tells the launching
        ' program the interface can take requests.
        Dim MyOutputFile = New StreamWriter(System.Windows.Forms.Application.StartupPath & "\CYROVIA.OUT", True, System.Text.Encoding.GetEncoding(1252))
        Using (MyOutputFile)
            MyOutputFile.Write("READY")
        End Using
        ' Runs the message loop without a main form; the process stays alive until
        ' Application.Exit or End is called.
        Application.Run()

    End Sub
    ''' <summary>
    ''' Reuses the first running process whose name starts with name and returns True; otherwise
    ''' starts CheminComplet and returns False.
    ''' </summary>
    Public Function IDE_Start(ByVal name As String, ByVal CheminComplet As String) As Boolean
        Dim p As Process
        For Each p In Process.GetProcesses
            If p.ProcessName.StartsWith(name) Then
                IDEProcess = p
                Return True
            End If
        Next
        IDEProcess = Process.Start(CheminComplet)
        Return False
    End Function
    Public Sub IDE_Stop()
        ' Process.Close only releases this object's handle; the external process keeps running.
        IDEProcess.Close()

    End Sub


    ''' <summary>Contrôle des interactions de la prescription, avec les traitements en cours si AvecEnCours</summary>
    ''' <remarks>Chaque produit nommé par une interaction est marqué (alerte = 1) et ajouté à lesAlertes.</remarks>
    Public Function CheckInteractionPrescrip(ByVal Prescription As Collection(Of PrescriptionItem), ByVal AvecEnCours As Boolean) As String
        ' The check runs on a copy, so adding ongoing treatments does not change the caller's
        ' collection.
        Dim Liste As New Collection(Of PrescriptionItem)
        Dim Texte As String
        For Each PI As PrescriptionItem In Prescription
            Liste.Add(PI)
        Next
        ' Ongoing treatments are added unless LesProduits already holds the same code and
        ' posology; the comparison is with LesProduits, not with the Prescription argument.
        If AvecEnCours Then
            For Each PI As PrescriptionItem In LesProduitsEnCours
                If Not ProduitEnCours_DejaPresentDansPrescription(PI.CIP13, PI.Posologie) Then Liste.Add(PI)
            Next
        End If
        ' The condition list is created empty if Lire_LesPathosDuPatient has not run, so
        ' Verif_Interactions never receives Nothing.
        If LesPathosDuPatient Is Nothing Then LesPathosDuPatient = New ObservableCollection(Of PathoItem)
        Texte = GblShLAP.Verif_Interactions(Liste, LesPathosDuPatient)
        ' Each result line is matched case-insensitively against the product names of Prescription
        ' only; a product named in two lines is marked once but gets two alerts, and ongoing
        ' treatments are never marked.
        For Each Ligne As String In Split(Texte, vbCrLf)
            For Each PI As PrescriptionItem In Prescription
                If PI.NomProduit <> "" AndAlso InStr(Ligne, PI.NomProduit, CompareMethod.Text) <> 0 Then
                    PI.alerte = 1
                    lesAlertes.Add(New AlerteItem(eTypeAlert.interaction, Trim(Ligne), PI.NomProduit))
                End If
            Next
        Next
        ' The full interaction text is returned, so callers can show it whether or not any product
        ' was marked.
        Return Texte
    End Function

End Module
