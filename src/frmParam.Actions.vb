' Event handlers and helpers of the parameter form. They reorient and rotate the 3D model view,
' build one or two SafeAccess configurations from the form's toggle buttons, check tower heights
' typed by the user, switch between the four structure buttons, and import, clear or export
' customer references and the count grid. Toggle buttons act as check boxes through their
' ImageIndex, where 0 means on and 1 means off, and the build handler reads these states into the
' new objects. Each structure button asks before abandoning an existing quote and calls
' NouveauDevis only in that case. It then runs a set-up that sets TypeStructure, shows the
' matching tab and leaves only that button enabled.
Imports System.Xml.XPath
Imports System.Data.SqlClient
Imports VectorDraw.Render
Imports VectorDraw.Professional.vdFigures
Imports VectorDraw.Professional.vdCollections
Imports VectorDraw.Geometry
Imports VectorDraw.Professional.ActionUtilities
Imports VectorDraw.Serialize
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Windows.Forms
Imports VectorDraw.Professional.vdObjects
Imports System.Data.OleDb
Imports Ionic.Zip

Partial Public Class frmParam
    Inherits System.Windows.Forms.Form


#Region "Actions de menu"
    ''' <summary>
    ''' The axis is fixed to "Z". Cancel returns an empty string, which IsNumeric rejects, so
    ''' nothing rotates.
    ''' </summary>
    Private Sub RotationZToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim Angle As String = InputBox("Entrer l'Angle de rotation", "Rotation Z")
        If IsNumeric(Angle) Then Rotation("Z", Angle)
    End Sub

    Sub RotateObjet(Objet As vdInsert, Axe As String, Angle As Double)
        ' Rotates the single insert about a new gPoint holding a copy of its insertion point's
        ' coordinates, unlike Rotation, which passes the InsertionPoint object itself. The Using
        ' block disposes the copy after CmdRotate3d returns.
        Using Point As New gPoint
            Point.x = Objet.InsertionPoint.x
            Point.y = Objet.InsertionPoint.y
            Point.z = Objet.InsertionPoint.z
            CurrentDocument.myDoc.CommandAction.CmdRotate3d(Axe, Objet, Point, Angle)

        End Using
    End Sub

    ''' <summary>
    ''' Rotates every block insert in the most recent selection about its own insertion point. Only
    ''' entities whose exact type is vdInsert are rotated. The Angle comes in from an InputBox
    ''' string; the menu handlers pass it only when it is a number.
    ''' </summary>
    Sub Rotation(Axe As String, Angle As Double)
        Dim Objet As vdInsert = Nothing
        ' Only the last selection set is walked. Reset puts the enumerator before the first
        ' entity, so MoveNext starts from it.
        Dim GroupEnumerator As IEnumerator = CurrentDocument.myDoc.Selections.Last.GetEnumerator
        GroupEnumerator.Reset()
        While GroupEnumerator.MoveNext
            Dim CurrentEntity As Object = GroupEnumerator.Current
            If CurrentEntity.GetType Is GetType(vdInsert) Then
                Objet = CurrentEntity
                ' Each insert turns about its own insertion point, so several selected blocks each
                ' rotate in place rather than about a common centre.
                CurrentDocument.myDoc.CommandAction.CmdRotate3d(Axe, Objet, Objet.InsertionPoint, Angle)
            End If
        End While
        ' One redraw after the loop, so a selection of n inserts costs n rotations but a single
        ' repaint.
        CurrentDocument.myDoc.Redraw(True)
    End Sub

    Private Sub FaceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FaceToolStripMenuItem.Click
        ' The three fixed views differ only in the angles passed to VueModele: (270, 0, 0) here,
        ' (180, 0, 0) for the side and (0, 90, 0) for the top.
        VueModele(270, 0, 0, CurrentDocument.myDoc)

    End Sub

    Private Sub CôtéToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CôtéToolStripMenuItem.Click
        VueModele(180, 0, 0, CurrentDocument.myDoc)

    End Sub
    Private Sub DessusToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DessusToolStripMenuItem.Click
        VueModele(0, 90, 0, CurrentDocument.myDoc)

    End Sub

    Sub SetVueInitiale3D()
        ' The branches are tried in order: the current drawing document, then the facade's own
        ' document, and last the vdDocument with hard-set angles.
        If Not IsNothing(CurrentDocument) Then
            CurrentDocument.SetVueInitiale3D()
        ElseIf Not IsNothing(CurrentFacade) Then
            CurrentFacade.CurrentDocument.SetVueInitiale3D()
        ElseIf Not IsNothing(CurrentDocument.myDoc) Then
            Dim mat As VectorDraw.Geometry.Matrix = CurrentDocument.myDoc.World2ViewMatrix
            ' Angles of 300°, 20° and 356° are converted to radians. The changed matrix is
            ' assigned back to World2ViewMatrix before ZoomExtents, so the extents are fitted in
            ' the new view.
            mat.SetToViewAngles(VectorDraw.Geometry.Globals.DegreesToRadians(300), VectorDraw.Geometry.Globals.DegreesToRadians(20), VectorDraw.Geometry.Globals.DegreesToRadians(356))
            CurrentDocument.myDoc.World2ViewMatrix = mat
            CurrentDocument.myDoc.ZoomExtents()
            ' The document, its layout and the 3D background control are all refreshed so each
            ' shows the new view.
            CurrentDocument.myDoc.Redraw(True)
            CurrentDocument.myDoc.ActionLayout.Refresh()
            FondModèle3D.Refresh()
        End If
    End Sub

    Sub RotationVueInit()
        ' Fixed view of 45°, 45° and 0 through the same VueModele call as the menu views.
        VueModele(45, 45, 0, CurrentDocument.myDoc)
    End Sub

    Private Sub DInitialeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DInitialeToolStripMenuItem.Click
        SetVueInitiale3D()

    End Sub

    Private Sub ToolStripMenuVueRotLib_Click(sender As Object, e As EventArgs) Handles RotationLibreToolStripMenuItem.Click
        ' Same order of fallbacks as SetVueInitiale3D. In the last branch the library's dynamic
        ' rotation is started directly on the model.
        If Not IsNothing(CurrentDocument) Then
            CurrentDocument.SetRotationLibre(True)
        ElseIf Not IsNothing(CurrentFacade) Then
            CurrentFacade.CurrentDocument.SetRotationLibre(True)
        ElseIf Not IsNothing(CurrentDocument.myDoc) Then
            CurrentDocument.myDoc.Model.ActionUtility.getUserDynamicRotEx(True)
        End If
    End Sub

    Private Sub ToolStripMenuModModifier_Click(sender As Object, e As EventArgs) Handles ToolStripMenuModModifier.Click
        FrmPoutre.Show()
    End Sub

    Private Sub ExporterModeleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExporterModeleToolStripMenuItem.Click
        Dim DossierSauve As String = ""
        ' The save dialog starts from the current file name. An empty result means the user
        ' cancelled and nothing is written.
        Dim NomFichier As String = CurrentDocument.myDoc.GetSaveFileNameDlg(CurrentDocument.myDoc.FileName, DossierSauve)
        If Not NomFichier = "" Then
            CurrentDocument.myDoc.SaveAs(NomFichier)
        End If
    End Sub

#End Region

#Region "btn EssaiSafeAccess"

    Private Sub btnEssaiSafeAccess_Click(sender As Object, e As EventArgs) Handles btnEssaiSafeAccess.Click
        ' Set first, since btnExportPDF_Click later reads TypeStructure to choose the PDF layout.
        TypeStructure = clDocDessin.eTypeStructure.SafeAccess
        Cursor = Cursors.WaitCursor
        Try
            ' Prefixing "0" makes empty text parse as 0, so it reaches the message. For example
            ' "8" becomes "08" and gives 8, while "abc" becomes "0abc", makes CInt throw and ends
            ' in the Catch message.
            If CInt("" & 0 & cbLongUtile.Text) > 0 Then

                ' Clear runs before SetStructure and the Add, so the new configuration is built
                ' after the reset.
                Clear()
                CurrentDocument.SetStructure(SafeAccess)
                SafeAccess.Add(New clSafeAccess(modSafeAccess.CurrentDocument, "SA-01"))

                CurrentSafeAccess = SafeAccess(0)

                With CurrentSafeAccess
                    ' A toggle button is on when its ImageIndex is 0, so each property receives
                    ' the Boolean result of that comparison.
                    .DoubleAcces = btnUncheckedDA.ImageIndex = 0
                    .FlyingDeck = btnUncheckedFD.ImageIndex = 0
                    .PontLevis = btnUncheckedPL.ImageIndex = 0
                    .eMove = btnUncheckedRM.ImageIndex = 0
                    .Levage = btnUncheckedL.ImageIndex = 0

                    .LongueurUtile = CInt(cbLongUtile.Text)
                    .DecompteDetail = btnUncheckedDetail.ImageIndex = 0

                    ' Dimensions are placed only after all options and the length are set. The
                    ' argument is the configuration number; the second configuration passes 2.
                    If AfficheCotes Then .PlaceCotes(1)

                End With
            Else
                MsgBox("Vous devez spécifier une longueur pour la config n°1.", MsgBoxStyle.Exclamation, "Longueur Config 1")
            End If

            ' A second configuration is built only when the first has PontLevis on.
            If CurrentSafeAccess.PontLevis Then
                If CInt("" & 0 & cbLongUtile02.Text) > 0 Then

                    SafeAccess.Add(New clSafeAccess(modSafeAccess.CurrentDocument, "SA-02"))

                    With SafeAccess(1)
                        .DoubleAcces = btnUncheckedDA02.ImageIndex = 0
                        .FlyingDeck = btnUncheckedFD02.ImageIndex = 0
                        ' The second configuration never has PontLevis itself. Instead it gets a
                        ' clPontLevis module named "RECPL" whose owner is this configuration.
                        .PontLevis = False
                        .eMove = btnUncheckedRM02.ImageIndex = 0
                        .Levage = btnUncheckedL02.ImageIndex = 0

                        .LongueurUtile = CInt(cbLongUtile02.Text)
                        .ModPontLevis = New clPontLevis(SafeAccess(1), "RECPL", True)

                        ' Mirrored first and then moved, so the −4.65 offset on Y applies to the
                        ' mirrored copy. Dimensions are placed afterwards, on its final position.
                        .Mirror(1, 0, 0)
                        .Move(0, -4.65, 0)

                        If AfficheCotes Then .PlaceCotes(2)

                        ' Both configurations take their detail flag from the same
                        ' btnUncheckedDetail button.
                        .DecompteDetail = btnUncheckedDetail.ImageIndex = 0
                    End With
                Else
                    MsgBox("Vous devez spécifier une longueur pour la config n°2.", MsgBoxStyle.Exclamation, "Longueur Config 2")
                End If
            End If

            ' The control display and the count run once, after one or both configurations exist.
            modSafeAccess.CurrentDocument.AfficheControle()
            ExecuteDecompte()
            Cursor = Cursors.Arrow
        Catch ex As Exception
            MsgBox("La modèlisation de votre tour n'a pas abouti, vérifier vos paramètres !", MsgBoxStyle.Critical, "Erreur modélisation")

        Finally
            ' Finally restores the default cursor whether the build succeeds or fails, replacing
            ' the Arrow set at the end of the Try.
            Cursor = Cursors.Default
        End Try
        Cursor = Cursors.Default
    End Sub
    Private Sub TxtHauteuresca_LostFocus(sender As Object, e As EventArgs) Handles TxtHauteuresca.LostFocus
        ' SelectedIndex is compared with an eTypeTour value, so the combo's item order must match
        ' that enumeration.
        Select Case cbConfigTourEsca.SelectedIndex
            Case clTESCALU.eTypeTour.Niveaux_1m_2m
                ' With alternating 1 m and 2 m stages, only heights whose remainder mod 3 is 0 or
                ' 1 can be reached. For example 4 is accepted and 5 (5 mod 3 = 2) is rejected.
                ' Empty text, or text that is not a number, reads as 0 and passes.
                If CInt(Val(TxtHauteuresca.Text)) Mod 3 = 2 Then
                    MsgBox("Sur une tour avec étages de 1m et 2m altérnés, vous ne pouvez pas obtenir la hauteur " & TxtHauteuresca.Text & " ! ", vbCritical, "Tour Escaliers Alu")
                    ' Clearing the text and taking focus back makes the user type a new height.
                    TxtHauteuresca.Text = ""
                    TxtHauteuresca.Focus()
                End If
        End Select
    End Sub

    Sub CbLargeurEsca_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbLargeurEsca.SelectedIndexChanged
        ' CStr formats with the current culture, so the comparison matches the combo text as the
        ' user sees it. A value that is not an item of the list (its items are "1m50" and "2m00")
        ' leaves the selection as chosen, as .NET does; Mono would clear it, hence the Contains.
        If CbLargeurEsca.Text = CStr(1.5) Then
            If CbLargeurEsca.Items.Contains(1.5) Then CbLargeurEsca.SelectedItem = 1.5
        Else
            If CbLargeurEsca.Items.Contains(2.0) Then CbLargeurEsca.SelectedItem = 2.0
        End If

    End Sub

    Private Sub TabControl2_KeyDown(sender As Object, e As KeyEventArgs) Handles tabcontrol2.KeyDown
        ' Matching on the tab's visible text means these keys only act on the tab captioned
        ' "Modèle 3D". Renaming that caption disables them.
        Select Case tabcontrol2.SelectedTab.Text

            Case "Modèle 3D"
                Dim ViewWorldProperties As VectorDraw.Geometry.Vector = New VectorDraw.Geometry.Vector
                Dim ViewAngleX As Double
                Dim ViewAngleY As Double
                Dim ViewAngleZ As Double
                ' Each step turns the view 10° about X, or 5° (half a step) up or down.
                Dim Pas As Double = Globals.DegreesToRadians(10)
                Dim doc As vdDocument = CurrentDocument.myControl.BaseControl.ActiveDocument
                ' The current angles are read first, and each key sets new angles relative to
                ' them.
                doc.World2ViewMatrix.GetWorldToViewProperties(ViewWorldProperties, ViewAngleX, ViewAngleY, ViewAngleZ)
                Dim Ctrl As Boolean = e.Control

                ' And binds tighter than Or, so the keypad minus alone turns the view, as does
                ' Ctrl+Right. The same holds for keypad plus and Ctrl+Left.
                If e.KeyCode = Keys.Subtract Or e.KeyCode = Keys.Right And Ctrl Then       ' TOURNE DROITE
                    doc.World2ViewMatrix.SetToViewAngles(ViewAngleX - Pas, ViewAngleY, ViewAngleZ)
                ElseIf e.KeyCode = Keys.Add Or e.KeyCode = Keys.Left And Ctrl Then  ' TOURNE GAUCHE
                    doc.World2ViewMatrix.SetToViewAngles(ViewAngleX + Pas, ViewAngleY, ViewAngleZ)
                ElseIf e.KeyCode = Keys.Up And Ctrl Then                            ' TOURNE HAUT
                    doc.World2ViewMatrix.SetToViewAngles(ViewAngleX, ViewAngleY + Pas / 2, ViewAngleZ)
                ElseIf e.KeyCode = Keys.Down And Ctrl Then                          ' TOURNE BAS
                    doc.World2ViewMatrix.SetToViewAngles(ViewAngleX, ViewAngleY - Pas / 2, ViewAngleZ)

                ElseIf Ctrl AndAlso e.KeyCode = Keys.Z Then
                    doc.UndoHistory.Undo()
                ElseIf Ctrl AndAlso e.KeyCode = Keys.Y Then
                    doc.UndoHistory.Redo()
                End If

                doc.Redraw(True)
                doc.ActionLayout.Refresh()
                doc = Nothing
                CurrentDocument.myDoc.Redraw(True)

        End Select
    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        ' The same undo as Ctrl+Z on the 3D tab, reached through the menu.
        CurrentDocument.myControl.BaseControl.ActiveDocument.UndoHistory.Undo()

    End Sub

    Private Sub TabRefDevis_MouseEnter(sender As Object, e As EventArgs) Handles TabRefDevis.MouseEnter
        ChoixDepart.Visible = False

    End Sub

    Private Sub CbConfigTourLimon_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbConfigTourLimon.SelectedIndexChanged
        ' ChoixDepart is hidden first and shown again only for the alternating 1m/2m text. Any
        ' other text, including the classic one, leaves it hidden.
        ChoixDepart.Visible = False
        Select Case CbConfigTourLimon.Text
            Case "Classique (étages courants 2m)"
            Case "Etages alternés 1m/2m"
                ChoixDepart.Visible = True
        End Select
    End Sub

    Private Sub TxtHauteurLimon_Leave(sender As Object, e As EventArgs) Handles TxtHauteurLimon.Leave
        ' Same index-to-enumeration rule as the alu tower height check.
        Select Case CbConfigTourLimon.SelectedIndex
            Case clTESCALU.eTypeTour.Niveaux_1m_2m
                ' With 3 m stages, heights 2, 5, 8, 11… are rejected, since (h − 2) mod 3 = 0. For
                ' example 3, 4 and 6 pass. Empty or non-numeric text gives −2 and is not rejected.
                If (Val(TxtHauteurLimon.Text) - 2) Mod 3 = 0 Or TxtHauteurLimon.Text = "5" Then
                    MsgBox("Sur un tour avec étages de 3m, vous ne pouvez pas obtenir la hauteur " & TxtHauteurLimon.Text & " ! ", vbCritical, "Erreur Hauteur")
                    TxtHauteurLimon.Text = ""
                    TxtHauteurLimon.Focus()
                End If
        End Select
    End Sub

    Private Sub btnExportPDF_Click(sender As Object, e As EventArgs) Handles btnExportPDF.Click, ExporterToolStripMenuItem2.Click
        ' The PDF layout follows TypeStructure: three views for facade and SafeAccess, four tower
        ' views for both stair towers. Any other value exports nothing.
        Select Case TypeStructure
            Case clDocDessin.eTypeStructure.Facade, clDocDessin.eTypeStructure.SafeAccess
                CurrentDocument.ExportePDF(clMiseenplan.eTypeVues.TroisVues)
            Case clDocDessin.eTypeStructure.EscalierLimons, clDocDessin.eTypeStructure.EscaliersAlu
                CurrentDocument.ExportePDF(clMiseenplan.eTypeVues.QuatreVues_Tours)
        End Select
    End Sub

    Private Sub DisableButton(sender As Object)
        ' Only the button passed in stays enabled and the other three are disabled. A sender that
        ' is none of the four disables all of them.
        btnSafeAccess.Enabled = (sender Is btnSafeAccess)
        btnFacade.Enabled = (sender Is btnFacade)
        btnTourAlu.Enabled = (sender Is btnTourAlu)
        btnTourLimon.Enabled = (sender Is btnTourLimon)
    End Sub
#End Region
    Private Sub btnFacade_Click(sender As Object, e As EventArgs) Handles btnFacade.Click
        ' OrElse skips the question when no facade exists yet. NouveauDevis is called only when an
        ' existing quote is abandoned.
        If IsNothing(CurrentFacade) OrElse MsgBox("Abandonner le devis en cours et créer un nouveau devis ?", MsgBoxStyle.Question + MsgBoxStyle.OkCancel, "Nouveau Devis") = MsgBoxResult.Ok Then
            Cursor = Cursors.WaitCursor

            If Not IsNothing(CurrentFacade) Then NouveauDevis()

            TypeStructure = clDocDessin.eTypeStructure.Facade

            AfficheTab("TabFacade2020")
            InitFacade()
            tabcontrol2.SelectTab("TabFacade2020")

            DisableButton(sender)

            Cursor = Cursors.Default
        End If
    End Sub

    Friend Sub InitFacade()
        ' A new ucStructureHM is created on each call and added at the top-left of the facade tab
        ' page, which is found by its key.
        CurrentFacade = New ucStructureHM(CurrentDocument)
        CurrentFacade.Location = New Point(0, 0)
        tabcontrol2.TabPages(tabcontrol2.TabPages.IndexOfKey("TabFacade2020")).Controls.Add(CurrentFacade)
    End Sub

    Private Sub btnTourAlu_Click(sender As Object, e As EventArgs) Handles btnTourAlu.Click
        If IsNothing(CurrentTescalu) OrElse MsgBox("Abandonner le devis en cours et créer un nouveau devis ?", MsgBoxStyle.Question + MsgBoxStyle.OkCancel, "Nouveau Devis") = MsgBoxResult.Ok Then

            If Not IsNothing(CurrentTescalu) Then NouveauDevis()

            InitTourAlu()
        End If
    End Sub

    ''' <summary>The set-up of the aluminium tower button after its question; OpenFile runs it too.</summary>
    Friend Sub InitTourAlu()
        Cursor = Cursors.WaitCursor
        TypeStructure = clDocDessin.eTypeStructure.EscaliersAlu
        CurrentTescalu = New clTESCALU(CurrentDocument)
        AfficheTab("TabTourEscalier")
        tabcontrol2.SelectTab("TabTourEscalier")
        tabcontrol2.TabPages("TabTourEscalier").Focus()

        btnFacade.Enabled = False
        btnTourLimon.Enabled = False

        ' DisableButton gets btnTourAlu explicitly because this routine has no sender to pass.
        DisableButton(btnTourAlu)

        Cursor = Cursors.Default
    End Sub

    Private Sub btnTourLimon_Click(sender As Object, e As EventArgs) Handles btnTourLimon.Click
        If IsNothing(StructureLimon) OrElse MsgBox("Abandonner le devis en cours et créer un nouveau devis ?", MsgBoxStyle.Question + MsgBoxStyle.OkCancel, "Nouveau Devis") = MsgBoxResult.Ok Then
            If Not IsNothing(StructureLimon) Then NouveauDevis()

            InitTourLimon()
        End If
    End Sub

    ''' <summary>The set-up of the stringer tower button after its question; OpenFile runs it too.</summary>
    Friend Sub InitTourLimon()
        Cursor = Cursors.WaitCursor
        TypeStructure = clDocDessin.eTypeStructure.EscalierLimons
        ' The drawing is cleaned before the stringer form is initialised, so the new tower starts
        ' on a cleaned document.
        CurrentDocument.CleanDoc()

        TLimon.InitFormLimon()

        AfficheTab("TabToursLimons")
        tabcontrol2.SelectTab("TabToursLimons")
        tabcontrol2.TabPages("TabToursLimons").Focus()

        DisableButton(btnTourLimon)

        Cursor = Cursors.Default
    End Sub


    Private Sub btnSafeAccess_Click(sender As Object, e As EventArgs) Handles btnSafeAccess.Click
        TypeStructure = clDocDessin.eTypeStructure.SafeAccess

        If IsNothing(SafeAccess) OrElse MsgBox("Abandonner le devis en cours et créer un nouveau devis ?", MsgBoxStyle.Question + MsgBoxStyle.OkCancel, "Nouveau Devis") = MsgBoxResult.Ok Then

            If Not IsNothing(SafeAccess) Then NouveauDevis()

            InitSafeAccess()
        End If
    End Sub

    ''' <summary>The set-up of the SafeAccess button after its question; OpenFile runs it too.</summary>
    Friend Sub InitSafeAccess()
        Cursor = Cursors.WaitCursor
        ' Init receives the shared CurrentDocument before the tab is shown.
        Init(CurrentDocument)
        AfficheTab("TabSafeAccess")
        tabcontrol2.SelectTab("TabSafeAccess")
        tabcontrol2.TabPages("TabSafeAccess").Focus()

        DisableButton(btnSafeAccess)

        Cursor = Cursors.Default
    End Sub


    Private Sub cbLongUtile_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbLongUtile.SelectedIndexChanged
        ' The length text is compared with numbers. For 4, 5 and 6, the second configuration is
        ' hidden, RM, PL and FD are forced off, SC is forced on, and all four are locked. For 8,
        ' 10, 12 and 13, the four buttons are unlocked and the second configuration is shown only
        ' when PL is on. Any other length leaves the buttons as they are.
        Select Case cbLongUtile.Text
            Case 4, 5, 6
                groupeConfig2.Visible = False
                btnUncheckedRM.ImageIndex = 1
                btnUncheckedRM.Enabled = False
                btnUncheckedSC.ImageIndex = 0
                btnUncheckedSC.Enabled = False
                btnUncheckedPL.ImageIndex = 1
                btnUncheckedPL.Enabled = False
                btnUncheckedFD.ImageIndex = 1
                btnUncheckedFD.Enabled = False
            Case 8, 10, 12, 13
                btnUncheckedRM.Enabled = True
                btnUncheckedSC.Enabled = True
                btnUncheckedPL.Enabled = True
                btnUncheckedFD.Enabled = True
                groupeConfig2.Visible = btnUncheckedPL.ImageIndex = 0

        End Select

    End Sub

    Public Sub SimulationCheckbox(btn As Button)
        ' Flips between 0 (on) and 1 (off). Any other index, such as −1, becomes 0.
        If btn.ImageIndex = 0 Then
            btn.ImageIndex = 1
        Else
            btn.ImageIndex = 0
        End If

    End Sub

    Public Sub btnUncheckedDoubleAcces_Click(sender As Object, e As EventArgs) Handles btnUncheckedDA.Click
        SimulationCheckbox(btnUncheckedDA)
        ' Turning DA on sets FD to −0 + 1 = 1, i.e. off, so the two are never both on. Turning DA
        ' off leaves FD unchanged.
        If btnUncheckedDA.ImageIndex = 0 Then btnUncheckedFD.ImageIndex = -btnUncheckedDA.ImageIndex + 1
    End Sub

    Private Sub btnUncheckedLevage_Click(sender As Object, e As EventArgs) Handles btnUncheckedL.Click
        SimulationCheckbox(btnUncheckedL)
    End Sub

    Private Sub btnUncheckedFlyingDeck_Click(sender As Object, e As EventArgs) Handles btnUncheckedFD.Click
        SimulationCheckbox(btnUncheckedFD)
        If btnUncheckedFD.ImageIndex = 0 Then btnUncheckedDA.ImageIndex = -btnUncheckedFD.ImageIndex + 1
    End Sub

    Private Sub btnUncheckedPontLevis_Click(sender As Object, e As EventArgs) Handles btnUncheckedPL.Click
        SimulationCheckbox(btnUncheckedPL)

        ' The second configuration group follows PL: shown when PL is on, hidden when it is off.
        If btnUncheckedPL.ImageIndex = 0 Then
            groupeConfig2.Visible = True
        Else
            groupeConfig2.Visible = False
        End If
    End Sub

    Private Sub ImporterToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ImporterToolStripMenuItem1.Click


        If MsgBox("Importer vos références d'articles dans la bibliothèque." & vbCrLf &
            "Le fichier d'entrée doit être au format CSV (texte séparateur point-virgule) et contenir une première colonne RefCYRAZO et une deuxième colonne RefClient.", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Import Références Client") = MsgBoxResult.Ok Then
            Using OpenFileDialog1 = New OpenFileDialog
                OpenFileDialog1.Filter = "Fichier CSV|*.csv"
                OpenFileDialog1.DefaultExt = "*.csv"
                OpenFileDialog1.Title = "Import références client"

                ' A cancelled dialog leaves FileName empty, and the test below then skips the
                ' import.
                OpenFileDialog1.ShowDialog()
                Dim NomFic As String = OpenFileDialog1.FileName

                If NomFic <> "" Then
                    ' The save question is asked before ImportRefClient runs, since its answer is
                    ' evaluated as the third argument. Yes stores the references in the database;
                    ' No keeps them for this session only.
                    ImportRefClient(MultiDECDataSet, OpenFileDialog1.OpenFile(), MsgBox("Sauvegarder les références importées dans la base ?" & vbCrLf &
                           "Si Non, elle seront valables uniquement pour la session en cours", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Sauvegarde Ref Importées") = MsgBoxResult.Yes)
                    MsgBox("Import terminé !", MsgBoxStyle.Information, "Import Ref Client")
                End If
            End Using
        End If
    End Sub

    Private Sub EffacerToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles EffacerToolStripMenuItem1.Click
        If MsgBox("Détruire toutes les références client de la base de données MultiDEC ?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Import Ref Client") = MsgBoxResult.Ok Then
            ' Same pattern: the Yes/No answer is evaluated first and passed as ResetRefClient's
            ' Boolean flag.
            ResetRefClient(MultiDECDataSet, MsgBox("Sauvegarder l'effacement des références dans la base ?" & vbCrLf &
                           "Si Non, elle seront rétablies à la prochaine session de MultiDEC.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Effacement Ref client") = MsgBoxResult.Yes)
        End If

    End Sub

    Private Sub chkRefClient_CheckedChanged(sender As Object, e As EventArgs) Handles chkRefClient.CheckedChanged
        If chkRefClient.Checked Then
            ' Needs a grid column named "RefClient".
            GridDecompte.Columns.Item("RefClient").Visible = True
        Else
            GridDecompte.Columns.Item("RefClient").Visible = False
        End If
    End Sub

    Private Sub btnExportCSV_Click(sender As Object, e As EventArgs) Handles btnExportCSV.Click
        ' Users whose Windows domain name starts with a given prefix, compared in upper case,
        ' export the count grid straight into the quote folder under the document title. Everyone
        ' else picks the file in frmSaveCSV.
        If Environment.UserDomainName.ToUpper.StartsWith("CYRAZO") Then
            Using ExportCSV As New clExportSynoptic(GridDecompte, CurrentDocument.TitreDocument, myDefault.DevisFolder)
                ExportCSV.ExportToFileName()
            End Using
        Else
            Using SavefrmCSV = New frmSaveCSV(GridDecompte)
                SavefrmCSV.ShowDialog()
            End Using
        End If
    End Sub

    Private Sub ExporterToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ExporterToolStripMenuItem1.Click
        ' Exports the whole MultiDEC dataset rather than the count grid.
        Using SavefrmCSV = New frmSaveCSV(MultiDECDataSet)
            SavefrmCSV.ShowDialog()
        End Using

    End Sub

    Private Sub btnUncheckedSC_Click(sender As Object, e As EventArgs) Handles btnUncheckedSC.Click
        SimulationCheckbox(sender)
        ' RM is set to the opposite of SC (1 − index), so exactly one of the two is on after each
        ' click. RM's own handler does the reverse.
        btnUncheckedRM.ImageIndex = -btnUncheckedSC.ImageIndex + 1
    End Sub

    Private Sub btnUncheckedSC02_Click(sender As Object, e As EventArgs) Handles btnUncheckedSC02.Click
        SimulationCheckbox(sender)
        ' Same opposite link for the second configuration: SC02 on turns RM02 off and SC02 off
        ' turns RM02 on.
        btnUncheckedRM02.ImageIndex = -btnUncheckedSC02.ImageIndex + 1
    End Sub

    Private Sub btnUncheckedRM02_Click(sender As Object, e As EventArgs) Handles btnUncheckedRM02.Click
        SimulationCheckbox(sender)
        ' RM02 and SC02 stay opposite in both directions, like RM and SC.
        btnUncheckedSC02.ImageIndex = -btnUncheckedRM02.ImageIndex + 1
    End Sub

    Private Sub btnUncheckedFD02_Click(sender As Object, e As EventArgs) Handles btnUncheckedFD02.Click
        SimulationCheckbox(sender)
        ' FD02 and DA02 follow the same rule as the first configuration's buttons: turning one on
        ' turns the other off.
        If btnUncheckedFD02.ImageIndex = 0 Then btnUncheckedDA02.ImageIndex = -btnUncheckedFD02.ImageIndex + 1
    End Sub

    Private Sub btnUncheckedDA02_Click(sender As Object, e As EventArgs) Handles btnUncheckedDA02.Click
        SimulationCheckbox(sender)
        If btnUncheckedDA02.ImageIndex = 0 Then btnUncheckedFD02.ImageIndex = -btnUncheckedDA02.ImageIndex + 1
    End Sub

    Private Sub btnUncheckedL02_Click(sender As Object, e As EventArgs) Handles btnUncheckedL02.Click
        ' L02 toggles alone, with no linked button.
        SimulationCheckbox(sender)
    End Sub

    Private Sub btnUncheckedRM_Click(sender As Object, e As EventArgs) Handles btnUncheckedRM.Click
        SimulationCheckbox(sender)
        ' SC is set to the opposite of RM, keeping the pair exclusive from this side too.
        btnUncheckedSC.ImageIndex = -btnUncheckedRM.ImageIndex + 1

    End Sub

End Class
