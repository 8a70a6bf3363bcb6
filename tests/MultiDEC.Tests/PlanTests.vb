''' <summary>
''' Modèle 3D et plans PDF : vues, rotation au clavier, annuler / rétablir, export du modèle, plans
''' « 3 vues » (façade), « 4 vues » (tour) et « 3D ». Le PDF écrit par l'imprimante est relu comme texte.
''' </summary>
Public Class PlanTests

    ''' <summary>Fichier ▸ Nouveau, sans garder chantier ni client.</summary>
    Private Shared Sub Nouveau(f As frmParam)
        ' One "No" is queued for each non-empty field among chantier and client, matching the
        ' questions about keeping them. CObj makes the result an Object array.
        Ui.Repondre({f.txtChantier, f.txtClient}.Where(Function(t) t.Text <> "").Select(Function(t) CObj("No")).ToArray())
        f.NouveauToolStripMenuItem1.PerformClick()
    End Sub

    ''' <summary>Fichier ▸ Nouveau, puis « Tour escalier à volées alu ».</summary>
    Friend Shared Sub NouvelleTourAlu(f As frmParam)
        Nouveau(f)
        ' An OK answer is queued only when a tower already exists, because that case raises a
        ' message. The later check on remaining answers confirms this guess matched.
        Ui.Repondre(If(f.CurrentTescalu Is Nothing, {}, {"OK"}))
        f.btnTourAlu.PerformClick()
        Assert.Equal(0, Ui.ReponsesRestantes)
    End Sub

    ''' <summary>Une tour alu classique de 6 m, 1m50 de large, cotes non affichées, modélisée.</summary>
    Friend Shared Sub DessineTourAlu(f As frmParam)
        NouvelleTourAlu(f)
        f.txtClient.Text = "Client Plan"
        f.txtChantier.Text = "Chantier Plan"
        f.cbConfigTourEsca.SelectedIndex = 0
        f.CbLargeurEsca.SelectedIndex = 0
        f.TxtHauteuresca.Text = "6"
        f.chkCotesModeleTESCALU.Checked = False
        ' Modelling must show no message at all.
        Ui.Repondre()
        f.btnModeliserTESCALU.PerformClick()
        Assert.Empty(Ui.Messages)
    End Sub

    ''' <summary>Une façade droite de 12 m, dernier plancher à 7 m, mailles de 0m70 (mêmes saisies que FacadeTests), dessinée.</summary>
    Private Shared Sub DessineFacade(f As frmParam)
        Nouveau(f)
        ' Same rule as the tower: a question is expected only when a facade already exists.
        Ui.Repondre(If(f.CurrentFacade Is Nothing, {}, {"OK"}))
        f.btnFacade.PerformClick()
        Dim s1 = f.CurrentFacade.S1
        ' Item1 is typed as Control so that the text box and the combo box fit in one tuple array.
        For Each saisie In {(CType(s1.txtLongTotale, Control), "12"), (s1.txtHautPlancher, "7"), (s1.cbLargeurMaille, "0m70")}
            saisie.Item1.Text = saisie.Item2
            ' Setting Text does not raise Validated, so the protected OnValidated is called
            ' directly to run the facade's recalculation.
            Ui.Appelle(saisie.Item1, "OnValidated", EventArgs.Empty)
        Next
        f.txtClient.Text = "Client Plan"
        f.txtChantier.Text = "Chantier Plan"
        f.tabcontrol2.SelectedTab = f.TabFacade2020
        Ui.Repondre()
        f.CurrentFacade.btnDessine.PerformClick()
        Assert.Empty(Ui.Messages)
    End Sub

    Private Shared Function Fichier(pNom As String) As String
        ' Each call gets a fresh folder, so names containing spaces and accents never collide
        ' between runs.
        Dim dossier = IO.Path.Combine(IO.Path.GetTempPath(), "plan-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dossier)
        Return IO.Path.Combine(dossier, pNom)
    End Function

    ''' <summary>
    ''' Clique le bouton de plan PDF en donnant le nom du fichier. Sous Mono l'ouverture du PDF dans
    ''' la visionneuse du système (Process.Start, dernière étape) lève Win32Exception.
    ''' </summary>
    Private Shared Sub GenerePdf(f As frmParam, pBouton As Button, pPdf As String)
        f.tabcontrol2.SelectTab("tabDecompte")
        Ui.Repondre(pPdf)
        ' Any exception other than Win32Exception fails the test. No exception at all is also
        ' accepted.
        Dim ex = Record.Exception(Sub() pBouton.PerformClick())
        If ex IsNot Nothing Then Assert.IsType(Of ComponentModel.Win32Exception)(ex)
        ' LastPDF equal to the answered path shows the file name came from the dialog answer.
        Assert.Equal(pPdf, f.CurrentDocument.LastPDF)
    End Sub

    ''' <summary>Les textes du PDF, dans l'ordre ("(texte) Tj"), après contrôle du début et de la fin du fichier.</summary>
    Private Shared Function TextesPdf(pPdf As String) As List(Of String)
        ' Latin-1 maps each byte to exactly one character. Binary streams therefore survive
        ' reading, and accented bytes in text literals keep their values.
        Dim contenu = IO.File.ReadAllText(pPdf, Text.Encoding.GetEncoding(28591))
        Assert.StartsWith("%PDF-1.4", contenu)
        Assert.EndsWith("%%EOF" & vbLf, contenu)
        ' This captures the string literal before each Tj operator, accepting backslash escapes,
        ' then drops the backslashes. For example, "(a\)b) Tj" yields "a)b".
        Return Text.RegularExpressions.Regex.Matches(contenu, "\(((?:\\.|[^\\)])*)\) Tj").Cast(Of Text.RegularExpressions.Match) _
            .Select(Function(m) Text.RegularExpressions.Regex.Replace(m.Groups(1).Value, "\\(.)", "$1")).ToList()
    End Function

    ''' <summary>Le cartouche commun : référence, date, poids, client, chantier.</summary>
    Private Shared Sub VerifieCartouche(f As frmParam, pTextes As List(Of String))
        ' Total weight is the sum of quantity times unit weight, with Val giving 0 for empty
        ' cells. For example, rows 10 × 2.5 and 4 × 3 give 37, formatted as "37 kg".
        Dim poids = f.GridDecompte.Rows.Cast(Of DataGridViewRow).Sum(Function(r) Val(CStr(r.Cells("Quantité").Value)) * Val(CStr(r.Cells("PoidsU").Value)))
        For Each t In {"Réf. décompte", f.txtRefDecompte.Text, "Date décompte", Format(f.DateTimePicker1.Value, "dd/MM/yyyy"),
                       "Poids Total", Format(poids, "0 kg"), "Nom du Client", "Client Plan", "Nom du Chantier", "Chantier Plan", "Configuration"}
            Assert.Contains(t, pTextes)
        Next
    End Sub

    <Fact>
    Public Sub PlanPdfTroisVuesFacade()
        Programme.Demarrer()
        Dim pdf = Fichier("plan façade.pdf")
        Ui.Run(Sub()
                   Dim f = Programme.Form
                   DessineFacade(f)
                   GenerePdf(f, f.btnExportPDF, pdf)
                   Dim textes = TextesPdf(pdf)
                   VerifieCartouche(f, textes)
                   Dim h = f.CurrentFacade
                   For Each t In {"Dimensions", "Long.", "Larg.", "Haut.", "Nb Ama.", "12.00", "0m70", "8.00", "Modèle", h.cbModeleHM.Text, h.cbTypePlateau.Text}
                       Assert.Contains(t, textes)
                   Next
                   ' Sorting makes the check independent of drawing order. It also requires
                   ' exactly three texts starting with "Vue ".
                   Assert.Equal({"Vue de Cote", "Vue de Dessus", "Vue de Face"}, textes.Where(Function(t) t.StartsWith("Vue ")).OrderBy(Function(t) t).ToArray())
                   ' Le logo du modèle (Multi-SYSTEM) est celui de la bibliothèque.
                   Dim logos = f.CurrentDocument.myDoc.LayOuts.FindName("VuePlan").Entities.OfType(Of VectorDraw.Professional.vdFigures.vdImage) _
                       .Select(Function(i) IO.Path.GetFileName(CStr(Ui.Champ(i, "Def").FileName).Replace("\", "/"))).ToArray()
                   Assert.Equal({"MultiSystem.png", "logo.jpg"}, logos)
               End Sub)
    End Sub

    <Fact>
    Public Sub PlanPdfQuatreVuesTour()
        Programme.Demarrer()
        Dim pdf = Fichier("plan tour.pdf")
        Ui.Run(Sub()
                   Dim f = Programme.Form
                   DessineTourAlu(f)
                   GenerePdf(f, f.btnExportPDF, pdf)
                   Dim textes = TextesPdf(pdf)
                   VerifieCartouche(f, textes)
                   Assert.Contains("Tour Escaliers à volées alu Classique (étages courants 2m) / Dernier palier à 6 m", textes)
                   Assert.Contains("Section de base (Long x Larg) : 2m50 x 1m50", textes)
                   ' Vues de droite, de face, de gauche et 3D (libellée comme le dessus), plus le dessus.
                   Assert.Equal({"Vue de Dessus", "Vue de Dessus", "Vue de droite", "Vue de Face", "Vue de gauche"}, textes.Where(Function(t) t.StartsWith("Vue ")).OrderBy(Function(t) t).ToArray())
               End Sub)
    End Sub

    <Fact>
    Public Sub PlanPdf3D()
        Programme.Demarrer()
        Dim pdf = Fichier("plan 3D.pdf")
        Ui.Run(Sub()
                   Dim f = Programme.Form
                   DessineTourAlu(f)
                   GenerePdf(f, f.btnExportPDF3D, pdf)
                   Dim textes = TextesPdf(pdf)
                   VerifieCartouche(f, textes)
                   ' The 3D plan carries a single view title.
                   Assert.Equal({"Vue 3D"}, textes.Where(Function(t) t.StartsWith("Vue ")).ToArray())
               End Sub)
    End Sub

    ''' <summary>Les figures du modèle : type, point d'insertion, orientation, visibilité.</summary>
    Private Shared Function Modele(pDoc As VectorDraw.Professional.vdObjects.vdDocument) As String
        ' Each figure is flattened to one text line, and Block, InsertionPoint and ExtrusionVector
        ' are read late-bound on vdInsert. Comparing two such strings detects any change in
        ' figures, placement, orientation or visibility.
        Return String.Join(vbLf, pDoc.Model.Entities.Cast(Of VectorDraw.Professional.vdPrimaries.vdFigure).Select(
            Function(e) e.GetType().Name & " " & e.visibility.ToString() &
                If(TypeOf e Is VectorDraw.Professional.vdFigures.vdInsert,
                   $" {CType(e, Object).Block.Name} {CType(e, Object).InsertionPoint.x} {CType(e, Object).InsertionPoint.y} {CType(e, Object).InsertionPoint.z} {CType(e, Object).ExtrusionVector.x} {CType(e, Object).ExtrusionVector.y} {CType(e, Object).ExtrusionVector.z}", "")))
    End Function

    Private Shared Sub Touche(f As frmParam, pTouches As Keys)
        ' OnKeyDown is protected, so it is invoked through Ui.Appelle on the tab control to
        ' simulate the keyboard.
        Ui.Appelle(f.tabcontrol2, "OnKeyDown", New KeyEventArgs(pTouches))
    End Sub

    <Fact>
    Public Sub AnnulerRetablirTour()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim f = Programme.Form
                   DessineTourAlu(f)
                   Dim dessine = Modele(f.CurrentDocument.myDoc)
                   f.tabcontrol2.SelectTab("tabStructure")
                   Touche(f, Keys.Control Or Keys.Z)
                   Dim annule = Modele(f.CurrentDocument.myDoc)
                   ' Undo must change the model; otherwise the redo check below would prove
                   ' nothing.
                   Assert.NotEqual(dessine, annule)
                   Touche(f, Keys.Control Or Keys.Y)
                   Assert.Equal(dessine, Modele(f.CurrentDocument.myDoc))
                   ' The menu commands must give exactly the same states as Ctrl+Z and Ctrl+Y.
                   f.AnnulerToolStripMenuItem1.PerformClick()
                   Assert.Equal(annule, Modele(f.CurrentDocument.myDoc))
                   f.RétablirToolStripMenuItem1.PerformClick()
                   Assert.Equal(dessine, Modele(f.CurrentDocument.myDoc))
                   ' Hors de l'onglet « Modèle 3D », Edition ▸ Annuler ne touche pas au dessin.
                   f.tabcontrol2.SelectTab("tabDecompte")
                   f.AnnulerToolStripMenuItem1.PerformClick()
                   Assert.Equal(dessine, Modele(f.CurrentDocument.myDoc))
               End Sub)
    End Sub

    <Fact>
    Public Sub ExporterModele()
        Programme.Demarrer()
        Dim dwg = Fichier("tour.dwg")
        Ui.Run(Sub()
                   Dim f = Programme.Form
                   DessineTourAlu(f)
                   f.tabcontrol2.SelectTab("tabStructure")
                   Ui.Repondre(dwg)
                   f.ExporterModeleToolStripMenuItem.PerformClick()
                   Assert.Empty(Ui.Messages)
                   ' Reopening the written DWG and comparing figure strings checks that the export
                   ' is a faithful round trip.
                   Dim relu As New clDocDessin(dwg)
                   Assert.Equal(Modele(f.CurrentDocument.myDoc), Modele(relu.myDoc))
               End Sub)
    End Sub

    Private Shared Function Angles(m As VectorDraw.Geometry.Matrix) As Double()
        Dim v As VectorDraw.Geometry.Vector = Nothing, x, y, z As Double
        m.GetWorldToViewProperties(v, x, y, z)
        ' The radian angles are converted to degrees and rounded to 6 decimals, so floating noise
        ' does not break equality. For example, π/2 gives 90.0.
        Return {x, y, z}.Select(Function(a) Math.Round(a * 180 / Math.PI, 6)).ToArray()
    End Function

    <Fact>
    Public Sub VuesDuModele()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim f = Programme.Form
                   DessineTourAlu(f)
                   Dim doc = f.CurrentDocument.myDoc
                   f.tabcontrol2.SelectTab("tabStructure")
                   Assert.True(f.ModèleToolStripMenuItem.Enabled)
                   Assert.Equal({300.0, 20.0, 356.0}, Angles(doc.World2ViewMatrix))
                   f.FaceToolStripMenuItem.PerformClick()
                   Assert.Equal({270.0, 0.0, 0.0}, Angles(doc.World2ViewMatrix))
                   ' Numpad − tourne de 10° à droite, Ctrl+↑ lève de 5°.
                   Touche(f, Keys.Subtract)
                   Touche(f, Keys.Control Or Keys.Up)
                   ' Starting from the front view (270, 0, 0), numpad minus gives 260 and Ctrl+Up
                   ' gives 5.
                   Assert.Equal({260.0, 5.0, 0.0}, Angles(doc.World2ViewMatrix))
                   f.DessusToolStripMenuItem.PerformClick()
                   Assert.Equal({0.0, 90.0, 0.0}, Angles(doc.World2ViewMatrix))
                   f.CôtéToolStripMenuItem.PerformClick()
                   Assert.Equal({180.0, 0.0, 0.0}, Angles(doc.World2ViewMatrix))
                   f.DInitialeToolStripMenuItem.PerformClick()
                   Assert.Equal({300.0, 20.0, 356.0}, Angles(doc.World2ViewMatrix))
                   Dim avant = Modele(f.CurrentDocument.myDoc)
                   f.RotationLibreToolStripMenuItem.PerformClick()
                   f.RafraichirToolStripMenuItem.PerformClick()
                   ' Free rotation and refresh change only the view, never the model's figures.
                   Assert.Equal(avant, Modele(f.CurrentDocument.myDoc))
               End Sub)
    End Sub

End Class
