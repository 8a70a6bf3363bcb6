' Builds a 3D drawing of a tower made of stacked levels by inserting named blocks into a
' VectorDraw document, and lets the user edit parts of it from a context menu. Dessine clears the
' document and places the post columns (clFile). It then stacks levels (clNiveauLimon) that are 1
' or 2 units high; each level builds its landing (clPalier, which builds four clFacePalier) and,
' below the top landing, a stair flight (clVoleeLimon). Diagonals and, optionally, dimensions
' follow. Every module derives from clModuleTLimon, which gives it a named selection whose first
' item is an origin point, so the module's blocks can be moved, mirrored or removed together.
' LargeurPalier, LargeurVolee, HauteurDerPalier, TypeTour and myModele must be set before Dessine,
' because every module reads them through Tour while it is being constructed.
Imports VectorDraw.Geometry
Imports VectorDraw.Professional

''' <summary>
''' Holds the tower dimensions and the lists of modules built by Dessine. It also handles
''' context-menu actions on single inserted blocks: opening a side through clPorteLimon, moving or
''' flipping a diagonal, and hiding an item.
''' </summary>
Public Class clTLIMON
    ''' <summary>
    ''' Drawing wrapper received by the constructor; nested modules reach the same document through
    ''' Tour.oDocument (myCurrentDoc).
    ''' </summary>
    Private oDocument As clDocDessin
    Private oModele As ClModele = Nothing
    Private vNom As String = ""
    ''' <summary>
    ''' Backing field shared by Pot3m and DepPot3m; clFile.CreateFile reads it to choose between 3
    ''' and 2 unit posts.
    ''' </summary>
    Private vPot3m As Boolean
    ''' <summary>
    ''' Post columns created by PlacePieds; emptied at the start of Dessine and disposed one by one
    ''' in Dispose.
    ''' </summary>
    Private listFiles As List(Of clFile)
    Private vLargeurVolee As Double
    Private vLargeurPalier As Double
    ''' <summary>
    ''' Integer height of the top landing; the tower's total height (HauteurTour) is one more than
    ''' this value.
    ''' </summary>
    Private vHauteurDerPalier As Integer
    Private vTypeTour As clTESCALU.eTypeTour
    ''' <summary>
    ''' Levels in build order; the index of each level equals its NumNiveau, which decides its
    ''' parity and therefore which end its landing sits at.
    ''' </summary>
    Private listeNiveau As List(Of clNiveauLimon)
    ''' <summary>
    ''' Openings created from the context menu; the current count becomes the number of the next
    ''' opening, and so the name of its selection.
    ''' </summary>
    Private listePortes As New List(Of clPorteLimon)
    ''' <summary>
    ''' Collects the entities inserted directly by the tower, the diagonals and the dimensions, as
    ''' opposed to those owned by modules. This lets Dispose remove them from the model and lets
    ''' PlaceDiagoGrandCote count exactly what it has just inserted.
    ''' </summary>
    Private Selection As New vdCollections.vdSelection("TOUR")

    ''' <summary>
    ''' One menu instance is attached to the drawing control; its items are cleared and rebuilt
    ''' every time it opens.
    ''' </summary>
    Public ContextMenu As New ContextMenuStrip
    Public AfficheCoteModele As Boolean = False

    Public Sub New(ByRef pdocument As clDocDessin)
        ' Must be assigned before the steps below, because myDocument simply returns this field.
        oDocument = pdocument

        oDocument.SetStructure(Me)

        listFiles = New List(Of clFile)
        listeNiveau = New List(Of clNiveauLimon)

        If IsNothing(Selection) Then Selection = New vdCollections.vdSelection("TOUR")
        Selection.SetUnRegisterDocument(myDocument.myDoc)

        ' Every right click on the control shows this menu, and MenuContextuelOpening rebuilds its
        ' items from the current grip selection before it appears.
        oDocument.myControl.ContextMenuStrip = Me.ContextMenu
        AddHandler ContextMenu.Opening, AddressOf MenuContextuelOpening
    End Sub


    ''' <summary>
    ''' Libère les ressources utilisées par le module de calcul de plan de limon proprement.
    ''' </summary>
    Public Sub Dispose()
        ' Columns, levels and openings are disposed first, each removing its own entities from the
        ' model, before the tower removes the entities that it inserted itself.
        For Each aFile As clFile In listFiles
            aFile.Dispose()
        Next
        listFiles.Clear()

        For Each aNiveau As clNiveauLimon In listeNiveau
            aNiveau.Dispose()
        Next
        listeNiveau.Clear()

        For Each aPorte As clPorteLimon In listePortes
            aPorte.Dispose()
        Next
        listePortes.Clear()

        If Not IsNothing(oDocument) Then
            ' Removes every diagonal and dimension collected in Selection from the model, then
            ' empties the selection and drops it from the document's Selections collection.
            For Each item As vdPrimaries.vdFigure In Selection
                oDocument.myDoc.Model.Entities.RemoveItem(item)
            Next
            Selection.RemoveAll()
            oDocument.myDoc.Selections.RemoveItem(Selection)
        End If

        ' Supprimer les objets non gérés par .NET (ici, aucun dans ce cas)

        ' Libérer la mémoire et supprimer l'objet d'autres façons, si nécessaire.

        ' Oublier l'objet en cours de destruction.
        GC.SuppressFinalize(Me)

        ' Imprimer un message selon lequel l'objet est détruit.
        Console.WriteLine("Object " & GetHashCode() & " disposed.")
    End Sub

    ''' <summary>
    ''' Menu for plinths, rails and blocks whose name starts with "HMTRA". The items are cleared
    ''' first because the menu is rebuilt on each opening; the full-opening entry is created
    ''' disabled, so only the half opening can be started from here.
    ''' </summary>
    Private Sub CreateContextMenu()
        ContextMenu.Items.Clear()
        ContextMenu.Text = "Menu Tours Escaliers Limon"
        With ContextMenu.Items
            Dim aItem As ToolStripMenuItem = .Add("Ouvrir Moitié", Nothing, AddressOf OuvreMoitie)
            aItem = .Add("Ouvrir Complet", Nothing, AddressOf OuvreComplet)
            aItem.Enabled = False
            .Add("-")
            aItem = .Add("Supprimer élément", Nothing, AddressOf SupprimeItem)
        End With
    End Sub
    ''' <summary>
    ''' Menu for diagonal blocks (names starting with "HMDIA"); the two move entries shift the
    ''' selected insert by 0.5 along Z.
    ''' </summary>
    Private Sub CreateContextMenuDiago()
        ContextMenu.Items.Clear()
        ContextMenu.Text = "Menu Tours Escaliers Limon"
        With ContextMenu.Items
            .Add("Monter la diago de 0m50", Nothing, AddressOf MonteElement)
            .Add("Descendre la diago de 0m50", Nothing, AddressOf DescendElement)
            .Add("-")
            .Add("Changer le sens de la diago", Nothing, AddressOf InverseDiago)
            .Add("-")
            .Add("Supprimer élément", Nothing, AddressOf SupprimeItem)
        End With
    End Sub

    ''' <summary>
    ''' Takes the last grip-selected insert and classifies it with clPorteLimon.elementsize, which
    ''' zeroes any extent below 0.7. A zero x extent means the diagonal lies across the short end; a
    ''' zero y extent means it lies along a long face.
    ''' </summary>
    Private Sub InverseDiago()

        Dim aInsert As vdFigures.vdInsert = myDocument.myDoc.GetGripSelection.Last
        Using SizeDiago As gPoint = clPorteLimon.elementsize(aInsert)
            Console.WriteLine((aInsert.BoundingBox.Max.z + aInsert.BoundingBox.Min.z) / 2)
            Console.WriteLine((aInsert.BoundingBox.Max.y + aInsert.BoundingBox.Min.y) / 2)

            ' The mirror line passes through the centre of the bounding box: it is vertical when x
            ' is zero and parallel to Y when y is zero. "no" replaces the insert instead of
            ' keeping a copy. When neither extent is zero nothing is mirrored, but the selection
            ' is still cleared.
            If SizeDiago.x = 0 Then
                myDocument.myDoc.CommandAction.CmdMirror(aInsert, New gPoint((aInsert.BoundingBox.Max.x + aInsert.BoundingBox.Min.x) / 2, (aInsert.BoundingBox.Max.y + aInsert.BoundingBox.Min.y) / 2, (aInsert.BoundingBox.Max.z + aInsert.BoundingBox.Min.z) / 2), New gPoint((aInsert.BoundingBox.Max.x + aInsert.BoundingBox.Min.x) / 2, (aInsert.BoundingBox.Max.y + aInsert.BoundingBox.Min.y) / 2, (aInsert.BoundingBox.Max.z + aInsert.BoundingBox.Min.z) / 2 - 1), "no")
            ElseIf SizeDiago.y = 0 Then
                myDocument.myDoc.CommandAction.CmdMirror(aInsert, New gPoint((aInsert.BoundingBox.Max.x + aInsert.BoundingBox.Min.x) / 2, (aInsert.BoundingBox.Max.y + aInsert.BoundingBox.Min.y) / 2, (aInsert.BoundingBox.Max.z + aInsert.BoundingBox.Min.z) / 2), New gPoint((aInsert.BoundingBox.Max.x + aInsert.BoundingBox.Min.x) / 2, (aInsert.BoundingBox.Max.y + aInsert.BoundingBox.Min.y) / 2 - 1, (aInsert.BoundingBox.Max.z + aInsert.BoundingBox.Min.z) / 2), "no")
            End If
        End Using
        ' Clearing the grip selection means the next menu opening starts from a fresh pick rather
        ' than a stale one.
        myDocument.myDoc.GetGripSelection.RemoveAll()
        myDocument.myDoc.Redraw(True)
    End Sub

    Private Sub MonteElement()
        Dim aInsert As vdFigures.vdInsert = myDocument.myDoc.GetGripSelection.Last
        ' The move vector runs from the origin to (0, 0, 0.5), so the insert rises by exactly 0.5
        ' whatever its position.
        myDocument.myDoc.CommandAction.CmdMove(aInsert, New gPoint(0, 0, 0), New gPoint(0, 0, 0.5))
        myDocument.myDoc.GetGripSelection.RemoveAll()
        myDocument.myDoc.Redraw(True)
    End Sub
    Private Sub DescendElement()
        Dim aInsert As vdFigures.vdInsert = myDocument.myDoc.GetGripSelection.Last
        myDocument.myDoc.CommandAction.CmdMove(aInsert, New gPoint(0, 0, 0), New gPoint(0, 0, -0.5))
        myDocument.myDoc.GetGripSelection.RemoveAll()
        myDocument.myDoc.Redraw(True)
    End Sub
    ''' <summary>
    ''' TrouvePlinthe may replace the grip selection with the plinth found under a selected rail, so
    ''' Item(0) below is always the plinth when it returns True.
    ''' </summary>
    Private Sub OuvreMoitie()
        If IsNothing(listePortes) Then listePortes = New List(Of clPorteLimon)
        If TrouvePlinthe() Then
            ' The new opening is numbered by the current count, so the first one is named
            ' "PORTE000", the next "PORTE001", and so on.
            Dim aPorte = New clPorteLimon(Me, listePortes.Count, myDocument.myDoc.GetGripSelection.Item(0))
            listePortes.Add(aPorte)
            aPorte.OuvreMoitie()
            myDocument.myDoc.GetGripSelection.RemoveAll()
            myDocument.myDoc.Redraw(True)
        Else
            MsgBox("Impossible de trouver la plinthe de base. Veuillez sélectionner une lisse placée à 0m50 ou 1m00 au dessus la plinthe du palier à ouvrir.", MsgBoxStyle.Exclamation, "Insertion du sortie")
        End If

    End Sub

    Private Sub OuvreComplet()
        If IsNothing(listePortes) Then listePortes = New List(Of clPorteLimon)
        If TrouvePlinthe() Then
            Dim aPorte = New clPorteLimon(Me, listePortes.Count, myDocument.myDoc.GetGripSelection.Item(0))
            listePortes.Add(aPorte)
            aPorte.OuvreComplet()
            myDocument.myDoc.GetGripSelection.RemoveAll()
            myDocument.myDoc.Redraw(True)
        Else
            MsgBox("Impossible de trouver la plinthe de base. Veuillez sélectionner une lisse placée à 0m50 ou 1m00 au dessus la plinthe du palier à ouvrir.", MsgBoxStyle.Exclamation, "Insertion du sortie")
        End If
    End Sub

    ''' <summary>
    ''' The item is only made invisible. It stays in the model and in its module's selection, so
    ''' ClearItem and Dispose still remove it later.
    ''' </summary>
    Private Sub SupprimeItem()
        Dim aInsert As vdFigures.vdInsert = myDocument.myDoc.GetGripSelection.Last
        aInsert.visibility = vdPrimaries.vdFigure.VisibilityEnum.Invisible
        myDocument.myDoc.GetGripSelection.RemoveAll()
        myDocument.myDoc.Redraw(True)
    End Sub

    ''' <summary>
    ''' Requires exactly one selected object whose type name ends with "vdInsert"; the block-name
    ''' prefix then picks the menu. In every other case the menu shows only red warning entries,
    ''' which have no click handler.
    ''' </summary>
    Public Sub MenuContextuelOpening()
        Dim aSelection As vdCollections.vdSelection = oDocument.myDoc.GetGripSelection
        If aSelection.Count = 1 AndAlso aSelection.Last.GetType.ToString.EndsWith("vdInsert") Then
            Dim aInsert As vdFigures.vdInsert = aSelection.Last
            ' Or is not short-circuiting, so all three prefixes are tested; any one of them leads
            ' to the plinth/rail menu.
            If aInsert.Block.Name.StartsWith("HMPLIM") Or aInsert.Block.Name.StartsWith("HMLIS") Or aInsert.Block.Name.StartsWith("HMTRA") Then
                CreateContextMenu()
            ElseIf aInsert.Block.Name.StartsWith("HMDIA") Then
                CreateContextMenuDiago()
            Else
                ContextMenu.Items.Clear()
                CType(ContextMenu.Items.Add("Vous devez sélectionner une plinthe pour créer une entrée !!!"), ToolStripMenuItem).ForeColor = Color.Red
            End If
        Else
            ContextMenu.Items.Clear()
            ContextMenu.Items.Add("Trop d'éléments sélectionnées !!!")
            ContextMenu.Items.Add("Vous devez sélectionner une plinthe pour créer une entrée !!!")
            ContextMenu.Items.Item(0).ForeColor = Color.Red
            ContextMenu.Items.Item(1).ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' Precondition: the grip selection is not empty, since Last is read at once. A selected
    ''' "HMPLIM" insert is accepted as it is. For anything else the selection is cleared, and a
    ''' plinth of matching size directly below is searched for in the model.
    ''' </summary>
    Private Function TrouvePlinthe() As Boolean
        Dim aInsert As vdFigures.vdInsert = oDocument.myDoc.GetGripSelection.Last
        If aInsert.Block.Name.StartsWith("HMPLIM") Then
            Return True
        Else
            oDocument.myDoc.GetGripSelection.RemoveAll()
            Dim SizePlinthe As gPoint = clPorteLimon.elementsize(aInsert)
            ' Because elementsize zeroes extents under 0.7, the sum is usually just the long
            ' dimension. For example, a rail sized (2.5, 0, 0) gives 100 * 2.5 = 250, which
            ' formats to "HMPLIM250AX".
            Dim NomPlinthe As String = "HMPLIM" & (100 * (SizePlinthe.x + SizePlinthe.y + SizePlinthe.z)).ToString("000") & "AX"
            For Each FigurePlinthe As vdPrimaries.vdFigure In myDocument.myDoc.Model.Entities
                If FigurePlinthe.GetType.ToString.EndsWith("vdInsert") Then
                    Dim aPlinthe As vdFigures.vdInsert = FigurePlinthe
                    If aPlinthe.Block.Name = NomPlinthe Then
                        If clPorteLimon.isSameSize(aPlinthe, SizePlinthe) = True Then
                            ' The plinth must share the exact x and y of the insertion point and
                            ' sit exactly 0.5 or 1 lower. The comparisons use exact equality on
                            ' doubles, so the coordinates must match without any tolerance.
                            If (aPlinthe.InsertionPoint.z = aInsert.InsertionPoint.z - 0.5 Or aPlinthe.InsertionPoint.z = aInsert.InsertionPoint.z - 1) AndAlso aPlinthe.InsertionPoint.x = aInsert.InsertionPoint.x And aPlinthe.InsertionPoint.y = aInsert.InsertionPoint.y Then
                                ' The found plinth becomes the only grip-selected item;
                                ' OuvreMoitie and OuvreComplet then read it as Item(0).
                                oDocument.myDoc.GetGripSelection.Add(aPlinthe)

                                Return True
                            End If
                        End If
                    End If
                End If
            Next
            ' On failure the grip selection stays empty, because it was cleared before the search.
            Return False
        End If
    End Function

    ''' <summary>
    ''' Dessine le Plan du limon actuel.
    ''' </summary>
    ''' <param name="pPlaceCotes">Indique si il faut placer ou non les cotes dans le plan.</param>
    Public Sub Dessine(pPlaceCotes As Boolean)

        ' Rebuilds everything from scratch. The lists are cleared without disposing their modules,
        ' after myDocument.CleanDoc has run, and then refilled in order: columns, levels,
        ' diagonals, then dimensions.
        myDocument.CleanDoc()
        If IsNothing(Selection) Then
            Selection = New vdCollections.vdSelection("TOUR")
        Else
            Selection.RemoveAll()
        End If
        listFiles.Clear()
        listeNiveau.Clear()

        PlacePieds()

        ' Starts at the full tower height (HauteurTour); each level consumes its own height from
        ' this total.
        Dim HauteurTotale As Double = vHauteurDerPalier + 1
        Dim PosZNiveau As Double = 0
        Dim HauteurNiveau As Double = 0

        If vTypeTour = clTESCALU.eTypeTour.Niveaux_2m Then
            Do While HauteurTotale >= 1
                ' And binds tighter than Or. Trace with HauteurDerPalier = 5 and ChoixDepart
                ' unchecked: totals 6, 5, 3, 1 give heights 1, 2, 2, 1 at PosZ 0, 1, 3, 5. When
                ' the remaining total minus one is below 2 the height is always 1, so the top
                ' level is 1 high and starts at HauteurDerPalier.
                If HauteurTotale - 1 < 2 Or (HauteurTotale - 1) Mod 2 = 1 And frmParam.ChoixDepart.Checked = False Then
                    HauteurNiveau = 1
                Else
                    HauteurNiveau = 2
                End If
                ' PosZNiveau is passed as PosZ and adds up the level heights, so each
                ' level starts where the previous one ends. The level is added to listeNiveau
                ' only after its constructor returns, and the constructor depends on that
                ' order.
                listeNiveau.Add(New clNiveauLimon(Me, listeNiveau.Count, 0, 0, PosZNiveau, HauteurNiveau))
                PosZNiveau += HauteurNiveau
                HauteurTotale -= HauteurNiveau
            Loop

        Else

            'Palier et Volee Alternée - Volée en premier (type B) par défaut
            If frmParam.ChoixDepart.Checked = True Then HauteurNiveau = 2 Else HauteurNiveau = 1
            ' Alternates 1 and 2 high levels, starting with 2 when ChoixDepart is checked. With
            ' HauteurDerPalier = 4 and the box unchecked, levels of 1, 2, 1, 2 start at 0, 1, 3,
            ' 4; the total ends at -1, so the last level can reach past the tower height.
            Do While HauteurTotale >= 1
                listeNiveau.Add(New clNiveauLimon(Me, listeNiveau.Count, 0, 0, PosZNiveau, HauteurNiveau))
                PosZNiveau += HauteurNiveau
                HauteurTotale -= HauteurNiveau
                If HauteurNiveau = 1 Then HauteurNiveau = 2 Else HauteurNiveau = 1
            Loop
        End If

        ' Placed after all the levels, when Selection holds nothing but what these two methods
        ' add; PlaceDiagoGrandCote depends on that count.
        PlaceDiagoGrandCote()
        PlaceDiagoPetitCote()

        If pPlaceCotes Then
            PlaceCotes()
        End If

        ' Clearing the undo history keeps the generated drawing from being undone insert by
        ' insert.
        myDocument.myDoc.UndoHistory.Clear()
    End Sub

    ''' <summary>
    ''' All three kinds of dimension are added to Selection, so Dispose removes them along with the
    ''' diagonals.
    ''' </summary>
    Public Sub PlaceCotes()
        PlaceCotesHauteur()
        PlaceCotesLargeur()
        PlaceCotesLongueur()
    End Sub

    ''' <summary>
    ''' Works in two passes: first every entity whose type name ends with "vdDimension" is gathered
    ''' into the grip selection, then each one is removed. This avoids removing items from
    ''' Model.Entities while it is being enumerated.
    ''' </summary>
    Public Sub EffaceCotes()
        myDocument.myDoc.GetGripSelection.RemoveAll()
        Dim item As vdPrimaries.vdFigure
        For Each item In myDocument.myDoc.Model.Entities
            If item.GetType.ToString.EndsWith("vdDimension") Then
                myDocument.myDoc.GetGripSelection.Add(item)
            End If
        Next

        For Each item In myDocument.myDoc.GetGripSelection
            myDocument.myDoc.Model.Entities.RemoveItem(item)
        Next
        myDocument.myDoc.GetGripSelection.RemoveAll()
        myDocument.myDoc.Redraw(True)
    End Sub

#Region "Cotation Automatique du Plan"
    Friend Sub PlaceCotesHauteur()

        ' One dimension per level along Z at x = LongueurTour, 0.5 outside; then a total from 0 to
        ' HauteurDerPalier placed 1 outside, so it does not overlap the per-level ones.
        For Each aNiveau As clNiveauLimon In Niveaux
            myDocument.PlaceCote(New gPoint(LongueurTour, 0, aNiveau.PosZ), New gPoint(LongueurTour, 0, aNiveau.PosZ + aNiveau.HauteurNiveau), New gPoint(LongueurTour + 0.5, 0, aNiveau.PosZ + aNiveau.HauteurNiveau), 0.0R, "ZX", Selection, , 0.3)
        Next

        myDocument.PlaceCote(New gPoint(LongueurTour, 0, 0), New gPoint(LongueurTour, 0, vHauteurDerPalier), New gPoint(LongueurTour + 1, 0, vHauteurDerPalier), 0.0R, "ZX", Selection, , 0.3)
    End Sub

    Friend Sub PlaceCotesLargeur()
        ' Widths run along -Y. With LargeurVolee = 0.7 the dimensions read 0 to -0.7, -0.7 to
        ' -1.4, and the total 0 to -1.4.
        myDocument.PlaceCote(New gPoint(LongueurTour, 0, 0), New gPoint(LongueurTour, -LargeurVolee, 0), New gPoint(LongueurTour + 0.5, -LargeurVolee, 0), 0.0R, "XY", Selection, , 0.2)
        myDocument.PlaceCote(New gPoint(LongueurTour, -LargeurVolee, 0), New gPoint(LongueurTour, -LargeurTour, 0), New gPoint(LongueurTour + 0.5, -LargeurTour, 0), 0.0R, "XY", Selection, , 0.2)
        myDocument.PlaceCote(New gPoint(LongueurTour, 0, 0), New gPoint(LongueurTour, -LargeurTour, 0), New gPoint(LongueurTour + 1, -LargeurTour, 0), 0.0R, "XY", Selection, , 0.3)
    End Sub

    Friend Sub PlaceCotesLongueur()
        ' Splits the length into landing, 2.5 central span, landing. With LargeurPalier = 1.5: 0
        ' to 1.5, 1.5 to 4.0, 4.0 to 5.5, then the total 5.5 (LongueurTour) placed further out.
        myDocument.PlaceCote(New gPoint(0, -LargeurTour, 0), New gPoint(LargeurPalier, -LargeurTour, 0), New gPoint(LargeurPalier, -LargeurTour, -0.5), 0.0R, "ZX", Selection, , 0.2)
        myDocument.PlaceCote(New gPoint(LargeurPalier, -LargeurTour, 0), New gPoint(LargeurPalier + 2.5, -LargeurTour, 0), New gPoint(LargeurPalier + 2.5, -LargeurTour, -0.5), 0.0R, "ZX", Selection, , 0.2)
        myDocument.PlaceCote(New gPoint(LargeurPalier + 2.5, -LargeurTour, 0), New gPoint(LongueurTour, -LargeurTour, 0), New gPoint(LongueurTour, -LargeurTour, -0.5), 0.0R, "ZX", Selection, , 0.2)
        myDocument.PlaceCote(New gPoint(0, -LargeurTour, 0), New gPoint(LongueurTour, -LargeurTour, 0), New gPoint(LongueurTour, -LargeurTour, -1), 0.0R, "ZX", Selection, , 0.3)
    End Sub
#End Region

#Region "Ptr /Diagos"

    Friend Sub PlaceDiagoGrandCote()

        ' The block name follows the landing width: LargeurPalier = 1.5 gives "HMDIA1502". The
        ' central span always uses the fixed name below.
        Dim aRef As String = "HMDIA" & (LargeurPalier * 100).ToString("000") & "2"
        Dim ArefMédiane As String = "HMDIA2502"

        'Diagos principales et gardes au sol
        For i As Double = 0 To HauteurTour - 2 Step 2
            myDocument.InsereBlock(aRef, 0, -LargeurTour - 0.05, i, 0, -1, 0, "DIAGO", Selection)
            myDocument.InsereBlock(aRef, LargeurPalier + 2.5, -LargeurTour - 0.05, i, 0, -1, 0, "DIAGO", Selection)
            myDocument.InsereBlock(ArefMédiane, LargeurPalier, -LargeurTour - 0.05, i, 0, -1, 0, "DIAGO", Selection)
        Next

        ' Count taken before mirroring; the mirror below adds exactly this many copies, which the
        ' loop after it picks up.
        Dim nbElements As Integer = Selection.Count

        'Miroir par rapport au mur (axe Y)
        myDocument.myDoc.CommandAction.CmdMirror(Selection, New gPoint(0, 0, 0), New gPoint(0, -LargeurTour, 0), "yes")

        'Création d'une sélection avec les éléments moitié gauche et moitié droite
        Using aSelDiagoGH As New vdCollections.vdSelection("DIAGO_GRAND_COTE")
            ' Temporary selection used only to transform the mirrored copies together, without
            ' touching the originals held in Selection.
            aSelDiagoGH.SetUnRegisterDocument(myDocument.myDoc)
            'Ajout des éléments récents dans la sélection
            For i As Integer = myDocument.myDoc.Model.Entities.Count - nbElements To myDocument.myDoc.Model.Entities.Count - 1
                aSelDiagoGH.Add(myDocument.myDoc.Model.Entities.Item(i))
            Next


            'Miroir par rapport à la face longue (axe X en -LargeurTour) : après le déplacement, les
            'diagonales sont à 0.05 à l'extérieur de la face opposée, comme celles de cette face
            myDocument.myDoc.CommandAction.CmdMirror(aSelDiagoGH, New gPoint(LongueurTour, -LargeurTour, 0), New gPoint(0, -LargeurTour, 0), "no")

            'Mise en place de tous les éléments de diago par rapport à la grande volée
            myDocument.myDoc.CommandAction.CmdMove(aSelDiagoGH, New gPoint(0, -LargeurTour, 0), New gPoint(LongueurTour, 0, 0))
        End Using
    End Sub

    ''' <summary>
    ''' Writes the same field as Pot3m, but also pushes the value to myModele.DepartExt3m whenever a
    ''' model is set; Pot3m alone leaves the model untouched.
    ''' </summary>
    Public Property DepPot3m() As Boolean
        Get
            Return vPot3m
        End Get
        Set(ByVal value As Boolean)
            vPot3m = value
            If Not IsNothing(myModele) Then
                myModele.DepartExt3m = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The block name follows the full tower width (vLargeurVolee * 200 = LargeurTour * 100),
    ''' except at width 0.7, where the flight width is used instead. For example, 1.0 gives
    ''' "HMDIA2002" and 0.7 gives "HMDIA0702".
    ''' </summary>
    Friend Sub PlaceDiagoPetitCote()
        Dim aRef As String = "HMDIA" & (vLargeurVolee * 200).ToString("000") & "2"
        If vLargeurVolee = 0.7 Then
            aRef = "HMDIA" & (vLargeurVolee * 100).ToString("000") & "2"
        End If

        For i As Double = 0 To HauteurTour - 2 Step 2
            Dim aRotate As String = ""

            ' j takes LargeurTour, then LargeurVolee. The test keeps only LargeurTour, except at
            ' width 0.7, where both 1.4 and 0.7 pass, giving two short diagonals per row instead
            ' of one long one.
            For j As Double = LargeurTour To vLargeurVolee Step -vLargeurVolee
                If j = LargeurTour Or j = 0.7 Then 'On ne dessine la diago que si on est en bout de garde au corps
                    myDocument.InsereBlock(aRef, LongueurTour, -j - 0.05, i, 0, -1, 0, "DIAGO", Selection)
                    myDocument.RotateLastElement(LongueurTour, -j, i, "Z", 90)
                    ' The bottom row passes "no" as the keep flag to the first mirror, and every
                    ' higher row passes "yes".
                    If i = 0 Then
                        aRotate = "no"
                    Else
                        aRotate = "yes"
                    End If
                    myDocument.MirrorLastElement(LongueurTour, -j, i, "X", aRotate, Selection)
                    myDocument.MirrorLastElement(LongueurTour / 2, -j, i, "Y", "no", Selection)
                    ' The final shift uses 0.7 for the narrow flight and LargeurTour otherwise,
                    ' matching the length of the diagonal chosen above.
                    If vLargeurVolee = 0.7 Then
                        myDocument.MoveLastElement(0, 0, 0, 0, 0.7, 0)
                    Else
                        myDocument.MoveLastElement(0, 0, 0, 0, LargeurTour, 0)
                    End If
                End If
            Next
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Exposes the live list. A level under construction reads its own number from Count and looks
    ''' up its predecessor by index, so the order of the list must not change.
    ''' </summary>
    Friend ReadOnly Property Niveaux() As List(Of clNiveauLimon)
        Get
            Return listeNiveau
        End Get
    End Property


    Public Property TypeTour() As clTESCALU.eTypeTour
        Get
            Return vTypeTour
        End Get
        Set(ByVal value As clTESCALU.eTypeTour)
            vTypeTour = value
        End Set
    End Property

    Public ReadOnly Property myDocument() As clDocDessin
        Get
            Return oDocument
        End Get
    End Property

    Public ReadOnly Property Files() As List(Of clFile)
        Get
            Return listFiles
        End Get
    End Property

    Public Property HauteurDerPalier() As Integer
        Get
            Return vHauteurDerPalier
        End Get
        Set(ByVal value As Integer)
            vHauteurDerPalier = value
        End Set
    End Property

    ''' <summary>
    ''' One unit above the top landing; for example, HauteurDerPalier = 6 gives 7. It is the height
    ''' of every column and the limit of the diagonal rows.
    ''' </summary>
    Public ReadOnly Property HauteurTour() As Integer
        Get
            Return vHauteurDerPalier + 1
        End Get
    End Property

    Public Property LargeurPalier() As Double
        Get
            Return vLargeurPalier
        End Get
        Set(ByVal value As Double)
            vLargeurPalier = value
        End Set
    End Property

    Public Property LargeurVolee() As Double
        Get
            Return vLargeurVolee
        End Get
        Set(ByVal value As Double)
            vLargeurVolee = value
        End Set
    End Property

    Public Property Pot3m() As Boolean
        Get
            Return vPot3m
        End Get
        Set(ByVal value As Boolean)
            vPot3m = value
        End Set
    End Property

    Public Property Nom() As String
        Get
            Return vNom
        End Get
        Set(ByVal value As String)
            vNom = value
        End Set
    End Property

    Public Property myModele() As ClModele
        Get
            Return oModele
        End Get
        Set(ByVal value As ClModele)
            oModele = value
        End Set
    End Property

    ''' <summary>
    ''' Places columns at both ends (x = 0 and x = LongueurTour) and at both sides of the 2.5
    ''' central span. Every column gets the full HauteurTour height and the same module name
    ''' "FILE1".
    ''' </summary>
    Public Sub PlacePieds()
        Dim LargeurCommunPieds As Double = 0

        ' With 0.7 flights the ends get a column at y = 0, -0.7 and -1.4 (three each); wider
        ' flights get only the two corners. Adding the three per central line gives 12 columns or
        ' 10.
        If vLargeurVolee = 0.7 Then
            LargeurCommunPieds = LargeurTour / 2
        Else
            LargeurCommunPieds = LargeurTour
        End If

        ' Stepping by LongueurTour yields exactly two values, 0 and LongueurTour.
        For i As Double = 0 To LongueurTour Step LongueurTour
            For j As Double = 0 To LargeurTour Step LargeurCommunPieds
                listFiles.Add(New clFile(Me, "FILE1", i, -j, 0, HauteurTour))
            Next
        Next

        ' The central lines always get a middle column, at y = 0, -LargeurTour / 2 and
        ' -LargeurTour.
        LargeurCommunPieds = LargeurTour / 2
        For i As Double = vLargeurPalier To vLargeurPalier + 2.5 Step 2.5
            For j As Double = 0 To LargeurTour Step LargeurCommunPieds
                listFiles.Add(New clFile(Me, "FILE1", i, -j, 0, HauteurTour))
            Next
        Next
    End Sub

    Public ReadOnly Property LongueurTour() As Double
        Get
            ' Two landings plus the fixed 2.5 span between them; LargeurPalier = 1.5 gives 5.5.
            Return (2 * vLargeurPalier) + 2.5
        End Get
    End Property

    Public ReadOnly Property LargeurTour() As Double
        Get
            ' Two flights side by side; LargeurVolee = 0.7 gives 1.4.
            Return 2 * vLargeurVolee
        End Get
    End Property

#Region "Class Modules"

    ''' <summary>
    ''' Classe mère protégé permettant de définir ses classes filles par leurs méthodes
    ''' </summary>
    Public MustInherit Class clModuleTLimon

        Public PosX As Double
        Public PosY As Double
        Public PosZ As Double
        Public NomModule As String = ""
        Public Tour As clTLIMON
        ''' <summary>
        ''' Owned by this module; Item(0) is the origin point, which clFile.Position reads back.
        ''' </summary>
        Public Selection As vdCollections.vdSelection

        Public MustOverride Function Nomenclature() As List(Of clItemDecompte)

#Region "Methodes Generales"
        ''' <summary>
        ''' Runs before the body of any derived constructor, so the origin point is added before any
        ''' block and stays Item(0).
        ''' </summary>
        Public Sub New(ByRef pTour As clTLIMON, pNomModule As String, pPosX As Double, pPosY As Double, pPosZ As Double)
            Tour = pTour
            NomModule = pNomModule
            Selection = New vdCollections.vdSelection(Tour.Nom & "_" & pNomModule)
            Selection.SetUnRegisterDocument(Tour.oDocument.myDoc)
            Tour.oDocument.myDoc.Selections.Add(Selection)
            PosX = pPosX
            PosY = pPosY
            PosZ = pPosZ
            AjoutePointOrigine()
        End Sub

        ''' <summary>
        ''' Libère les ressources utilisées par le module de calcul de plan de limon proprement.
        ''' </summary>
        Public Sub Dispose()

            ' Removes every figure of the module's selection from the model, origin point
            ' included, then detaches the selection from the document.
            If Not IsNothing(myCurrentDoc) Then
                For Each item As vdPrimaries.vdFigure In Selection
                    myCurrentDoc.myDoc.Model.Entities.RemoveItem(item)
                Next
                Selection.RemoveAll()
                myCurrentDoc.myDoc.Selections.RemoveItem(Selection)
            End If

            ' Supprimer les objets non gérés par .NET (ici, aucun dans ce cas)

            ' Libérer la mémoire et supprimer l'objet d'autres façons, si nécessaire.

            ' Oublier l'objet en cours de destruction.
            GC.SuppressFinalize(Me)

            ' Imprimer un message selon lequel l'objet est détruit.
            Console.WriteLine("Object " & GetHashCode() & " disposed.")
        End Sub

        Friend ReadOnly Property myCurrentDoc() As clDocDessin
            Get
                Return Tour.oDocument
            End Get
        End Property

        ''' <summary>
        ''' Must run on an empty selection so the point ends up as Item(0); MajHauteurFile calls it
        ''' right after ClearItem for that reason.
        ''' </summary>
        Friend Sub AjoutePointOrigine()
            Dim aPoint As New vdFigures.vdPoint(myCurrentDoc.myDoc, PositionOrigine())
            myCurrentDoc.myDoc.Model.Entities.Add(aPoint)
            Selection.Add(aPoint)
        End Sub

        Public Function PositionOrigine() As gPoint
            Return New gPoint(PosX, PosY, PosZ)
        End Function
#End Region


#Region "Methode de Gestion Spécifique"

        ''' <summary>
        ''' Removes the origin point as well. A caller that rebuilds the module must call
        ''' AjoutePointOrigine before inserting anything new.
        ''' </summary>
        Public Overridable Sub ClearItem()
            For Each item As vdPrimaries.vdFigure In Selection
                myCurrentDoc.myDoc.Model.Entities.RemoveItem(item)
            Next
            Selection.RemoveAll()
        End Sub

        ''' <summary>
        ''' Adds each figure of this module to the caller's selection; the module's own selection is
        ''' left as it is.
        ''' </summary>
        Public Sub Selectionne(ByRef pSelection As vdCollections.vdSelection)
            For Each item As vdPrimaries.vdFigure In Selection
                pSelection.Add(item)
            Next
        End Sub

        ''' <summary>
        ''' Base point is the module origin and the destination is that point plus the deltas, so
        ''' the whole selection moves by exactly (DeltaX, DeltaY, DeltaZ).
        ''' </summary>
        Public Sub DeplaceRelatif(DeltaX As Double, DeltaY As Double, DeltaZ As Double)
            Dim BasePoint As New gPoint(PosX, PosY, PosZ)
            Dim DestPoint As New gPoint(PosX + DeltaX, PosY + DeltaY, PosZ + DeltaZ)
            myCurrentDoc.myDoc.CommandAction.CmdMove(Selection, BasePoint, DestPoint)
        End Sub

        ''' <summary>
        ''' The mirror line passes through the module origin along the given vector; pKeepOriginal
        ''' is translated to the "yes"/"no" flag that CmdMirror takes.
        ''' </summary>
        Public Sub Miroir(pVecX As Double, pVecY As Double, pVecZ As Double, pKeepOriginal As Boolean)
            Dim BasePoint As New gPoint(PosX, PosY, PosZ)
            Dim DestPoint As New gPoint(PosX + pVecX, PosY + pVecY, PosZ + pVecZ)
            If pKeepOriginal Then
                myCurrentDoc.myDoc.CommandAction.CmdMirror(Selection, BasePoint, DestPoint, "yes")
            Else
                myCurrentDoc.myDoc.CommandAction.CmdMirror(Selection, BasePoint, DestPoint, "no")
            End If
        End Sub


        ''' <summary>
        ''' Inserts three blocks at the same point, pReference then RefVis then RefEcrou, each
        ''' raised by DecPoteaux.
        ''' </summary>
        Public Sub InserePoteaux(pReference As String, pPosX As Double, pPosY As Double, pPosZ As Double, pVecX As Double, pVecY As Double, pVecZ As Double, pLabel As String)
            myCurrentDoc.InsereBlock(pReference, pPosX, pPosY, pPosZ + DecPoteaux, pVecX, pVecY, pVecZ, pLabel, Selection)
            myCurrentDoc.InsereBlock(RefVis, pPosX, pPosY, pPosZ + DecPoteaux, pVecX, pVecY, pVecZ, pLabel, Selection)
            myCurrentDoc.InsereBlock(RefEcrou, pPosX, pPosY, pPosZ + DecPoteaux, pVecX, pVecY, pVecZ, pLabel, Selection)
        End Sub

        ''' <summary>
        ''' Every block reference comes from the tower's model, so no module can be built before
        ''' Tour.myModele is set.
        ''' </summary>
        Public ReadOnly Property myModele() As ClModele
            Get
                Return Tour.oModele
            End Get
        End Property
#End Region

    End Class


    ''' <summary>
    ''' Classe définissant la face d'un palier
    ''' </summary>
    Friend Class clFacePalier
        Inherits clModuleTLimon
        ''' <summary>
        ''' Gives access to the level, whose height and parity decide which rails are placed.
        ''' </summary>
        Private oPalier As clPalier
        Private vNumFace As Integer

        ''' <summary>
        ''' Faces place their blocks at once: PlaceSecu runs during construction, using the position
        ''' chosen by clPalier.PlacePalier.
        ''' </summary>
        Public Sub New(pPalier As clPalier, pNomModule As String, pPosX As Double, pPosY As Double, pPosZ As Double, pNumFace As Integer)

            MyBase.New(pPalier.Tour, pNomModule, pPosX, pPosY, pPosZ)
            oPalier = pPalier
            vNumFace = pNumFace

            PlaceSecu()
        End Sub

        Public Sub PlaceSecu()
            ' aHauteurLisses sets how far above the landing the rails go. It is 1 m, or 0.5 m on
            ' a 1 m level. On the long faces it is also 0.5 m on the last landing.
            Dim aHauteurLisses As Double = 1
            If oPalier.Niveau.HauteurNiveau = 1 Then aHauteurLisses = 0.5

            Select Case vNumFace
                ' Faces 0 and 2 run along the long sides: a plinth as long as the landing, rotated
                ' 270 degrees, with rails above it.
                Case 0, 2
                    myCurrentDoc.InsereBlock(myModele.GetRefPlinthe(ClModele.eTypePlinthe.AXEE, Tour.vLargeurPalier), PosX, PosY, PosZ, 1, 0, 0, NomModule, Selection)
                    myCurrentDoc.RotateLastOnInsPt("z", 270)

                    If PosZ = Tour.HauteurDerPalier Then aHauteurLisses = 0.5

                    ' i steps by 0.5 from PosZ + 0.5 up to PosZ + aHauteurLisses, and any i that
                    ' is a multiple of 2 is skipped. For PosZ = 1 with 1 m rails, i takes 1.5 and
                    ' 2, so only the rail at 1.5 is placed.
                    For i As Double = PosZ + 0.5 To PosZ + aHauteurLisses Step 0.5
                        If i Mod 2 <> 0 Then
                            myCurrentDoc.InsereBlock(myModele.GetRefLisse(Tour.vLargeurPalier, i = PosZ And Tour.vLargeurPalier > 1), PosX, PosY, i, 0, -1, 0, NomModule, Selection)
                            Dim CoteFermé As Double = 0
                            ' The extra rail goes to the other end: at LargeurPalier + 2.5 when
                            ' this face starts at x = 0, otherwise at x = 0.
                            If PosX = 0 Then CoteFermé = Tour.LargeurPalier + 2.5
                            If (PosZ Mod 2 = 0 And i = PosZ) Or (i > Tour.HauteurDerPalier And i <> PosZ + 0.5) Then
                                myCurrentDoc.InsereBlock(myModele.GetRefLisse(Tour.vLargeurPalier, False), CoteFermé, PosY, i, 0, -1, 0, NomModule, Selection)
                                myCurrentDoc.MirrorLastElement(Tour.LongueurTour / 2, -Tour.LargeurTour / 2, PosZ, "Y", "yes", Selection)
                            End If
                        End If
                    Next

                ' Faces 1 and 3 close the short ends, and only for landings above the ground.
                Case 1, 3
                    If PosZ > 0 Then
                        ' Odd levels have their landing at x = 0, so face 3 (PosX = 0) qualifies.
                        ' Even levels have it at LargeurPalier + 2.5, so face 1 at 2 *
                        ' LargeurPalier + 2.5 qualifies. Each landing therefore closes only the
                        ' outer end of the tower.
                        If (PosX <= Tour.LargeurPalier And vNumFace = 3) Or (PosX > Tour.LargeurPalier And vNumFace = 1) Then
                            Dim aSize As Double = Tour.LargeurTour
                            Dim aRotate As Double = 90
                            If Tour.LargeurVolee = 0.7 Then
                                aSize = 0.7
                                aRotate = 90
                            End If
                            ' i runs from 0 to LargeurTour in steps of aSize: 0, 0.7 and 1.4 for
                            ' 0.7 flights, or 0 and LargeurTour otherwise.
                            For i As Double = 0 To Tour.LargeurTour Step aSize
                                myCurrentDoc.InsereBlock(myModele.GetRefPlinthe(ClModele.eTypePlinthe.AXEE, aSize), PosX, -i, PosZ, 0, -1, 0, NomModule, Selection)
                                myCurrentDoc.RotateLastOnInsPt("Z", aRotate)
                                ' Raises the rail range to 1.5 for these end faces, overriding the
                                ' value chosen at the top of the method.
                                aHauteurLisses = 1.5
                                For j As Double = PosZ + 0.5 To PosZ + aHauteurLisses Step 0.5
                                    ' Skips multiples of 2 and anything at or above the tower top.
                                    ' With PosZ = 1 and HauteurTour = 7, rails go at 1.5 and 2.5.
                                    If j Mod 2 <> 0 And j < Tour.HauteurTour Then
                                        myCurrentDoc.InsereBlock(myModele.GetRefLisse(aSize, False), PosX, -i, j, 0, -1, 0, NomModule, Selection)
                                        myCurrentDoc.RotateLastOnInsPt("Z", aRotate)
                                        ' Adds a mirrored copy, through the tower's centre along
                                        ' Y, for rails above the last landing other than the first
                                        ' step. For example, PosZ = 3 and HauteurDerPalier = 4
                                        ' mirror the rail at 4.5.
                                        If j > Tour.HauteurDerPalier And j <> PosZ + 0.5 Then
                                            myCurrentDoc.MirrorLastElement(Tour.LongueurTour / 2, -Tour.LargeurTour / 2, PosZ, "Y", "yes", Selection)
                                        End If
                                    End If
                                Next
                            Next
                        End If

                        ' On the top landing a half-width plinth and two rails, at +0.5 and +1,
                        ' close the inner side: on face 3 at y = -LargeurVolee for even levels,
                        ' and on face 1 at y = -LargeurTour for odd levels.
                        If PosZ = Tour.HauteurDerPalier Then
                            If oPalier.Niveau.IsNiveauPair = True And vNumFace = 3 Then
                                myCurrentDoc.InsereBlock(myModele.GetRefPlinthe(ClModele.eTypePlinthe.AXEE, Tour.LargeurTour / 2), PosX, -Tour.vLargeurVolee, PosZ, 0, -1, 0, NomModule, Selection)
                                myCurrentDoc.RotateLastOnInsPt("Z", 90)
                                For i As Double = PosZ + 0.5 To PosZ + 1 Step 0.5
                                    myCurrentDoc.InsereBlock(myModele.GetRefLisse(Tour.LargeurVolee), PosX, -Tour.vLargeurVolee, i, 0, -1, 0, NomModule, Selection)
                                    myCurrentDoc.RotateLastOnInsPt("Z", 90)
                                Next
                            ElseIf oPalier.Niveau.IsNiveauPair = False And vNumFace = 1 Then
                                myCurrentDoc.InsereBlock(myModele.GetRefPlinthe(ClModele.eTypePlinthe.AXEE, Tour.LargeurTour / 2), PosX, -Tour.LargeurTour, PosZ, 0, -1, 0, NomModule, Selection)
                                myCurrentDoc.RotateLastOnInsPt("Z", 90)
                                For i As Double = PosZ + 0.5 To PosZ + 1 Step 0.5
                                    myCurrentDoc.InsereBlock(myModele.GetRefLisse(Tour.LargeurVolee), PosX, -Tour.LargeurTour, i, 0, -1, 0, NomModule, Selection)
                                    myCurrentDoc.RotateLastOnInsPt("Z", 90)
                                Next
                            End If

                            'P'tite section visant à mettre une lisse pour fermer le cerclage si le niveau du dessous est à 1 seul palier.
                            If oPalier.Niveau.NumNiveau > 0 Then
                                ' Reads the previous level through Tour.Niveaux, which already
                                ' holds it, because this level is added to the list only after its
                                ' constructor returns.
                                If Tour.Niveaux(oPalier.Niveau.NumNiveau - 1).HauteurNiveau = 1 Then
                                    myCurrentDoc.InsereBlock(myModele.GetRefLisse(2.5), Tour.vLargeurPalier, -Tour.vLargeurVolee, PosZ, 0, -1, 0, NomModule, Selection)
                                End If
                            End If

                        End If
                    End If
            End Select
        End Sub

        Public Overrides Function Nomenclature() As List(Of clItemDecompte)
            Throw New NotImplementedException()
        End Function
    End Class

    ''' <summary>
    ''' One landing: rows of boards built by PlacePalier, plus its four faces. All the blocks go
    ''' into this module's selection, and each face keeps its own selection.
    ''' </summary>
    Friend Class clPalier
        Inherits clModuleTLimon

        Private ListeFaces As New List(Of clFacePalier)

        Friend Niveau As clNiveauLimon = Nothing

        Public Sub New(ByRef pNiveau As clNiveauLimon, pNomModule As String, pPosX As Double, pPosY As Double, pPosZ As Double)

            MyBase.New(pNiveau.Tour, pNomModule, pPosX, pPosY, pPosZ)

            ' Set before PlacePalier because each face reads oPalier.Niveau while it is being
            ' built.
            Niveau = pNiveau

            PlacePalier()
        End Sub

        ''' <summary>
        ''' Libère les ressources utilisées par le module de calcul de plan de limon proprement.
        ''' </summary>
        Public Sub Dispose()
            ' Faces are disposed before the base call, so their entities and selections leave the
            ' document before the landing's own.
            For Each item As clFacePalier In ListeFaces
                item.Dispose()
            Next
            ListeFaces.Clear()
            MyBase.Dispose()

            ' Supprimer les objets non gérés par .NET (ici, aucun dans ce cas)

            ' Libérer la mémoire et supprimer l'objet d'autres façons, si nécessaire.

            ' Oublier l'objet en cours de destruction.
            GC.SuppressFinalize(Me)

            ' Imprimer un message selon lequel l'objet est détruit.
            Console.WriteLine("Object " & GetHashCode() & " disposed.")
        End Sub

        Public ReadOnly Property Faces() As List(Of clFacePalier)
            Get
                Return ListeFaces
            End Get
        End Property

        Private Sub PlacePalier()

            Dim LargeurCommunPlateau As Double = 0
            Dim LargeurOpti As Double

            ' At flight width 0.7 the landing is laid as two rows 0.7 wide; otherwise it is laid
            ' as a single row as wide as the tower.
            If Tour.vLargeurVolee = 0.7 Then
                LargeurOpti = 0.7
            Else
                LargeurOpti = Tour.LargeurTour
            End If

            ' i takes 0 and LargeurVolee, and the test keeps the second value only when it is 0.7,
            ' so wider flights get only the row at y = 0.
            For i As Double = 0 To Tour.vLargeurVolee Step Tour.vLargeurVolee
                If i = 0 Or i = 0.7 Then
                    Dim x As Double = Tour.vLargeurPalier
                    ' Lays boards from x = PosX outward while at least 0.198 of the landing width
                    ' remains. x is reduced by LargeurCommunPlateau after each insert; that
                    ' variable starts at 0 and is passed to GetRefPlateau, so the loop ends only
                    ' once it holds a positive width by the time it is subtracted.
                    Do While x >= 0.198
                        myCurrentDoc.InsereBlock(myModele.GetRefPlateau(LargeurOpti, x, LargeurCommunPlateau), (PosX - x) + (Tour.vLargeurPalier), -i, PosZ, 0, -1, 0, NomModule & "_PALIER", Selection)
                        myCurrentDoc.RotateLastOnInsPt("Z", 270)
                        x -= LargeurCommunPlateau
                    Loop
                    ' The second row of a 0.7 landing gets an extra rail at its own y, as long as
                    ' the landing.
                    If i = 0.7 Then myCurrentDoc.InsereBlock(myModele.GetRefLisse(Tour.vLargeurPalier, Tour.vLargeurPalier > 1), PosX, -i, PosZ, 0, -1, 0, NomModule & "_PALIER", Selection)
                End If
            Next
            ' List order fixes each face's number (0 to 3), which PlaceSecu uses. Face 3 shares
            ' face 0's origin, face 1 sits one landing width along x, and face 2 sits one tower
            ' width along -Y.
            ListeFaces.Add(New clFacePalier(Me, NomModule, PosX, PosY, PosZ, 0))
            ListeFaces.Add(New clFacePalier(Me, NomModule, PosX + (Tour.vLargeurPalier), PosY, PosZ, 1))
            ListeFaces.Add(New clFacePalier(Me, NomModule, PosX, PosY - Tour.LargeurTour, PosZ, 2))
            ListeFaces.Add(New clFacePalier(Me, NomModule, PosX, PosY, PosZ, 3))

        End Sub


        Public Overrides Function Nomenclature() As List(Of clItemDecompte)
            Throw New NotImplementedException()
        End Function
    End Class

    ''' <summary>
    ''' One vertical column: a base block, the start posts from the model, then posts stacked up to
    ''' the requested height. Item(0) of its selection is the origin point, which Position reads.
    ''' </summary>
    Public Class clFile
        Inherits clModuleTLimon

        ''' <summary>
        ''' Raises every post above a start block named "HMEMB" by 0.035; CreateFile resets it to 0
        ''' first.
        ''' </summary>
        Private vDecZ As Double = 0
        Private vHauteurFile As Double = 0
        Private vRefSocle As String = "" 'Cette variable sera utilisée pour stocker le nom du socle utilisé pour faire la première file. Elle sera ensuite réutilisée pour faire les files doublés de droite
        Private vDepart As New ClModele.Depart

        Public Sub New(pTour As clTLIMON, pNomModule As String, pPosX As Double, pPosY As Double, pPosZ As Double, pHauteur As Double)

            MyBase.New(pTour, pNomModule, pPosX, pPosY, pPosZ)

            vHauteurFile = pHauteur

            CreateFile(vHauteurFile)
        End Sub

        ''' <summary>
        ''' Relies on the origin point being the first item of the selection.
        ''' </summary>
        Private Function Position() As gPoint
            Dim aPoint As vdFigures.vdPoint = Selection.Item(0)
            Return aPoint.InsertionPoint
        End Function

        ''' <summary>
        ''' Rebuilds only when the height changes. ClearItem also removes the origin point, so it is
        ''' added back before CreateFile to stay Item(0).
        ''' </summary>
        Public Sub MajHauteurFile(pNewHauteur As Double)
            Dim pos As gPoint = Position()

            If pNewHauteur <> vHauteurFile Then
                ClearItem()
                AjoutePointOrigine()
                vHauteurFile = pNewHauteur
                CreateFile(vHauteurFile)
            End If
        End Sub

        Public Sub CreateFile(pHauteurFile As Double)

            Dim HauteurPoteaux As Double = 0
            vDecZ = 0
            vRefSocle = "HMSOCREG"

            ' The block at -0.33 goes under the base, which sits at 0; start posts are stacked
            ' from 0 as well.
            myCurrentDoc.InsereBlock("HMCALEBOIS", PosX, PosY, HauteurPoteaux - 0.33, 0, -1, 0, NomModule, Selection)
            myCurrentDoc.InsereBlock(vRefSocle, PosX, PosY, HauteurPoteaux, 0, -1, 0, NomModule, Selection)

            vDepart = myModele.GetRefPoteauDep(True, Tour.Pot3m, 0)
            ' Each start post is followed by a connector at the same height, except "HMEMB", which
            ' instead raises everything after it by vDecZ.
            For Each aRef As String In vDepart.Poteaux
                myCurrentDoc.InsereBlock(aRef, PosX, PosY, HauteurPoteaux + vDecZ, 0, -1, 0, NomModule, Selection)
                If aRef = "HMEMB" Then
                    vDecZ = 0.035
                Else
                    myCurrentDoc.InsereBlock("OECGOUP8S", PosX, PosY, HauteurPoteaux + vDecZ, 0, -1, 0, NomModule, Selection)
                End If
            Next

            ' Filling resumes at the start length returned by the model.
            HauteurPoteaux = vDepart.Longueur

            ' Fills with 2 unit posts, or with one 3 unit post first when Pot3m is on, the stack
            ' is still below 3 and the tower is at least 3 high. For example, with a start length
            ' of 1 and height 7, Pot3m off gives 2, 2, 2; Pot3m on gives 3, 2, 1.
            Do While (pHauteurFile - HauteurPoteaux) >= 2
                If Tour.Pot3m = True And HauteurPoteaux < 3 And Tour.HauteurTour >= 3 Then
                    myCurrentDoc.InsereBlock(myModele.GetRefPoteau(3, 0.7), PosX, PosY, HauteurPoteaux + vDecZ, 0, -1, 0, NomModule, Selection)
                    HauteurPoteaux += 3
                Else
                    myCurrentDoc.InsereBlock(myModele.GetRefPoteau(2, 0.7), PosX, PosY, HauteurPoteaux + vDecZ, 0, -1, 0, NomModule, Selection)
                    HauteurPoteaux += 2
                End If
                ' In the MultiSYSTEM model each post gets a connector at its top.
                If myModele.Modele = ClModele.eModele.MultiSYSTEM Then
                    myCurrentDoc.InsereBlock("OECGOUP8S", PosX, PosY, HauteurPoteaux + vDecZ, 0, -1, 0, NomModule, Selection)
                End If

            Loop

            ' Then 1 unit and 0.5 unit posts finish the column, so any gap below 0.5 is left
            ' unfilled.
            Do While (pHauteurFile - HauteurPoteaux) >= 1
                myCurrentDoc.InsereBlock(myModele.GetRefPoteau(1, 0.7), PosX, PosY, HauteurPoteaux + vDecZ, 0, -1, 0, NomModule, Selection)
                If myModele.Modele = ClModele.eModele.MultiSYSTEM Then
                    myCurrentDoc.InsereBlock("OECGOUP8S", PosX, PosY, HauteurPoteaux + vDecZ, 0, -1, 0, NomModule, Selection)
                End If
                HauteurPoteaux += 1
            Loop
            Do While pHauteurFile - HauteurPoteaux >= 0.5
                myCurrentDoc.InsereBlock(myModele.GetRefPoteau(0.5, 0.7), PosX, PosY, HauteurPoteaux + vDecZ, 0, -1, 0, NomModule, Selection)
                If myModele.Modele = ClModele.eModele.MultiSYSTEM Then
                    myCurrentDoc.InsereBlock("OECGOUP8S", PosX, PosY, HauteurPoteaux + vDecZ, 0, -1, 0, NomModule, Selection)
                End If
                HauteurPoteaux += 0.5
            Loop

        End Sub

        Public ReadOnly Property HauteurFile() As Double
            Get
                Return vHauteurFile
            End Get
        End Property
        Public ReadOnly Property DecZ() As Double
            Get
                Return vDecZ
            End Get
        End Property

        Public Overrides Function Nomenclature() As List(Of clItemDecompte)
            Throw New NotImplementedException()
        End Function
    End Class

    ''' <summary>
    ''' One level: a landing at its base, a flight up to the next level when below the top landing,
    ''' and the ring of rails around it, all built in the constructor.
    ''' </summary>
    Friend Class clNiveauLimon
        Inherits clModuleTLimon

        Private vHauteurNiveau As Double
        Private vNumNiveau As Integer
        Friend Palier As clPalier
        Friend Volee As clVoleeLimon

        Public Sub New(ByRef pTour As clTLIMON, pNomModule As String, pPosX As Double, pPosY As Double, pPosZ As Double, pHauteurNiveau As Double)

            MyBase.New(pTour, pNomModule, pPosX, pPosY, pPosZ)

            vNumNiveau = Tour.Niveaux.Count
            vHauteurNiveau = pHauteurNiveau
            Dim PosPalierX As Double = 0
            Dim PosPalierY As Double = 0

            ' Even levels, the first one included, put their landing at the far end. With
            ' LargeurPalier = 1.5 that is x = 4.0, y = -LargeurTour / 2; odd levels use the
            ' origin.
            If IsNiveauPair Then
                PosPalierX = (1 * Tour.vLargeurPalier) + 2.5
                PosPalierY = -Tour.LargeurTour / 2
            End If

            ' The landing name carries the level number in three digits, for example "_PALIER002".
            Palier = New clPalier(Me, NomModule & "_PALIER" & vNumNiveau.ToString("000"), PosPalierX, PosPalierY, PosZ)

            Dim aMarcheSup As Boolean = False
            Dim aMarcheInf As Boolean = False

            ' Only a level whose top does not pass the top landing gets a flight. With
            ' HauteurDerPalier = 6, the 1 high level at 6 reaches 7 and so has none.
            If PosZ + HauteurNiveau <= Tour.vHauteurDerPalier Then
                Volee = New clVoleeLimon(Me, NomModule & "VOLEE", PosX, PosY, PosZ, vHauteurNiveau)
            End If

            'Mise en place de la médiane à mi-palier au dessus des volées encrastrées
            If vHauteurNiveau = 1 And PosZ + 1 < Tour.HauteurDerPalier Then
                For i As Double = (PosZ + 1.5) To PosZ + 2 Step 0.5
                    If IsNiveauPair Then
                        If i Mod 2 <> 0 Then myCurrentDoc.InsereBlock("HMLIS250", Tour.vLargeurVolee, 0, i, 0, -1, 0, NomModule, Selection)
                    Else
                        If i Mod 2 <> 0 Then myCurrentDoc.InsereBlock("HMLIS250", Tour.vLargeurVolee, -Tour.LargeurTour, i, 0, -1, 0, NomModule, Selection)
                    End If
                Next
            End If

            ' Lower closing is on for odd levels (landing at x = 0), the ground level and any 1
            ' high level.
            aMarcheInf = (PosPalierX = 0 Or PosZ = 0 Or HauteurNiveau = 1)
            ' And binds tighter than Or here, so this reads ((PosZ = 0 Or PosZ > 1) And
            ' (PosPalierX > 0 Or PosZ = HauteurDerPalier Or vHauteurNiveau > 1)) Or
            ' HauteurNiveau = 1. Any 1 m level therefore starts with aMarcheSup True.
            aMarcheSup = (PosZ = 0 Or PosZ > 1) And (PosPalierX > 0 Or PosZ = Tour.vHauteurDerPalier Or vHauteurNiveau > 1) Or HauteurNiveau = 1
            If PosX = 0 Then
                ' Right after a 1 high level the upper closing is turned off again.
                If NumNiveau > 0 Then If Tour.Niveaux(NumNiveau - 1).HauteurNiveau = 1 Then aMarcheSup = False
            End If
            ' Ring at landing height: reinforced rails on the left for odd levels and on the right
            ' for even ones, only when the landing is wider than 1. The centre rails are added for
            ' 2 high levels and for the top landing.
            PlaceCerclage(PosZ, Tour.vLargeurPalier > 1 And Not IsNiveauPair, Tour.vLargeurPalier > 1 And IsNiveauPair, HauteurNiveau > 1 Or PosZ = Tour.HauteurDerPalier, aMarcheInf, aMarcheSup)
            If PosZ = Tour.HauteurDerPalier Then
                ' The top landing gets a second ring one unit higher. Its inner closing goes on
                ' the left when the landing is at the far end and on the right when it is at x =
                ' 0.
                PlaceCerclage(PosZ + 1, False, False, True, (PosPalierX > 0), PosPalierX = 0)

                'On rajoute une lisse à mi hauteur pour fermer le cerclage en cours de montage si le niveau du dessous est à 1 lisse de haut.
                If NumNiveau > 0 Then
                    If Tour.Niveaux(NumNiveau - 1).HauteurNiveau = 1 Then
                        myCurrentDoc.InsereBlock(myModele.GetRefLisse(2.5), Tour.LargeurPalier, -Tour.LargeurVolee, PosZ + 0.5, 0, -1, 0, NomModule, Selection)
                        myCurrentDoc.InsereBlock(myModele.GetRefLisse(2.5), Tour.LargeurPalier, -Tour.LargeurVolee, PosZ + 1, 0, -1, 0, NomModule, Selection)
                    End If
                End If
            ElseIf (PosZ + 1) Mod 2 = 0 And HauteurNiveau > 1 Then
                PlaceCerclage(PosZ + 1, False, False, True, (PosPalierX > 0), PosPalierX = 0)

            End If
        End Sub

        ''' <summary>
        ''' Libère les ressources utilisées par le module de calcul de plan de limon proprement.
        ''' </summary>
        Public Sub Dispose()

            ' The landing and the flight, when present, remove their own entities before the level
            ' removes its origin point and extra rails.
            If Not IsNothing(Palier) Then Palier.Dispose()
            If Not IsNothing(Volee) Then Volee.Dispose()

            MyBase.Dispose()

            ' Supprimer les objets non gérés par .NET (ici, aucun dans ce cas)

            ' Libérer la mémoire et supprimer l'objet d'autres façons, si nécessaire.

            ' Oublier l'objet en cours de destruction.
            GC.SuppressFinalize(Me)

            ' Imprimer un message selon lequel l'objet est détruit.
            Console.WriteLine("Object " & GetHashCode() & " disposed.")
        End Sub


        ''' <summary>
        ''' i takes 0, LargeurVolee and LargeurTour. The long-side rails (left landing, optional 2.5
        ''' centre, right landing) go only at y = 0 and y = -LargeurTour, while the end and inner
        ''' closings depend on i as shown below.
        ''' </summary>
        Public Sub PlaceCerclage(pPosZ As Double, pRenforceGauche As Boolean, pRenforceDroit As Boolean, pCentre As Boolean, pFermeInterGauche As Boolean, pFermeInterDroit As Boolean)

            For i As Double = 0 To Tour.LargeurTour Step Tour.LargeurVolee
                If i <> Tour.LargeurVolee Then
                    myCurrentDoc.InsereBlock(myModele.GetRefLisse(Tour.vLargeurPalier, pRenforceGauche), 0, -i, pPosZ, 0, -1, 0, "CERCLAGE", Selection)
                    If pCentre Then myCurrentDoc.InsereBlock(myModele.GetRefLisse(2.5), Tour.LargeurPalier, -i, pPosZ, 0, -1, 0, "CERCLAGE", Selection)
                    myCurrentDoc.InsereBlock(myModele.GetRefLisse(Tour.vLargeurPalier, pRenforceDroit), Tour.LargeurPalier + 2.5, -i, pPosZ, 0, -1, 0, "CERCLAGE", Selection)
                End If
                Dim LisseFaceGauche As String = myModele.GetRefLisse(Tour.LargeurVolee)
                Dim LisseFaceDroite As String = myModele.GetRefLisse(Tour.LargeurVolee)
                ' For flights wider than 0.7 the rail at each end spans the whole tower width, so
                ' a single piece is enough; the inner closings keep the flight-width rail.
                If Tour.LargeurVolee > 0.7 Then LisseFaceGauche = myModele.GetRefLisse(Tour.LargeurTour)
                ' End rails at x = 0, and also at x = LongueurTour from height 2 upward. Width 0.7
                ' gives two 0.7 pieces per end (i = 0.7 and 1.4); width 1.0 gives one 2.0 piece at
                ' i = 2.0.
                If i = Tour.LargeurTour Or i = 0.7 Then
                    myCurrentDoc.InsereBlock(LisseFaceGauche, 0, -i, pPosZ, 0, -1, 0, "CERCLAGE", Selection)
                    myCurrentDoc.RotateLastOnInsPt("Z", 90)
                    If pPosZ >= 2 Then
                        myCurrentDoc.InsereBlock(LisseFaceGauche, Tour.LongueurTour, -i, pPosZ, 0, -1, 0, "CERCLAGE", Selection)
                        myCurrentDoc.RotateLastOnInsPt("Z", 90)
                    End If
                End If
                ' Inner closings sit at x = LargeurPalier (left) and x = LargeurPalier + 2.5
                ' (right), one at each flight line, i = LargeurVolee and i = LargeurTour.
                If i = Tour.LargeurTour Or i = Tour.vLargeurVolee Then
                    If pFermeInterGauche Then
                        myCurrentDoc.InsereBlock(LisseFaceDroite, Tour.vLargeurPalier, -i, pPosZ, 0, -1, 0, "CERCLAGE", Selection)
                        myCurrentDoc.RotateLastOnInsPt("Z", 90)
                    End If
                    If pFermeInterDroit Then
                        myCurrentDoc.InsereBlock(LisseFaceDroite, Tour.LargeurPalier + 2.5, -i, pPosZ, 0, -1, 0, "CERCLAGE", Selection)
                        myCurrentDoc.RotateLastOnInsPt("Z", 90)
                    End If
                End If
            Next

        End Sub

        ''' <summary>
        ''' Level 0 counts as even, so levels 0, 2, 4 have their landing at the far end.
        ''' </summary>
        Public ReadOnly Property IsNiveauPair() As Boolean
            Get
                Return vNumNiveau Mod 2 = 0
            End Get
        End Property

        ''' <summary>
        ''' Converts the stored height to an integer; Dessine only ever passes 1 or 2.
        ''' </summary>
        Public ReadOnly Property HauteurNiveau() As Integer
            Get
                Return CInt(vHauteurNiveau)
            End Get
        End Property

        Public ReadOnly Property NumNiveau() As Integer
            Get
                Return vNumNiveau
            End Get
        End Property

        Public Overrides Function Nomenclature() As List(Of clItemDecompte)
            Throw New NotImplementedException()
        End Function
    End Class

    ''' <summary>
    ''' One flight, built in a local frame ending at x = PosX and then mirrored or moved into the
    ''' 2.5 central span.
    ''' </summary>
    Friend Class clVoleeLimon
        Inherits clModuleTLimon

        Private vHauteurVolee As Integer
        Friend Niveau As clNiveauLimon

        Public Sub New(ByRef pNiveau As clNiveauLimon, pNomModule As String, pPosX As Double, pPosY As Double, pPosZ As Double, pHauteur As Integer)

            MyBase.New(pNiveau.Tour, pNomModule, pPosX, pPosY, pPosZ)

            Niveau = pNiveau
            vHauteurVolee = pHauteur
            CreateModule()
        End Sub

        Private Sub CreateModule()

            Dim aRef As String = ""
            Dim MedianeRef As String = ""

            ' Height 1 uses the short stair block and height 2 or more the tall one; any other
            ' value falls into the second case.
            Select Case vHauteurVolee
                Case 1
                    aRef = "HMESCHA2510LIM"

                    ' j takes 0 and LargeurVolee: each flight line gets the stair block, plus
                    ' rails at the base and 0.5 above over the span behind it.
                    For j As Double = 0 To Tour.vLargeurVolee Step Tour.vLargeurVolee
                        myCurrentDoc.InsereBlock(aRef, PosX, -j, PosZ + 0.5, 0, -1, 0, NomModule, Selection)
                        myCurrentDoc.InsereBlock(myModele.GetRefLisse(2.5, True), PosX - 2.5, -j, PosZ, 0, -1, 0, NomModule, Selection)
                        myCurrentDoc.InsereBlock(myModele.GetRefLisse(1.5, False), PosX - 2.5, -j, PosZ + 0.5, 0, -1, 0, NomModule, Selection)
                    Next

                    If Niveau.IsNiveauPair Then
                        myCurrentDoc.InsereBlock(myModele.GetRefLisse(2.5), PosX - 2.5, -Tour.LargeurTour, PosZ, 0, -1, 0, NomModule, Selection)
                    Else
                        myCurrentDoc.InsereBlock(myModele.GetRefLisse(2.5), PosX - 2.5, Tour.LargeurVolee, PosZ, 0, -1, 0, NomModule, Selection)
                    End If

                    ' Four boards rising 0.2 per step and moving 0.24 along x: for PosX = 0 and
                    ' PosZ = 0 they sit at x = -1.01, -0.77, -0.53, -0.29 and z = 0.2 to 0.8.
                    For i As Integer = 1 To 4 Step 1
                        myCurrentDoc.InsereBlock(myModele.GetRefPlateau(Tour.vLargeurVolee, 0.31, 0), -1.25 + PosX + (i * 0.24), PosY, PosZ + (i * 0.2), 0, -1, 0, NomModule, Selection)
                        myCurrentDoc.RotateLastOnInsPt("Z", 270)
                    Next

                    ' Floor boards at -2.5 + x, for x = 1.5, 1.19, 0.88, 0.57 and 0.26; the next
                    ' value would fall below 0.198, so five boards are laid.
                    For x As Double = 1.5 To 0.198 Step -0.31
                        myCurrentDoc.InsereBlock(myModele.GetRefPlateau(Tour.LargeurVolee, x, 0), -2.5 + x, PosY, PosZ, 0, -1, 0, NomModule, Selection)
                        myCurrentDoc.RotateLastOnInsPt("Z", 270)
                    Next

                Case Else
                    aRef = "HMESCHA2520LIM"
                    MedianeRef = "HMDIA2502"

                    For j As Double = 0 To Tour.vLargeurVolee Step Tour.vLargeurVolee
                        ' The tall block sits 1.5 above the base. On the y = 0 line, two diagonals
                        ' at +0.5 and +1 are each mirrored with a copy across the flight's
                        ' mid-width, -LargeurVolee / 2.
                        myCurrentDoc.InsereBlock(aRef, PosX, -j, PosZ + 1.5, 0, -1, 0, NomModule, Selection)
                        If j = 0 Then
                            myCurrentDoc.InsereBlock(MedianeRef, PosX - 2.5, -0.05, PosZ + 0.5, 0, -1, 0, NomModule, Selection, System.Drawing.Color.Violet)
                            myCurrentDoc.MirrorLastElement(PosX - 2.5, -Tour.vLargeurVolee / 2, PosZ + 0.5, "X", "yes", Selection)
                            myCurrentDoc.InsereBlock(MedianeRef, PosX - 2.5, -0.05, PosZ + 1, 0, -1, 0, NomModule, Selection, System.Drawing.Color.Violet)
                            myCurrentDoc.MirrorLastElement(PosX - 2.5, -Tour.vLargeurVolee / 2, PosZ + 1, "X", "yes", Selection)
                            ' The base rail goes on y = 0 for odd levels and on y = -LargeurVolee
                            ' for even ones.
                            If Niveau.IsNiveauPair = False Then myCurrentDoc.InsereBlock("HMLIS250", PosX - 2.5, -j, PosZ, 0, -1, 0, NomModule, Selection)
                        ElseIf Niveau.IsNiveauPair = True Then
                            myCurrentDoc.InsereBlock("HMLIS250", PosX - 2.5, -j, PosZ, 0, -1, 0, NomModule, Selection)
                        End If
                    Next

                    ' Ten boards from x = -2.5 + PosX upward, in steps of 0.24 and 0.2; the last
                    ' one is at x = -0.34, z = 1.8 above the base.
                    For i As Integer = 0 To 9 Step 1
                        myCurrentDoc.InsereBlock(myModele.GetRefPlateau(Tour.vLargeurVolee, 0.31, 0.0R), -2.5 + PosX + (i * 0.24), PosY, PosZ + (i * 0.2), 0, -1, 0, NomModule, Selection)
                        myCurrentDoc.RotateLastOnInsPt("Z", 270)
                    Next

            End Select

            ' The whole selection, origin point included, is placed in the central span. For even
            ' levels, mirroring about x = 0 turns -2.5..0 into 0..2.5, which moves to
            ' LargeurPalier..LargeurPalier + 2.5. Odd levels move the same span by LargeurPalier +
            ' 2.5 along x and -LargeurVolee along y.
            If Niveau.IsNiveauPair = True Then
                myCurrentDoc.myDoc.CommandAction.CmdMirror(Selection, New gPoint(0, 0, 0), New gPoint(0, -1, 0), "no")
                myCurrentDoc.myDoc.CommandAction.CmdMove(Selection, New gPoint(0, 0, 0), New gPoint(Tour.LargeurPalier, 0, 0))
            Else
                ' Déplacement du point d'insertion (0, 0, 0) pour venir à la position (0, 0, 0) de la volée impaire
                myCurrentDoc.myDoc.CommandAction.CmdMove(Selection, New gPoint(0, 0, 0), New gPoint(Tour.LargeurPalier + 2.5, -Tour.LargeurVolee, 0))
            End If

        End Sub

        Public Overrides Function Nomenclature() As List(Of clItemDecompte)
            Throw New NotImplementedException()
        End Function
    End Class

    ''' <summary>
    ''' Opening in a face, built from one selected plinth. It hides the rails above that plinth and,
    ''' for the half opening, adds a narrower closure. Everything it hides or adds is collected in
    ''' its own selection.
    ''' </summary>
    Friend Class clPorteLimon
        Private mySelection As vdCollections.vdSelection
        Private myTour As clTLIMON
        Private myElement As vdFigures.vdInsert
        Private myNiveau As clNiveauLimon
        Private myNumFace As Integer

        Private myNumero As Integer

        Public Sub New(ByRef pTour As clTLIMON, pNumPorte As Integer, ByRef pElement As vdFigures.vdInsert)
            myNumero = pNumPorte

            myTour = pTour
            myElement = pElement
            ' The selection name becomes the label of every inserted block, through
            ' mySelection.Name.
            mySelection = New vdCollections.vdSelection("PORTE" & pNumPorte.ToString("000"))
            mySelection.SetUnRegisterDocument(myTour.myDocument.myDoc)

        End Sub

        Public Sub OpenMoitie()

        End Sub


        ''' <summary>
        ''' Bounding-box extents rounded to 3 decimals, with any extent under 0.7 set to 0. A rail
        ''' 2.5 long along x and thin in y and z gives (2.5, 0, 0), so only the long direction
        ''' remains.
        ''' </summary>
        Friend Shared Function elementsize(pElement As vdPrimaries.vdFigure) As gPoint
            Dim SizeElement As New gPoint

            With pElement
                SizeElement.x = Math.Round((.BoundingBox.Max.x - .BoundingBox.Min.x), 3)
                If SizeElement.x < 0.7 Then SizeElement.x = 0
                SizeElement.y = Math.Round((.BoundingBox.Max.y - .BoundingBox.Min.y), 3)
                If SizeElement.y < 0.7 Then SizeElement.y = 0
                SizeElement.z = Math.Round((.BoundingBox.Max.z - .BoundingBox.Min.z), 3)
                If SizeElement.z < 0.7 Then SizeElement.z = 0
            End With
            Return SizeElement
        End Function

        ''' <summary>
        ''' Compares the rounded and zeroed extents exactly, so two blocks of the same length and
        ''' direction match wherever they are.
        ''' </summary>
        Friend Shared Function isSameSize(ByRef pElement As vdPrimaries.vdFigure, pDimBase As gPoint) As Boolean
            Dim SizeElement As gPoint = elementsize(pElement)
            If SizeElement.x = pDimBase.x And SizeElement.y = pDimBase.y And SizeElement.z = pDimBase.z Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Sub OuvreComplet()

            ' The plinth itself is hidden first, then every rail of the same size standing on it.
            myElement.visibility = vdPrimaries.vdFigure.VisibilityEnum.Invisible

            ' Définir les dimensions de l'élément à cacher
            Dim SizeDimensions As gPoint = elementsize(myElement)

            ' Dans le doc, chercher les éléments à cacher dans le palier
            For Each aFigure As vdPrimaries.vdFigure In myTour.myDocument.myDoc.Model.Entities
                If aFigure.GetType.ToString.EndsWith("vdInsert") Then
                    With CType(aFigure, vdFigures.vdInsert)
                        ' Matches inserts whose block name starts with "HMLIS" or "HMTRA", have
                        ' the same size and the same x and y, and lie strictly above the plinth
                        ' but less than 2 higher. For a plinth at z = 3, rails at 3.5, 4 and 4.5
                        ' are hidden.
                        If .Block.Name.StartsWith("HMLIS") Or .Block.Name.StartsWith("HMTRA") Then
                            If isSameSize(aFigure, SizeDimensions) Then
                                Dim aPosition As gPoint = CType(aFigure, vdFigures.vdInsert).InsertionPoint
                                If aPosition.x = myElement.InsertionPoint.x And aPosition.y = myElement.InsertionPoint.y Then
                                    If aPosition.z > myElement.InsertionPoint.z And aPosition.z < myElement.InsertionPoint.z + 2 Then
                                        aFigure.visibility = vdPrimaries.vdFigure.VisibilityEnum.Invisible
                                        mySelection.Add(aFigure)
                                    End If
                                End If
                            End If
                        End If
                    End With
                End If
            Next

        End Sub

        Public Sub OuvreMoitie()

            ' Starts from the full opening, then adds a shorter closure back into the gap.
            OuvreComplet()

            myElement.visibility = vdPrimaries.vdFigure.VisibilityEnum.Invisible

            Dim SizeDimensions As gPoint = elementsize(myElement)

            Dim DecX As Double = 0
            Dim HauteurPorte As Double = 1.5

            ' Zero x extent means the plinth lies across an end. The new plinth starts at y =
            ' -LargeurVolee when the plinth is at the far end (x > 0), otherwise at its own y.
            ' Nothing is added unless the flights are wider than 0.7.
            If SizeDimensions.x = 0 Then
                If myElement.InsertionPoint.x > 0 Then DecX = -myTour.LargeurVolee Else DecX = myElement.InsertionPoint.y
                If myTour.LargeurVolee > 0.7 Then
                    ' Ajouter le montant de garde au corps
                    myTour.myDocument.InsereBlock(myTour.myModele.GetRefMontGC, myElement.InsertionPoint.x, -myTour.LargeurVolee, myElement.InsertionPoint.z, 0, -1, 0, mySelection.Name, mySelection)
                    ' Ajouter la plinthe pleine
                    myTour.myDocument.InsereBlock(myTour.myModele.GetRefPlinthe(ClModele.eTypePlinthe.AXEE, myTour.LargeurVolee), myElement.InsertionPoint.x, DecX, myElement.InsertionPoint.z, 0, -1, 0, mySelection.Name, mySelection)
                    myTour.myDocument.RotateLastOnInsPt("Z", 90)
                    ' On the top landing the rails stop at 1 instead of 1.5.
                    If myElement.InsertionPoint.z = myTour.HauteurDerPalier Then HauteurPorte = 1
                    ' Ajouter les lisses
                    For i As Double = 0.5 To HauteurPorte Step 0.5
                        myTour.myDocument.InsereBlock(myTour.myModele.GetRefLisse(myTour.LargeurVolee), myElement.InsertionPoint.x, DecX, myElement.InsertionPoint.z + i, 0, -1, 0, mySelection.Name, mySelection)
                        myTour.myDocument.RotateLastOnInsPt("Z", 90)
                        ' At 1.5 a 0.5 post is also set on the upright, starting 1 above the
                        ' plinth.
                        If i = 1.5 Then myTour.myDocument.InsereBlock(myTour.myModele.GetRefPoteau(0.5, 0.7), myElement.InsertionPoint.x, -myTour.LargeurVolee, myElement.InsertionPoint.z + i - 0.5, 0, -1, 0, mySelection.Name, mySelection)
                    Next
                End If
            ElseIf SizeDimensions.y = 0 Then
                Dim size As Double = 0
                ' Width 1.5 gives 0.7; widths 2, 2.5 and 3 give one less (for example 2.5 gives
                ' 1.5). Any other width leaves size at 0, and nothing is added.
                Select Case myTour.LargeurPalier
                    Case 1.5
                        size = 0.7
                    Case 2, 2.5, 3
                        size = myTour.LargeurPalier - 1
                End Select

                If size > 0 Then
                    ' An upright at the far end of the closure, a plinth of that length, and rails
                    ' at +0.5 and +1 fill part of the opened face.
                    myTour.myDocument.InsereBlock(myTour.myModele.GetRefMontGC, myElement.InsertionPoint.x + size, myElement.InsertionPoint.y, myElement.InsertionPoint.z, 0, -1, 0, mySelection.Name, mySelection)
                    myTour.myDocument.InsereBlock(myTour.myModele.GetRefPlinthe(ClModele.eTypePlinthe.AXEE, size), myElement.InsertionPoint.x, myElement.InsertionPoint.y, myElement.InsertionPoint.z, 0, -1, 0, mySelection.Name, mySelection)
                    For i As Double = 0.5 To 1 Step 0.5
                        myTour.myDocument.InsereBlock(myTour.myModele.GetRefLisse(size), myElement.InsertionPoint.x, myElement.InsertionPoint.y, myElement.InsertionPoint.z + i, 0, -1, 0, mySelection.Name, mySelection)
                    Next
                End If
            End If
        End Sub

        Public Sub Dispose()

        End Sub

    End Class
#End Region


End Class
