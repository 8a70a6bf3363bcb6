' Event handlers for the parameter form. The modelling handlers first validate the combo boxes and
' text boxes, then copy their values into CurrentTescalu (aluminium stair tower) or hand control
' to TLimon (stringer stair). Each then draws the structure and calls Decompte to refresh the
' count. Toggle-style buttons call SimulationCheckbox first and then treat an ImageIndex of 0 as
' the "on" state when copying it into shared settings. Undo, redo and refresh act on
' CurrentDocument.myDoc.
Partial Public Class frmParam
    Inherits System.Windows.Forms.Form

#Region "Gestion GUI"
    ''' <summary>
    ''' The tests compare the combo's Text, not its index. For 4, 5 or 6, the three buttons are
    ''' forced to fixed images (RM and FD at 1, SC at 0) and locked. For 8, 10, 12 or 13 they are
    ''' only re-enabled, so they keep the forced image until clicked. Any other text leaves them as
    ''' they are.
    ''' </summary>
    Private Sub cbLongUtile02_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbLongUtile02.SelectedIndexChanged
        Dim val = Me.cbLongUtile02.Text
        If val = "4" OrElse val = "5" OrElse val = "6" Then
            Me.btnUncheckedRM02.ImageIndex = 1
            Me.btnUncheckedRM02.Enabled = False
            Me.btnUncheckedSC02.ImageIndex = 0
            Me.btnUncheckedSC02.Enabled = False
            Me.btnUncheckedFD02.ImageIndex = 1
            Me.btnUncheckedFD02.Enabled = False
        ElseIf val = "8" OrElse val = "10" OrElse val = "12" OrElse val = "13" Then
            Me.btnUncheckedRM02.Enabled = True
            Me.btnUncheckedSC02.Enabled = True
            Me.btnUncheckedFD02.Enabled = True
        End If
    End Sub

    Private Sub btnSaveBIB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveBIB.Click
        SaveBib(Me.MultiDECDataSet)
    End Sub


    Private Sub btnUncheckedDetail_Click(sender As Object, e As EventArgs) Handles btnUncheckedDetail.Click
        SimulationCheckbox(sender)
        For Each sa In SafeAccess
            ' SimulationCheckbox runs first, so the ImageIndex read here is the new state. Every
            ' SafeAccess entry gets the same value: True only when the index is 0.
            sa.DecompteDetail = btnUncheckedDetail.ImageIndex = 0
        Next
    End Sub

    Private Sub btnExportPDF3D_Click(sender As Object, e As EventArgs) Handles btnExportPDF3D.Click, ExporterPDFVue3DToolStripMenuItem.Click
        ' The toolbar button and the menu item share this handler, and both export the perspective
        ' views.
        CurrentDocument.ExportePDF(clMiseenplan.eTypeVues.Perspectives)
    End Sub

    Private Sub btnModeliserTESCALU_Click(sender As Object, e As EventArgs) Handles btnModeliserTESCALU.Click
        ' This is set before validation, so it stays set even when a check below exits early.
        TypeStructure = clDocDessin.eTypeStructure.EscaliersAlu

        ' The checks run in order and the first unmet one exits. CurrentTescalu is changed only
        ' after all of them pass.
        If (CbModèleTESCAL.SelectedIndex < 0) Then
            MsgBox("Veuillez choisir le modèle du matériel.", vbExclamation + vbOKOnly, "Tour Escalier Alu")
            Exit Sub
        End If
        If (cbPlateauxTESCAL.SelectedIndex < 0) Then
            MsgBox("Veuillez choisir le modèle de plateaux.", vbExclamation + vbOKOnly, "Tour Escalier Alu")
            Exit Sub
        End If
        If Me.cbMailleBaseTESCAL.SelectedIndex < 0 Then
            MsgBox("Veuillez choisir votre maille de base.", vbExclamation + vbOKOnly, "Tour Escalier Alu")
            Exit Sub
        End If
        If Me.cbConfigTourEsca.SelectedIndex < 0 Then
            MsgBox("Veuillez choisir le type de tour.", vbExclamation + vbOKOnly, "Tour Escalier Alu")
            Exit Sub
        End If
        If Me.CbLargeurEsca.SelectedIndex < 0 Then
            MsgBox("Veuillez choisir la largeur de la tour.", vbExclamation + vbOKOnly, "Tour Escalier Alu")
            Exit Sub
        End If
        ' OrElse keeps CInt from running on non-numeric text. A fractional entry is rounded by
        ' CInt, so one that rounds to 0 is rejected here.
        If Not IsNumeric(Me.TxtHauteuresca.Text) OrElse CInt(Me.TxtHauteuresca.Text) <= 0 Then
            MsgBox("Votre hauteur de tour est incohérente.", vbExclamation + vbOKOnly, "Tour Escalier Alu")
            Exit Sub
        Else
            ' Tower type index 1 rejects heights whose remainder by 3 is 2: 8 fails, while 9 and
            ' 10 pass. IsNumeric has already run, so the text converts as typed, as " 12" giving 12.
            If ((cbConfigTourEsca.SelectedIndex = clTESCALU.eTypeTour.Niveaux_1m_2m) And (((CInt(Me.TxtHauteuresca.Text)) Mod 3) = 2)) Then
                MsgBox("Votre hauteur de tour est incohérente pour le type choisi.", vbExclamation + vbOKOnly, "Tour Escalier Alu")
                Exit Sub
            End If
        End If

        ' Only validated values reach CurrentTescalu. The combo indexes are passed straight
        ' through as the tower type and width selectors.
        CurrentTescalu.Hauteur = CInt(Me.TxtHauteuresca.Text)
        CurrentTescalu.TypeTour = cbConfigTourEsca.SelectedIndex
        CurrentTescalu.Pot3m = chk3mTESCAL.Checked
        CurrentTescalu.SetLargeur(CbLargeurEsca.SelectedIndex)

        ' A new model is created with default enum values each run. The next three lines then
        ' overwrite model, plate type and base width through GetModele, so they must follow this
        ' call.
        CurrentTescalu.SetModele(New ClModele(ClModele.eModele.MultiSYSTEM, ClModele.eLargeurBase._0m70))

        CurrentTescalu.GetModele.SetModele(Me.CbModèleTESCAL.Text)
        CurrentTescalu.GetModele.SetTypePlateau(Me.cbPlateauxTESCAL.Text)
        CurrentTescalu.GetModele.LargeurBase = Me.cbMailleBaseTESCAL.SelectedIndex

        ' The checkbox decides whether dimensions are drawn. Decompte then recounts from the
        ' freshly drawn tower.
        CurrentTescalu.Dessine(chkCotesModeleTESCALU.Checked)
        Decompte()
    End Sub
    Private Sub btnComposeTLIMON_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnComposeTLIMON.Click
        TypeStructure = clDocDessin.eTypeStructure.EscalierLimons
        Me.Cursor = Cursors.WaitCursor
        Try
            ' When the entry is invalid, nothing is drawn and CleanDoc runs instead.
            If TLimon.SaisieValide Then
                TLimon.InitModele(CurrentDocument)
                ' The structure is attached to CurrentDocument before drawing, so Dessine and
                ' FinaliseDessin work on the document that is shown.
                CurrentDocument.SetStructure(TLimon.StructureLimon)
                TLimon.Dessine()
                TLimon.FinaliseDessin()
                AfficheTab("TabStructure")
                AfficheTab("TabDecompte")
                AfficheTab("TabPlan")
                tabcontrol2.SelectTab("tabStructure")
                Me.Cursor = Cursors.Arrow
                SetVueInitiale3D()
                Decompte()
            Else
                TLimon.CleanDoc()
            End If
        Catch ex As Exception
            ' Any exception from the steps above ends with this single message, and its details
            ' are not shown.
            MsgBox("La modèlisation de votre tour n'a pas abouti, vérifier vos paramètres !", vbCritical + vbOKOnly, "Erreur modélisation")
        Finally
            ' The cursor is reset on every path, including after an exception.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub TxtHauteurLimon_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHauteurLimon.TextChanged
    End Sub

    Private Sub TxtHauteurLimon_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHauteurLimon.Validated
        If IsNumeric(TxtHauteurLimon.Text) Then
            ' Or evaluates both sides. For example, 7 shows ChoixDepart for any type, while 8
            ' shows it only when the Niveaux_1m_2m type is selected.
            Me.ChoixDepart.Visible = (CInt(TxtHauteurLimon.Text) Mod 2 <> 0) Or (Me.CbConfigTourLimon.SelectedIndex = clTESCALU.eTypeTour.Niveaux_1m_2m)
        Else
            Me.ChoixDepart.Visible = False
        End If
    End Sub
    Private Sub cbMailleBaseLIMON_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMailleBaseLIMON.SelectedIndexChanged
        With Me.CbLPalierLimon
            ' Clearing the list drops any earlier landing width selection. When neither index 0
            ' nor 1 is selected, both lists stay empty.
            .Items.Clear()
            Select Case cbMailleBaseLIMON.SelectedIndex
                Case 0
                    .Items.AddRange(New Object() {"0m70", "1m00", "1m50", "2m00", "2m50", "3m00"})
                Case 1
                    .Items.AddRange(New Object() {"0m75", "1m00", "1m50", "2m00", "2m50", "3m00"})
            End Select
        End With
        With Me.CbLVoleeLimon
            .Items.Clear()
            Select Case cbMailleBaseLIMON.SelectedIndex
                Case 0
                    .Items.AddRange(New Object() {"0m70", "1m00", "1m50"})
                Case 1
                    .Items.AddRange(New Object() {"0m75", "1m00", "1m50"})
            End Select
        End With

        If cbMailleBaseLIMON.SelectedIndex = 1 Then
            ' If "Standards (NF)" is not in the list, IndexOf returns -1 and the plate selection
            ' is cleared.
            cbPlateauxLIMON.SelectedIndex = cbPlateauxLIMON.Items.IndexOf("Standards (NF)")
        End If
    End Sub
    Private Sub btnUncheckCotesSA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUncheckCotesSA.Click
        SimulationCheckbox(sender)
        ' sender is late-bound here. AfficheCotes becomes True when the toggled image index is 0.
        AfficheCotes = sender.ImageIndex = 0
    End Sub


    Private Sub AnnulerToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnnulerToolStripMenuItem1.Click
        ' Undo only acts while the structure tab is selected; on other tabs the menu item does
        ' nothing.
        If Me.tabcontrol2.SelectedTab.Name = "tabStructure" Then
            Me.CurrentDocument.myDoc.UndoHistory.Undo()
        End If
    End Sub
    Private Sub RétablirToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RétablirToolStripMenuItem1.Click
        ' Redo follows the same tab rule as undo.
        If Me.tabcontrol2.SelectedTab.Name = "tabStructure" Then
            Me.CurrentDocument.myDoc.UndoHistory.Redo()
        End If
    End Sub

    Private Sub tabDecompte_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabDecompte.Enter

    End Sub

    Private Sub tabStructure_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabStructure.Enter
        ' Entering the structure tab enables the model menu, and nothing in this file disables it
        ' again.
        Me.ModèleToolStripMenuItem.Enabled = True
    End Sub

    Private Sub TabRefDevis_Click(sender As Object, e As EventArgs) Handles TabRefDevis.Click
    End Sub

    Private Sub DemanderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DemanderToolStripMenuItem.Click
        ' Using disposes the registration dialog once its modal session closes.
        Using frm As New frmRegister
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub MenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub

    Private Sub ToolStripMenuTéléchargerMaj_Click(sender As Object, e As EventArgs) Handles ToolStripMenuTéléchargerMaj.Click
        ' The update dialog is opened in library mode.
        Using frm As New frmMAJ(frmMAJ.etypeMaj.Bibliotheque)
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub ModèleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ModèleToolStripMenuItem.Click

    End Sub

#End Region

    Private Sub RafraichirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RafraichirToolStripMenuItem.Click
        ' Forces a full redraw of the current drawing.
        CurrentDocument.myDoc.Redraw(True)
    End Sub

    ''' <summary>
    ''' End stops the process at once, without raising the usual form closing events.
    ''' </summary>
    Private Sub QuitterToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles QuitterToolStripMenuItem1.Click
        End
    End Sub
End Class
