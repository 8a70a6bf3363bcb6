''' <summary>
''' « Exporter dans Excel » (onglet Décompte Matériel) : le classeur est bâti sur un petit modèle de
''' devis que le test écrit avec NPOI, puis relu cellule par cellule.
''' </summary>
Public Class ExcelTests

    ' Param!B5:B13 : ligne type 10 (total en 11, ligne type des amarrages en 16, son total en 17),
    ' quantité en C, prix remisé en E, montant en F, titre en A7, poids unitaire en D, prix remisé
    ' des amarrages en E, désignation en B. La feuille « Brouillon » n'est pas gardée.
    Private Shared Function EcritModele(pDossier As String) As String
        ' Builds a workbook in memory with the two quote sheets, the parts list, a scratch sheet
        ' and the "Param" sheet; the export reads it as its template.
        Dim wb As New NPOI.XSSF.UserModel.XSSFWorkbook()
        For Each nom In {"DEVIS TYPE", "Décompte TYPE"}
            Dim sh = wb.CreateSheet(nom)
            ' Puts 0.3 in G1 of both sheets. The export resets it to 0 on "DEVIS TYPE" only, and
            ' the discounted amarrage price formula reads it as $G$1.
            sh.CreateRow(0).CreateCell(6).SetCellValue(0.3)
            ' Zero-based indices: row 9, cell 5 is F10. This is the template line that the export
            ' repeats once per decompte line, shifting the row numbers in the formula.
            sh.CreateRow(9).CreateCell(5).SetCellFormula("C10*E10")
            sh.CreateRow(10).CreateCell(0).SetCellValue("Total")
            ' F16 holds the amarrage template line. Once n current lines are written it ends up on
            ' row 15+n.
            sh.CreateRow(15).CreateCell(5).SetCellFormula("C16*E16")
            sh.CreateRow(16).CreateCell(0).SetCellValue("Total amarrage")
        Next
        wb.CreateSheet("Nomenclature-pieces")
        wb.CreateSheet("Brouillon")
        Dim param = wb.CreateSheet("Param")
        ' Value i goes to row index 4+i, column index 1. So the first value lands in B5 and the
        ' ninth in B13.
        Dim valeurs = {10, 3, 5, 6, 7, 1, 4, 5, 2}
        For i = 0 To valeurs.Length - 1
            param.CreateRow(4 + i).CreateCell(1).SetCellValue(valeurs(i))
        Next
        Dim chemin = IO.Path.Combine(pDossier, "Modele devis.xlsx")
        Using fs = IO.File.Create(chemin)
            wb.Write(fs)
        End Using
        Return chemin
    End Function

    ''' <summary>Contenu d'une cellule (ligne et colonne comptées depuis 1) : "=formule", texte, nombre ou Nothing.</summary>
    Private Shared Function Cellule(pFeuille As NPOI.SS.UserModel.ISheet, pLigne As Integer, pColonne As Integer) As Object
        ' Converts the 1-based arguments to NPOI's 0-based indices. A missing row or cell gives
        ' Nothing, which the asserts use to check that a cell is empty.
        Dim r = pFeuille.GetRow(pLigne - 1)
        Dim c = If(r Is Nothing, Nothing, r.GetCell(pColonne - 1))
        If c Is Nothing Then Return Nothing
        Select Case c.CellType
            Case NPOI.SS.UserModel.CellType.Formula : Return "=" & c.CellFormula
            Case NPOI.SS.UserModel.CellType.Numeric : Return c.NumericCellValue
            Case Else : Return c.StringCellValue
        End Select
    End Function

    ''' <summary>Un décompte dans la grille : une tour alu modélisée, plus une ligne d'amarrage saisie à la main.</summary>
    Private Shared Sub PrepareDecompte(f As frmParam)
        PlanTests.DessineTourAlu(f)
        f.txtClient.Text = "Client Excel"
        f.txtChantier.Text = "Chantier Excel"
        f.tabcontrol2.SelectTab("tabDecompte")
        Dim r = f.GridDecompte.Rows(f.GridDecompte.Rows.Add())
        r.Cells("Référence").Value = "HMTUBAMA"
        r.Cells("Quantité").Value = 4
    End Sub

    <Fact>
    Public Sub ExporterDansExcel()
        Programme.Demarrer()
        ' Uses a fresh folder named with a GUID, so the template and the exported files never
        ' clash between runs.
        Dim dossier = IO.Path.Combine(IO.Path.GetTempPath(), "excel-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dossier)
        ' The name has no extension. The export writes both "Devis Excel.xlsx" and "Devis
        ' Excel.xls", and both are read back below.
        Dim nom = IO.Path.Combine(dossier, "Devis Excel")
        Dim numero = "", titre = "", jour As Date
        Dim lignes As New List(Of (Ref As String, Designation As String, Qte As Double))
        Ui.Run(Sub()
                   Dim f = Programme.Form
                   PrepareDecompte(f)
                   f.myDefault.txtModeleXLS.Text = EcritModele(dossier)
                   f.FileName = nom
                   ' Queues the answer for the end-of-export message box. Its text is then the
                   ' only entry in Ui.Messages.
                   Ui.Repondre("OK")
                   f.btnExportExcel.PerformClick()
                   Assert.Equal({"FIN DE L'EXPORTATION"}, Ui.Messages.ToArray())
                   numero = f.txtRefDecompte.Text
                   titre = f.CurrentDocument.TitreDocument
                   jour = f.DateTimePicker1.Value.Date
                   For Each r As DataGridViewRow In f.GridDecompte.Rows
                       ' Keeps the grid order and skips rows with an empty reference or the
                       ' Amarrage family. This is the order expected on rows 10, 11, and so on.
                       If CStr(r.Cells("Référence").Value) <> "" AndAlso CStr(r.Cells("Famille").Value) <> "Amarrage" Then
                           lignes.Add((CStr(r.Cells("Référence").Value), CStr(r.Cells("Désignation").Value), CDbl(r.Cells("Quantité").Value)))
                       End If
                   Next
               End Sub)

        Dim wb As NPOI.SS.UserModel.IWorkbook
        Using fs = IO.File.OpenRead(nom & ".xlsx")
            wb = New NPOI.XSSF.UserModel.XSSFWorkbook(fs)
        End Using
        ' "Brouillon" must be gone from the result while the other sheets keep their order.
        Assert.Equal({"DEVIS TYPE", "Décompte TYPE", "Nomenclature-pieces", "Param"},
                     Enumerable.Range(0, wb.NumberOfSheets).Select(Function(i) wb.GetSheetName(i)).ToArray())
        ' n lignes courantes en 10.., leur total en 10+n, la ligne d'amarrage en 15+n, son total en 16+n.
        Dim n = lignes.Count
        ' With at least two lines, the template line is really duplicated and row 11 is a current
        ' line, which the .xls check at the end relies on.
        Assert.True(n > 1)
        For Each nomFeuille In {"DEVIS TYPE", "Décompte TYPE"}
            Dim sh = wb.GetSheet(nomFeuille)
            Assert.Equal(numero, Cellule(sh, 2, 3))
            ' Row index 2, cell 2 is C3, read as a date so that only the day is compared.
            Assert.Equal(jour, sh.GetRow(2).GetCell(2).DateCellValue.Value.Date)
            Assert.Equal("Client Excel", Cellule(sh, 2, 7))
            Assert.Equal("Chantier Excel", Cellule(sh, 4, 7))
            Assert.Equal(If(nomFeuille = "DEVIS TYPE", 0.0, 0.3), Cellule(sh, 1, 7))
            ' The title is stored with bare line feeds, so the form's CRLF is normalised before
            ' comparing.
            Assert.Equal(titre.Replace(vbCrLf, vbLf), Cellule(sh, 7, 1))
            For i = 0 To n - 1
                Assert.Equal({lignes(i).Ref, If(lignes(i).Designation = "", Nothing, lignes(i).Designation), lignes(i).Qte, $"=C{10 + i}*E{10 + i}"},
                             {Cellule(sh, 10 + i, 1), Cellule(sh, 10 + i, 2), Cellule(sh, 10 + i, 3), Cellule(sh, 10 + i, 6)})
            Next
            ' Everything below the current lines moves down by n-1. For n = 3, the total is on row
            ' 13 with =SOMME(F10:F12), the amarrage line on row 18 and its total on row 19.
            Assert.Equal({"Total", $"=SOMME(F10:F{9 + n})"}, {Cellule(sh, 10 + n, 1), Cellule(sh, 10 + n, 6)})
            Assert.Equal({"HMTUBAMA", "Tube amarrage", 4.0, 4.0, $"=C{15 + n}*E{15 + n}"},
                         {Cellule(sh, 15 + n, 1), Cellule(sh, 15 + n, 2), Cellule(sh, 15 + n, 3), Cellule(sh, 15 + n, 4), Cellule(sh, 15 + n, 6)})
            Assert.Equal({"Total amarrage", $"=SOMME(F{15 + n}:F{15 + n})"}, {Cellule(sh, 16 + n, 1), Cellule(sh, 16 + n, 6)})
            If nomFeuille = "DEVIS TYPE" Then
                Assert.Equal({$"=SOMME(E10:E{9 + n})", $"=SOMME(E{15 + n}:E{15 + n})"}, {Cellule(sh, 10 + n, 5), Cellule(sh, 16 + n, 5)})
                ' CStr formats 12.5 with the current culture's decimal separator, matching the
                ' text inside CNUM.
                Assert.Equal("=(1-$G$1)*CNUM(""" & CStr(12.5) & """)", Cellule(sh, 15 + n, 5))
            Else
                ' Only the quote sheet gets a price in E on the amarrage line.
                Assert.Null(Cellule(sh, 15 + n, 5))
            End If
            ' Zero-based index 16+n is row 17+n, the row just after the amarrage total, which must
            ' stay empty.
            Assert.Null(sh.GetRow(16 + n))
        Next
        Using fs = IO.File.OpenRead(nom & ".xls")
            Dim xls As New NPOI.HSSF.UserModel.HSSFWorkbook(fs)
            ' In the .xls copy, row 11 holds the second current line with its shifted formula.
            Assert.Equal({"HMTUBAMA", "=C11*E11"}, {Cellule(xls.GetSheet("DEVIS TYPE"), 15 + n, 1), Cellule(xls.GetSheet("DEVIS TYPE"), 11, 6)})
        End Using
    End Sub

    <Fact>
    Public Sub ModeleDeDevisIntrouvable()
        Programme.Demarrer()
        ' The "absent" folder is never created, so the template cannot be found.
        Dim modele = IO.Path.Combine(IO.Path.GetTempPath(), "absent", "Modele devis.xlsx")
        Ui.Run(Sub()
                   Dim f = Programme.Form
                   PrepareDecompte(f)
                   f.myDefault.txtModeleXLS.Text = modele
                   f.FileName = IO.Path.Combine(IO.Path.GetTempPath(), "absent", "Devis")
                   Ui.Repondre("OK")
                   f.btnExportExcel.PerformClick()
                   ' The error message quotes the full template path, and no end-of-export message
                   ' follows it.
                   Assert.Equal({"Le fichier modèle de devis " & modele & " est introuvable."}, Ui.Messages.ToArray())
               End Sub)
    End Sub

End Class
