''' <summary>
''' Plateformes d'accès camions (Safe Access) : options, modélisation et décompte, par les
''' gestionnaires de frmParam.
''' </summary>
Public Class SafeAccessTests

    ''' <summary>Fichier ▸ Nouveau puis "Safe Access", qui demande toujours s'il faut abandonner le devis en cours.</summary>
    Private Shared Sub NouveauSafeAccess(f As frmParam)
        f.txtChantier.Clear()
        f.txtClient.Clear()
        f.NouveauToolStripMenuItem1.PerformClick()
        Ui.Repondre("OK")
        f.btnSafeAccess.PerformClick()
        Assert.Equal(0, Ui.ReponsesRestantes)
        Assert.Equal("TabSafeAccess", f.tabcontrol2.SelectedTab.Name)
    End Sub

    ''' <summary>Le décompte affiché : référence → quantité.</summary>
    Private Shared Function Grille(f As frmParam) As Dictionary(Of String, Integer)
        Return f.GridDecompte.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).
            ToDictionary(Function(r) CStr(r.Cells("Référence").Value), Function(r) CInt(r.Cells("Quantité").Value))
    End Function

    Private Shared Function Liste(ParamArray pLignes() As Object) As Dictionary(Of String, Integer)
        Dim d As New Dictionary(Of String, Integer)
        For i = 0 To pLignes.Length - 1 Step 2
            d.Add(CStr(pLignes(i)), CInt(pLignes(i + 1)))
        Next
        Return d
    End Function

    <Fact>
    Public Sub Plateforme8mFlyingDeckEnKitsPuisEnDetail()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim f = Programme.Form
                   NouveauSafeAccess(f)
                   ' 4 à 6 m : ni pont-levis ni flying deck ni motorisation ; 8 m les rend.
                   f.cbLongUtile.SelectedIndex = f.cbLongUtile.Items.IndexOf("6")
                   Assert.False(f.btnUncheckedFD.Enabled)
                   Assert.False(f.btnUncheckedPL.Enabled)
                   f.cbLongUtile.SelectedIndex = f.cbLongUtile.Items.IndexOf("8")
                   Assert.True(f.btnUncheckedFD.Enabled)
                   f.btnUncheckedDA.PerformClick()
                   f.btnUncheckedFD.PerformClick()
                   Assert.Equal({1, 0}, {f.btnUncheckedDA.ImageIndex, f.btnUncheckedFD.ImageIndex})
                   If f.btnUncheckedDetail.ImageIndex = 0 Then f.btnUncheckedDetail.PerformClick()

                   Ui.Repondre()
                   f.btnEssaiSafeAccess.PerformClick()
                   Assert.Empty(Ui.Messages)
                   Assert.Equal("tabStructure", f.tabcontrol2.SelectedTab.Name)
                   Assert.Equal(Liste("HMSAMODULE4MS", 2, "HMSAMODULE4MP", 2, "HMSAJONCTION1M", 1, "HMSAJONCTION2M", 1,
                                      "HMSAESCALIERS", 1, "HMSAESCALIERP", 1, "HMSAROUELIB", 2, "HMSAROUEPIV", 2,
                                      "HMSAFDKITS", 1, "HMSAFDKITP", 1, "HMSAFDRAILSTSA900", 1, "HMSAFDRAILSA900", 1,
                                      "HMSAFDSUPRAIL", 6, "VSZ10020CHC", 6, "VEF10", 6), Grille(f))

                   f.tabcontrol2.SelectTab("TabSafeAccess")
                   f.btnUncheckedDetail.PerformClick()
                   f.tabcontrol2.SelectTab("TabDecompte")
                   f.btnDecompte.PerformClick()
                   Assert.Empty(Ui.Messages)
                   Assert.Equal(Liste("HMPOUT400E", 4, "HMDIA2002", 4, "HMTUB250", 8, "HMCOLF49", 16, "HMLIS200", 16,
                                      "HMPLIM200AX", 4, "HMPLAF2003CL6", 12, "HMCADS100", 5, "HMPOT05TET", 2, "HMPOT15", 2,
                                      "HMEMB", 10, "HMPOT10TET", 1, "HMPOT20", 7, "VSZ10070", 8, "VEF10", 15, "HMLIS150", 6,
                                      "HMTRA100", 6, "HMPORTILLONPLIN100", 1, "HMSAFACLIM1433", 2, "HMDIA1502", 2, "HMDIA1510", 4,
                                      "HMPLAF1003CL6", 9, "HMSAROUELIB", 2, "HMSAROUEPIV", 2, "HMCON1000E", 2, "HMPOT10", 2,
                                      "HMPLIM100AX", 2, "HMGCA100", 1, "HMSAFDRAILSTSA900", 1, "HMSAFDRAILSA900", 1,
                                      "HMSAFDSUPRAIL", 6, "VSZ10020CHC", 6, "URAIL6256MDBL", 1, "HMSAFDCORBUT", 1,
                                      "VSZ10030CHC", 1, "HMSAFD", 1), Grille(f))
                   ' Les prix et poids suivent le tarif : 7 HMPOT20 à 20,50 € et 9,5 kg.
                   Dim pot = f.GridDecompte.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("Référence").Value) = "HMPOT20")
                   Assert.Equal(143.5, CDbl(pot.Cells("Montant").Value))
                   Assert.Equal(66.5, CDbl(pot.Cells("PoidsT").Value))
               End Sub)
    End Sub

    <Fact>
    Public Sub DeuxPlateformesAvecPontLevis()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim f = Programme.Form
                   NouveauSafeAccess(f)
                   f.cbLongUtile.SelectedIndex = f.cbLongUtile.Items.IndexOf("8")
                   If f.btnUncheckedFD.ImageIndex = 0 Then f.btnUncheckedFD.PerformClick()
                   If f.btnUncheckedDetail.ImageIndex = 0 Then f.btnUncheckedDetail.PerformClick()
                   If f.btnUncheckedPL.ImageIndex = 0 Then f.btnUncheckedPL.PerformClick()
                   Assert.False(f.groupeConfig2.Visible)
                   f.btnUncheckedPL.PerformClick()
                   Assert.True(f.groupeConfig2.Visible)
                   f.cbLongUtile02.SelectedIndex = f.cbLongUtile02.Items.IndexOf("8")
                   If f.btnUncheckedFD02.ImageIndex = 0 Then f.btnUncheckedFD02.PerformClick()

                   Ui.Repondre()
                   f.btnEssaiSafeAccess.PerformClick()
                   Assert.Empty(Ui.Messages)
                   Assert.Equal({"SA-01", "SA-02"}, modSafeAccess.SafeAccess.Select(Function(s) s.NomSA).ToArray())
                   ' Le pont-levis recule l'escalier d'entrée de 1 m ; la réception de la n°2 de 0,7 m,
                   ' puis la n°2 est retournée et décalée de 4,65 m en face de la n°1.
                   Dim e1 = modSafeAccess.SafeAccess(0).Escaliers(0).PositionActuelle
                   Dim e2 = modSafeAccess.SafeAccess(1).Escaliers(0).PositionActuelle
                   Assert.Equal({-2.5, 0}, {Math.Round(e1.x, 6), Math.Round(e1.y, 6)})
                   Assert.Equal({-2.2, -4.65}, {Math.Round(e2.x, 6), Math.Round(e2.y, 6)})
                   Assert.Equal(Liste("HMSAMODULE4MS", 4, "HMSAMODULE4MP", 4, "HMSAJONCTION1M", 4, "HMSAJONCTION2M", 1,
                                      "HMSATERMINAISON", 2, "HMSAESCALIERS", 2, "HMSAESCALIERP", 2, "HMSAROUELIB", 4,
                                      "HMSAROUEPIV", 4, "HMSAPLKITS", 1, "HMSAPLKITP", 1), Grille(f))
               End Sub)
    End Sub

    <Fact>
    Public Sub LongueurManquante()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim f = Programme.Form
                   NouveauSafeAccess(f)
                   f.cbLongUtile.SelectedIndex = -1
                   Ui.Repondre("OK", "OK")
                   f.btnEssaiSafeAccess.PerformClick()
                   Assert.Equal({"Vous devez spécifier une longueur pour la config n°1.",
                                 "La modèlisation de votre tour n'a pas abouti, vérifier vos paramètres !"}, Ui.Messages)
                   Assert.Empty(modSafeAccess.SafeAccess)
                   Assert.Equal("TabSafeAccess", f.tabcontrol2.SelectedTab.Name)

                   ' Sans longueur pour la n°2, la n°1 est modélisée seule.
                   f.cbLongUtile.SelectedIndex = f.cbLongUtile.Items.IndexOf("8")
                   If f.btnUncheckedPL.ImageIndex = 1 Then f.btnUncheckedPL.PerformClick()
                   f.cbLongUtile02.SelectedIndex = -1
                   Ui.Repondre("OK")
                   f.btnEssaiSafeAccess.PerformClick()
                   Assert.Equal({"Vous devez spécifier une longueur pour la config n°2."}, Ui.Messages)
                   Assert.Equal({"SA-01"}, modSafeAccess.SafeAccess.Select(Function(s) s.NomSA).ToArray())
                   Assert.Contains("HMSAPLKITS", Grille(f).Keys)
               End Sub)
    End Sub

End Class
