' Exports the component grid into an Excel quote template, fills grid rows from the tariff table
' as cells change, and sets the 3D view of the current VectorDraw model from menu commands. The
' grid is the shared state: CellValueChanged fills each row's designation, prices, weight and
' family from the Tarif table and keeps the amount and total weight up to date. ExportExcel later
' reads those same cells back. Each row goes to one of two sections of the quote sheets, chosen by
' its family. The view handlers all act on CurrentDocument, through VueModele or the document's
' own methods.
Imports System.Drawing.Drawing2D
Imports Microsoft.Office.Interop
Imports VectorDraw.Geometry
Imports VectorDraw.Render
Imports VectorDraw.Professional.vdObjects
Imports VectorDraw.Professional.vdFigures
Imports VectorDraw.Professional.vdCollections
Imports VectorDraw.Actions
Imports VectorDraw.Serialize
Imports VectorDraw.Professional.ActionUtilities.Components

Partial Public Class frmParam
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fichier is a template path: Workbooks.Add with a path creates a new unsaved workbook based
    ''' on it. The layout of the rows and columns to fill is read from column B of the Param sheet,
    ''' so that sheet must survive the cleanup below.
    ''' </summary>
    Private Sub ExportExcel(ByVal Fichier As String)
        Dim AppXl As Excel.Application = CreateObject("Excel.Application")

        AppXl.Visible = True
        AppXl.DisplayAlerts = False  'Si l'onglet existe déjà il y a un message d'erreur que l'on supprime

        Dim xlSht As Excel.Worksheet
        Dim xlWB As Excel.Workbook
        Try
            xlWB = AppXl.Workbooks.Add(Fichier)
        Catch ex As Exception
            MsgBox("Le fichier modèle de devis " & Fichier & " est introuvable.", MsgBoxStyle.Critical, "Export Excel")
            Exit Sub
        End Try
        'Suppression des onglets non utiles
        For Each xlSht In xlWB.Worksheets  'Avec toutes les feuilles du tableau excel
            If xlSht.Name <> "DEVIS TYPE" And xlSht.Name <> "Nomenclature-pieces" And xlSht.Name <> "Décompte TYPE" _
               And xlSht.Name <> "Param" Then
                xlSht.Delete()
            End If
        Next
        AppXl.DisplayAlerts = True 'visualisation des messages d'erreurs

        ' NbEnregEtude tracks the last filled row of the main section. NbEnreg2Etude does the same
        ' for the Amarrage section, which starts six rows below the first record row in the
        ' template.
        Dim NbEnregEtude, NbEnreg2Etude As Long
        Dim ColPoidsUEtude As Long = 0, ColPrix As Long = 0, ColDesignation As Long = 0
        'Ligne du premier enregistrement
        Dim NbEnreg3Etude As Long = xlWB.Worksheets("Param").Cells(5, 2).FormulaR1C1
        'Colonne pour la quantité
        Dim ColQuantite As Long = xlWB.Worksheets("Param").Cells(6, 2).FormulaR1C1
        'Colonne totalisée pour le devis
        Dim ColPrixRem As Long = xlWB.Worksheets("Param").Cells(7, 2).FormulaR1C1
        'Colonne totalisée
        Dim ColMont As Long = xlWB.Worksheets("Param").Cells(8, 2).FormulaR1C1
        'Ligne et colonne pour le titre de l'étude
        Dim LigneTitre As Long = xlWB.Worksheets("Param").Cells(9, 2).FormulaR1C1
        Dim ColTitre As Long = xlWB.Worksheets("Param").Cells(10, 2).FormulaR1C1
        ' The unit weight, discounted price and designation columns are optional: a blank Param
        ' cell leaves the column at 0, and each write below is skipped when its column is 0.
        If xlWB.Worksheets("Param").Cells(11, 2).FormulaR1C1 <> "" Then
            ColPoidsUEtude = xlWB.Worksheets("Param").Cells(11, 2).FormulaR1C1  'Valeur de la colonne Poids à l'unité pour l'étude
        End If
        If xlWB.Worksheets("Param").Cells(12, 2).FormulaR1C1 <> "" Then
            ColPrix = xlWB.Worksheets("Param").Cells(12, 2).FormulaR1C1 'Valeur de la colonne Prix avec remise pour l'étude
        End If
        If xlWB.Worksheets("Param").Cells(13, 2).FormulaR1C1 <> "" Then
            ColDesignation = xlWB.Worksheets("Param").Cells(13, 2).FormulaR1C1  'Valeur de la colonne Désignation pour l'étude
        End If
        Dim DESIGNATION As String = CurrentDocument.TitreDocument
        For Each xlSht In xlWB.Worksheets
            If xlSht.Name = "Décompte TYPE" Or xlSht.Name = "DEVIS TYPE" Then
                ' Both cursors are reset for each sheet, so the two sheets get the same rows
                ' starting from the same template positions.
                NbEnregEtude = NbEnreg3Etude
                NbEnreg2Etude = NbEnregEtude + 6
                xlSht.Activate()
                ' The leading apostrophe makes Excel store the study number as text, so it is not
                ' turned into a number.
                xlSht.Cells(2, 3).value = "'" & CurrentDocument.NumEtude
                xlSht.Cells(3, 3).Value = CurrentDocument.DateEtude
                xlSht.Cells(2, 7).Value = CurrentDocument.NomClient
                xlSht.Cells(4, 7).Value = CurrentDocument.NomChantier
                If xlSht.Name.Contains("DEVIS") Then  'Remise à 0
                    ' G1 is the discount rate that the price formulas read through $G$1, so 0
                    ' starts the quote with no discount.
                    xlSht.Cells(1, 7).Value = 0
                End If
                For Each Row As DataGridViewRow In GridDecompte.Rows  'Parcours de chacunes des lignes de composants
                    ' Rows with an empty reference, such as the grid's new row, are not exported.
                    If Row.Cells("Référence") IsNot Nothing And Not Row.Cells("Référence").Value = "" Then
                        If Row.Cells("Famille").Value = "Amarrage" Then
                            ' Copying the section's last row and inserting the copy below it gives
                            ' the new row the same formatting and formulas before its cells are
                            ' overwritten.
                            xlSht.Rows(Format(NbEnreg2Etude, "0") & ":" & Format(NbEnreg2Etude, "0")).Copy()
                            xlSht.Rows(Format(NbEnreg2Etude + 1, "0") & ":" & Format(NbEnreg2Etude + 1, "0")).Insert()
                            xlSht.Cells(NbEnreg2Etude + 1, 1).formular1c1 = Row.Cells("Référence").Value  'Nomenclature (référence produit ou SAP)
                            If ColDesignation <> 0 Then
                                xlSht.Cells(NbEnreg2Etude + 1, ColDesignation).formular1c1 = Row.Cells("Désignation").Value   'Désignation
                            End If
                            xlSht.Cells(NbEnreg2Etude + 1, ColQuantite).formular1c1 = Row.Cells("Quantité").Value  'Quantité
                            If ColPoidsUEtude <> 0 Then
                                xlSht.Cells(NbEnreg2Etude + 1, ColPoidsUEtude).formula = Row.Cells("PoidsU").Value   'Poids 1 Unité
                            End If
                            If xlSht.Name.Contains("DEVIS") And ColPrix <> 0 Then
                                ' FormulaLocal takes French function names, and CNUM converts the
                                ' tariff price written as text. For example, with G1 = 0.1 and a
                                ' price of 50 the cell shows 45.
                                xlSht.Cells(NbEnreg2Etude + 1, ColPrix).Formulalocal = "=(1-$G$1)*CNUM(""" & Row.Cells("PrixTarif").Value & """)"    'Prix avec remise
                            End If
                            NbEnreg2Etude = NbEnreg2Etude + 1
                        Else
                            ' Inserting into the main section pushes the whole Amarrage section
                            ' down one row, so both cursors advance.
                            xlSht.Rows(Format(NbEnregEtude, "0") & ":" & Format(NbEnregEtude, "0")).Copy()
                            xlSht.Rows(Format(NbEnregEtude + 1, "0") & ":" & Format(NbEnregEtude + 1, "0")).Insert()
                            xlSht.Cells(NbEnregEtude + 1, 1).formula = Row.Cells("Référence").Value  'Nomenclature (référence produit ou SAP)
                            If ColDesignation <> 0 Then
                                xlSht.Cells(NbEnregEtude + 1, ColDesignation).formular1c1 = Row.Cells("Désignation").Value   'Désignation
                            End If
                            xlSht.Cells(NbEnregEtude + 1, ColQuantite).formular1c1 = Row.Cells("Quantité").Value  'Quantité
                            If ColPoidsUEtude <> 0 Then
                                xlSht.Cells(NbEnregEtude + 1, ColPoidsUEtude).formular1c1 = Row.Cells("PoidsU").Value   'Poids 1 Unité
                            End If
                            NbEnregEtude = NbEnregEtude + 1
                            NbEnreg2Etude = NbEnreg2Etude + 1
                        End If
                    End If
                Next
                ' Trace with the first record row at 10, two main rows and one Amarrage row. Data
                ' ends in rows 11–12 and 19, and the Amarrage template row has moved to 18.
                ' Deleting row 10 moves everything below it up one, so the Amarrage template sits
                ' at 17 = NbEnregEtude + 5, and the next line deletes it.
                xlSht.Rows(Format(NbEnreg3Etude, "0") & ":" & Format(NbEnreg3Etude, "0")).Delete()
                xlSht.Rows(Format(NbEnregEtude + 5, "0") & ":" & Format(NbEnregEtude + 5, "0")).Delete()
                ' The column letter is derived from the column number: a ColMont of 8 gives "H".
                ' The main total goes in the row just after the data; in the trace above it is
                ' =SOMME(H10:H11) in row 12.
                xlSht.Cells(NbEnregEtude, ColMont).Formulalocal = "=SOMME(" & Chr(Asc("A") + ColMont - 1) & Format(NbEnreg3Etude, "0") & ":" & Chr(Asc("A") + ColMont - 1) & Format(NbEnregEtude - 1, "0") & ")"
                xlSht.Cells(NbEnregEtude, ColMont).calculate()
                ' The Amarrage total goes just below that section's rows. In the trace the
                ' Amarrage row has moved up to 17 and the total row to 18, giving =SOMME(H17:H17)
                ' in row 18.
                xlSht.Cells(NbEnreg2Etude - 1, ColMont).Formulalocal = "=SOMME(" & Chr(Asc("A") + ColMont - 1) & Format(NbEnregEtude + 5, "0") & ":" & Chr(Asc("A") + ColMont - 1) & Format(NbEnreg2Etude - 2, "0") & ")"
                xlSht.Cells(NbEnreg2Etude - 1, ColMont).calculate()
                ' Only the quote sheet also totals the discounted price column.
                If Mid(xlSht.Name, 1, 5) = "DEVIS" Then
                    xlSht.Cells(NbEnregEtude, ColPrixRem).Formulalocal = "=SOMME(" & Chr(Asc("A") + ColPrixRem - 1) & Format(NbEnreg3Etude, "0") & ":" & Chr(Asc("A") + ColPrixRem - 1) & Format(NbEnregEtude - 1, "0") & ")"
                    xlSht.Cells(NbEnregEtude, ColPrixRem).calculate()
                    xlSht.Cells(NbEnreg2Etude - 1, ColPrixRem).Formulalocal = "=SOMME(" & Chr(Asc("A") + ColPrixRem - 1) & Format(NbEnregEtude + 5, "0") & ":" & Chr(Asc("A") + ColPrixRem - 1) & Format(NbEnreg2Etude - 2, "0") & ")"
                    xlSht.Cells(NbEnreg2Etude - 1, ColPrixRem).calculate()
                End If
                xlSht.Cells(LigneTitre, ColTitre).Value = DESIGNATION
            End If
            xlSht.Calculate()
        Next
        ' The workbook is saved first in Excel's default format under FileName, then again as an
        ' Excel 97-2003 .xls copy.
        If FileName <> "" Then
            xlWB.SaveAs(FileName)
        End If

        If FileName <> "" Then
            xlWB.SaveAs(FileName & ".xls", FileFormat:=Excel.XlFileFormat.xlExcel8)
        End If

        ' Quit is never called, so Excel stays open and visible with the workbook for the user.
        AppXl = Nothing
        MsgBox("FIN DE L'EXPORTATION", vbInformation, "Décompte Matériel")

    End Sub

    Private Sub GridDecompte_CellValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridDecompte.CellValueChanged
        Try
            ' Header cells report a row index of -1 and have no row to update.
            If e.RowIndex = -1 Then Exit Sub
            If GridDecompte.Columns(e.ColumnIndex).Name = "Quantité" Or GridDecompte.Columns(e.ColumnIndex).Name = "PrixU" Or GridDecompte.Columns(e.ColumnIndex).Name = "PoidsU" Then
                With GridDecompte.Rows(e.RowIndex)
                    If Not IsNothing(.Cells("Quantité").Value) Then
                        ' Setting a cell's value raises this event again. So the PrixU and PoidsU
                        ' writes further down, and the 0 written to a missing quantity, come back
                        ' through this branch and recompute the amount and weight.
                        .Cells("Montant").Value = .Cells("Quantité").Value * .Cells("PrixU").Value
                        .Cells("PoidsT").Value = .Cells("Quantité").Value * .Cells("PoidsU").Value
                        MajMontantDecompte()
                    Else
                        .Cells("Quantité").Value = 0
                    End If
                End With
            End If
            ' Edits in the first column look up the reference in Tarif and copy its data into the
            ' row, overwriting any price the user had changed.
            If e.ColumnIndex = 0 Then
                With GridDecompte.Rows(e.RowIndex)
                    If Not IsNothing(.Cells("Référence")) Then
                        Dim TarifRow As MultiDECDataSet.TarifRow = Me.MultiDECDataSet.Tarif.FindByRéférence(.Cells("Référence").Value)
                        If Not IsNothing(TarifRow) Then
                            ' When the tariff has no client reference the checkbox is left as it
                            ' was; otherwise it is ticked only for a non-empty reference.
                            If TarifRow.IsRefClientNull Then
                                .Cells("RefClient").Value = ""
                            Else
                                .Cells("RefClient").Value = TarifRow.RefClient
                                chkRefClient.Checked = TarifRow.RefClient <> ""
                            End If
                            .Cells("Désignation").Value = TarifRow.Désignation
                            .Cells("PrixTarif").Value = TarifRow.Prix_U
                            .Cells("PrixU").Value = TarifRow.Prix_U
                            .Cells("PoidsU").Value = TarifRow.Poids_U
                            .Cells("Famille").Value = TarifRow.Famille
                            .Cells("Classement").Value = TarifRow.Classement
                        End If
                    End If
                End With
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub GridDecompte_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles GridDecompte.CellEndEdit
        ' A reference picked in the new row reads as empty until the row is added: under Mono
        ' that is after this event, so the row is filled once it is. Under .NET the row is added
        ' as soon as the pick starts, and CellValueChanged has already filled it.
        If e.ColumnIndex = 0 AndAlso GridDecompte.Rows(e.RowIndex).IsNewRow Then BeginInvoke(New Action(Sub() GridDecompte_CellValueChanged(sender, e)))
    End Sub

    Private Sub FaceToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles FaceToolStripMenuItem.Click
        ' Angles are in degrees: 270° around X for the front view, 180 for the side view, and (0,
        ' 90, 0) for the top view.
        VueModele(270.0#, 0, 0, CurrentDocument.myDoc)
    End Sub

    Private Sub CôtéToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles CôtéToolStripMenuItem.Click
        VueModele(180.0#, 0, 0, CurrentDocument.myDoc)
    End Sub

    Sub VueModele(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByRef Doc As VectorDraw.Professional.vdObjects.vdDocument)

        ' The menu handlers in this class build the Doc argument from CurrentDocument.myDoc, so
        ' from them the first branch is the one taken.
        If Not IsNothing(CurrentDocument) Then
            CurrentDocument.SetVue(X, Y, Z)
        ElseIf Not IsNothing(CurrentFacade) Then
            CurrentFacade.CurrentDocument.SetVue(X, Y, Z)
        Else
            ' The angles arrive in degrees and are converted to radians for the view matrix.
            ' Disposing the ActionUtility before ZoomExtents and the redraw makes the new view
            ' take effect on screen.
            Doc.Model.World2ViewMatrix.SetToViewAngles(VectorDraw.Geometry.Globals.DegreesToRadians(X), VectorDraw.Geometry.Globals.DegreesToRadians(Y), VectorDraw.Geometry.Globals.DegreesToRadians(Z))
            Doc.Model.ActionUtility.Dispose()
            Doc.Model.ZoomExtents()
            Doc.Redraw(True)
        End If
    End Sub

    Private Sub DessusToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles DessusToolStripMenuItem.Click
        VueModele(0.0#, 90.0#, 0, CurrentDocument.myDoc)
    End Sub

    Private Sub Initiale3DToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DInitialeToolStripMenuItem.Click
        Call CurrentDocument.SetVueInitiale3D()
    End Sub

    Private Sub RotationLibreToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RotationLibreToolStripMenuItem.Click
        CurrentDocument.myDoc.Model.ActionUtility.getUserDynamicRotEx(True)
    End Sub

    ''' <summary>
    ''' Refreshes the layout, the model renderer and the active action renderer, with a full and a
    ''' partial redraw in between.
    ''' </summary>
    Private Sub RefreshToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        Dim Doc As VectorDraw.Professional.vdObjects.vdDocument
        Doc = CurrentDocument.myDoc
        Doc.ActiveLayOut.Refresh()
        Doc.ActiveLayOut.Render.Refresh()
        Doc.Redraw(True)
        Doc.Redraw(False)
        Doc.Model.Render.Refresh()
        Doc.Model.ActiveActionRender.Refresh()
    End Sub

    Private Sub RotationXToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        ' Cancel returns an empty string, which fails IsNumeric, so nothing is rotated.
        Dim Angle As String = InputBox("Entrer l'Angle de rotation", "Rotation X")
        If IsNumeric(Angle) Then Rotation("X", Angle)
    End Sub

    Private Sub RotationYToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        Dim Angle As String = InputBox("Entrer l'Angle de rotation", "Rotation Y")
        If IsNumeric(Angle) Then Rotation("Y", Angle)
    End Sub

End Class
