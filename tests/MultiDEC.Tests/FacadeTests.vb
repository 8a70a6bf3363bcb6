''' <summary>
''' Façade : Réf. Devis ▸ « Façade » pose ucStructureHM sur l'onglet « Façade 2020 », ses sections
''' S1/S2/S3 (ucStructFacade) se composent de leurs saisies, « Dessine » les dessine et remplit le
''' décompte. Les saisies passent par l'événement Validated du champ, comme à la sortie du champ ;
''' celles des niveaux par l'édition de la grille.
''' </summary>
Public Class FacadeTests

    ''' <summary>Fichier ▸ Nouveau puis « Façade » (qui demande d'abandonner la façade précédente).</summary>
    Private Shared Function NouvelleFacade() As ucStructureHM
        Dim f = Programme.Form
        f.txtChantier.Clear()
        f.txtClient.Clear()
        Ui.Repondre()
        f.NouveauToolStripMenuItem1.PerformClick()
        Ui.Repondre(If(f.CurrentFacade Is Nothing, New Object() {}, New Object() {"OK"}))
        f.btnFacade.PerformClick()
        Ui.Repondre()
        Return f.CurrentFacade
    End Function

    ''' <summary>« Dessine », depuis l'onglet « Façade 2020 » que le dessin précédent a quitté.</summary>
    Private Shared Sub Dessine(h As ucStructureHM)
        Programme.Form.tabcontrol2.SelectedTab = Programme.Form.TabFacade2020
        h.btnDessine.PerformClick()
    End Sub

    Private Shared Sub Saisit(pChamp As Control, pTexte As String)
        pChamp.Text = pTexte
        Ui.Appelle(pChamp, "OnValidated", EventArgs.Empty)
    End Sub

    ''' <summary>Longueur totale, hauteur du dernier plancher et largeur d'une section.</summary>
    Private Shared Sub Section(pS As ucStructFacade, pLongueur As String, pHauteur As String)
        Saisit(pS.txtLongTotale, pLongueur)
        Saisit(pS.txtHautPlancher, pHauteur)
        Saisit(pS.cbLargeurMaille, "0m70")
    End Sub

    ''' <summary>Édite la cellule d'un niveau (liste ou case à cocher), puis passe à la cellule « Niveau ».</summary>
    Private Shared Sub Cellule(pS As ucStructFacade, pNiveau As Integer, pColonne As String, pValeur As Object)
        Dim g = pS.GridPlanchers
        g.CurrentCell = g.Rows(pNiveau).Cells(pColonne)
        g.BeginEdit(True)
        If TypeOf g.EditingControl Is ComboBox Then
            CType(g.EditingControl, ComboBox).SelectedItem = pValeur
        Else
            CType(g.CurrentCell, IDataGridViewEditingCell).EditingCellFormattedValue = pValeur
        End If
        g.CurrentCell = g.Rows(pNiveau).Cells("Niveau")
    End Sub

    ''' <summary>Les lignes du décompte affiché : référence → quantité.</summary>
    Private Shared Function Decompte() As Dictionary(Of String, Integer)
        Return Programme.Form.GridDecompte.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Cells("Référence").Value IsNot Nothing) _
            .ToDictionary(Function(r) CStr(r.Cells("Référence").Value), Function(r) CInt(r.Cells("Quantité").Value))
    End Function

    Private Shared Function Origine(pS As ucStructFacade) As String
        Dim p = CType(pS.myFacade.Jonctions(0).files(0).Selection(0), VectorDraw.Professional.vdFigures.vdPoint).InsertionPoint
        Return String.Format(Globalization.CultureInfo.InvariantCulture, "{0:0.00} {1:0.00} {2:0.00}", p.x, p.y, p.z)
    End Function

    <Fact>
    Public Sub ConfigurationEtParametresParDefaut()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim f = Programme.Form
                   Dim h = NouvelleFacade()
                   Assert.Same(f.TabFacade2020, f.tabcontrol2.SelectedTab)
                   Assert.True(f.TabFacade2020.Controls.Contains(h))
                   Assert.False(f.btnTourAlu.Enabled)
                   Assert.Equal({"S1"}, h.TabCtrlStructures.TabPages.Cast(Of TabPage).Select(Function(t) t.Name).ToArray())

                   ' Un modèle enregistré que la liste ne connaît plus laisse le choix vide après « Paramètres par défaut ».
                   Dim reglages = Global.MultiDEC.My.MySettings.Default
                   Dim modele = reglages.DefautModele
                   Dim annule As Action(Of Form) = Sub(d) CType(d.Controls.Find("btnAnnuler", True)(0), Button).PerformClick()
                   Try
                       reglages.DefautModele = "Multi-ANCIEN"
                       Ui.Repondre(annule, "OK")
                       h.btnParamDefaut.PerformClick()
                       h.btnValideConfig.PerformClick()
                       Assert.Equal({"Veuillez sélectionner un modèle de matériel"}, Ui.Messages)
                       Assert.Equal("", h.cbModeleHM.Text)
                   Finally
                       reglages.DefautModele = modele
                   End Try
                   Ui.Repondre(annule)
                   h.btnParamDefaut.PerformClick()
                   h.btnValideConfig.PerformClick()
                   Assert.Empty(Ui.Messages)
                   Assert.Equal(modele, h.cbModeleHM.Text)
                   h.rbS1S2S3.PerformClick()
                   Assert.Equal({"S1", "S2", "S3"}, h.TabCtrlStructures.TabPages.Cast(Of TabPage).Select(Function(t) t.Name).ToArray())
                   h.rbS1.PerformClick()
                   Assert.Equal({"S1"}, h.TabCtrlStructures.TabPages.Cast(Of TabPage).Select(Function(t) t.Name).ToArray())

                   ' « Diagonales 1 maille sur 2 » enregistrée : la nouvelle façade diagonalise une maille sur deux.
                   Dim diagoPlus = reglages.DefautDIAGOPLUS
                   Try
                       reglages.DefautDIAGOPLUS = True
                       Dim s1 = NouvelleFacade().S1
                       Section(s1, "12", "7")
                       Assert.Equal({True, False, True, False}, s1.myFacade.Mailles.Cast(Of clMaille).Select(Function(m) m.Diago))
                   Finally
                       reglages.DefautDIAGOPLUS = diagoPlus
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub FacadeDroiteComposeeDessineeEtComptee()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim f = Programme.Form
                   Dim h = NouvelleFacade()
                   Dim s1 = h.S1
                   Ui.Repondre("OK", "OK")
                   Dessine(h)
                   Assert.Equal({"La longueur de votre structure est incohérente. Veuillez corriger !",
                                 "Vous devez valider la structure S1 pour pouvoir lancer le dessin !"}, Ui.Messages)

                   ' 12 m en mailles de 3m00 (préférée par défaut) : 4 mailles, la 3e d'accès ; plancher à 7 m :
                   ' un niveau « Accès Seul » de 1 m puis 4 niveaux complets à 1, 3, 5 et 7 m.
                   Ui.Repondre()
                   Section(s1, "12", "7")
                   Dim mailles = s1.myFacade.Mailles.Cast(Of clMaille).ToList()
                   Assert.Equal({3.0, 3.0, 3.0, 3.0}, mailles.Select(Function(m) m.Longueur))
                   Assert.Equal({"Travail", "Travail", "Accès", "Travail"}, mailles.Select(Function(m) CStr(m.Cells("Type").Value)))
                   Assert.Equal({0.0, 1.0, 3.0, 5.0, 7.0}, s1.myFacade.Niveaux.Cast(Of clNiveau).Select(Function(n) n.PosZ))
                   Assert.Equal("Accès Seul", s1.GridPlanchers.Rows(0).Cells("TypePlancher").Value)
                   Assert.Equal("12.00", s1.lblLongueurObtenue.Text)
                   Assert.Equal("8.00", s1.lblHauteurTotale.Text)

                   Dessine(h)
                   Assert.Empty(Ui.Messages)
                   Assert.Equal("tabStructure", f.tabcontrol2.SelectedTab.Name)
                   ' 4 mailles, 5 jonctions ; 16 modules au-dessus du sol (4 mailles x 4 niveaux complets).
                   Dim files = 2 * (4 + 1)         ' une file intérieure et une extérieure par jonction
                   Dim attendu As New Dictionary(Of String, Integer) From {
                       {"HMCALEBOIS", files}, {"HMSOCREG", files}, {"HMEMB", files},
                       {"HMPOT20", files * 4}, {"OECGOUP8S", files * 4},        ' 8 m de poteaux de 2 m par file
                       {"HMPLA300298CL5", 13 * 2},     ' 2 plateaux : 3 mailles de travail x 4 niveaux + la maille d'accès à 1 m
                       {"HMPLAL300602TREC", 3},        ' trappes de la maille d'accès à 3, 5 et 7 m
                       {"HMLIS300", 16 * 6 + 3 * 2 + 4 * 2},   ' 3 lisses ext. et 3 int. par module, sécurité d'accès, lisses en pied
                       {"HMPLIM300AX", 16 * 2},        ' plinthes ext. et int.
                       {"HMTRA070", 5 * 5 + 7 * 2}, {"HMPLIM070AX", 7},         ' traverses des jonctions ; 7 abouts en lisses
                       {"HMECH100LIS", 1}, {"HMPORTILLONPLIN070", 1},          ' échelle et portillon du premier about, à 1 m
                       {"HMDIA3002", 4 * 2},           ' 1re maille diagonalisée sous le dernier plancher, doublée côté intérieur
                       {"HMTUBAMA", 4}, {"EZPITON12", 4}, {"EZCHEVILLE14", 4}, {"HMCOLF49", 8}}  ' 12 x 8 = 96 m², 1 amarrage pour 24 m²
                   Assert.Equal(attendu.OrderBy(Function(p) p.Key), Decompte().OrderBy(Function(p) p.Key))

                   ' Le dessin repart d'un document vide : redessiner donne le même décompte.
                   Dessine(h)
                   Assert.Equal(attendu.OrderBy(Function(p) p.Key), Decompte().OrderBy(Function(p) p.Key))
               End Sub)
    End Sub

    <Fact>
    Public Sub FacadeEnLDeuxSectionsJointes()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim h = NouvelleFacade()
                   h.rbS1S2.PerformClick()
                   Section(h.S1, "12", "7")
                   Section(h.S2, "6", "7")
                   ' La largeur de S2 ajoute à S1 sa maille de jonction.
                   Assert.Equal({3.0, 3.0, 3.0, 3.0, 0.7}, h.S1.myFacade.Mailles.Cast(Of clMaille).Select(Function(m) m.Longueur))
                   Assert.True(h.S1.myFacade.LastMaille.FlagJonction)

                   Dessine(h)
                   Assert.Empty(Ui.Messages)
                   ' S1 est ramenée puis tournée d'un quart de tour : son départ est à 12 m sur Y, S2 part de l'origine.
                   Assert.Equal("0.00 12.00 0.00", Origine(h.S1))
                   Assert.Equal("0.00 0.00 0.00", Origine(h.S2))
                   Dim d = Decompte()
                   ' 6 jonctions sur S1, 3 sur S2, deux files communes à l'angle.
                   Assert.Equal(2 * 6 + 2 * 3 - 2, d("HMSOCREG"))
                   ' 12.7 x 8 m sur S1 (5 amarrages) et 6 x 8 m sur S2 (2).
                   Assert.Equal(5 + 2, d("EZPITON12"))
                   Assert.Equal(2 * (5 + 2), d("HMCOLF49"))
                   ' Un pare-gravois sur S2 à 3 m couvre aussi l'angle : ses crochets partent de -0,7 m (largeur de S1).
                   Cellule(h.S2, 2, "PareGravois", True)
                   Dessine(h)
                   Dim crochets = Programme.Form.CurrentDocument.myDoc.Model.Entities.OfType(Of VectorDraw.Professional.vdFigures.vdInsert)().Where(Function(i) i.Block.Name = "HMCROCHE")
                   Assert.Equal(-0.7, Math.Round(crochets.Min(Function(i) i.InsertionPoint.x), 6))
               End Sub)
    End Sub

    <Fact>
    Public Sub FacadeEnUTroisiemeSectionPlusBasse()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim h = NouvelleFacade()
                   h.rbS1S2S3.PerformClick()
                   Section(h.S1, "12", "7")
                   Section(h.S2, "6", "7")
                   ' S3 en 1m00 : la dernière maille de S2 (3 m) reste sans maille de jonction.
                   Section(h.S3, "6", "5")
                   Saisit(h.S3.cbLargeurMaille, "1m00")
                   Dessine(h)
                   Assert.Empty(Ui.Messages)
                   ' Les deux files du départ de S3 montent à 8 m, hauteur totale de S2 ; refaites, elles
                   ' gardent l'embase sur le socle.
                   Dim files = h.S3.myFacade.Jonctions(0).files
                   Dim pieces = Function(pFile As clFile) pFile.Selection.OfType(Of VectorDraw.Professional.vdFigures.vdInsert)()
                   Assert.Equal({4, 4}, files.Select(Function(fi) pieces(fi).Count(Function(i) i.Block.Name = "HMPOT20")))
                   Assert.Equal(0.0, pieces(files(0)).First(Function(i) i.Block.Name = "HMEMB").InsertionPoint.z)
               End Sub)
    End Sub

    <Fact>
    Public Sub ConsoleRefuseeSurUnL()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim h = NouvelleFacade()
                   Dim s1 = h.S1
                   Section(s1, "12", "7")
                   Cellule(s1, 2, "Console", "HMCON700E")
                   Dessine(h)
                   Assert.Empty(Ui.Messages)
                   Assert.Equal(4 + 1, Decompte()("HMCON700E"))

                   ' En L, les consoles sont effacées et une nouvelle est refusée.
                   h.rbS1S2.PerformClick()
                   Assert.Equal("", s1.GridPlanchers.Rows(2).Cells("Console").Value)
                   Ui.Repondre("OK")
                   Cellule(s1, 2, "Console", "HMCON700E")
                   Assert.Equal({"Les consoles ne sont possibles que pour les structures droites"}, Ui.Messages)
                   Assert.Equal("", s1.GridPlanchers.Rows(2).Cells("Console").Value)
                   Section(h.S2, "6", "7")
                   Ui.Repondre()
                   Dessine(h)
                   Assert.Empty(Ui.Messages)
                   Assert.False(Decompte().ContainsKey("HMCON700E"))
               End Sub)
    End Sub

    <Fact>
    Public Sub NombreDAccesRessaisiEtNombresAffiches()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim s1 = NouvelleFacade().S1
                   Saisit(s1.cbLongueurMaillePref, "2m50")
                   Section(s1, "12.4", "8")
                   Saisit(s1.txtNbreAcces, "2")
                   ' 4 mailles de 2m50 et une de 2m00 ; un niveau « Accès Seul » puis 4 niveaux complets.
                   Assert.Equal({"5", "5"}, {s1.lblNbreMailles.Text, s1.lblNbreNiveauPlateaux.Text})
                   ' Une nouvelle longueur remet le nombre d'accès calculé (1) ; 2 ressaisi donne 2 mailles d'accès.
                   Saisit(s1.txtLongTotale, "15")
                   Assert.Equal({"1", "6"}, {s1.txtNbreAcces.Text, s1.lblNbreMailles.Text})
                   Saisit(s1.txtNbreAcces, "2")
                   Assert.Equal(2, s1.myFacade.Mailles.Cast(Of clMaille).Count(Function(m) m.TypeMaille = clMaille.eTypeMaille.Accès))
               End Sub)
    End Sub

    <Fact>
    Public Sub Poteaux3mCochesApresLeDessin()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim f = Programme.Form
                   Dim h = NouvelleFacade()
                   Section(h.S1, "12", "7")
                   Dessine(h)
                   ' Les 10 files sont remplacées : poteau de 3 m sur le socle, puis 2 + 2 + 1 m jusqu'à 8 m.
                   ' Un clic sur la case (sous Mono, poser Checked ne lève pas CheckStateChanged).
                   f.tabcontrol2.SelectedTab = f.TabFacade2020
                   Ui.Appelle(h.S1.chkPot3m, "OnClick", EventArgs.Empty)
                   f.tabcontrol2.SelectTab("tabDecompte")
                   f.btnDecompte.PerformClick()
                   Dim d = Decompte()
                   Assert.Equal({10, 10, 10, 20, 10}, {d("HMSOCREG"), d("HMEMB"), d("HMPOT30"), d("HMPOT20"), d("HMPOT10")})
               End Sub)
    End Sub

    <Fact>
    Public Sub AmarragesSelonSurfaceEtFilet()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim h = NouvelleFacade()
                   Dim s1 = h.S1
                   Section(s1, "12", "7")
                   Assert.Equal("96.0", s1.txtSurfaceTotale.Text)
                   Assert.Equal({"24", "4"}, {s1.txtAmarrage.Text, s1.txtNbreAmarrage.Text})
                   s1.cbFilet.SelectedIndex = 2                 ' autre : 1 amarrage pour 12 m²
                   Assert.Equal({"12", "8"}, {s1.txtAmarrage.Text, s1.txtNbreAmarrage.Text})
                   s1.cbFilet.SelectedIndex = 0

                   ' Un pare-gravois fait passer l'échafaudage en « recouvert » et interdit d'en sortir.
                   Ui.Repondre("OK", "No")
                   Cellule(s1, 3, "PareGravois", True)
                   Assert.Equal({1, 8}, {s1.cbFilet.SelectedIndex, s1.NbAmarrage})
                   s1.cbFilet.SelectedIndex = 0
                   Assert.Equal({1, 8}, {s1.cbFilet.SelectedIndex, s1.NbAmarrage})
                   ' Sans le dernier pare-gravois, la question du filet ; « Non » revient à 24 m².
                   Cellule(s1, 3, "PareGravois", False)
                   Assert.Equal({"1 amarrage pour 24m² est insuffisant avec un paregravois.", "L'échafaudage sera t-il revouvert d'un filet ?"}, Ui.Messages)
                   Assert.Equal({0, 4}, {s1.cbFilet.SelectedIndex, s1.NbAmarrage})

                   ' Jamais moins de deux amarrages : 3 x 4 m = 12 m².
                   Section(s1, "3", "3")
                   Assert.Equal(2, s1.NbAmarrage)
               End Sub)
    End Sub

End Class
