''' <summary>
''' Tours escaliers : Ref. Devis ▸ "Tour escalier à volées alu" / "… limons", l'onglet rempli des
''' réglages par défaut, "Modéliser", le décompte, et le clic droit dans la vue 3D.
''' </summary>
Public Class ToursTests

    ''' <summary>Fichier ▸ Nouveau puis le bouton de Ref. Devis (en gardant chantier et client).</summary>
    Private Shared Sub NouveauDevis(pBouton As Button)
        Dim f = Programme.Form
        Ui.Repondre("Yes", "Yes")
        f.NouveauToolStripMenuItem1.PerformClick()
        ' "Abandonner le devis en cours ?" quand une tour de ce type existe déjà.
        Ui.Repondre("OK")
        pBouton.PerformClick()
        Ui.Repondre()
    End Sub

    Private Shared Sub ModeliseTourAlu(pType As Integer, pLargeur As Integer, pHauteur As String)
        Dim f = Programme.Form
        NouveauDevis(f.btnTourAlu)
        f.cbConfigTourEsca.SelectedIndex = pType
        f.CbLargeurEsca.SelectedIndex = pLargeur
        f.TxtHauteuresca.Text = pHauteur
        f.btnModeliserTESCALU.PerformClick()
    End Sub

    Private Shared Sub ModeliseTourLimon(pPalier As Integer, pVolee As Integer, pHauteur As String)
        Dim f = Programme.Form
        NouveauDevis(f.btnTourLimon)
        f.CbConfigTourLimon.SelectedIndex = 0
        f.CbLPalierLimon.SelectedIndex = pPalier
        f.CbLVoleeLimon.SelectedIndex = pVolee
        f.TxtHauteurLimon.Text = pHauteur
        f.btnComposeTLIMON.PerformClick()
    End Sub

    ''' <summary>Le décompte affiché : quantité par référence.</summary>
    Private Shared Function Decompte() As Dictionary(Of String, Integer)
        Return Programme.Form.MultiDECDataSet.Decompte.Cast(Of MultiDECDataSet.DecompteRow)().ToDictionary(Function(r) r.Référence, Function(r) r.Quantite)
    End Function

    Private Shared Function Pieces() As IEnumerable(Of VectorDraw.Professional.vdFigures.vdInsert)
        Return Programme.Form.CurrentDocument.myDoc.Model.Entities.OfType(Of VectorDraw.Professional.vdFigures.vdInsert)()
    End Function

    ''' <summary>
    ''' Clic droit sur une pièce de la vue 3D : le contrôle la met dans sa sélection puis ouvre son
    ''' menu ; on choisit l'entrée, puis "Refaire le décompte".
    ''' </summary>
    Private Shared Sub ClicDroit(pPiece As VectorDraw.Professional.vdFigures.vdInsert, pEntree As String)
        Dim f = Programme.Form
        Dim vue = f.CurrentDocument.myControl
        f.CurrentDocument.myDoc.GetGripSelection().AddItem(pPiece)
        Dim menu = vue.ContextMenuStrip
        menu.Show(vue, New Drawing.Point(20, 20))
        Dim entree = menu.Items.Cast(Of ToolStripItem)().First(Function(i) i.Text = pEntree)
        entree.PerformClick()
        menu.Close()
        f.tabcontrol2.SelectTab("TabDecompte")
        f.btnDecompte.PerformClick()
    End Sub

    <Fact>
    Public Sub TourAluClassiqueDessineeEtComptee()
        Programme.Demarrer()
        Ui.Run(Sub()
                   ModeliseTourAlu(0, 0, "5")
                   Assert.Empty(Ui.Messages)
                   Dim q = Decompte()
                   ' Quatre poteaux de 6 m : embase et trois poteaux de 2 m.
                   Assert.Equal(4, q("HMEMB"))
                   Assert.Equal(12, q("HMPOT20"))
                   ' Hauteur impaire : volée de 1 m au départ avec son palier, puis deux volées de 2 m.
                   Assert.Equal(1, q("HMESCALU17510058D"))
                   Assert.Equal(2, q("HMESCALU25020058D"))
                   Assert.Equal(1, q("HMTIP150"))
                   Assert.Equal(2, q("HMPLA150298CL6"))
                   Assert.False(q.ContainsKey("HMMONTGCE"))
                   ' Départ en poteaux de 3m : un poteau de 3 m sur l'embase, puis 2 m et 1 m.
                   Dim f = Programme.Form
                   f.tabcontrol2.SelectTab("tabTourEscalier")
                   f.chk3mTESCAL.Checked = True
                   f.btnModeliserTESCALU.PerformClick()
                   f.chk3mTESCAL.Checked = False
                   q = Decompte()
                   Assert.Equal(4, q("HMPOT30"))
                   Assert.Equal(4, q("HMPOT20"))
                   Assert.Equal(4, q("HMPOT10"))
               End Sub)
    End Sub

    <Fact>
    Public Sub TourAluAlterneeDessineeEtComptee()
        Programme.Demarrer()
        Ui.Run(Sub()
                   ModeliseTourAlu(1, 1, "7")
                   Assert.Empty(Ui.Messages)
                   Dim q = Decompte()
                   Assert.Equal(4, q("HMEMB"))
                   Assert.Equal(16, q("HMPOT20"))
                   ' Volées de 1 m et 2 m alternées, chaque volée de 1 m avec son palier.
                   Assert.Equal(3, q("HMESCALU17510088D"))
                   Assert.Equal(2, q("HMESCALU25020088D"))
                   Assert.Equal(3, q("HMTIP200"))
                   ' Porte du dernier palier : montant, plinthe d'angle, deux traverses de 0m75.
                   Assert.Equal(1, q("HMPLIM075AX"))
                   Assert.Equal(2, q("HMTRA075"))
                   Assert.Equal(2, q("HMMONTGCE"))
               End Sub)
    End Sub

    <Fact>
    Public Sub TourAlterneeRefuseUneHauteurImpossible()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim f = Programme.Form
                   NouveauDevis(f.btnTourAlu)
                   f.cbConfigTourEsca.SelectedIndex = 1
                   f.CbLargeurEsca.SelectedIndex = 0
                   f.TxtHauteuresca.Text = "8"
                   Ui.Repondre("OK")
                   f.btnModeliserTESCALU.PerformClick()
                   Assert.Equal({"Votre hauteur de tour est incohérente pour le type choisi."}, Ui.Messages)
                   Assert.Empty(Pieces())
                   ' En quittant la case, la hauteur est refusée et effacée.
                   f.TxtHauteuresca.Focus()
                   Ui.Repondre("OK")
                   f.CbLargeurEsca.Focus()
                   Assert.Equal({"Sur une tour avec étages de 1m et 2m altérnés, vous ne pouvez pas obtenir la hauteur 8 ! "}, Ui.Messages)
                   Assert.Equal("", f.TxtHauteuresca.Text)
                   ' Une hauteur négative passe la case, puis « Modéliser » la dit incohérente, comme une hauteur nulle.
                   f.TxtHauteuresca.Focus()
                   f.TxtHauteuresca.Text = "-5"
                   Ui.Repondre("OK")
                   f.CbLargeurEsca.Focus()
                   f.btnModeliserTESCALU.PerformClick()
                   Assert.Equal({"Votre hauteur de tour est incohérente."}, Ui.Messages)
                   Assert.Empty(Pieces())
                   f.TxtHauteuresca.Text = "0"
                   Ui.Repondre("OK")
                   f.btnModeliserTESCALU.PerformClick()
                   Assert.Equal({"Votre hauteur de tour est incohérente."}, Ui.Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub OuvrirUnPalierDeTourAlu()
        Programme.Demarrer()
        Ui.Run(Sub()
                   ModeliseTourAlu(0, 0, "5")
                   Dim avant = Decompte()
                   ' Face gauche du dernier palier (niveau 3).
                   ClicDroit(Pieces().First(Function(i) i.Label = "NIVEAU003_FACE3"), "Ouvrir / Fermer")
                   Dim q = Decompte()
                   Assert.Equal(avant("HMPLIM150AX") - 1, q("HMPLIM150AX"))
                   Assert.Equal(avant("HMLIS150") - 2, q("HMLIS150"))
                   Assert.Equal(1, q("HMMONTGCE"))
                   Assert.Equal(1, q("HMPLIM070AX"))
                   Assert.Equal(2, q("HMTRA070"))
               End Sub)
    End Sub

    <Fact>
    Public Sub TourLimonDessineeEtComptee()
        Programme.Demarrer()
        Ui.Run(Sub()
                   ' Paliers de 1m50, volées de 0m70, dernier palier à 5 m.
                   ModeliseTourLimon(2, 0, "5")
                   Assert.Empty(Ui.Messages)
                   Dim q = Decompte()
                   Assert.Equal(12, q("HMEMB"))
                   Assert.Equal(36, q("HMPOT20"))
                   Assert.Equal(2, q("HMESCHA2510LIM"))
                   Assert.Equal(4, q("HMESCHA2520LIM"))
                   Assert.Equal(8, q("HMPLIM150AX"))
                   ' Chaque palier : deux rangées de cinq plateaux de 0m30 (1m50 moins quatre fois 0m30
                   ' laisse 0,2999…) ; le seul plateau de 0m20 est celui du demi-palier de la volée de 1 m.
                   Assert.Equal(68, q("HMPLA070298CL6"))
                   Assert.Equal(1, q("HMPLA0702CL6"))
                   ' Les diagonales des grands côtés sont à 0m05 à l'extérieur de leur face : y = -1,45 et 0,05.
                   Dim grandsCotes = Pieces().Where(Function(i) i.Label = "DIAGO" AndAlso i.ExtrusionVector.x = 0)
                   Assert.Equal({-1.45, 0.05}, grandsCotes.Select(Function(i) Math.Round(i.InsertionPoint.y, 6)).Distinct().OrderBy(Function(y) y))
               End Sub)
    End Sub

    <Fact>
    Public Sub TourLimonMaille075PrendLesPlateauxNF()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim f = Programme.Form
                   NouveauDevis(f.btnTourLimon)
                   ' Le départ en escalier 2m ne se choisit que sur une tour à étages alternés.
                   f.CbConfigTourLimon.SelectedIndex = 0
                   f.CbConfigTourLimon.SelectedIndex = 1
                   Assert.True(f.ChoixDepart.Visible)
                   ' Une hauteur négative saisie puis quittée laisse le choix affiché.
                   f.TxtHauteurLimon.Focus()
                   f.TxtHauteurLimon.Text = "-5"
                   f.CbLPalierLimon.Focus()
                   Assert.True(f.ChoixDepart.Visible)
                   f.CbConfigTourLimon.SelectedIndex = 0
                   Assert.False(f.ChoixDepart.Visible)
                   ' Plateaux Optissimo choisis après la maille 0m75/1m05 : remis en NF, et la tour est dessinée.
                   f.cbMailleBaseLIMON.SelectedIndex = 1
                   f.cbPlateauxLIMON.SelectedIndex = 1
                   f.CbLPalierLimon.SelectedIndex = 2
                   f.CbLVoleeLimon.SelectedIndex = 0
                   f.TxtHauteurLimon.Text = "5"
                   Ui.Repondre("OK")
                   f.btnComposeTLIMON.PerformClick()
                   Assert.Equal({"En maille de 0m75/1m05 seuls les plateaux NF sont possibles."}, Ui.Messages)
                   Assert.Equal("Standards (NF)", f.cbPlateauxLIMON.Text)
                   ' Paliers de 1m50 sur toute la largeur : quatre plateaux NF de 0m305 et un de 0m20.
                   Dim q = Decompte()
                   Assert.Equal(16, q("HMPLA1503CL6"))
                   Assert.Equal(4, q("HMPLA1502CL6"))
               End Sub)
    End Sub

    <Fact>
    Public Sub OuvrirMoitieUnPalierDeTourLimon()
        Programme.Demarrer()
        Ui.Run(Sub()
                   ' Une tour alu faite entre deux tours limons a pris le menu de la vue 3D.
                   ModeliseTourLimon(2, 0, "5")
                   ModeliseTourAlu(0, 0, "5")
                   ModeliseTourLimon(2, 0, "5")
                   Dim avant = Decompte()
                   ' Lisse à 0m50 au-dessus de la plinthe du palier à 1 m.
                   ClicDroit(Pieces().First(Function(i) i.Block.Name = "HMLIS150" AndAlso i.InsertionPoint.x = 0 AndAlso i.InsertionPoint.y = 0 AndAlso i.InsertionPoint.z = 1.5), "Ouvrir Moitié")
                   Dim q = Decompte()
                   ' La plinthe et les lisses au-dessus sont cachées ; la demi-entrée est fermée à 0m70.
                   Assert.Equal(avant("HMPLIM150AX") - 1, q("HMPLIM150AX"))
                   Assert.Equal(avant("HMLIS150") - 2, q("HMLIS150"))
                   Assert.Equal(1, q("HMMONTGCE"))
                   Assert.Equal(avant("HMPLIM070AX") + 1, q("HMPLIM070AX"))
               End Sub)
    End Sub

End Class
