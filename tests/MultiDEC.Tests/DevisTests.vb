''' <summary>
''' Les devis, par les gestionnaires de la fenêtre : paramètres par défaut, Nouveau, nouveau numéro,
''' Enregistrer, Enregistrer sous, Ouvrir, Quitter, décompte, export CSV, À propos.
''' </summary>
Public Class DevisTests

    ''' <summary>
    ''' Fichier ▸ Nouveau, chantier et client vidés d'abord (donc sans question), sans plan PDF d'un
    ''' devis précédent (Nouveau le garde ; Enregistrer le copierait et demanderait le dessin).
    ''' </summary>
    Private Shared Function Nouveau() As frmParam
        ' Clearing the site and client first means Nouveau asks nothing about keeping them.
        ' Ui.Repondre with no arguments sets an empty answer list before the click.
        Dim f = Programme.Form
        f.txtChantier.Clear()
        f.txtClient.Clear()
        ' An empty LastPDF keeps a later Enregistrer from copying a previous plan and asking for
        ' the drawing path, which would use answers the test never queued.
        f.CurrentDocument.LastPDF = ""
        Ui.Repondre()
        ' Nouveau leaves the same frmParam as Programme.Form, so callers keep using the returned
        ' form after a new quote.
        f.NouveauToolStripMenuItem1.PerformClick()
        Return f
    End Function

    ''' <summary>Bouton « Tour escalier à volées alu » ; l'abandon d'une tour déjà créée est accepté.</summary>
    Private Shared Sub TourAlu(f As frmParam)
        ' When a tower already exists, the button asks whether to abandon it and "OK" accepts. For
        ' a first tower no answer is queued.
        Ui.Repondre(If(f.CurrentTescalu Is Nothing, New Object() {}, New Object() {"OK"}))
        f.btnTourAlu.PerformClick()
    End Sub

    ''' <summary>Une tour alu classique de 5 m, « Modéliser » (qui fait le décompte), onglet du décompte.</summary>
    Private Shared Sub Tour(f As frmParam)
        TourAlu(f)
        ' Index 0 picks the first configuration and width. With height 5 the modelled tower counts
        ' 12 HMPOT20 posts, which the décompte and CSV tests below rely on.
        f.cbConfigTourEsca.SelectedIndex = 0
        f.CbLargeurEsca.SelectedIndex = 0
        f.TxtHauteuresca.Text = "5"
        f.btnModeliserTESCALU.PerformClick()
        ' The décompte tab is selected so its grid is the one shown, as a user would see it after
        ' modelling.
        f.tabcontrol2.SelectTab("tabDecompte")
    End Sub

    ''' <summary>Bouton « Façade » ; l'abandon d'une façade déjà créée est accepté.</summary>
    Private Shared Sub Facade(f As frmParam)
        Ui.Repondre(If(f.CurrentFacade Is Nothing, New Object() {}, New Object() {"OK"}))
        f.btnFacade.PerformClick()
    End Sub

    ''' <summary>
    ''' Setting Text alone raises no Validated event. Calling the control's OnValidated through
    ''' Ui.Appelle runs the handlers that take the value, as leaving the field would.
    ''' </summary>
    Private Shared Sub Saisit(pChamp As Control, pTexte As String)
        pChamp.Text = pTexte
        Ui.Appelle(pChamp, "OnValidated", EventArgs.Empty)
    End Sub

    ''' <summary>Outils ▸ Paramètres par défaut : le dossier des devis, puis OK.</summary>
    Private Shared Function DossierDevis(f As frmParam) As String
        ' A fixed folder under the temp path, so saved quotes land where the tests then read them.
        Dim dossier = IO.Path.Combine(IO.Path.GetTempPath(), "Devis")
        f.ParamètresParDéfautToolStripMenuItem.PerformClick()
        ' The settings form is taken from My.Forms after the click, so the fields are set on the
        ' instance the menu showed.
        Dim d = Global.MultiDEC.My.MyProject.Forms.FrmDefaut
        d.txtDevisFolder.Text = dossier
        d.btnOK.PerformClick()
        Return dossier
    End Function

    ''' <summary>
    ''' Single throws unless exactly one row carries the reference, so a missing or doubled line
    ''' fails the test there.
    ''' </summary>
    Private Shared Function Ligne(f As frmParam, pReference As String) As DataGridViewRow
        Return f.GridDecompte.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("Référence").Value) = pReference)
    End Function

    ''' <summary>Le décompte affiché, « référence quantité » par ligne.</summary>
    Private Shared Function Lignes(f As frmParam) As String()
        ' The grid's new row is skipped, so the array lists only real lines, e.g. "HMPOT20 12" for
        ' the 5 m tower.
        Return f.GridDecompte.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) $"{r.Cells("Référence").Value} {r.Cells("Quantité").Value}").ToArray()
    End Function

    ''' <summary>La ligne qui suit l'ouverture du contrôle pNom dans parametres.mdc du devis.</summary>
    Private Shared Function Sauve(pFichier As String, pNom As String) As String
        ' The saved .mdc is a zip archive. Its parametres.mdc entry is extracted to memory and
        ' read as UTF-8 text, split on either line ending.
        Using zip = Ionic.Zip.ZipFile.Read(pFichier), flux As New IO.MemoryStream
            zip("parametres.mdc").Extract(flux)
            Dim l = Text.Encoding.UTF8.GetString(flux.ToArray()).Split({vbCrLf, vbLf}, StringSplitOptions.None).ToList()
            ' A line ending in "|name:" plus the control name plus ">" opens that control, and the
            ' next line holds its saved value, such as "<text:6>". With no match FindIndex gives
            ' -1, so the first line is returned.
            Return l(l.FindIndex(Function(x) x.EndsWith("|name:" & pNom & ">")) + 1)
        End Using
    End Function

    ''' <summary>
    ''' Tab names, not texts, so the checks do not depend on displayed captions.
    ''' </summary>
    Private Shared Function Onglets(f As frmParam) As String()
        Return f.tabcontrol2.TabPages.Cast(Of TabPage).Select(Function(t) t.Name).ToArray()
    End Function

#Region "Paramètres par défaut"

    <Fact>
    Public Sub ParametresParDefautReprisParUneNouvelleStructure()
        ' Default settings outlast a single test, so this one restores them in Finally.
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim f = Nouveau()
                   f.ParamètresParDéfautToolStripMenuItem.PerformClick()
                   Dim d = Global.MultiDEC.My.MyProject.Forms.FrmDefaut
                   ' The current indexes are kept so the Finally block can put them back, even
                   ' when an assertion fails.
                   Dim modele = d.cbModele.SelectedIndex, longueur = d.cbLongueur.SelectedIndex
                   Try
                       d.cbModele.SelectedIndex = d.cbModele.Items.IndexOf("Multi-RETO (1/4 de tour)")
                       d.cbLongueur.SelectedIndex = d.cbLongueur.Items.IndexOf("2m00")
                       d.btnOK.PerformClick()
                       ' OK must close the settings form before the façade is created.
                       Assert.False(d.Visible)
                       ' A façade made after OK takes the new model and the new preferred bay
                       ' length. myDefault keeps the model too.
                       Facade(f)
                       Assert.Equal("Multi-RETO (1/4 de tour)", f.CurrentFacade.cbModeleHM.Text)
                       Assert.Equal("2m00", f.CurrentFacade.S1.cbLongueurMaillePref.Text)
                       Assert.Equal("Multi-RETO (1/4 de tour)", f.myDefault.cbModele.Text)
                   Finally
                       ' The menu is clicked again and the form read again from My.Forms, since OK
                       ' closed the earlier one.
                       f.ParamètresParDéfautToolStripMenuItem.PerformClick()
                       d = Global.MultiDEC.My.MyProject.Forms.FrmDefaut
                       d.cbModele.SelectedIndex = modele
                       d.cbLongueur.SelectedIndex = longueur
                       d.btnOK.PerformClick()
                   End Try
               End Sub)
    End Sub

#End Region

#Region "Nouveau, numéro, enregistrer, ouvrir, quitter"

    <Fact>
    Public Sub NouveauDevis()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim f = Nouveau()
                   TourAlu(f)
                   f.txtRefDecompte.Text = "ANCIEN"
                   f.txtChantier.Text = "Chantier A"
                   f.txtClient.Text = "Client B"
                   ' Answers are used in order: "No" to keeping the site, "Yes" to keeping the
                   ' client. The asserted messages list both questions in that order.
                   Ui.Repondre("No", "Yes")
                   f.NouveauToolStripMenuItem1.PerformClick()
                   Assert.Equal({"Garder le nom du chantier ?", "Garder le nom du client ?"}, Ui.Messages)
                   Assert.Equal("", f.txtChantier.Text)
                   Assert.Equal("Client B", f.txtClient.Text)
                   ' Nouveau gives a fresh reference, replacing the typed "ANCIEN".
                   Assert.NotEqual("ANCIEN", f.txtRefDecompte.Text)
                   Assert.Equal({"TabRefDevis"}, Onglets(f))
                   ' After a tower quote is opened only the alu tower button stays enabled (see
                   ' OuvrirPuisModeliser). Nouveau must turn all four back on.
                   Assert.True(f.btnFacade.Enabled And f.btnTourLimon.Enabled And f.btnTourAlu.Enabled And f.btnSafeAccess.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub NouveauNumero()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim f = Nouveau()
                   f.txtRefDecompte.Text = "ABC"
                   ' The automatic number is the time to the minute. Reading the clock before and
                   ' after the click accepts a minute boundary crossed between the two readings.
                   Dim avant = Now.ToString("yyyyMMddHHmm")
                   f.btnNumAuto.PerformClick()
                   Assert.Contains(f.txtRefDecompte.Text, {avant, Now.ToString("yyyyMMddHHmm")})
                   ' The number is also stored on the document, not only shown.
                   Assert.Equal(f.txtRefDecompte.Text, f.CurrentDocument.NumEtude)
               End Sub)
    End Sub

    <Fact>
    Public Sub EnregistrerDemandeLaReferencePuisReecrit()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim f = Nouveau()
                   Dim dossier = DossierDevis(f)
                   TourAlu(f)
                   f.TxtHauteuresca.Text = "6"
                   f.txtClient.Text = "Dupont"
                   ' Enregistrer on a quote never saved asks for a reference ("R10"), then the
                   ' confirmation is answered "OK". The quote goes into a folder and file both
                   ' named reference-client.
                   Ui.Repondre("R10", "OK")
                   f.EnregistrerToolStripMenuItem1.PerformClick()
                   Assert.Equal({"Données sauvegardées"}, Ui.Messages)
                   Dim fichier = IO.Path.Combine(dossier, "R10-Dupont", "R10-Dupont.mdc")
                   ' The height typed before saving is read back from the archive.
                   Assert.Equal("<text:6>", Sauve(fichier, "TxtHauteuresca"))
                   ' Le plan PDF exporté (chemin laissé par l'export) est copié, puis le dessin enregistré.
                   Dim pdf = IO.Path.Combine(IO.Path.GetTempPath(), "plan.pdf")
                   IO.File.WriteAllText(pdf, "%PDF")
                   f.CurrentDocument.LastPDF = pdf
                   Try
                       f.TxtHauteuresca.Text = "9"
                       ' With a plan PDF present, the save also asks for the drawing path,
                       ' answered with the .dwg beside the quote. The PDF is copied as the quote's
                       ' .pdf.
                       Ui.Repondre(IO.Path.ChangeExtension(fichier, ".dwg"), "OK")
                       f.EnregistrerToolStripMenuItem1.PerformClick()
                   Finally
                       ' Cleared in Finally so a failing save does not leave the plan path on the
                       ' form for the rest of the test.
                       f.CurrentDocument.LastPDF = ""
                   End Try
                   Assert.Equal({"Données sauvegardées"}, Ui.Messages)
                   Assert.Equal("<text:9>", Sauve(fichier, "TxtHauteuresca"))
                   ' The copy keeps the bytes written above, so "%PDF" reads back unchanged.
                   Assert.Equal("%PDF", IO.File.ReadAllText(IO.Path.ChangeExtension(fichier, ".pdf")))
                   Assert.True(IO.File.Exists(IO.Path.ChangeExtension(fichier, ".dwg")))
               End Sub)
    End Sub

    <Fact>
    Public Sub EnregistrerSous()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim f = Nouveau()
                   Dim dossier = DossierDevis(f)
                   TourAlu(f)
                   ' An empty reference abandons the save: a message says so and no file name is
                   ' set.
                   Ui.Repondre("", "OK")
                   f.EnregistrersousToolStripMenuItem1.PerformClick()
                   Assert.Equal({"Enregistrement abandonné"}, Ui.Messages)
                   Assert.Equal("", f.FileName)
                   Ui.Repondre("R11", "OK")
                   f.EnregistrersousToolStripMenuItem1.PerformClick()
                   Assert.Equal({"Données sauvegardées"}, Ui.Messages)
                   Assert.Equal("R11", f.txtRefDecompte.Text)
                   ' Without a client, folder and file are named by the reference alone.
                   Assert.True(IO.File.Exists(IO.Path.Combine(dossier, "R11", "R11.mdc")))
               End Sub)
    End Sub

    <Fact>
    Public Sub OuvrirUnDevisDeTour()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim f = Nouveau()
                   Dim dossier = DossierDevis(f)
                   Tour(f)
                   f.txtChantier.Text = "Gare"
                   ' The designation is edited by hand, so reopening must restore the saved text
                   ' rather than the price list one.
                   Ligne(f, "HMPOT20").Cells("Désignation").Value = "Poteau 2m00 : lot 1/2"
                   ' Décompte lines and model entity count are taken before saving, to compare
                   ' after reopening.
                   Dim decompte = Lignes(f), entites = f.CurrentDocument.myDoc.Model.Entities.Count
                   Dim totaux = {f.txtPoidsTotal.Text, f.txtMontantTotal.Text}
                   Ui.Repondre("R12", "OK")
                   f.EnregistrersousToolStripMenuItem1.PerformClick()
                   ' Le décompte modifié (ses totaux refaits), puis un autre devis de tour, vide, avant
                   ' d'ouvrir celui-ci.
                   Ligne(f, "HMPOT20").Cells("Quantité").Value = 5
                   ' Nouveau and then an empty tower, so opening must replace existing state and
                   ' not only fill a blank form.
                   Nouveau()
                   TourAlu(f)
                   f.TxtHauteuresca.Clear()
                   Dim fichier = IO.Path.Combine(dossier, "R12", "R12.mdc")
                   ' Only the file path is queued, for the open dialog. Opening asks nothing more,
                   ' so no message is shown.
                   Ui.Repondre(fichier)
                   f.OuvrirToolStripMenuItem1.PerformClick()
                   Assert.Empty(Ui.Messages)
                   Assert.Equal("R12", f.txtRefDecompte.Text)
                   Assert.Equal("Gare", f.txtChantier.Text)
                   ' Height 5 comes back from the file, replacing the cleared field.
                   Assert.Equal("5", f.TxtHauteuresca.Text)
                   Assert.Contains("tabTourEscalier", Onglets(f))
                   ' Lines come back in the same order with the quantities saved, before the edit
                   ' to 5.
                   Assert.Equal(decompte, Lignes(f))
                   Assert.Equal("Poteau 2m00 : lot 1/2", Ligne(f, "HMPOT20").Cells("Désignation").Value)
                   Assert.Equal(entites, f.CurrentDocument.myDoc.Model.Entities.Count)
                   ' Les totaux, non enregistrés, sont refaits pour le décompte ouvert.
                   Assert.Equal(totaux, {f.txtPoidsTotal.Text, f.txtMontantTotal.Text})
                   ' Le prix relu est le texte enregistré ("20.50€"), lu dans la culture française.
                   With Ligne(f, "HMPOT20")
                       .Cells("Quantité").Value = 13
                       ' 13 posts at 20.50 give 266.5. This holds only if "20.50€" was parsed with
                       ' a comma-free French reading that keeps the decimals.
                       Assert.Equal(266.5, .Cells("Montant").Value)
                   End With
                   ' Enregistrer réécrit le fichier ouvert (chemin du dialogue, séparé par "/").
                   f.TxtHauteuresca.Text = "9"
                   ' Only the confirmation is queued: the opened file gives the path, so no
                   ' reference is asked.
                   Ui.Repondre("OK")
                   f.EnregistrerToolStripMenuItem1.PerformClick()
                   Assert.Equal({"Données sauvegardées"}, Ui.Messages)
                   Assert.Equal("<text:9>", Sauve(fichier, "TxtHauteuresca"))
               End Sub)
    End Sub

    <Fact>
    Public Sub OuvrirUnDevisDeFacade()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim f = Nouveau()
                   Dim dossier = DossierDevis(f)
                   Facade(f)
                   Dim s1 = f.CurrentFacade.S1
                   ' Length 12 and floor height 7 are validated as if typed, then Dessine builds
                   ' the façade and its décompte.
                   Saisit(s1.txtLongTotale, "12")
                   Saisit(s1.txtHautPlancher, "7")
                   f.CurrentFacade.btnDessine.PerformClick()
                   ' Bay and level row counts follow from length and height. Comparing them after
                   ' reopening checks that both grids are rebuilt.
                   Dim mailles = s1.GridLongMailles.Rows.Count, niveaux = s1.GridPlanchers.Rows.Count
                   Dim decompte = Lignes(f), entites = f.CurrentDocument.myDoc.Model.Entities.Count
                   Ui.Repondre("R13", "OK")
                   f.EnregistrersousToolStripMenuItem1.PerformClick()
                   Assert.Equal({"Données sauvegardées"}, Ui.Messages)
                   ' Une autre façade, vide, avant d'ouvrir celle-ci.
                   Nouveau()
                   ' A new empty façade exists when the quote is opened, so the saved one must
                   ' replace it.
                   Facade(f)
                   Ui.Repondre(IO.Path.Combine(dossier, "R13", "R13.mdc"))
                   f.OuvrirToolStripMenuItem1.PerformClick()
                   Assert.Empty(Ui.Messages)
                   ' S1 is read again after opening, so the checks see the section the façade
                   ' holds now.
                   s1 = f.CurrentFacade.S1
                   Assert.Equal("R13", f.txtRefDecompte.Text)
                   Assert.Equal("12", s1.txtLongTotale.Text)
                   Assert.Equal(mailles, s1.GridLongMailles.Rows.Count)
                   Assert.Equal(niveaux, s1.GridPlanchers.Rows.Count)
                   Assert.Contains("TabFacade2020", Onglets(f))
                   Assert.Equal(decompte, Lignes(f))
                   Assert.Equal(entites, f.CurrentDocument.myDoc.Model.Entities.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub OuvrirUnDevisDeTourDansUnProgrammeNeuf()
        Programme.Demarrer()
        ' Filled inside Ui.Run and used after it returns, when the child process is started.
        Dim fichier As String = Nothing, vus As String() = Nothing
        Ui.Run(Sub()
                   Dim f = Nouveau()
                   Dim dossier = DossierDevis(f)
                   TourAlu(f)
                   ' Index 1 for platforms and base bay differs from the first picks, so the child
                   ' shows whether opening restores them.
                   f.cbPlateauxTESCAL.SelectedIndex = 1
                   f.cbMailleBaseTESCAL.SelectedIndex = 1
                   f.cbConfigTourEsca.SelectedIndex = 0
                   f.CbLargeurEsca.SelectedIndex = 0
                   f.TxtHauteuresca.Text = "6"
                   f.btnModeliserTESCALU.PerformClick()
                   Ui.Repondre("R14", "OK")
                   f.EnregistrersousToolStripMenuItem1.PerformClick()
                   fichier = IO.Path.Combine(dossier, "R14", "R14.mdc")
                   ' What the child must report: the three tower choices, the four button states
                   ' after opening (only the alu tower enabled), then the décompte lines.
                   vus = {f.CbModèleTESCAL.Text, f.cbPlateauxTESCAL.Text, f.cbMailleBaseTESCAL.Text, "False False True False"}.Concat(Lignes(f)).ToArray()
               End Sub)
        ' A new folder per run keeps this child apart from other tests' children.
        Dim d = IO.Path.Combine(IO.Path.GetTempPath(), "enfant" & Guid.NewGuid().ToString("N"))
        ' The child runs OuvrirPuisModeliser in a program started afresh, with the saved file as
        ' argument. What it reports must equal what this process saw.
        Assert.Equal(vus, ProcessusEnfant.Demarrer(d, "test:OuvrirPuisModeliser", fichier))
    End Sub

    ''' <summary>Dans le programme neuf d'un processus enfant : Ouvrir le devis donné en réponse, puis
    ''' « Modéliser » ; les choix de la tour, les boutons actifs et le décompte sont vus.</summary>
    Public Shared Sub OuvrirPuisModeliser()
        Dim f = Programme.Form
        ' In the child no Nouveau runs first: the quote opens into the form as startup left it.
        f.OuvrirToolStripMenuItem1.PerformClick()
        Ui.Messages.AddRange({f.CbModèleTESCAL.Text, f.cbPlateauxTESCAL.Text, f.cbMailleBaseTESCAL.Text, $"{f.btnFacade.Enabled} {f.btnTourLimon.Enabled} {f.btnTourAlu.Enabled} {f.btnSafeAccess.Enabled}"})
        ' Modéliser is pressed on the tower tab to rebuild the model from the choices read back,
        ' so the décompte comes from the opened settings.
        f.tabcontrol2.SelectTab("TabTourEscalier")
        f.btnModeliserTESCALU.PerformClick()
        Ui.Messages.AddRange(Lignes(f))
    End Sub

    <Fact>
    Public Sub QuitterFinitLeProgramme()
        Dim d = IO.Path.Combine(IO.Path.GetTempPath(), "enfant" & Guid.NewGuid().ToString("N"))
        ' Quitting through the menu in a child process must end it with no message shown.
        Assert.Empty(ProcessusEnfant.Demarrer(d, "menu:QuitterToolStripMenuItem1"))
    End Sub

#End Region

#Region "Décompte"

    <Fact>
    Public Sub RefaireLeDecompte()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim f = Nouveau()
                   Tour(f)
                   ' Une pièce masquée dans le modèle (comme « Supprimer élément ») sort du décompte refait.
                   f.CurrentDocument.myDoc.Model.Entities.OfType(Of VectorDraw.Professional.vdFigures.vdInsert).First(Function(i) i.Block.Name = "HMPOT20").visibility = VectorDraw.Professional.vdPrimaries.vdFigure.VisibilityEnum.Invisible
                   f.btnDecompte.PerformClick()
                   With Ligne(f, "HMPOT20")
                       ' 12 posts less the hidden one give 11: 11 × 20.5 = 225.5 and 11 × 9.5 =
                       ' 104.5.
                       Assert.Equal(11, .Cells("Quantité").Value)
                       Assert.Equal("Poteau 2m00", .Cells("Désignation").Value)
                       Assert.Equal(225.5, .Cells("Montant").Value)
                       Assert.Equal(104.5, .Cells("PoidsT").Value)
                   End With
               End Sub)
    End Sub

    <Fact>
    Public Sub DecompteEditeALaMain()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim f = Nouveau()
                   Tour(f)
                   ' Total weight before the edit, to check the totals are recomputed.
                   Dim total = Double.Parse(f.txtPoidsTotal.Text)
                   With Ligne(f, "HMPOT20")
                       ' 5 × 20.5 = 102.5, and the weight drops by 7 posts, 7 × 9.5 = 66.5.
                       .Cells("Quantité").Value = 5
                       Assert.Equal(102.5, .Cells("Montant").Value)
                       Assert.Equal((total - 7 * 9.5).ToString("0.00"), f.txtPoidsTotal.Text)
                       ' A new reference refills designation, price and weight from the price
                       ' list. With quantity 5 kept, HMCLE gives 20.0 and 7.5, i.e. 4 and 1.5 per
                       ' unit.
                       .Cells("Référence").Value = "HMCLE"
                       Assert.Equal("Clé", .Cells("Désignation").Value)
                       Assert.Equal(20.0, .Cells("Montant").Value)
                       Assert.Equal(7.5, .Cells("PoidsT").Value)
                   End With
                   ' The weight of all 12 posts is gone and the key's 7.5 is added.
                   Assert.Equal((total - 12 * 9.5 + 7.5).ToString("0.00"), f.txtPoidsTotal.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub ChoisirUneReferenceDansLaNouvelleLigne()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim f = Nouveau()
                   Tour(f)
                   Dim g = f.GridDecompte, total = Double.Parse(f.txtPoidsTotal.Text)
                   ' Clic dans la nouvelle ligne, choix dans la liste, puis clic sur une autre ligne.
                   g.CurrentCell = g.Rows(g.NewRowIndex).Cells("Référence")
                   g.BeginEdit(False)
                   ' The editing control is the reference list. Setting SelectedValue is a choice
                   ' from the list.
                   CType(g.EditingControl, ComboBox).SelectedValue = "HMTUBAMA"
                   ' Moving to another row commits the new one. DoEvents lets the queued grid
                   ' events run before the checks.
                   g.CurrentCell = g.Rows(0).Cells("Quantité")
                   Application.DoEvents()
                   With Ligne(f, "HMTUBAMA")
                       Assert.Equal("Tube amarrage", .Cells("Désignation").Value)
                       Assert.Equal(12.5, .Cells("PrixU").Value)
                       .Cells("Quantité").Value = 2
                       ' 2 tubes at 4 each give 8, added to the total weight below.
                       Assert.Equal(8.0, .Cells("PoidsT").Value)
                   End With
                   Assert.Equal((total + 8).ToString("0.00"), f.txtPoidsTotal.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub ColonneDesReferencesClient()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim f = Nouveau()
                   Tour(f)
                   ' Unchecked first, so the test sees the column turned back on when a reference
                   ' with a client reference is chosen.
                   f.chkRefClient.Checked = False
                   Assert.False(f.GridDecompte.Columns("RefClient").Visible)
                   With Ligne(f, "HMPOT20")
                       .Cells("Référence").Value = "HMCLE"
                       ' Choosing HMCLE fills its client reference and shows the column, checking
                       ' the box.
                       Assert.Equal("CL-CLE", .Cells("RefClient").Value)
                   End With
                   Assert.True(f.chkRefClient.Checked)
                   Assert.True(f.GridDecompte.Columns("RefClient").Visible)
                   ' Unchecking again still hides the column, so the automatic turn-on does not
                   ' lock it.
                   f.chkRefClient.Checked = False
                   Assert.False(f.GridDecompte.Columns("RefClient").Visible)
               End Sub)
    End Sub

#End Region

#Region "Export CSV, À propos"

    <Fact>
    Public Sub ExporterCsvColonnesChoisiesEtOrdonnees()
        Programme.Demarrer()
        Dim dossier = IO.Path.Combine(IO.Path.GetTempPath(), "csv")
        Dim fichier = IO.Path.Combine(dossier, "decompte.csv")
        Dim ini = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "MultiDEC", "paramcsv.ini")
        IO.Directory.CreateDirectory(dossier)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(ini))
        ' The saved CSV settings are deleted, so the dialog starts from no saved choices.
        IO.File.Delete(ini)
        Dim ordre As String() = Nothing
        Ui.Run(Sub()
                   Dim f = Nouveau()
                   Tour(f)
                   ' Runs when the CSV dialog opens: checks two columns and moves Quantité to the
                   ' top with Up. OK is posted with BeginInvoke so it runs inside the dialog's own
                   ' loop. The file path and "OK" answer the next two prompts.
                   Ui.Repondre(New Action(Of Form)(Sub(m)
                                                       Dim c = CType(m, frmSaveCSV)
                                                       c.CheckedListBox1.SetItemChecked(c.CheckedListBox1.Items.IndexOf("Référence"), True)
                                                       c.CheckedListBox1.SetItemChecked(c.CheckedListBox1.Items.IndexOf("Quantité"), True)
                                                       c.CheckedListBox1.SelectedIndex = c.CheckedListBox1.Items.IndexOf("Quantité")
                                                       Do While c.CheckedListBox1.SelectedIndex > 0
                                                           c.btnUP.PerformClick()
                                                       Loop
                                                       c.BeginInvoke(New Action(AddressOf c.btnOK.PerformClick))
                                                   End Sub), fichier, "OK")
                   f.btnExportCSV.PerformClick()
                   Assert.Equal({"Export terminé !"}, Ui.Messages)
                   ' Reopened only to read the checked items, in their saved order. Close leaves
                   ' without exporting.
                   Ui.Repondre(New Action(Of Form)(Sub(m)
                                                       ordre = CType(m, frmSaveCSV).CheckedListBox1.CheckedItems.Cast(Of String).ToArray()
                                                       m.Close()
                                                   End Sub))
                   f.btnExportCSV.PerformClick()
               End Sub)
        Dim csv = IO.File.ReadAllLines(fichier)
        ' Column order follows the list order chosen in the dialog.
        Assert.Equal("Quantité;Référence", csv(0))
        Assert.Contains("12;HMPOT20", csv)
        ' The settings file starts with the checked columns, in order, each marked X.
        Assert.Equal({"Quantité;X", "Référence;X"}, IO.File.ReadAllLines(ini).Take(2))
        Assert.Equal({"Quantité", "Référence"}, ordre)
    End Sub

    <Fact>
    Public Sub ExporterLeTarifEnCsvRetrouveSesColonnes()
        Programme.Demarrer()
        Dim fichier = IO.Path.Combine(IO.Path.GetTempPath(), "csv", "tarif.csv")
        Dim ini = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "MultiDEC", "paramexpdb.ini")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(fichier))
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(ini))
        ' No saved tariff export settings, so the column list starts from the table.
        IO.File.Delete(ini)
        Dim colonnes As String() = Nothing, cochees As String() = Nothing
        Ui.Run(Sub()
                   Dim f = Programme.Form
                   Ui.Repondre(New Action(Of Form)(Sub(m)
                                                       Dim c = CType(m, frmSaveCSV).CheckedListBox1
                                                       c.SetItemChecked(c.Items.IndexOf("Référence"), True)
                                                       c.SetItemChecked(c.Items.IndexOf("Famille"), True)
                                                       c.SelectedIndex = c.Items.IndexOf("Famille")
                                                       Do While c.SelectedIndex > 0
                                                           CType(m, frmSaveCSV).btnUP.PerformClick()
                                                       Loop
                                                       m.BeginInvoke(New Action(AddressOf CType(m, frmSaveCSV).btnOK.PerformClick))
                                                   End Sub), fichier, "OK")
                   ' The tariff is exported from the start form, with no quote needed.
                   f.ExporterToolStripMenuItem1.PerformClick()
                   Assert.Equal({"Export terminé !"}, Ui.Messages)
                   ' Rouvert : chaque colonne de la table une fois, dans l'ordre et avec les coches de l'export.
                   Ui.Repondre(New Action(Of Form)(Sub(m)
                                                       Dim c = CType(m, frmSaveCSV).CheckedListBox1
                                                       colonnes = c.Items.Cast(Of String).ToArray()
                                                       cochees = c.CheckedItems.Cast(Of String).ToArray()
                                                       m.Close()
                                                   End Sub))
                   f.ExporterToolStripMenuItem1.PerformClick()
               End Sub)
        IO.File.Delete(ini) ' les autres exports du tarif partent sans réglages
        Assert.Equal("Famille;Référence", IO.File.ReadAllLines(fichier)(0))
        ' Each table column appears once, the exported ones first in their export order.
        Assert.Equal({"Famille", "Référence", "RefClient", "Désignation", "Poids U", "Classement"}, colonnes)
        Assert.Equal({"Famille", "Référence"}, cochees)
    End Sub

    ''' <summary>
    ''' La branche du domaine « CYRAZO » : par le bouton quand le domaine de la session l'est, sinon
    ''' (sous Mono le domaine est le nom de la machine) en appelant la classe comme le bouton l'appelle.
    ''' </summary>
    <Fact>
    Public Sub ExporterCsvSynoptique()
        Programme.Demarrer()
        Dim nom As String = Nothing, titre As String = Nothing, lignesGrille As Integer
        Ui.Run(Sub()
                   Dim f = Nouveau()
                   Dim dossier = DossierDevis(f)
                   Tour(f)
                   titre = f.CurrentDocument.TitreDocument.Replace(vbCrLf, " ")
                   lignesGrille = Lignes(f).Length
                   ' Files already there are noted, so the new CSV is found as the only addition.
                   Dim avant = If(IO.Directory.Exists(dossier), IO.Directory.GetFiles(dossier), {})
                   Ui.Repondre()
                   If Environment.UserDomainName.ToUpper.StartsWith("CYRAZO") Then
                       f.btnExportCSV.PerformClick()
                   Else
                       ' Built with the grid, the document title and the quote folder, as the
                       ' button passes them.
                       Using ExportCSV As New clExportSynoptic(f.GridDecompte, f.CurrentDocument.TitreDocument, f.myDefault.DevisFolder)
                           ExportCSV.ExportToFileName()
                       End Using
                   End If
                   ' The synoptic export writes its file without a message or a dialog.
                   Assert.Empty(Ui.Messages)
                   nom = IO.Directory.GetFiles(dossier).Except(avant).Single()
               End Sub)
        Dim csv = IO.File.ReadAllLines(nom)
        ' First line: the title with its line breaks turned to spaces. Second line: the header.
        Assert.Equal(titre, csv(0))
        Dim entete = csv(1).Split(";"c)
        ' Columns are found by header name, so their order in the file is not tested.
        Dim poteaux = csv.Skip(2).Select(Function(l) l.Split(";"c)).Single(Function(c) c(Array.IndexOf(entete, "Référence")) = "HMPOT20")
        Assert.Equal("12", poteaux(Array.IndexOf(entete, "Quantité")))
        ' Title and header add two lines to the grid's rows.
        Assert.Equal(lignesGrille + 2, csv.Length)
    End Sub

    <Fact>
    Public Sub APropos()
        Programme.Demarrer()
        Dim textes As String() = Nothing
        Ui.Run(Sub()
                   ' The About box is filled when it opens, so its texts are read then and OK
                   ' closes it.
                   Ui.Repondre(New Action(Of Form)(Sub(m)
                                                       Dim a = CType(m, AboutBox1)
                                                       textes = {a.LabelProductName.Text, a.LabelVersion.Text, a.LabelCopyright.Text}
                                                       a.OKButton.PerformClick()
                                                   End Sub))
                   Programme.Form.ÀproposdeToolStripMenuItem1.PerformClick()
               End Sub)
        ' The expected texts come from the application's assembly attributes and version, not from
        ' fixed strings.
        Dim asm = GetType(frmParam).Assembly
        Assert.Equal({asm.GetCustomAttributes(GetType(Reflection.AssemblyProductAttribute), False).Cast(Of Reflection.AssemblyProductAttribute).Single.Product,
                      "Version " & asm.GetName.Version.ToString,
                      asm.GetCustomAttributes(GetType(Reflection.AssemblyCopyrightAttribute), False).Cast(Of Reflection.AssemblyCopyrightAttribute).Single.Copyright}, textes)
    End Sub

#End Region

End Class
