''' <summary>
''' A WinForms control that edits one façade scaffold structure: bay width and preferred bay length,
''' total length, last floor height, number of accesses, net type and option boxes. Edits take
''' effect on Validated events, and each is compared with a prev* field so that the clFacade2020
''' model recomposes bays (ComposeMailles) or levels (ComposeNiveaux) only when the value has
''' changed. The counts are then shown again and the model's FlagNewCompo flags are cleared. Setters
''' cascade: floor height sets total height, and total height and obtained length both reset the tie
''' count through CalculNbAmarrage. The owning ucStructureHM supplies defaults and the sibling
''' structures S1/S2, which are used to align first-floor heights and to append a junction bay.
''' myFacade is created last in the constructor, so several handlers that can fire earlier test it
''' for Nothing.
''' </summary>
Public Class ucStructFacade : Inherits UserControl
    Public myFacade As clFacade2020
    Public myStructure As ucStructureHM
    ''' <summary>
    ''' Backing value for Nom; the names "S1", "S2" and "S3" drive the cross-structure checks in
    ''' ValideStructure and cbLargeurMaille_Validated.
    ''' </summary>
    Private vNom As String = ""
    Public isValidated As Boolean = False

    Public Sub New(ByRef pStructure As ucStructureHM, pNom As String)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        vNom = pNom

        ' The width list chosen here is replaced by LoadDefautValues whenever the structure has
        ' DefautValues.
        If pStructure.GetLargeurBase = ClModele.eLargeurBase._0m75 Then
            Me.cbLargeurMaille.Items.Clear()
            Me.cbLargeurMaille.Items.AddRange({"0m75", "1m05"})
        Else
            Me.cbLargeurMaille.Items.Clear()
            Me.cbLargeurMaille.Items.AddRange({"0m70", "1m00"})
        End If

        ' Selecting a net type here runs cbFilet_SelectedIndexChanged while myFacade is still
        ' Nothing, so the tie density is set without the pare-gravois check.
        cbFilet.SelectedIndex = 0

        ' myStructure must be assigned before LoadDefautValues, which reads
        ' myStructure.DefautValues.
        myStructure = pStructure
        LoadDefautValues()

        myFacade = New clFacade2020(Me)
        ' A default-checked diagonal box is applied once myFacade exists.
        chkDIAGOPLUS_CheckedChanged(chkDIAGOPLUS, EventArgs.Empty)
    End Sub

    Public Overloads Sub Dispose()
        ' Errors from the base Dispose are swallowed so that the model is still disposed
        ' afterwards.
        Try
            MyBase.Dispose()
        Catch ex As Exception
        End Try
        Me.myFacade.Dispose()
        GC.SuppressFinalize(Me)
        System.Console.WriteLine("Object " & Me.GetHashCode & " disposed.")
    End Sub

    ''' <summary>
    ''' Returns True at the first level with a pare-gravois; an empty level list gives False.
    ''' </summary>
    Public Function ContainsPareGravois() As Boolean
        For Each nv As clNiveau In myFacade.Niveaux
            If nv.PareGravois Then Return True
        Next
        Return False
    End Function

    Public Property Nom As String
        Get
            Return vNom
        End Get
        Set(value As String)
            vNom = value
        End Set
    End Property
    Public Property LargeurRenforcee As Boolean
        Get
            Return chkRenforce.Checked
        End Get
        Set(value As Boolean)
            chkRenforce.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' An empty label reads as 0; otherwise the comma is swapped for a dot and the text is
    ''' converted implicitly to Double.
    ''' </summary>
    Public Property LongueurObtenue As Double
        Get
            If lblLongueurObtenue.Text <> "" Then
                Return (lblLongueurObtenue.Text).Replace(",", ".")
            Else
                Return 0
            End If
        End Get
        Set(value As Double)

            ' For example, 12.5 is shown as "12.50". The tie count is recomputed because the
            ' surface depends on this length.
            Me.lblLongueurObtenue.Text = value.ToString("0.00")
            NbAmarrage = CalculNbAmarrage()
        End Set
    End Property


    Public Sub MajDefaultConsole()

        With myStructure
            ' Only the MultiRETO and MultiSYSTEM/MultiFACADE families replace the Console column's
            ' choices; other models keep the current list.
            Select Case .GetModeleHM
                Case ClModele.eModele.MultiRETO, ClModele.eModele.MultiRETO_EMB
                    Dim colConsole As DataGridViewComboBoxColumn = GridPlanchers.Columns("Console")
                    colConsole.Items.Clear()
                    colConsole.Items.AddRange(.DefautValues.ListeConsolesMR)
                Case ClModele.eModele.MultiSYSTEM, ClModele.eModele.MultiFACADE
                    Dim colConsole As DataGridViewComboBoxColumn = GridPlanchers.Columns("Console")
                    colConsole.Items.Clear()
                    colConsole.Items.AddRange(.DefautValues.ListeConsolesMS)
                Case Else
            End Select
        End With
    End Sub

    Private Sub LoadDefautValues()
        ' Without defaults the controls keep the values the constructor set.
        If IsNothing(myStructure.DefautValues) Then Exit Sub
        With myStructure.DefautValues

            Me.cbLargeurMaille.Items.Clear()
            Me.cbLargeurMaille.Items.AddRange(.ListeLargeur)
            Me.cbLargeurMaille.Text = .Largeur
            Me.cbLongueurMaillePref.Items.Clear()
            Me.cbLongueurMaillePref.Items.AddRange(.ListeLongueur)
            Me.cbLongueurMaillePref.Text = .Longueur
            Me.cbFilet.SelectedIndex = 0

            ' Setting these boxes fires their handlers. chkDIAGOPLUS and chkPot3m exit while
            ' myFacade is Nothing, and chkCouvreur recomputes the total height.
            Me.chkLissePied.Checked = .chkLissePied.Checked
            Me.chkDIAGOPLUS.Checked = .chkDIAGOPLUS.Checked
            Me.chkDiagoMaille1.Checked = .chkDiagoMaille1.Checked
            Me.chkCouvreur.Checked = .chkCouvreur.Checked
            Me.chkPot3m.Checked = .chkPot3m.Checked
            MajDefaultConsole()

        End With
    End Sub

    Public Property Largeur As Double

        Get
            ' Texts like "0m75" become "00.75", which gives 0.75, and "1m05" gives 1.05. A "0"
            ' prefix makes an empty text parse as 0.
            Dim lLargeur As Double = CDbl("0" & Me.cbLargeurMaille.Text.Replace(",", ".").Replace("m", "."))
            ' A zero or empty width falls back to the first list item, which is then parsed the
            ' same way.
            If lLargeur = 0 Then
                Me.cbLargeurMaille.SelectedIndex = 0
                lLargeur = CDbl("0" & Me.cbLargeurMaille.Text.Replace(",", ".").Replace("m", "."))
            End If
            Return lLargeur
        End Get

        Set(value As Double)
            ' 1.05 becomes "1m05" to match the list format. Only an index above 0 is applied, so a
            ' missing value and the first item both select index 0.
            Dim pText As String = value.ToString("0.00").Replace(".", "m")
            Dim pIndex As Integer = cbLargeurMaille.Items.IndexOf(pText)
            If pIndex > 0 Then
                cbLargeurMaille.SelectedIndex = pIndex
            Else
                cbLargeurMaille.SelectedIndex = 0
            End If
            prevLargeur = Largeur
        End Set

    End Property

    Public Property LongueurPref As Double
        Get
            Dim lLongueurPref As Double = CDbl("0" & Me.cbLongueurMaillePref.Text.Replace(",", ".").Replace("m", "."))
            If lLongueurPref = 0 Then
                ' An empty preferred length falls back to the last list item, unlike Largeur,
                ' which uses the first.
                Me.cbLongueurMaillePref.SelectedIndex = Me.cbLongueurMaillePref.Items.Count - 1
                lLongueurPref = CDbl("0" & Me.cbLongueurMaillePref.Text.Replace(",", ".").Replace("m", "."))
            End If
            Return lLongueurPref
        End Get
        Set(value As Double)
            ' Zero or negative values are ignored, and a value not in the list leaves the current
            ' selection unchanged.
            If value > 0 Then
                Dim pIndex As Integer = Me.cbLongueurMaillePref.Items.IndexOf(value.ToString("0.00").Replace(".", "m"))
                If pIndex >= 0 Then Me.cbLongueurMaillePref.SelectedIndex = pIndex
            End If
        End Set
    End Property

    Public Property Longueur As Double
        Get
            ' The "0" prefix lets an empty box read as 0, and "12,5" reads as 012.5, which is
            ' 12.5.
            Return 0 & Me.txtLongTotale.Text.Replace(",", ".").Replace("m", ".")
        End Get

        Set(value As Double)
            Me.txtLongTotale.Text = value.ToString("0.00")
        End Set
    End Property

    Public Property HauteurPlancher As Double
        Get
            Return 0 & Me.txtHautPlancher.Text.Replace(",", ".").Replace("m", ".")
        End Get

        Set(value As Double)
            Me.txtHautPlancher.Text = value.ToString("0.00")
            ' Changing the floor height cascades: the total height changes, and its setter
            ' recomputes the tie count.
            Me.HauteurTotale = CalculHauteurTotal()
        End Set
    End Property

    Public Function CalculHauteurTotal() As Double
        ' For example, a 10 m floor gives a total of 11.5 m with chkCouvreur checked and 11 m
        ' without.
        If Me.chkCouvreur.Checked Then
            Return HauteurPlancher + 1.5
        Else
            Return HauteurPlancher + 1
        End If
    End Function


    Public Property HauteurTotale As Double
        Get
            Return 0 & Me.lblHauteurTotale.Text.Replace(",", ".").Replace("m", ".")
        End Get
        Set(value As Double)
            Me.lblHauteurTotale.Text = value.ToString("0.00")
            NbAmarrage = CalculNbAmarrage()
        End Set
    End Property

    Public Property NbAcces As Integer
        Get
            ' The text is parsed as Double and narrowed to Integer; the "0" prefix makes an empty
            ' box read as 0.
            Return CDbl("0" & Me.txtNbreAcces.Text)
        End Get
        Set(value As Integer)
            Me.txtNbreAcces.Text = value.ToString("0")
            ' Syncing prevNbAcces means a value set from code does not trigger a recomposition on
            ' the next Validated.
            prevNbAcces = value
        End Set
    End Property


    Public Property Depart3m As Boolean
        Get
            Return Me.chkPot3m.Checked
        End Get
        Set(value As Boolean)
            Me.chkPot3m.Checked = value
        End Set
    End Property


    Public Property DiagoPlus As Boolean
        Get
            Return Me.chkDIAGOPLUS.Checked
        End Get
        Set(value As Boolean)
            Me.chkDIAGOPLUS.Checked = value
        End Set
    End Property

    Public Property LissesPied As Boolean
        Get
            Return Me.chkLissePied.Checked
        End Get
        Set(value As Boolean)
            Me.chkLissePied.Checked = value
        End Set
    End Property

    Public Property Couvreur As Boolean
        Get
            Return Me.chkCouvreur.Checked
        End Get
        Set(value As Boolean)
            Me.chkCouvreur.Checked = value
        End Set
    End Property

    Private Sub btnValidate_Click(sender As Object, e As EventArgs) Handles btnValidate.Click
        ValideStructure()
    End Sub

    Public Function ValideStructure() As Boolean
        ' The checks run in order, and the first failure shows a message titled with the structure
        ' name and returns False.
        If Me.Longueur < 1 Then
            MsgBox("La longueur de votre structure est incohérente. Veuillez corriger !", MsgBoxStyle.Exclamation, "Valide " & vNom)
            Return False
        ElseIf Me.cbLongueurMaillePref.Text = "" Then
            MsgBox("La longueur maille préférée n'est pas définie. Veuillez corriger !", MsgBoxStyle.Exclamation, "Valide " & vNom)
            Return False
        ElseIf Me.txtNbreAcces.Text = "" Then
            MsgBox("Le nombre d'accès n'est pas défini. Veuillez corriger !", MsgBoxStyle.Exclamation, "Valide " & vNom)
            Return False
        ElseIf Me.cbLargeurMaille.Text = "" Then
            MsgBox("La largeur de votre structure n'est pas définie. Veuillez corriger !", MsgBoxStyle.Exclamation, "Valide " & vNom)
            Return False
        ElseIf Me.HauteurPlancher = 0 Then
            MsgBox("La hauteur de votre dernier plancher n'est pas définie. Veuillez corriger !", MsgBoxStyle.Exclamation, "Valide " & vNom)
            Return False
        ElseIf Me.Nom <> "S1" And Me.myFacade.GetNiveau(0).Hauteur <> myStructure.S1.myFacade.GetNiveau(0).Hauteur Then
            MsgBox("Le premier plancher doit être à la même hauteur que la structure S1. Veuillez Corriger la hauteur de votre structure.", MsgBoxStyle.Exclamation, "Valide " & vNom)
            Return False
        Else
            ' On success the bay positions and the obtained length are recomputed.
            Me.ReIndexeMaille()
            Return True
        End If
    End Function

    Public Sub AfficheMailles()
        ' Shows the number of bays, then clears the flag.
        lblNbreMailles.Text = myFacade.Mailles.Count
        myFacade.FlagNewCompoMailles = False
    End Sub

    Public Sub AfficheNiveaux()
        ' Same pattern as AfficheMailles, applied to the level count.
        lblNbreNiveauPlateaux.Text = myFacade.Niveaux.Count
        myFacade.FlagNewCompoNiveaux = False
    End Sub

    Private Sub txtLongTotale_Validated(sender As Object, e As EventArgs) Handles txtLongTotale.Validated
        ' Recomposition runs only when the committed total length differs from the last one.
        If Longueur <> prevLongueur Then
            ' The access count text is reset to 0 before the bays are recomposed.
            txtNbreAcces.Text = 0
            myFacade.ComposeMailles()
            If myFacade.FlagNewCompoMailles Then
                AfficheMailles()
            End If
            prevLongueur = Longueur
        End If
    End Sub

    ''' <summary>
    ''' These hold the last committed values. Starting at 0 means the first nonzero entry triggers a
    ''' composition.
    ''' </summary>
    Private prevLongueur As Double = 0
    Private prevLongueurPref As Double = 0
    Private prevHauteurPlancher As Double = 0
    Private prevLargeur As Double = 0
    Private prevNbAcces As Integer = 0

    Private Sub cbLongueurMaillePref_Validated(sender As Object, e As EventArgs) Handles cbLongueurMaillePref.Validated
        ' Reading LongueurPref can itself select the last list item when the box is empty.
        If LongueurPref <> prevLongueurPref Then
            myFacade.ComposeMailles()
            If myFacade.FlagNewCompoMailles Then
                AfficheMailles()
            End If
            prevLongueurPref = LongueurPref
        End If
    End Sub
    Public Sub ReIndexeMaille()
        Dim pPosX As Double = 0
        Dim pTotal As Double = 0
        ' The grid rows are cast to clMaille. Lengths 2.5, 3 and 2.5 give PosX values 0, 2.5 and
        ' 5.5 and a total of 8.
        For Each row As clMaille In Me.GridLongMailles.Rows
            row.PosX = pPosX
            pPosX += row.Longueur
            pTotal += row.Longueur
        Next
        ' Going through the setter also refreshes the label and the tie count.
        LongueurObtenue = pTotal
    End Sub

    Private Sub GridLongMailles_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles GridLongMailles.RowsAdded
        ' Writing the label directly skips the LongueurObtenue setter, so the tie count is not
        ' recomputed here.
        Me.lblLongueurObtenue.Text = myFacade.CalculeLongueurObtenue.ToString("0.00")
    End Sub

    Private Function GetTypeMaille(pValue As String) As clMaille.eTypeMaille
        ' Only the exact text "Accès" maps to an access bay; any other value, including an empty
        ' one, maps to Travail.
        Select Case pValue
            Case "Accès"
                Return clMaille.eTypeMaille.Accès
            Case Else
                Return clMaille.eTypeMaille.Travail
        End Select
    End Function

    Private Sub btnAjouteMaille_Click(sender As Object, e As EventArgs) Handles btnAjouteMaille.Click
        ' "2m50" becomes "02.50", which is 2.5. An empty box passes 0 here, with no fallback to
        ' the last list item.
        AjouteMaille(clMaille.eTypeMaille.Travail, "0" & Me.cbLongueurMaillePref.Text.Replace("m", "."), False)
    End Sub

    Public Sub AjouteMaille(pTypeMaille As clMaille.eTypeMaille, pLongeurPref As Double, pFlagJonction As Boolean)
        ' The new bay is given index Mailles.Count and the current LongueurObtenue.
        myFacade.Mailles.Add(New clMaille(myFacade, myFacade.Mailles.Count, pTypeMaille, pLongeurPref, LongueurObtenue, pFlagJonction))
    End Sub

    Public Sub SupprimeMaille(pMaille As clMaille)
        myFacade.DeleteMaille(pMaille)
    End Sub

    Private Sub InsertLigneMaille_Click(sender As Object, e As EventArgs) Handles InsertLigneMaille.Click
        If Not IsNothing(GridLongMailles.CurrentRow) Then
            ' The new bay is inserted before the current row with that row's index and 0 where
            ' AjouteMaille passes the obtained length. PosX values are only recalculated later by
            ' ReIndexeMaille.
            Dim pIndex As Integer = GridLongMailles.CurrentRow.Index
            myFacade.Mailles.Insert(pIndex, New clMaille(myFacade, pIndex, clMaille.eTypeMaille.Travail, LongueurPref, 0, False))
        Else
            ' With no current row, the insert falls back to appending through the add button.
            btnAjouteMaille.PerformClick()
        End If
    End Sub

    Private Sub txtHautPlancher_Validated(sender As Object, e As EventArgs) Handles txtHautPlancher.Validated
        If HauteurPlancher <> prevHauteurPlancher Then
            myFacade.ComposeNiveaux()
            If myFacade.FlagNewCompoNiveaux Then
                AfficheNiveaux()
            End If
            prevHauteurPlancher = HauteurPlancher
            HauteurTotale = CalculHauteurTotal()
            ' When any level has a pare-gravois, the covered-net entry is forced, and its handler
            ' sets the density to 12.
            If myFacade.ContainsPareGravois Then cbFilet.SelectedIndex = cbFilet.Items.IndexOf("Echafaudage recouvert d'un filet ou paregravois")
        End If
    End Sub

    Public Sub ResetConsole()
        ' A model with no level list is skipped; otherwise every level's bracket reference is set
        ' empty.
        If Not IsNothing(myFacade.Niveaux) Then
            For Each lv As clNiveau In myFacade.Niveaux
                lv.RefConsole = ""
            Next
        End If
    End Sub

    Private Sub GridPlanchers_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles GridPlanchers.CellEndEdit
        ' Each editable column pushes its change into the matching clNiveau row.
        Select Case GridPlanchers.Columns(e.ColumnIndex).Name
            Case "TypePlancher"
                Dim nv As clNiveau = GridPlanchers.Rows(e.RowIndex)
                nv.MajTypeNiveau()
            Case "Console"
                ' Brackets are kept only on straight structures. Otherwise the cell is emptied, the
                ' "no bracket" value that Dessine and ResetConsole use.
                If myStructure.ConfigStructure = ClModele.eConfigStructure.Droite Then
                    Dim nv As clNiveau = GridPlanchers.Rows(e.RowIndex)
                    nv.MajTypeConsole()
                Else
                    MsgBox("Les consoles ne sont possibles que pour les structures droites", MsgBoxStyle.Exclamation, "Consoles")
                    GridPlanchers.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = ""
                End If
            Case "PareGravois"
                Dim nv As clNiveau = GridPlanchers.Rows(e.RowIndex)
                nv.MajPareGravois()
                ' The first pare-gravois moves the net type from index 0 to index 1. Removing the
                ' last one while index 1 is selected asks the user, and answering No returns to
                ' index 0.
                If Me.ContainsPareGravois And Me.cbFilet.SelectedIndex = 0 Then
                    cbFilet.SelectedIndex = 1
                ElseIf Not Me.ContainsPareGravois And Me.cbFilet.SelectedIndex = 1 Then
                    If MsgBox("L'échafaudage sera t-il revouvert d'un filet ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Amarrage") = MsgBoxResult.No Then
                        cbFilet.SelectedIndex = 0
                    End If
                End If
        End Select
    End Sub

    Private Sub txtNbreAcces_TextChanged(sender As Object, e As EventArgs) Handles txtNbreAcces.TextChanged

    End Sub

    Private Sub txtNbreAcces_Validated(sender As Object, e As EventArgs) Handles txtNbreAcces.Validated
        If NbAcces <> prevNbAcces Then
            myFacade.ComposeMailles()
            If myFacade.FlagNewCompoMailles Then
                AfficheMailles()
            End If
            ' The flag is cleared even when AfficheMailles was not called.
            myFacade.FlagNewCompoMailles = False
            prevNbAcces = NbAcces
        End If
    End Sub

    Private Sub chkCouvreur_CheckedChanged(sender As Object, e As EventArgs) Handles chkCouvreur.CheckedChanged
        Me.HauteurTotale = CalculHauteurTotal()
    End Sub

    Private Sub chkDIAGOPLUS_CheckedChanged(sender As Object, e As EventArgs) Handles chkDIAGOPLUS.CheckedChanged
        If IsNothing(myFacade) Then Exit Sub
        ' The diagonal step is 2 when the box is checked and 5 otherwise, and the diagonals are
        ' then rebuilt.
        If chkDIAGOPLUS.Checked Then
            myFacade.PasDiago = 2
        Else
            myFacade.PasDiago = 5
        End If
        myFacade.Diagonalise()
    End Sub

    Private Sub chkPot3m_CheckStateChanged(sender As Object, e As EventArgs) Handles chkPot3m.CheckStateChanged
        If Not IsNothing(myFacade) Then
            myFacade.MajFiles()
        End If
    End Sub

    ''' <summary>
    ''' This is called on the preceding structure when the next structure's width is validated;
    ''' pLargeur is that next width.
    ''' </summary>
    Public Sub CheckLastMaille(pLargeur As Double)
        'Verifie si la dernière maille contient un jonction incoherente
        If Not IsNothing(myFacade.LastMaille) Then
            With myFacade.LastMaille
                If .FlagJonction Then
                    ' A junction bay whose length no longer matches the new width is removed, and
                    ' the second block then reads LastMaille again.
                    If .Longueur <> pLargeur Then SupprimeMaille(myFacade.LastMaille)
                End If
            End With
        End If

        'Verifie si la derniere maille est la bonne
        If Not IsNothing(myFacade.LastMaille) Then
            With myFacade.LastMaille
                If Not .FlagJonction Then
                    ' For width 0.75, a 0.75 junction bay is appended. For width 1.0, one is
                    ' appended only if the last bay is shorter than 1.5, so a 2.5 bay gets none
                    ' and a 1.0 bay gets one. A matching junction that was kept is not duplicated.
                    If (pLargeur <> 1.0 Or (pLargeur = 1 And .Longueur < 1.5)) Then
                        AjouteMaille(clMaille.eTypeMaille.Travail, pLargeur, True)
                    End If
                End If
            End With
        End If
    End Sub

    Private Sub cbLargeurMaille_Validated(sender As Object, e As EventArgs) Handles cbLargeurMaille.Validated
        ' S2 adjusts S1 and S3 adjusts S2; S1 and any other name do nothing.
        If Me.Nom = "S2" Then
            myStructure.S1.CheckLastMaille(Largeur)
        ElseIf Me.Nom = "S3" Then
            myStructure.S2.CheckLastMaille(Largeur)
        End If
    End Sub

    Private Sub GridPlanchers_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridPlanchers.CellContentClick

    End Sub

    Public Property DensiteAmarrage As Integer
        Get
            ' The "0" prefix makes an empty box read as 0, and the text is converted implicitly to
            ' Integer.
            Return "0" & Me.txtAmarrage.Text
        End Get
        Set(value As Integer)
            Me.txtAmarrage.Text = value
            Me.NbAmarrage = CalculNbAmarrage()
        End Set
    End Property

    Public Property NbAmarrage As Integer
        Get
            Return "0" & Me.txtNbreAmarrage.Text
        End Get
        Set(value As Integer)
            Me.txtNbreAmarrage.Text = value.ToString("0")
        End Set
    End Property

    Public ReadOnly Property SurfaceTotale As Double
        Get
            ' The surface is written to the box rounded to one decimal and read back, so callers
            ' get the rounded value: 12.5 × 11 gives 137.5.
            Me.txtSurfaceTotale.Text = (LongueurObtenue * HauteurTotale).ToString("0.0")
            Return Me.txtSurfaceTotale.Text
        End Get
    End Property

    Private Function CalculNbAmarrage() As Integer
        Dim pMaxZoneAmarrage As Integer
        ' This rounds the surface divided by the density upward, with at least 2. For 137.5 m² at
        ' 12, the floor is 11 and the remainder is 5.5, so the result is 12. A density of 0 leaves
        ' the count at 0, which gives 2.
        If DensiteAmarrage > 0 Then
            pMaxZoneAmarrage = Math.Floor(SurfaceTotale / DensiteAmarrage)
            If SurfaceTotale Mod DensiteAmarrage > 0 Then
                pMaxZoneAmarrage += 1
            End If
        End If
        Return Math.Max(2, pMaxZoneAmarrage)
    End Function

    Private Sub cbFilet_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbFilet.SelectedIndexChanged
        ' "non recouvert" is tested first because that text also contains "recouvert".
        If cbFilet.Text.Contains("non recouvert") Then
            Me.DensiteAmarrage = 24
            'verifie si pare gravois législation 
            If Not IsNothing(myFacade) Then
                If ContainsPareGravois() Then
                    MsgBox("1 amarrage pour 24m² est insuffisant avec un paregravois.", MsgBoxStyle.Exclamation, "Amarrage")
                    ' Reselecting re-enters this handler on the covered entry, which sets the
                    ' density to 12.
                    cbFilet.SelectedIndex = cbFilet.Items.IndexOf("Echafaudage recouvert d'un filet ou paregravois")
                End If
            End If

        ElseIf cbFilet.Text.Contains("recouvert") Then
            Me.DensiteAmarrage = 12
        ElseIf cbFilet.Text.Contains("autre") Then
            Me.DensiteAmarrage = 12
        End If
    End Sub

    Public ReadOnly Property TypeFilet() As String
        Get
            ' Same test order as cbFilet_SelectedIndexChanged; text matching none of the three
            ' gives "(?)".
            If Me.cbFilet.Text.Contains("non recouvert") Then
                Return "(NR)"
            ElseIf Me.cbFilet.Text.Contains("recouvert") Then
                Return "(R)"
            ElseIf Me.cbFilet.Text.Contains("autre") Then
                Return "(A)"
            Else
                Return "(?)"
            End If
        End Get
    End Property

    Private Sub txtHautPlancher_TextChanged(sender As Object, e As EventArgs) Handles txtHautPlancher.TextChanged

    End Sub

    Private Sub GridPlanchers_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles GridPlanchers.RowsAdded
        ' Only the row at e.RowIndex is compared, and the floor height is only raised, never
        ' lowered. Raising it cascades to the total height and the tie count.
        If Me.HauteurPlancher < GridPlanchers.Rows(e.RowIndex).Cells("Niveau").Value Then
            Me.HauteurPlancher = GridPlanchers.Rows(e.RowIndex).Cells("Niveau").Value
        End If

    End Sub

    Public ReadOnly Property Niveaux() As DataGridViewRowCollection
        Get
            ' Returns the grid's live row collection, not a copy.
            Return Me.GridPlanchers.Rows
        End Get
    End Property

    Private Sub GridLongMailles_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles GridLongMailles.UserDeletingRow
        Dim row As clMaille = e.Row
        ' The length is subtracted before the model loses the bay; UserDeletedRow then recomputes
        ' the whole total through ReIndexeMaille.
        LongueurObtenue -= row.Longueur
        myFacade.Mailles.Remove(row)
    End Sub

    Private Sub GridLongMailles_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles GridLongMailles.UserDeletedRow
        ReIndexeMaille()
    End Sub

    Private Sub GridLongMailles_CellValidated(sender As Object, e As DataGridViewCellEventArgs) Handles GridLongMailles.CellValidated

    End Sub

    Private Sub GridLongMailles_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles GridLongMailles.CellValidating
        If GridLongMailles.Columns(e.ColumnIndex).Name = "Longueur_Maille" Then
            ' The old length is removed and the edited one added, so an edit from "2m50" to "3m00"
            ' adds 0.5. Each step goes through the setter, which recomputes the tie count.
            LongueurObtenue -= GridLongMailles.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString.Replace("m", ".")
            LongueurObtenue += e.FormattedValue.ToString.Replace("m", ".")
        End If
    End Sub
End Class
