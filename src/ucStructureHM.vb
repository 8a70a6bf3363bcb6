''' <summary>
''' Lets the user pick the equipment model, deck type, base width, guardrails and toe boards from
''' combo boxes seeded by FrmDefaut, copies those choices into a ClModele, and hosts one, two or
''' three ucStructFacade tab pages according to the layout radio buttons (Droite, En_L, En_U). The
''' validate button copies the choices into the model and calls AfficheStructures, which creates
''' facades on demand and adds or removes their pages by key. The draw button checks each active
''' facade and draws it. It joins the facades with move and rotate commands, rebuilds frmParam's
''' Decompte table from the drawn blocks and anchoring items, then shows it in a grid. Change
''' handlers keep dependent combos consistent: guardrail choices refilter or pick the toe boards,
''' and the base width refilters deck types.
''' </summary>
Public Class ucStructureHM

    ''' <summary>
    ''' The model is created first in the constructor because FrmDefaut receives it, and because the
    ''' combo handlers fired while loading defaults write into it.
    ''' </summary>
    Private oModele As ClModele = Nothing

    Sub New(ByRef pDocument As clDocDessin)

        ' Cet appel est requis par le Concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        oModele = New ClModele(Me)
        ' FrmDefaut needs oModele, so it is built after it; LoadDefautValue reads this form, so it
        ' must come after this line.
        frmDefautParam = New FrmDefaut(oModele)

        oTabControl = TabCtrlStructures
        ' Pages are only ever built by AfficheStructures, so the tab control starts empty and
        ' oTabControl must be set before the validate click below.
        oTabControl.TabPages.Clear()

        ' Filling the combos fires their SelectedIndexChanged handlers, which write into oModele
        ' and refilter the dependent toe-board and deck lists; the facades are still Nothing at
        ' this point, so cbModeleHM's handler skips them.
        LoadDefautValue()

        oDocument = pDocument
        oDocument.SetStructure(Me)

        ' Runs the normal validation path so the model receives the default choices and the S1
        ' page is built; if a default left any combo empty, a message is shown instead and no page
        ' is created.
        btnValideConfig.PerformClick()

    End Sub


    ''' <summary>
    ''' Releases the facades and the defaults form before the base control; each is checked first
    ''' because S2 and S3 exist only after a layout that shows them, and S1 only after a successful
    ''' validation.
    ''' </summary>
    Public Overloads Sub Dispose()
        oModele = Nothing
        If Not IsNothing(oS1) Then
            oS1.Dispose()
        End If
        If Not IsNothing(oS2) Then
            oS2.Dispose()
        End If
        If Not IsNothing(oS3) Then
            oS3.Dispose()
        End If
        If Not IsNothing(frmDefautParam) Then
            frmDefautParam.Dispose()
        End If

        Try
            MyBase.Dispose()
        Catch ex As Exception

        End Try
        GC.SuppressFinalize(Me)
        Console.WriteLine("Object " & GetHashCode() & " disposed.")
    End Sub


    ''' <summary>
    ''' Facades are created on demand by AfficheStructures and kept once created, even after their
    ''' page is removed, so their settings survive switching layouts.
    ''' </summary>
    Private oS1 As ucStructFacade = Nothing
    Private oS2 As ucStructFacade = Nothing
    Private oS3 As ucStructFacade = Nothing
    ''' <summary>
    ''' Alias of TabCtrlStructures through which AfficheStructures adds, finds and removes pages by
    ''' key.
    ''' </summary>
    Private oTabControl As TabControl = Nothing
    Private oDocument As clDocDessin = Nothing
    ''' <summary>
    ''' Same document as CurrentDocument; set once in the constructor, which also registers this
    ''' control with SetStructure.
    ''' </summary>
    Public ReadOnly Property myCurrentDoc As clDocDessin
        Get
            Return oDocument
        End Get
    End Property

    ''' <summary>
    ''' Supplies both the option list and the default item for every combo, and is shown modally by
    ''' btnParamDefaut.
    ''' </summary>
    Private frmDefautParam As FrmDefaut = Nothing
    Public ReadOnly Property DefautValues As FrmDefaut
        Get
            Return frmDefautParam
        End Get
    End Property

    ''' <summary>
    ''' Each combo is cleared, filled with its full list, then set to its default; IndexOf gives -1
    ''' when the default is absent, which leaves nothing selected.
    ''' </summary>
    Private Sub LoadDefautValue()

        With frmDefautParam


            With cbModeleHM
                .Items.Clear()
                .Items.AddRange(frmDefautParam.ListeModeles)
                .SelectedIndex = .Items.IndexOf(frmDefautParam.Modele)
            End With
            With cbTypePlateau
                .Items.Clear()
                .Items.AddRange(frmDefautParam.ListePlateaux)
                .SelectedIndex = .Items.IndexOf(frmDefautParam.Plateau)
            End With

            With cbPlintheExt
                .Items.Clear()
                .Items.AddRange(frmDefautParam.ListePLExt)
                .SelectedIndex = .Items.IndexOf(frmDefautParam.PLExt)
            End With
            ' Because this runs after cbPlintheExt is filled, the guardrail handler replaces that
            ' full list with the one filtered for the default guardrail, keeping PLExt only if it
            ' survives the filter.
            With cbSecuExt
                .Items.Clear()
                .Items.AddRange(frmDefautParam.ListeGCExt)
                .SelectedIndex = .Items.IndexOf(frmDefautParam.GCExt)
            End With

            With cbPlintheInt
                .Items.Clear()
                .Items.AddRange(frmDefautParam.ListePLInt)
                .SelectedIndex = .Items.IndexOf(frmDefautParam.PLInt)
            End With
            ' As for the exterior pair, the interior guardrail handler then refilters cbPlintheInt
            ' loaded just above.
            With cbSecuInt
                .Items.Clear()
                .Items.AddRange(frmDefautParam.ListeGCInt)
                .SelectedIndex = .Items.IndexOf(frmDefautParam.GCInt)
            End With


            With cbPlintheAbout
                .Items.Clear()
                .Items.AddRange(frmDefautParam.ListePLAbout)
                .SelectedIndex = .Items.IndexOf(frmDefautParam.PLAbout)
            End With
            ' Selecting the about guardrail makes its handler move the cbPlintheAbout selection to
            ' the toe board matched to that guardrail, replacing the PLAbout default; the list
            ' itself stays complete.
            With cbSecuAbout
                .Items.Clear()
                .Items.AddRange(frmDefautParam.ListeGCAbout)
                .SelectedIndex = .Items.IndexOf(frmDefautParam.GCAbout)
            End With

            ' Filled last, so its handler rebuilds cbTypePlateau from the base width and replaces
            ' the deck list loaded above.
            With cbLargeurBase
                .Items.Clear()
                .Items.AddRange(frmDefautParam.ListeMaillesBase)
                .SelectedIndex = .Items.IndexOf(frmDefautParam.MailleBase)
            End With

        End With
    End Sub


    ''' <summary>
    ''' Refreshes the model from the combos on every read, so callers get the on-screen choices even
    ''' without a validation click.
    ''' </summary>
    Public ReadOnly Property GetModele As ClModele
        Get
            MajModele()
            Return oModele
        End Get
    End Property


    ''' <summary>
    ''' Same copy as the validate button but without its empty-combo checks; an empty or unknown
    ''' text falls back to each getter's default.
    ''' </summary>
    Public Sub MajModele()

        oModele.Modele = GetModeleHM()
        oModele.TypePlateau = GetTypePlateau()
        oModele.TypeGCEXT = GetTypeSecuExt()
        oModele.TypePlintheExt = GetTypePlintheExt()
        oModele.TypeGCInt = GetTypeSecuInt()
        oModele.TypePlintheint = GetTypePlintheint()
        oModele.TypeABOUT = GetTypeSecuAbout()
        oModele.TypePlintheAbout = GetTypePlintheAbout()
        oModele.LargeurBase = GetLargeurBase()

    End Sub

    Public ReadOnly Property CurrentDocument As clDocDessin
        Get
            Return myCurrentDoc
        End Get
    End Property

    ''' <summary>
    ''' Untyped property: the getter derives the layout from the radio buttons and returns Droite
    ''' whenever neither multi-structure button is checked, including when none is.
    ''' </summary>
    Public Property ConfigStructure()
        Get
            If rbS1S2.Checked Then
                Return ClModele.eConfigStructure.En_L
            ElseIf rbS1S2S3.Checked Then
                Return ClModele.eConfigStructure.En_U
            End If
            Return ClModele.eConfigStructure.Droite
        End Get
        Set(ByVal value)
            ' PerformClick runs the matching click handler, which builds or removes pages; Checked
            ' is then set as well, so the getter reports the requested layout whatever the click
            ' did.
            Select Case value
                Case ClModele.eConfigStructure.Droite
                    Me.rbS1.PerformClick()
                    Me.rbS1.Checked = True
                Case ClModele.eConfigStructure.En_L
                    Me.rbS1S2.PerformClick()
                    Me.rbS1S2.Checked = True
                Case ClModele.eConfigStructure.En_U
                    Me.rbS1S2S3.PerformClick()
                    Me.rbS1S2S3.Checked = True
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Replacing a facade here does not touch the pages; AfficheStructures only places the facade
    ''' held when it runs.
    ''' </summary>
    Public Property S1 As ucStructFacade
        Get
            Return oS1
        End Get
        Set(ByVal value As ucStructFacade)
            oS1 = value
        End Set
    End Property

    Public Property S2 As ucStructFacade
        Get
            Return oS2
        End Get
        Set(ByVal value As ucStructFacade)
            oS2 = value
        End Set
    End Property

    Public Property S3 As ucStructFacade
        Get
            Return oS3
        End Get
        Set(ByVal value As ucStructFacade)
            oS3 = value
        End Set
    End Property


    ''' <summary>
    ''' Matches the exact display text; any other text, empty included, gives MultiSYSTEM.
    ''' </summary>
    Public Function GetModeleHM() As ClModele.eModele
        Select Case cbModeleHM.Text
            Case "Multi-RETO (1/4 de tour)"
                Return ClModele.eModele.MultiRETO
            Case "Multi-SYSTEM (Standard)"
                Return ClModele.eModele.MultiSYSTEM
            Case "Multi-FACADE (Cadres)"
                Return ClModele.eModele.MultiFACADE
            Case "Multi-RETO à Embase (1/4 de tour + embase)"
                Return ClModele.eModele.MultiRETO_EMB
            Case Else
                Return ClModele.eModele.MultiSYSTEM
        End Select

    End Function

    ''' <summary>
    ''' Tested in this order, so a text containing both markers counts as 0m75; any text without
    ''' 0m75, empty included, gives 0m70.
    ''' </summary>
    Public Function GetLargeurBase() As ClModele.eLargeurBase
        Select Case True
            Case cbLargeurBase.Text.Contains("0m75")
                Return ClModele.eLargeurBase._0m75
            Case cbLargeurBase.Text.Contains("0m70")
                Return ClModele.eLargeurBase._0m70
            Case Else
                Return ClModele.eLargeurBase._0m70
        End Select
    End Function

    'vide pour facade
    'vide / mds / lisse / about
    Public Function GetTypeSecuExt() As ClModele.eTypeGC
        Return GetTypeSecu(cbSecuExt.Text)
    End Function

    'EZCH-Vide 
    'EZCH-MDS1 lisses/MDS2 lisses/
    'EZCH-MDS1 about/MDS2 about
    'EZCH-MDS1/MDS2
    Public Function GetTypeSecuInt() As ClModele.eTypeGC
        Return GetTypeSecu(cbSecuInt.Text)
    End Function

    ' MDS1/MDS2
    'About/ABOUT ET MDS1/ABOUT ET MDS2
    'Lisses.
    Public Function GetTypeSecuAbout() As ClModele.eTypeGC
        Return GetTypeSecu(cbSecuAbout.Text)
    End Function

    ''' <summary>
    ''' Classifies by the last four characters only, so the text must be at least four characters
    ''' long. A text ending in "MDS 1" yields "DS 1" and MDS1; an unmatched ending yields MDS2.
    ''' </summary>
    Private Function GetTypeSecu(pText As String) As ClModele.eTypeGC
        Select Case pText.Substring(pText.Length - 4)
            Case "DS 1"
                Return ClModele.eTypeGC.MDS1
            Case "DS 2"
                Return ClModele.eTypeGC.MDS2
            Case "Sans"
                Return ClModele.eTypeGC.Sans
            Case "sses"
                Return ClModele.eTypeGC.Lisses
            Case "bout"
                Return ClModele.eTypeGC.About
            Case Else
                Return ClModele.eTypeGC.MDS2
        End Select
    End Function

    ''' <summary>
    ''' Same last-four-character rule: an ending "Bois" gives BOIS, "xées" gives AXEE, "tées" gives
    ''' DEPORTEE, anything else SANS.
    ''' </summary>
    Private Function GetTypePlinthe(pText As String) As ClModele.eTypePlinthe
        Select Case pText.Substring(pText.Length - 4)
            Case "Bois"
                Return ClModele.eTypePlinthe.BOIS
            Case "xées"
                Return ClModele.eTypePlinthe.AXEE
            Case "tées"
                Return ClModele.eTypePlinthe.DEPORTEE
            Case Else
                Return ClModele.eTypePlinthe.SANS
        End Select
    End Function

    Public Function GetTypePlintheAbout() As ClModele.eTypePlinthe
        Return GetTypePlinthe(cbPlintheAbout.Text)
    End Function

    Public Function GetTypePlintheExt() As ClModele.eTypePlinthe
        Return GetTypePlinthe(cbPlintheExt.Text)
    End Function

    Public Function GetTypePlintheint() As ClModele.eTypePlinthe
        Return GetTypePlinthe(cbPlintheInt.Text)
    End Function

    ''' <summary>
    ''' An empty argument means the combo text is classified; majListePlateaux passes each list item
    ''' instead. Matching is on the exact text.
    ''' </summary>
    Public Function GetTypePlateau(Optional pType As String = "") As ClModele.eTypePlateau
        If pType = "" Then
            pType = cbTypePlateau.Text
        End If
        Select Case pType
            Case "Standards (NF)"
                Return ClModele.eTypePlateau.EDAC
            Case "Optissimo"
                Return ClModele.eTypePlateau.OPTISSIMO
            Case "Fermés"
                Return ClModele.eTypePlateau.TYPE_F
            Case "Fermés A/C"
                Return ClModele.eTypePlateau.TYPE_AC
            Case "Alu/Bois"
                Return ClModele.eTypePlateau.ALUBOIS
        End Select
    End Function


    ''' <summary>
    ''' The combos are checked in a fixed order, and the first empty one stops the click with a
    ''' message before the model is touched. Only when all are filled are the choices copied and the
    ''' pages rebuilt for the current layout.
    ''' </summary>
    Private Sub btnValideConfig_Click(sender As Object, e As EventArgs) Handles btnValideConfig.Click
        If cbModeleHM.Text = "" Then
            MsgBox("Veuillez sélectionner un modèle de matériel", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Validation modèle")
            Exit Sub
        End If

        If cbTypePlateau.Text = "" Then
            MsgBox("Veuillez sélectionner un modèle de plateaux", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Validation modèle")
            Exit Sub
        End If
        If cbLargeurBase.Text = "" Then
            MsgBox("Veuillez sélectionner la largeur de base de votre modèle", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Validation modèle")
            Exit Sub
        End If

        If cbSecuExt.Text = "" Then
            MsgBox("Veuillez sélectionner votre garde-corps extérieur", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Validation modèle")
            Exit Sub
        End If
        If cbSecuInt.Text = "" Then
            MsgBox("Veuillez sélectionner votre garde-corps intérieur", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Validation modèle")
            Exit Sub
        End If
        If cbSecuAbout.Text = "" Then
            MsgBox("Veuillez sélectionner votre garde-corps d'about", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Validation modèle")
            Exit Sub
        End If

        If cbPlintheExt.Text = "" Then
            MsgBox("Veuillez sélectionner votre plinthe extérieure", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Validation modèle")
            Exit Sub
        End If
        If cbPlintheInt.Text = "" Then
            MsgBox("Veuillez sélectionner votre plinthe intérieure", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Validation modèle")
            Exit Sub
        End If
        If cbPlintheAbout.Text = "" Then
            MsgBox("Veuillez sélectionner votre plinthe d'about", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Validation modèle")
            Exit Sub
        End If

        oModele.Modele = GetModeleHM()
        oModele.TypeGCEXT = GetTypeSecuExt()
        oModele.TypePlintheExt = GetTypePlintheExt()
        oModele.TypeGCInt = GetTypeSecuInt()
        oModele.TypePlintheint = GetTypePlintheint()
        oModele.TypeABOUT = GetTypeSecuAbout()
        oModele.TypePlintheAbout = GetTypePlintheAbout()
        oModele.LargeurBase = GetLargeurBase()
        oModele.TypePlateau = GetTypePlateau()

        AfficheStructures()

    End Sub

    ''' <summary>
    ''' Can run on every validation and radio click, since pages are added only when their key is
    ''' missing. The S1 page and facade are created once and never removed.
    ''' </summary>
    Friend Sub AfficheStructures()

        If IsNothing(oS1) Then
            Dim lPage As New TabPage("S1")
            lPage.Name = "S1"
            oS1 = New ucStructFacade(Me, "S1")
            oS1.Dock = DockStyle.Fill
            lPage.Controls.Add(oS1)
            oTabControl.Controls.Add(lPage)
        End If

        ' The facade outlives its page: RemoveByKey takes the page out of the tab control but oS2
        ' is kept, and when an L or U layout returns a new page is added and the same facade is
        ' placed back on it.
        If ConfigStructure <> ClModele.eConfigStructure.Droite Then
            If IsNothing(oS2) Then
                oS2 = New ucStructFacade(Me, "S2")
            End If
            If IsNothing(oTabControl.TabPages("S2")) Then
                ' Add(key, text) names the page "S2", which the TabPages("S2") lookups and
                ' RemoveByKey rely on.
                oTabControl.TabPages.Add("S2", "S2")
            End If
            With oTabControl.TabPages("S2")
                If Not .Controls.Contains(oS2) Then
                    oS2.Dock = DockStyle.Fill
                    .Controls.Add(oS2)
                End If
            End With
        Else
            If Not IsNothing(oTabControl.TabPages("S2")) Then
                oTabControl.Controls.RemoveByKey("S2")
            End If
        End If

        ' Same pattern for the third facade, which only the En_U layout shows.
        If ConfigStructure = ClModele.eConfigStructure.En_U Then
            If IsNothing(oS3) Then
                oS3 = New ucStructFacade(Me, "S3")
            End If
            If IsNothing(oTabControl.TabPages("S3")) Then
                oTabControl.TabPages.Add("S3", "S3")
            End If
            With oTabControl.TabPages("S3")
                If Not .Controls.Contains(oS3) Then
                    oS3.Dock = DockStyle.Fill
                    .Controls.Add(oS3)
                End If
            End With

        Else
            If Not IsNothing(oTabControl.TabPages("S3")) Then
                oTabControl.Controls.RemoveByKey("S3")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Once the dialog closes, every combo is reloaded from the defaults, so the current selections
    ''' are replaced and the change handlers run again.
    ''' </summary>
    Private Sub btnParamDefaut_Click(sender As Object, e As EventArgs) Handles btnParamDefaut.Click

        frmDefautParam.ShowDialog(Me)

        LoadDefautValue()

    End Sub

    ''' <summary>
    ''' Each facade is drawn, then what is already drawn is moved and rotated before the next facade
    ''' is drawn, so later facades are drawn in their own unrotated coordinates.
    ''' </summary>
    Private Sub Dessine()
        If ConfigStructure = ClModele.eConfigStructure.Droite Then
            oS1.myFacade.Dessine()
            Exit Sub
        End If
        ' And binds tighter than Or, so this reads (last length ≠ S2.Largeur and S2.Largeur ≠ 1)
        ' or (S2.Largeur = 1 and last length < 2); when true, a Travail maille is added and its
        ' length forced to S2.Largeur, making the last maille of S1 as long as S2 is wide.
        If oS1.myFacade.GetMaille(oS1.myFacade.Mailles.Count - 1).Longueur <> oS2.Largeur And oS2.Largeur <> 1 Or oS2.Largeur = 1 And oS1.myFacade.GetMaille(oS1.myFacade.Mailles.Count - 1).Longueur < 2 Then
            oS1.AjouteMaille(clMaille.eTypeMaille.Travail, oS2.Largeur, True)
            oS1.myFacade.GetMaille(oS1.myFacade.Mailles.Count - 1).Longueur = oS2.Largeur
        End If
        oS1.myFacade.Dessine()
        oS1.myFacade.Selectionne()

        ' Shifts S1 along x by S2.Largeur − LongueurObtenue, then turns it by −π/2 about the
        ' origin. With LongueurObtenue 10 and S2.Largeur 0.7 the shift is −9.3, so the point at x
        ' 9.3 lands on the origin before the turn.
        myCurrentDoc.myDoc.CommandAction.CmdMove(oS1.myFacade.Selection, New VectorDraw.Geometry.gPoint(0, 0, 0), New VectorDraw.Geometry.gPoint(-oS1.LongueurObtenue + oS2.Largeur, 0, 0))
        myCurrentDoc.myDoc.CommandAction.CmdRotate(oS1.myFacade.Selection, New VectorDraw.Geometry.gPoint(0, 0, 0), -Math.PI / 2)

        If ConfigStructure = ClModele.eConfigStructure.En_U Then
            ' In the U layout the same width matching is done between the last maille of S2 and
            ' the width of S3.
            If oS2.myFacade.GetMaille(oS2.myFacade.Mailles.Count - 1).Longueur <> oS3.Largeur And oS3.Largeur <> 1 Or oS3.Largeur = 1 And oS2.myFacade.GetMaille(oS2.myFacade.Mailles.Count - 1).Longueur < 2 Then
                oS2.AjouteMaille(clMaille.eTypeMaille.Travail, oS3.Largeur, True)
                oS2.myFacade.GetMaille(oS2.myFacade.Mailles.Count - 1).Longueur = oS3.Largeur
            End If
            Dim lLongueurS2 As Double = oS2.myFacade.GetMaille(oS2.myFacade.Mailles.Count - 1).Longueur
            Dim lLargeurS3 As Double = oS3.Largeur
            oS2.myFacade.Dessine()
            oS2.myFacade.Selectionne()

            ' S1 and S2 go into one selection so both move by S3.Largeur − S2.LongueurObtenue and
            ' turn by −π/2 together, turning the already rotated S1 along with S2; S3 is then
            ' drawn unmoved.
            Using lSelection As New VectorDraw.Professional.vdCollections.vdSelection("S1S2")
                lSelection.SetUnRegisterDocument(CurrentDocument.myDoc)
                CurrentDocument.myDoc.Selections.Add(lSelection)

                For Each lfigure As VectorDraw.Professional.vdPrimaries.vdFigure In oS1.myFacade.Selection
                    lSelection.Add(lfigure)
                Next
                For Each lfigure As VectorDraw.Professional.vdPrimaries.vdFigure In oS2.myFacade.Selection
                    lSelection.Add(lfigure)
                Next
                myCurrentDoc.myDoc.CommandAction.CmdMove(lSelection, New VectorDraw.Geometry.gPoint(0, 0, 0), New VectorDraw.Geometry.gPoint(-oS2.LongueurObtenue + oS3.Largeur, 0, 0))
                myCurrentDoc.myDoc.CommandAction.CmdRotate(lSelection, New VectorDraw.Geometry.gPoint(0, 0, 0), -Math.PI / 2)
            End Using
            oS3.myFacade.Dessine()
        Else
            ' In the L layout S2 is drawn in place after S1 has been turned.
            oS2.myFacade.Dessine()
        End If
    End Sub

    ''' <summary>
    ''' Adds a quantity to the count table keyed by reference: a missing reference gets a new row,
    ''' an existing one has pQte added, so calling it twice with 3 for one reference gives 6.
    ''' </summary>
    Private Sub AddDecItem(pReference As String, pQte As Integer)
        With frmParam.MultiDECDataSet.Decompte
            Dim lRow As MultiDECDataSet.DecompteRow = .FindByRéférence(pReference)
            If IsNothing(lRow) Then
                lRow = .NewDecompteRow
                lRow.Référence = pReference
                lRow.Quantite = pQte
                .AddDecompteRow(lRow)
            Else
                lRow.BeginEdit()
                lRow.Quantite += pQte
                lRow.EndEdit()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Anchoring items scale with the facade's NbAmarrage, and with a 0m75 base the tube reference
    ''' gains the suffix 1500. For NbAmarrage 4 this adds 4 of each of the first three references
    ''' and 8 of HMCOLF49.
    ''' </summary>
    Private Sub AddAmarrage(ByRef pStructure As ucStructFacade)
        With pStructure
            Dim lRef As String = "HMTUBAMA"
            If GetLargeurBase() = ClModele.eLargeurBase._0m75 Then
                lRef &= "1500"
            End If
            AddDecItem(lRef, .NbAmarrage)
            AddDecItem("EZPITON12", .NbAmarrage)
            AddDecItem("EZCHEVILLE14", .NbAmarrage)
            AddDecItem("HMCOLF49", 2 * .NbAmarrage)
        End With

    End Sub
    ''' <summary>
    ''' Rebuilds the grid from scratch with one row per count row, then sorts it; the grid must have
    ''' columns named Référence, Quantité and Classement.
    ''' </summary>
    Public Sub AfficheDecompte(ByRef pGridDecompte As DataGridView)
        With pGridDecompte
            .Rows.Clear()
            For Each lRowDec As MultiDECDataSet.DecompteRow In frmParam.MultiDECDataSet.Decompte
                Dim NewRow As New DataGridViewRow
                NewRow.CreateCells(pGridDecompte)
                With pGridDecompte.Rows(pGridDecompte.Rows.Add(NewRow))
                    Console.WriteLine(NewRow.Cells(0).OwningColumn.Name)
                    .Cells("Référence").Value = lRowDec.Référence
                    .Cells("Quantité").Value = lRowDec.Quantite


                End With
            Next
            .Sort(.Columns("Classement"), System.ComponentModel.ListSortDirection.Ascending)
        End With

    End Sub

    'Calcule le décompte coté composants
    Public Sub ExecuteDecompte()

        Dim lInsert As VectorDraw.Professional.vdFigures.vdInsert = Nothing
        ' Recomputes the count from the drawing, so it must run after Dessine: the table is
        ' emptied so repeated runs do not accumulate, then each visible insert counts once under
        ' its block name, then anchoring items are added per active facade.
        Dim lDtable As MultiDECDataSet.DecompteDataTable = frmParam.MultiDECDataSet.Decompte
        If IsNothing(lDtable) Then
            lDtable = New MultiDECDataSet.DecompteDataTable
        Else
            lDtable.Rows.Clear()
        End If

        With myCurrentDoc.myControl
            'traitement des blocs non placés par la structure 
            'lignes de départ, garde-corps d'about

            For Each lEntity As VectorDraw.Professional.vdPrimaries.vdFigure In .BaseControl.ActiveDocument.Model.Entities
                ' Entities are matched by type name; inserts without a block or not visible are
                ' skipped.
                If lEntity.GetType.ToString.EndsWith("vdInsert") Then
                    lInsert = lEntity
                    If Not (lInsert.Block Is Nothing) Then
                        If lInsert.visibility = VectorDraw.Professional.vdPrimaries.vdFigure.VisibilityEnum.Visible Then
                            AddDecItem(lInsert.Block.Name, 1)
                        End If
                    End If
                End If
            Next
            ' S1 always contributes; S2 and S3 only in the layouts whose pages AfficheStructures
            ' keeps.
            AddAmarrage(S1)
            If ConfigStructure <> ClModele.eConfigStructure.Droite Then
                AddAmarrage(S2)
            End If
            If ConfigStructure = ClModele.eConfigStructure.En_U Then
                AddAmarrage(S3)
            End If
        End With

    End Sub
    Private Sub btnDessine_Click(sender As Object, e As EventArgs) Handles btnDessine.Click
        ' The document is cleaned before the facades are checked, so a failed check leaves it
        ' empty. The later order matters: drawing, control display, then the count, which reads
        ' the drawn entities.
        myCurrentDoc.CleanDoc()
        If Not S1.ValideStructure() Then
            MsgBox("Vous devez valider la structure S1 pour pouvoir lancer le dessin !", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Dessine")
            Exit Sub
        End If
        If ConfigStructure <> ClModele.eConfigStructure.Droite Then
            If Not S2.ValideStructure() Then
                MsgBox("Vous devez valider la structure S2 pour pouvoir lancer le dessin !", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Dessine")
                Exit Sub
            End If
        End If
        If ConfigStructure = ClModele.eConfigStructure.En_U Then
            If Not S3.ValideStructure() Then
                MsgBox("Vous devez valider la structure S3 pour pouvoir lancer le dessin !", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Dessine")
                Exit Sub
            End If
        End If

        Dessine()

        myCurrentDoc.AfficheControle()

        ExecuteDecompte()

        ' Shows the count grid and the structure, count and plan tabs on the parameter form, then
        ' presses its count button.
        With frmParam
            AfficheDecompte(.GridDecompte)
            .AfficheTab("TabStructure")
            .AfficheTab("TabDecompte")
            .AfficheTab("TabPlan")
            .btnDecompte.PerformClick()
        End With
        With frmParam.tabcontrol2
            .SelectTab("tabStructure")
        End With

        frmParam.ToolStripMenuModele.Enabled = True

    End Sub

    Private Sub rbS1S2_Click(sender As Object, e As EventArgs) Handles rbS1S2.Click
        ' AfficheStructures runs first because it creates S2 on demand; ResetConsole would
        ' otherwise hit Nothing the first time this layout is chosen.
        AfficheStructures()
        S1.ResetConsole()
        S2.ResetConsole()
    End Sub

    Private Sub rbS1_Click(sender As Object, e As EventArgs) Handles rbS1.Click
        AfficheStructures()
    End Sub
    Private Sub rbS1S2S3_Click(sender As Object, e As EventArgs) Handles rbS1S2S3.Click
        ' Same ordering as the L layout, here also creating S3 before its console is reset.
        AfficheStructures()
        S1.ResetConsole()
        S2.ResetConsole()
        S3.ResetConsole()
    End Sub
    Private Sub cbModeleHM_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbModeleHM.SelectedIndexChanged
        ' The facades may still be Nothing, as during the constructor's LoadDefautValue, so each
        ' is checked before its defaults are refreshed for the new model.
        oModele.Modele = GetModeleHM()
        If Not IsNothing(S1) Then
            S1.MajDefaultConsole()
        End If
        If Not IsNothing(S2) Then
            S2.MajDefaultConsole()
        End If
        If Not IsNothing(S3) Then
            S3.MajDefaultConsole()
        End If
    End Sub

    Private Sub rbS1_CheckedChanged(sender As Object, e As EventArgs) Handles rbS1.CheckedChanged

    End Sub

    Private Sub cbSecuAbout_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbSecuAbout.SelectedIndexChanged
        ' Unlike the exterior and interior handlers, the about toe-board list is not refiltered
        ' here; only its selection moves to the type paired with the guardrail.
        Dim lType As ClModele.eTypeGC = GetTypeSecu(cbSecuAbout.Text)
        Select Case lType
            Case ClModele.eTypeGC.About
                SelectPlinthe(cbPlintheAbout, ClModele.eTypePlinthe.SANS)
            Case ClModele.eTypeGC.Lisses
                SelectPlinthe(cbPlintheAbout, ClModele.eTypePlinthe.AXEE)
            Case ClModele.eTypeGC.MDS1
                SelectPlinthe(cbPlintheAbout, ClModele.eTypePlinthe.AXEE)
            Case ClModele.eTypeGC.MDS2
                SelectPlinthe(cbPlintheAbout, ClModele.eTypePlinthe.SANS)
            Case ClModele.eTypeGC.Sans
                SelectPlinthe(cbPlintheAbout, ClModele.eTypePlinthe.SANS)

        End Select
    End Sub
    ''' <summary>
    ''' Scans every item and selects each whose uppercase text contains the key for the requested
    ''' type, so the last match wins; with no match the selection is left unchanged. Each selection
    ''' fires that combo's own change handler.
    ''' </summary>
    Private Sub SelectPlinthe(pCombo As ComboBox, pTypePlinthe As ClModele.eTypePlinthe)
        For Each lItem As String In pCombo.Items
            Select Case pTypePlinthe
                Case ClModele.eTypePlinthe.AXEE
                    If lItem.ToUpper.Contains("AX") Then
                        pCombo.SelectedIndex = pCombo.Items.IndexOf(lItem)
                    End If
                Case ClModele.eTypePlinthe.BOIS
                    If lItem.ToUpper.Contains("BOIS") Then
                        pCombo.SelectedIndex = pCombo.Items.IndexOf(lItem)
                    End If
                Case ClModele.eTypePlinthe.DEPORTEE
                    If lItem.ToUpper.Contains("DEPORT") Then
                        pCombo.SelectedIndex = pCombo.Items.IndexOf(lItem)
                    End If
                Case ClModele.eTypePlinthe.SANS
                    If lItem.ToUpper.Contains("SANS") Then
                        pCombo.SelectedIndex = pCombo.Items.IndexOf(lItem)
                    End If
            End Select
        Next lItem
    End Sub

    Private Sub cbSecuExt_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbSecuExt.SelectedIndexChanged
        ' Refills the exterior toe-board list for the chosen guardrail, then prefers the PLExt
        ' default and otherwise the first remaining item.
        With cbPlintheExt
            .Items.Clear()
            ' The list is refiltered for the chosen guardrail. If the filtered list is empty, the
            ' combo stays empty and the validation asks for a toe board.
            .Items.AddRange(majListePlinthesFacade(GetTypeSecu(cbSecuExt.Text), frmDefautParam.ListePLExt).ToArray)
            If .Items.Contains(frmDefautParam.PLExt) Then
                .SelectedIndex = .Items.IndexOf(frmDefautParam.PLExt)
            ElseIf .Items.Count > 0 Then
                .SelectedIndex = 0
            End If

        End With
    End Sub

    ''' <summary>
    ''' Keeps the items allowed for a guardrail type: Lisses keeps AX, BOIS or DÉP items, MDS1 and
    ''' MDS2 keep BOIS or DÉP, Sans keeps SANS, and About or any other type keeps none. Tests run on
    ''' uppercase text, so an item "Déportées" matches DÉP.
    ''' </summary>
    Private Function majListePlinthesFacade(pTypeGC As ClModele.eTypeGC, pListePlinthe As String()) As List(Of String)
        Dim lListeOut As New List(Of String)
        For Each litem As String In pListePlinthe
            Select Case pTypeGC
                Case ClModele.eTypeGC.Lisses
                    If litem.ToUpper.Contains("AX") Or litem.ToUpper.Contains("BOIS") Or litem.ToUpper.Contains("DÉP") Then
                        lListeOut.Add(litem)
                    End If
                Case ClModele.eTypeGC.MDS1, ClModele.eTypeGC.MDS2

                    If litem.ToUpper.Contains("BOIS") Or litem.ToUpper.Contains("DÉP") Then
                        lListeOut.Add(litem)
                    End If
                Case ClModele.eTypeGC.Sans
                    If litem.ToUpper.Contains("SANS") Then
                        lListeOut.Add(litem)
                    End If
            End Select

        Next litem
        Return lListeOut
    End Function

    Private Sub cbSecuInt_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbSecuInt.SelectedIndexChanged
        ' Same as the exterior handler, with a second fallback to the exterior default PLExt
        ' before the first item.
        With cbPlintheInt
            .Items.Clear()
            .Items.AddRange(majListePlinthesFacade(GetTypeSecu(cbSecuInt.Text), frmDefautParam.ListePLInt).ToArray)
            If .Items.Contains(frmDefautParam.PLInt) Then
                .SelectedIndex = .Items.IndexOf(frmDefautParam.PLInt)
            ElseIf .Items.Contains(frmDefautParam.PLExt) Then
                .SelectedIndex = .Items.IndexOf(frmDefautParam.PLExt)
            ElseIf .Items.Count > 0 Then
                .SelectedIndex = 0
            End If

        End With
    End Sub

    Private Sub cbLargeurBase_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbLargeurBase.SelectedIndexChanged

        ' Rebuilds the deck list for the chosen base width, keeping the Plateau default when it
        ' survives and otherwise selecting the first item.
        With cbTypePlateau
            .Items.Clear()
            Select Case True
                Case cbLargeurBase.Text.Contains("0m70")
                    .Items.AddRange(majListePlateaux(ClModele.eLargeurBase._0m70, frmDefautParam.ListePlateaux).ToArray)
                Case cbLargeurBase.Text.Contains("0m75")
                    .Items.AddRange(majListePlateaux(ClModele.eLargeurBase._0m75, frmDefautParam.ListePlateaux).ToArray)
            End Select
            If .Items.Contains(frmDefautParam.Plateau) Then
                .SelectedIndex = .Items.IndexOf(frmDefautParam.Plateau)
            Else
                .SelectedIndex = 0
            End If

        End With
    End Sub
    ''' <summary>
    ''' A 0m70 base keeps every deck type; a 0m75 base keeps only items that GetTypePlateau maps to
    ''' EDAC, that is the exact text "Standards (NF)".
    ''' </summary>
    Private Function majListePlateaux(pMailleBase As ClModele.eLargeurBase, pListePlateaux As String()) As List(Of String)
        Dim lListeOut As New List(Of String)
        For Each litem As String In pListePlateaux
            Select Case pMailleBase
                Case ClModele.eLargeurBase._0m70
                    lListeOut.Add(litem)
                Case ClModele.eLargeurBase._0m75
                    If GetTypePlateau(litem) = ClModele.eTypePlateau.EDAC Then
                        lListeOut.Add(litem)
                    End If
            End Select

        Next litem
        Return lListeOut
    End Function

    Private Sub rbS1S2_CheckedChanged(sender As Object, e As EventArgs) Handles rbS1S2.CheckedChanged

    End Sub

End Class
