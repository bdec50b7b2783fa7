' Turns a chosen posology line into a prescription entry. OnClick looks up units and icons for the
' current product, decodes the semicolon-separated posology into dose, timing and duration, and
' appends a PrescriptionItem to LesProduits. It reads ProductID and NomProduit and sets
' FormeGalenique, UnitID, Quand, Repas, Duree, UnitDosage and InfoPerso, so ProductID must be set
' before OnClick runs.
Imports System
Imports System.Data.SqlClient
Imports ICSharpCode.SharpZipLib.Zip

Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Docking
Imports Telerik.WinControls

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.TextFormatting
Imports System.Windows.Forms
Imports System.Windows.Forms.Integration
Imports ICSharpCode.SharpZipLib
Imports System.Security.Principal
Imports CyroVia.Gbl_Module

Partial Public Class RadVidalPrescrip
    Inherits Telerik.WinControls.UI.RadForm

#Region "Objets"

    Public Class PosologieSelect

        Public Libelle As String
        Public BulkPosologie As String
        Public CIP13 As String
        Public DateP As DateTime

        Public Sub New(_libel As String, _bulk As String, _CIP13 As String, _DateP As DateTime)

            Libelle = _libel
            BulkPosologie = _bulk
            CIP13 = _CIP13
            DateP = _DateP

        End Sub

        Public Sub OnClick()
            Dim DataArray() As String
            Dim PosoLAP() As String, Icons() As String, TxtIcons As String, PosoLap1() As String
            Dim DoseJ As Single
            Dim FinTraitement As DateTime, LBulk As String, TypeID As String
            Dim LeLibelle As String


            ' A CIP13 starting with DCI is treated as type D with fixed icon flags ";0;0;;;",
            ' which still splits into the six fields Icons(0) to Icons(5) read; otherwise units
            ' and icons come from the product as type P.
            If Strings.Left(CIP13, 3) = "DCI" Then TxtIcons = GblShLAP.GetDCIUnits(ProductID, False) : LBulk = ";0;0;;;" : TypeID = "D" Else TxtIcons = GblShLAP.GetProductUnits(ProductID, False, CIP13) : LBulk = GblShLAP.GetProductIDIcons(ProductID, CIP13) : TypeID = "P"

            PosoLAP = TxtIcons.Split(Chr(13))
            Icons = LBulk.Split(";"c)
            PosoLap1 = PosoLAP(0).Split(";"c)

            DoseJ = 0

            ' Only the first unit line is used: field 0 is the galenic form and field 1 the unit
            ' id, or -1 if it is missing or not an integer.
            If PosoLAP(0) <> "" Then
                FormeGalenique = PosoLap1(0)
                Try
                    UnitID = CInt(PosoLap1(1))
                Catch ex As Exception
                    UnitID = -1
                End Try
            Else
                UnitID = -1
                FormeGalenique = ""
            End If


            LeLibelle = Libelle

            ' Without a posology, a known product adds nothing, while ProductID -1 gets one dose
            ' with zeroed timing, meal and duration codes.
            If BulkPosologie = "" And ProductID <> -1 Then
                Return
            ElseIf BulkPosologie = "" And ProductID = -1 Then
                Quand = "00000000" : Repas = "000" : Duree = "0000" : BulkPosologie = "1;" & Quand & ";" & Repas & ";" & Duree & ";0;"
            End If
            ' The padding makes indexes 1 to 5 always exist, so "1;00000000;000;0000;0;" leaves
            ' InfoPerso empty.
            DataArray = (BulkPosologie & ";;;;;;").Split(";"c)
            Quand = DataArray(1)
            Repas = DataArray(2)
            Duree = DataArray(3)
            UnitDosage = DataArray(4)
            InfoPerso = DataArray(5)

            DoseJ = CalculDoseJ(DataArray(0))
            ' The first character of InfoPerso is skipped and the rest scales the daily dose, so
            ' "x2" would double it.
            If InfoPerso <> "" Then DoseJ = DoseJ * CDbl(Mid(InfoPerso, 2))

            'experimental: remplace today quno ne la pas encore prescrit
            FinTraitement = CalculFinTraitement(Duree, DateP)
            Dim IsFoodInteractions As String
            Dim TxtFoodInteractions As String = GblShLAP.GetProductFoodInteractions(ProductID, False, CIP13)
            IsFoodInteractions = "0"
            If TxtFoodInteractions <> "" Then IsFoodInteractions = "1"

            LesProduits.Add(New PrescriptionItem(NomProduit, LeLibelle, Icons(0), Icons(1), Icons(2), Icons(3), Icons(4), Icons(5), "", ProductID, 0, UnitID, DoseJ, BulkPosologie, FinTraitement, TypeID, IsFoodInteractions, 0, UnitDosage, 0, CIP13))

        End Sub
    End Class
#End Region

End Class
