''' <summary>
''' Paramètres par défaut. Chaque instance lit les valeurs enregistrées dans My.Settings ; OK les
''' enregistre et toutes les instances ouvertes rechargent alors leurs contrôles, Annuler les abandonne.
''' Les textes des listes sont ceux que testent ClModele.SetModele et SetTypePlateau, ucStructureHM
''' (GetModeleHM, GetLargeurBase, GetTypeSecu, GetTypePlinthe, majListePlinthesFacade), ucStructFacade,
''' TLimon et clTESCALU.
''' </summary>
Public Class FrmDefaut

    Public ReadOnly ListeModeles As String() = {"Multi-RETO (1/4 de tour)", "Multi-RETO à Embase (1/4 de tour + embase)",
                                                "Multi-SYSTEM (Standard)", "Multi-FACADE (Cadres)"}
    Public ReadOnly ListePlateaux As String() = {"Standards (NF)", "Optissimo", "Fermés", "Fermés A/C", "Alu/Bois"}
    ' Rang 0 = eLargeurBase._0m70, rang 1 = eLargeurBase._0m75 (TLimon et clTESCALU prennent le rang).
    Public ReadOnly ListeMaillesBase As String() = {"0m70/1m00", "0m75/1m05"}

    ' GetTypeSecu lit les quatre derniers caractères : "Sans", "sses", "DS 1", "DS 2", "bout".
    ' Pas d'about en extérieur ni en intérieur : majListePlinthesFacade ne garderait aucune plinthe.
    Public ReadOnly ListeGCExt As String() = {"Sans", "Lisses", "Garde-corps MDS 1", "Garde-corps MDS 2"}
    Public ReadOnly ListeGCInt As String() = {"Sans", "Lisses", "Garde-corps MDS 1", "Garde-corps MDS 2"}
    Public ReadOnly ListeGCAbout As String() = {"Lisses", "Garde-corps MDS 1", "Garde-corps MDS 2", "Garde-corps d'about"}

    ' GetTypePlinthe lit la fin ("xées", "tées", "Bois", autre = sans) ; majListePlinthesFacade et
    ' SelectPlinthe cherchent "AX", "DÉP", "BOIS" et "SANS".
    Public ReadOnly ListePLExt As String() = {"Plinthes axées", "Plinthes déportées", "Plinthes Bois", "Sans plinthe"}
    Public ReadOnly ListePLInt As String() = {"Plinthes axées", "Plinthes déportées", "Plinthes Bois", "Sans plinthe"}
    Public ReadOnly ListePLAbout As String() = {"Plinthes axées", "Plinthes Bois", "Sans plinthe"}

    ' Références de consoles reconnues par ClModele.CheckConsole pour chaque famille.
    Public ReadOnly ListeConsolesMR As String() = {"HMTRA030", "HMCON300", "HMCON400E", "HMCON700E", "HMCON700EE",
                                                   "HMCON700MR2", "HMCON750MR", "HMCON750EE", "HMCON750MR2",
                                                   "HMCON1000E", "HMCON1000EE", "HMCON1050E", "HMCON1050MR",
                                                   "HMCON1050EE", "HMCON1050MR2"}
    Public ReadOnly ListeConsolesMS As String() = {"HMTRA030", "HMCON300", "HMCON400E", "HMCON400E2", "HMCON500E",
                                                   "HMCON700E", "HMCON700E2", "HMCON700EE", "HMCON700EE2",
                                                   "HMCON750E", "HMCON750EE", "HMCON1000E", "HMCON1000E2",
                                                   "HMCON1000EE", "HMCON1050E", "HMCON1050EE"}

    ' Longueurs de maille préférées, comme la liste d'origine de ucStructFacade.cbLongueurMaillePref.
    Public ReadOnly ListeLongueur As String() = {"1m50", "2m00", "2m50", "3m00"}

    ' Modèle de la structure (ucStructureHM) : sa maille de base donne la liste des largeurs.
    Private oModele As ClModele = Nothing

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        cbModele.Items.AddRange(ListeModeles)
        cbPlateau.Items.AddRange(ListePlateaux)
        cbMailleBase.Items.AddRange(ListeMaillesBase)
        cbGCExt.Items.AddRange(ListeGCExt)
        cbPLExt.Items.AddRange(ListePLExt)
        cbGCInt.Items.AddRange(ListeGCInt)
        cbPLInt.Items.AddRange(ListePLInt)
        cbGCAbout.Items.AddRange(ListeGCAbout)
        cbPLAbout.Items.AddRange(ListePLAbout)
        cbLongueur.Items.AddRange(ListeLongueur)
        cbLargeur.Items.AddRange(ListeLargeurs(ClModele.eLargeurBase._0m70))
        ChargeValeurs()
        AddHandler My.Settings.SettingsSaving, AddressOf Settings_SettingsSaving

    End Sub

    Public Sub New(pModele As ClModele)
        Me.New()
        oModele = pModele
    End Sub

    ''' <summary>
    ''' Largeurs de maille de la maille de base : celle du modèle de la structure s'il y en a un,
    ''' sinon la maille de base par défaut.
    ''' </summary>
    Public ReadOnly Property ListeLargeur As String()
        Get
            If IsNothing(oModele) Then
                Return ListeLargeurs(Array.IndexOf(ListeMaillesBase, MailleBase))
            End If
            Return ListeLargeurs(oModele.LargeurBase)
        End Get
    End Property

    Private Function ListeLargeurs(pLargeurBase As ClModele.eLargeurBase) As String()
        If pLargeurBase = ClModele.eLargeurBase._0m75 Then Return {"0m75", "1m05"}
        Return {"0m70", "1m00"}
    End Function

    Public ReadOnly Property Modele As String
        Get
            Return My.Settings.DefautModele
        End Get
    End Property
    Public ReadOnly Property Plateau As String
        Get
            Return My.Settings.DefautPlateau
        End Get
    End Property
    Public ReadOnly Property MailleBase As String
        Get
            Return My.Settings.DefautMailleBase
        End Get
    End Property
    Public ReadOnly Property GCExt As String
        Get
            Return My.Settings.DefautGCExt
        End Get
    End Property
    Public ReadOnly Property PLExt As String
        Get
            Return My.Settings.DefautPLExt
        End Get
    End Property
    Public ReadOnly Property GCInt As String
        Get
            Return My.Settings.DefautGCInt
        End Get
    End Property
    Public ReadOnly Property PLInt As String
        Get
            Return My.Settings.DefautPLInt
        End Get
    End Property
    Public ReadOnly Property GCAbout As String
        Get
            Return My.Settings.DefautGCAbout
        End Get
    End Property
    Public ReadOnly Property PLAbout As String
        Get
            Return My.Settings.DefautPLAbout
        End Get
    End Property

    ''' <summary>
    ''' La largeur est gardée par son rang (étroite ou large), ainsi 1m00 devient 1m05 sur une
    ''' maille de base 0m75.
    ''' </summary>
    Public ReadOnly Property Largeur As String
        Get
            Return ListeLargeur(If(My.Settings.DefautRangLargeur = 1, 1, 0))
        End Get
    End Property
    Public ReadOnly Property Longueur As String
        Get
            Return My.Settings.DefautLongueur
        End Get
    End Property

    Public ReadOnly Property DevisFolder As String
        Get
            If My.Settings.DefautDevisFolder = "" Then
                Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "MultiDEC", "Devis")
            End If
            Return My.Settings.DefautDevisFolder
        End Get
    End Property

    ''' <summary>
    ''' Remet les contrôles sur les valeurs enregistrées.
    ''' </summary>
    Private Sub ChargeValeurs()
        cbModele.SelectedIndex = cbModele.Items.IndexOf(Modele)
        cbPlateau.SelectedIndex = cbPlateau.Items.IndexOf(Plateau)
        cbMailleBase.SelectedIndex = cbMailleBase.Items.IndexOf(MailleBase)
        cbGCExt.SelectedIndex = cbGCExt.Items.IndexOf(GCExt)
        cbPLExt.SelectedIndex = cbPLExt.Items.IndexOf(PLExt)
        cbGCInt.SelectedIndex = cbGCInt.Items.IndexOf(GCInt)
        cbPLInt.SelectedIndex = cbPLInt.Items.IndexOf(PLInt)
        cbGCAbout.SelectedIndex = cbGCAbout.Items.IndexOf(GCAbout)
        cbPLAbout.SelectedIndex = cbPLAbout.Items.IndexOf(PLAbout)
        ' La liste des largeurs suit la maille de base choisie (cbMailleBase_SelectedIndexChanged).
        cbLargeur.SelectedIndex = If(My.Settings.DefautRangLargeur = 1, 1, 0)
        cbLongueur.SelectedIndex = cbLongueur.Items.IndexOf(Longueur)
        chkLissePied.Checked = My.Settings.DefautLissePied
        chkDIAGOPLUS.Checked = My.Settings.DefautDIAGOPLUS
        chkDiagoMaille1.Checked = My.Settings.DefautDiagoMaille1
        chkCouvreur.Checked = My.Settings.DefautCouvreur
        chkPot3m.Checked = My.Settings.DefautPot3m
        txtDevisFolder.Text = DevisFolder
        txtModeleXLS.Text = My.Settings.DefautModeleXLS
    End Sub

    Private Sub cbMailleBase_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbMailleBase.SelectedIndexChanged
        Dim lRang As Integer = Math.Max(cbLargeur.SelectedIndex, 0)
        cbLargeur.Items.Clear()
        cbLargeur.Items.AddRange(ListeLargeurs(Math.Max(cbMailleBase.SelectedIndex, 0)))
        cbLargeur.SelectedIndex = lRang
    End Sub

    Private Sub Settings_SettingsSaving(sender As Object, e As System.ComponentModel.CancelEventArgs)
        ' Une instance vient d'enregistrer : les contrôles lus de l'extérieur suivent.
        ChargeValeurs()
    End Sub

    Private Sub FrmDefaut_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        RemoveHandler My.Settings.SettingsSaving, AddressOf Settings_SettingsSaving
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        My.Settings.DefautModele = cbModele.Text
        My.Settings.DefautPlateau = cbPlateau.Text
        My.Settings.DefautMailleBase = cbMailleBase.Text
        My.Settings.DefautGCExt = cbGCExt.Text
        My.Settings.DefautPLExt = cbPLExt.Text
        My.Settings.DefautGCInt = cbGCInt.Text
        My.Settings.DefautPLInt = cbPLInt.Text
        My.Settings.DefautGCAbout = cbGCAbout.Text
        My.Settings.DefautPLAbout = cbPLAbout.Text
        My.Settings.DefautRangLargeur = Math.Max(cbLargeur.SelectedIndex, 0)
        My.Settings.DefautLongueur = cbLongueur.Text
        My.Settings.DefautLissePied = chkLissePied.Checked
        My.Settings.DefautDIAGOPLUS = chkDIAGOPLUS.Checked
        My.Settings.DefautDiagoMaille1 = chkDiagoMaille1.Checked
        My.Settings.DefautCouvreur = chkCouvreur.Checked
        My.Settings.DefautPot3m = chkPot3m.Checked
        My.Settings.DefautDevisFolder = txtDevisFolder.Text
        My.Settings.DefautModeleXLS = txtModeleXLS.Text
        ' Sous Mono, Save écrit vide tout réglage qui n'a pas été affecté dans la session : chacun
        ' (SiteMiseAJour compris) est donc réaffecté avec sa valeur.
        For Each lReglage As System.Configuration.SettingsProperty In My.Settings.Properties
            My.Settings(lReglage.Name) = My.Settings(lReglage.Name)
        Next
        My.Settings.Save()
        Me.DialogResult = DialogResult.OK
        ' Close est nécessaire quand la fenêtre est ouverte par Show (Outils ▸ Paramètres par défaut).
        Me.Close()
    End Sub

    Private Sub btnAnnuler_Click(sender As Object, e As EventArgs) Handles btnAnnuler.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FrmDefaut_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Sans OK, les modifications sont abandonnées : une instance gardée (ShowDialog) revient
        ' aux valeurs enregistrées.
        If Me.DialogResult <> DialogResult.OK Then ChargeValeurs()
    End Sub

End Class
