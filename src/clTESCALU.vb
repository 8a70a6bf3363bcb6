' Builds a 3D drawing of a tower of stacked levels in a VectorDraw document and lets the user open
' or close some of its side faces. Dessine clears the document, creates four corner post columns
' (clFile) and a bottom-to-top list of levels (clNiveauEscalu). Each level inserts its stair
' flight, guard pieces and rails, then builds four clFaceEscalu faces with rails and diagonals.
' Every part derives from clModuleTesca, which keeps all the blocks it inserts in its own named
' vdSelection so they can be removed or rebuilt as a group. Parts read width, height, type and
' model through the shared clTESCALU instance, so SetLargeur, Hauteur, TypeTour and SetModele must
' be set before Dessine.
Imports VectorDraw.Professional
Imports VectorDraw.Professional.vdFigures
Imports VectorDraw.Geometry

Public Class clTESCALU
#Region "Constructeur"
    ''' <summary>
    ''' Supplies the part references for posts, rails, plates and guards; every part reaches it
    ''' through myModele.
    ''' </summary>
    Private vModele As ClModele
    Private oDocument As clDocDessin
    Private vTypeTour As eTypeTour
    ''' <summary>
    ''' Set only through SetLargeur, to 1.5 or 2; it stays 0 until then, and legs, levels, faces and
    ''' dimensions all read it.
    ''' </summary>
    Private vLargeurTour As Double
    ''' <summary>
    ''' Tower height in the same units as level heights; the level loops in Dessine step through it
    ''' in whole units.
    ''' </summary>
    Private vHauteur As Double
    ''' <summary>
    ''' The four corner columns, rebuilt by each Dessine.
    ''' </summary>
    Private Pieds As New List(Of clFile)
    ''' <summary>
    ''' Ordered bottom to top; a level's position here equals its NumNiveau, so faces reach the
    ''' level below with NumNiveau - 1 and SwitchFace indexes it straight from a label.
    ''' </summary>
    Private Niveaux As New List(Of clNiveauEscalu)
    ''' <summary>
    ''' Prefix of every part's selection name.
    ''' </summary>
    Private Nom As String = ""
    Private vPot3m As Boolean = False

    Private vTypePlancher As ClModele.eTypePlateau = ClModele.eTypePlateau.EDAC

    Public ContextMenu As New ContextMenuStrip
    ''' <summary>
    ''' Registers the tower with the drawing document, attaches a menu that is refilled on every
    ''' opening, and loads default choices into the parameter form.
    ''' </summary>
    Public Sub New(ByRef pDocument As clDocDessin)
        oDocument = pDocument
        oDocument.SetStructure(Me)

        ContextMenu.Text = "Menu Tours Escaliers Alu"
        oDocument.myControl.ContextMenuStrip = ContextMenu
        AddHandler ContextMenu.Opening, AddressOf MenuContextuelOpening

        ChargeValeurDefaut()
    End Sub
    ''' <summary>
    ''' Each column and level releases its own selection before the lists are emptied.
    ''' </summary>
    Public Sub Dispose()
        For Each Fil As clFile In Pieds
            Fil.Dispose()
        Next
        Pieds.Clear()
        For Each Niv As clNiveauEscalu In Niveaux
            Niv.Dispose()
        Next
        Niveaux.Clear()

        GC.SuppressFinalize(Me)
        Console.WriteLine("Object " & GetHashCode() & " disposed.")
    End Sub
    ''' <summary>
    ''' Fills frmParam's model, base mesh and plate combo boxes from the FrmDefaut lists; a default
    ''' entry is selected only when it is still present after filtering, otherwise the current
    ''' selection is left as it is.
    ''' </summary>
    Private Sub ChargeValeurDefaut()
        Using MonDefault As New FrmDefaut
            With frmParam
                .CbModèleTESCAL.Items.Clear()
                For Each Ligne As String In MonDefault.ListeModeles
                    'Si pas facade
                    If Not Ligne.Contains("FACADE") Then .CbModèleTESCAL.Items.Add(Ligne)
                Next
                ' IndexOf gives -1 when the default model was filtered out, so no model is
                ' selected.
                If .CbModèleTESCAL.Items.IndexOf(MonDefault.Modele) >= 0 Then _
                                    .CbModèleTESCAL.SelectedIndex = .CbModèleTESCAL.Items.IndexOf(MonDefault.Modele)

                With .cbMailleBaseTESCAL
                    .Items.Clear()
                    .Items.AddRange(MonDefault.ListeMaillesBase)
                    If .Items.IndexOf(MonDefault.MailleBase) >= 0 Then .SelectedIndex = .Items.IndexOf(MonDefault.MailleBase)
                End With

                With .cbPlateauxTESCAL
                    .Items.Clear()
                    'Traitement particulier pour ne pas avoir les PN bois
                    For Each Ligne As String In MonDefault.ListePlateaux
                        'Si pas Bois
                        If Not Ligne.Contains("Bois") Then .Items.Add(Ligne)
                    Next
                    If .Items.IndexOf(MonDefault.Plateau) >= 0 Then .SelectedIndex = .Items.IndexOf(MonDefault.Plateau)
                End With
            End With
        End Using
    End Sub
    Public ReadOnly Property myDocument As clDocDessin
        Get
            Return oDocument
        End Get
    End Property
    ''' <summary>
    ''' Labels have the layout "NIVEAU" + 3-digit level + "_FACE" + face digit. For
    ''' "NIVEAU003_FACE1", Substring(6, 3) gives "003", so level index 3, and Substring(14, 1) gives
    ''' "1", so face 1. The grip selection is emptied after the redraw so the next menu opening
    ''' starts with nothing selected.
    ''' </summary>
    Public Sub SwitchFace()
        Dim ins As vdInsert = oDocument.myDoc.GetGripSelection.Last
        Dim Module_INDEX As Integer = ins.Label.Substring(6, 3)
        Dim Face_INDEX As Integer = ins.Label.Substring(14, 1)
        Niveaux.Item(Module_INDEX).Faces(Face_INDEX).SwithFace()
        oDocument.myDoc.Redraw(True)
        oDocument.myDoc.GetGripSelection.RemoveAll()
    End Sub
    ''' <summary>
    ''' Only a single selected vdInsert whose label names face 1 or face 3 gets the open/close
    ''' entry, which calls SwitchFace. A single insert of another kind leaves the menu empty, and
    ''' any selection count other than one shows the red item instead.
    ''' </summary>
    Public Sub MenuContextuelOpening()
        Dim Selection As VectorDraw.Professional.vdCollections.vdSelection
        Selection = oDocument.myDoc.GetGripSelection
        ContextMenu.Items.Clear()

        If Selection.Count = 1 AndAlso Selection.Last.GetType.ToString.EndsWith("vdInsert") Then
            Dim ins As vdInsert = Selection.Last
            If ins.Label.Contains("FACE1") Or ins.Label.Contains("FACE3") Then
                ContextMenu.Items.Add("Ouvrir / Fermer", Nothing, AddressOf SwitchFace).Name = "OpenClose"
            End If
        Else
            Dim lab As ToolStripMenuItem = ContextMenu.Items.Add("Trop d'éléments sélectionnées !!!")
            lab.ForeColor = Color.Red
        End If

    End Sub
    Public ReadOnly Property GetModele() As ClModele
        Get
            Return vModele
        End Get
    End Property
    Public Enum eLargeurTour
        Largeur_1m50 = 0
        Largeur_2m00 = 1
    End Enum
    Public Enum eTypeTour
        Niveaux_2m = 0
        Niveaux_1m_2m = 1
    End Enum
    Public Property TypeTour As eTypeTour
        Get
            Return vTypeTour
        End Get
        Set(ByVal value As eTypeTour)
            vTypeTour = value
        End Set
    End Property
    Public Property TypePlancher() As ClModele.eTypePlateau
        Get
            If IsNothing(vTypePlancher) Then vTypePlancher = ClModele.eTypePlateau.TYPE_F
            Return vTypePlancher
        End Get
        Set(ByVal value As ClModele.eTypePlateau)
            vTypePlancher = value
        End Set
    End Property
    Public Sub SetModele(ByVal pModele As ClModele)
        vModele = pModele
    End Sub
    ''' <summary>
    ''' Passed to the model when the starting posts of each column are chosen.
    ''' </summary>
    Public Property Pot3m() As Boolean
        Get
            Return vPot3m
        End Get
        Set(ByVal value As Boolean)
            vPot3m = value
        End Set
    End Property

    ''' <summary>
    ''' Values outside the two listed leave the width unchanged.
    ''' </summary>
    Public Sub SetLargeur(ByVal pLargeur As eLargeurTour)
        Select Case pLargeur
            Case eLargeurTour.Largeur_1m50
                vLargeurTour = 1.5
            Case eLargeurTour.Largeur_2m00
                vLargeurTour = 2
        End Select
    End Sub
    Public Property Hauteur As Double
        Get
            Return vHauteur
        End Get
        Set(ByVal value As Double)
            vHauteur = value
        End Set
    End Property
#End Region
#Region "Element 3D"
    ''' <summary>
    ''' Rebuilds the whole tower from the current settings: legs first, then levels in height order,
    ''' because each level and face reads the levels already in Niveaux.
    ''' </summary>
    Public Sub Dessine(ByVal pAfficheCotes As Boolean)
        ' The document is emptied first, so the old parts are not disposed here; the lists are
        ' only cleared.
        oDocument.CleanDoc()
        Niveaux.Clear()
        Pieds.Clear()

        Dim CountPieds As Integer = 0
        ' XX takes 0 and 2.5 and YY takes 0 and -width, giving PIEDS_1 to PIEDS_4 at the four
        ' corners. Each column is one unit taller than the tower, up to Hauteur + 1, the highest
        ' level at which faces accept a rail.
        For XX As Double = 0 To LongueurTour Step LongueurTour
            For YY As Double = 0 To -vLargeurTour Step -vLargeurTour
                CountPieds += 1
                Pieds.Add(New clFile(Me, "PIEDS_" & CountPieds.ToString(0), XX, YY, 0, Me.Hauteur + 1))
            Next
        Next

        Dim HauteurNiveau As Integer = 0
        ' For Niveaux_2m, levels are 2 high, with an extra 1-high ground level when Hauteur is odd
        ' and a 1-high top level at Z = Hauteur. Hauteur = 6 gives Z 0, 2, 4, 6 with heights 2, 2,
        ' 2, 1. Hauteur = 5 gives NIVEAU_00 at 0 with height 1, then Z 1, 3, 5 with heights 2, 2,
        ' 1.
        Select Case TypeTour
            Case eTypeTour.Niveaux_2m
                If Hauteur Mod 2 = 1 Then Niveaux.Add(New clNiveauEscalu(Me, "NIVEAU_00", 0, 0, 0, 1))
                HauteurNiveau = 2
                For Z As Integer = Hauteur Mod 2 To Hauteur Step 2
                    If Z = Hauteur Then HauteurNiveau = 1
                    ' The name suffix is the current count, so names follow insertion order:
                    ' NIVEAU_00, NIVEAU_01, and so on.
                    Niveaux.Add(New clNiveauEscalu(Me, "NIVEAU_" & Niveaux.Count.ToString("00"), 0, 0, Z, HauteurNiveau))
                Next
            ' Heights alternate 1 and 2 from Z = 0. Before the next level, a 2 that would pass
            ' Hauteur + 1 is cut to 1, and a 1 that would pass it ends the loop. Hauteur = 6 gives
            ' Z 0(1), 1(2), 3(1), 4(2), 6(1). After Z = 6, ZActuel = 7; a 2 would reach 9, so it
            ' is cut to 1, and 8 > 7 stops the loop.
            Case eTypeTour.Niveaux_1m_2m
                HauteurNiveau = 1
                Dim myhauteur As Integer = vHauteur
                Dim ZActuel As Integer = 0
                Do
                    Niveaux.Add(New clNiveauEscalu(Me, "NIVEAU_" & Niveaux.Count.ToString("00"), 0, 0, ZActuel, HauteurNiveau))
                    ZActuel += HauteurNiveau
                    If HauteurNiveau = 1 Then
                        HauteurNiveau = 2
                    Else
                        HauteurNiveau = 1
                    End If
                    If ZActuel + HauteurNiveau > vHauteur + 1 And HauteurNiveau = 1 Then
                        Exit Do
                    ElseIf ZActuel + HauteurNiveau > vHauteur + 1 And HauteurNiveau = 2 Then
                        HauteurNiveau = 1
                    End If
                Loop Until ZActuel + HauteurNiveau > vHauteur + 1
                ' When the level under the top one is 1 high, the top level's left face (index 3)
                ' is switched open. Hauteur = 5 gives Z 0(1), 1(2), 3(1), 4(2), so the level at 3
                ' causes the level at 4 to open.
                If Niveaux.Item(Niveaux.Count - 2).HauteurNiveau = 1 Then
                    Niveaux.Item(Niveaux.Count - 1).Faces(3).SwithFace()
                End If
        End Select

        oDocument.AfficheControle()
        ' Dimensions are added only on request, after the drawing is refreshed.
        If pAfficheCotes Then Me.PlaceCotes()
    End Sub

    ''' <summary>
    ''' Reuses the document selection "CotesHauteur", or creates and registers it, and erases the
    ''' dimensions already in it. Then it adds one dimension per level from PosZ to its top and one
    ''' for the total height, both on the line x = 2.5, plus one for the length along y = -width and
    ''' one for the width at x = 2.5.
    ''' </summary>
    Public Sub PlaceCotes()
        Dim mySelCotes As VectorDraw.Professional.vdCollections.vdSelection
        If IsNothing(myDocument.myDoc.Selections.FindName("CotesHauteur")) Then
            mySelCotes = New VectorDraw.Professional.vdCollections.vdSelection("CotesHauteur")
            mySelCotes.SetUnRegisterDocument(myDocument.myDoc)
            myDocument.myDoc.Selections.Add(mySelCotes)
        Else
            mySelCotes = myDocument.myDoc.Selections.FindName("CotesHauteur")
        End If
        Me.EffacesCotes(mySelCotes)

        For Each Niv As clNiveauEscalu In Niveaux
            myDocument.PlaceCote(New gPoint(2.5, 0, Niv.PosZ), New gPoint(2.5, 0, Niv.PosZ + Niv.HauteurNiveau), New gPoint(3, 0, Niv.PosZ + Niv.HauteurNiveau), 0, "ZX", mySelCotes, "", 0.3)
        Next

        myDocument.PlaceCote(New gPoint(2.5, 0, 0), New gPoint(2.5, 0, Hauteur), New gPoint(3.5, 0, Hauteur), 0, "ZX", mySelCotes, "", 0.3)
        myDocument.PlaceCote(New gPoint(0, -vLargeurTour, 0), New gPoint(2.5, -vLargeurTour, 0), New gPoint(2.5, -vLargeurTour, -0.5), 0, "ZX", mySelCotes, "", 0.3)

        myDocument.PlaceCote(New gPoint(2.5, 0, 0), New gPoint(2.5, -vLargeurTour, 0), New gPoint(3.5, -vLargeurTour, 0), 0, "XY", mySelCotes, "", 0.3)

    End Sub
    ''' <summary>
    ''' Removes every figure of the selection from the model, then empties the selection so
    ''' PlaceCotes can refill it. Without an argument it looks the selection up by name, and does
    ''' nothing if it was never created.
    ''' </summary>
    Public Sub EffacesCotes(Optional ByVal pSelection As VectorDraw.Professional.vdCollections.vdSelection = Nothing)
        Dim CotesHauteur As VectorDraw.Professional.vdCollections.vdSelection = pSelection
        If IsNothing(CotesHauteur) Then CotesHauteur = myDocument.myDoc.Selections.FindName("CotesHauteur")
        If Not IsNothing(CotesHauteur) Then
            For Each Objet As VectorDraw.Professional.vdPrimaries.vdFigure In CotesHauteur
                myDocument.myDoc.Model.Entities.RemoveItem(Objet)
            Next
            CotesHauteur.RemoveAll()
        End If
    End Sub
    Public ReadOnly Property LargeurTour As Double
        Get
            Return vLargeurTour
        End Get
    End Property

    ''' <summary>
    ''' Fixed at 2.5 whatever the width; legs, flights, rails and dimensions put the far end of the
    ''' tower on this value.
    ''' </summary>
    Public ReadOnly Property LongueurTour As Double
        Get
            Return 2.5
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Common base for columns, levels and faces. Each instance owns a vdSelection named Tour.Nom
    ''' &amp; "_" &amp; module name, registered in the document, that collects every entity the part
    ''' inserts; ClearItem, EffaceFace and Dispose act on that group.
    ''' </summary>
    Public MustInherit Class clModuleTesca
        ''' <summary>
        ''' Origin of the part; faces overwrite PosX and PosY with their own side position when they
        ''' build.
        ''' </summary>
        Public PosX As Double
        Public PosY As Double
        Public PosZ As Double
        Public NomModule As String = ""
        Public Tour As clTESCALU
        Public Selection As VectorDraw.Professional.vdCollections.vdSelection
        ''' <summary>
        ''' The position is stored before AjoutePointOrigine reads it. Derived constructors run only
        ''' after this one, so the origin point is item 0 of a fresh selection.
        ''' </summary>
        Public Sub New(ByRef pTour As clTESCALU, ByVal pNomModule As String, ByVal pPosX As Double, ByVal pPosY As Double, ByVal pPosZ As Double)
            Tour = pTour
            NomModule = pNomModule
            Selection = New VectorDraw.Professional.vdCollections.vdSelection(Tour.Nom & "_" & pNomModule)
            Selection.SetUnRegisterDocument(Tour.oDocument.myDoc)
            Tour.oDocument.myDoc.Selections.Add(Selection)
            PosX = pPosX
            PosY = pPosY
            PosZ = pPosZ
            AjoutePointOrigine()
        End Sub
        ''' <summary>
        ''' Clears the part's selection through the document, if the tower still has one.
        ''' </summary>
        Public Sub Dispose()
            If Not IsNothing(Me.myCurrentDoc) Then Me.myCurrentDoc.ClearSelection(Selection)
        End Sub
        Friend ReadOnly Property myCurrentDoc As clDocDessin
            Get
                Return Tour.oDocument
            End Get
        End Property
        ''' <summary>
        ''' Adds a point entity at the part origin to the model and to the part's selection;
        ''' clFile.Position reads it back as item 0.
        ''' </summary>
        Friend Sub AjoutePointOrigine()
            Dim Pt As New VectorDraw.Professional.vdFigures.vdPoint(myCurrentDoc.myDoc, Me.PositionOrigine)
            myCurrentDoc.myDoc.Model.Entities.Add(Pt)
            Selection.Add(Pt)
        End Sub
        Public Function PositionOrigine() As gPoint
            Return New gPoint(PosX, PosY, PosZ)
        End Function
        ''' <summary>
        ''' Removes all the part's entities from the model, origin point included, and empties the
        ''' selection. A caller that still needs Position must add the origin again afterwards, as
        ''' MajHauteurFile does.
        ''' </summary>
        Public Overridable Sub ClearItem()
            For Each elem As VectorDraw.Professional.vdPrimaries.vdFigure In Selection
                myCurrentDoc.myDoc.Model.Entities.RemoveItem(elem)
            Next
            Selection.RemoveAll()
        End Sub
        ''' <summary>
        ''' Copies references to the part's entities into another selection without removing them
        ''' from this one.
        ''' </summary>
        Public Sub Selectionne(ByRef pSelection As VectorDraw.Professional.vdCollections.vdSelection)
            For Each Objet As VectorDraw.Professional.vdPrimaries.vdFigure In Selection
                pSelection.Add(Objet)
            Next
        End Sub
        ''' <summary>
        ''' Inserts the given block plus RefVis and RefEcrou blocks at the same point and direction,
        ''' all raised by DecPoteaux.
        ''' </summary>
        Public Sub InsertPoteaux(ByVal pReference As String, ByVal pPosX As Double, ByVal pPosY As Double, ByVal pPosZ As Double, ByVal pVecX As Double, ByVal pVecY As Double, ByVal pVecZ As Double, ByVal pLabel As String)
            InsertElement(pReference, pPosX, pPosY, pPosZ + DecPoteaux, pVecX, pVecY, pVecZ, pLabel)
            InsertElement(RefVis, pPosX, pPosY, pPosZ + DecPoteaux, pVecX, pVecY, pVecZ, pLabel)
            InsertElement(RefEcrou, pPosX, pPosY, pPosZ + DecPoteaux, pVecX, pVecY, pVecZ, pLabel)
        End Sub
        ''' <summary>
        ''' Every part insert goes through InsereBlock with the part's own selection, so the new
        ''' block joins the group and is cleared with it.
        ''' </summary>
        Public Sub InsertElement(ByVal pReference As String, ByVal pPosX As Double, ByVal pPosY As Double, ByVal pPosZ As Double, ByVal pVecX As Double, ByVal pVecY As Double, ByVal pVecZ As Double, ByVal pLabel As String)
            myCurrentDoc.InsereBlock(pReference, pPosX, pPosY, pPosZ, pVecX, pVecY, pVecZ, pLabel, Selection, Nothing)
        End Sub


        Public ReadOnly Property myModele As ClModele
            Get
                Return Tour.vModele
            End Get
        End Property
        Public MustOverride Function Nomenclature() As List(Of clItemDecompte)
    End Class
    ''' <summary>
    ''' Vertical post column at one corner: a base, the model's starting posts, then standard posts
    ''' stacked until the height is covered.
    ''' </summary>
    Public Class clFile
        Inherits clModuleTesca
        ''' <summary>
        ''' Extra height given to everything after an "HMEMB" starting reference; reset to 0 at each
        ''' build.
        ''' </summary>
        Private vDecZ As Double = 0
        Private vHauteurFile As Double = 0
        Private vRefSocle As String = ""
        Private vDepart As ClModele.Depart = Nothing

        Public Sub New(ByVal pTour As clTESCALU, ByVal pNomModule As String, ByVal pPosX As Double, ByVal pPosY As Double, ByVal pPosZ As Double, ByVal pHauteur As Double)
            MyBase.New(pTour, pNomModule, pPosX, pPosY, pPosZ)

            vHauteurFile = pHauteur
            CreateFile(vHauteurFile)
        End Sub
        ''' <summary>
        ''' Reads the origin point back from selection item 0, so it relies on the origin staying
        ''' first.
        ''' </summary>
        Private Function Position() As gPoint
            Return CType(Me.Selection.Item(0), vdFigures.vdPoint).InsertionPoint
        End Function

        ''' <summary>
        ''' Rebuilds only when the height changes: clear everything, add the origin point again
        ''' first, then recreate. The same height does nothing.
        ''' </summary>
        Public Sub MajHauteurFile(ByVal pNewHauteur As Double)
            Dim Pos As gPoint = Position()

            If pNewHauteur <> vHauteurFile Then
                ClearItem()
                AjoutePointOrigine()

                vHauteurFile = pNewHauteur
                CreateFile(vHauteurFile)

                Pos = Nothing
            End If
        End Sub
        ''' <summary>
        ''' Stacks the column from Z = 0. After the starting posts, the loop adds the longest post
        ''' of 2, 1 or 0.5 that still fits. With height 7 and a start length of 1.5, 5.5 remains:
        ''' posts of 2, 2, 1 and 0.5 are added and the loop ends at 0. A remainder below 0.5 ends
        ''' the build short of pHauteurFile by that amount.
        ''' </summary>
        Public Sub CreateFile(ByVal pHauteurFile As Double)
            Dim ZActuel As Double = 0
            vDecZ = 0

            vRefSocle = "HMSOCREG"
            InsertElement("HMCALEBOIS", PosX, PosY, 0, 0, -1, 0, NomModule)
            InsertElement(vRefSocle, PosX, PosY, ZActuel, 0, -1, 0, NomModule)

            vDepart = myModele.GetRefPoteauDep(True, Tour.Pot3m, 0)
            ' Each starting reference goes at 0 + vDecZ. Once "HMEMB" is met, vDecZ becomes 0.035
            ' for the references after it and for every later post. Any other reference gets an
            ' "OECGOUP8S" at the same height.
            For Each ref As String In vDepart.Poteaux
                InsertElement(ref, PosX, PosY, ZActuel + vDecZ, 0, -1, 0, NomModule)
                If ref = "HMEMB" Then
                    vDecZ = 0.035
                Else
                    InsertElement("OECGOUP8S", PosX, PosY, ZActuel + vDecZ, 0, -1, 0, NomModule)
                End If
            Next
            ' Filling starts above the starting posts, at the length the model reports for them.
            ZActuel = vDepart.Longueur

            Do While pHauteurFile - ZActuel > 0
                If pHauteurFile - ZActuel >= 2 Then
                    InsertElement(myModele.GetRefPoteau(2, 0.7), PosX, PosY, ZActuel + vDecZ, 0, -1, 0, NomModule)
                    ' Only the MultiSYSTEM model adds an "OECGOUP8S" with each standard post.
                    If myModele.Modele = ClModele.eModele.MultiSYSTEM Then
                        InsertElement("OECGOUP8S", PosX, PosY, ZActuel + vDecZ, 0, -1, 0, NomModule)
                    End If
                    ZActuel += 2
                ElseIf pHauteurFile - ZActuel >= 1 Then
                    InsertElement(myModele.GetRefPoteau(1, 0.7), PosX, PosY, ZActuel + vDecZ, 0, -1, 0, NomModule)
                    If myModele.Modele = ClModele.eModele.MultiSYSTEM Then
                        InsertElement("OECGOUP8S", PosX, PosY, ZActuel + vDecZ, 0, -1, 0, NomModule)
                    End If
                    ZActuel += 1
                ElseIf pHauteurFile - ZActuel >= 0.5 Then
                    InsertElement(myModele.GetRefPoteau(0.5, 0.7), PosX, PosY, ZActuel + vDecZ, 0, -1, 0, NomModule)
                    If myModele.Modele = ClModele.eModele.MultiSYSTEM Then
                        InsertElement("OECGOUP8S", PosX, PosY, ZActuel + vDecZ, 0, -1, 0, NomModule)
                    End If
                    ZActuel += 0.5
                Else
                    Exit Sub
                End If
            Loop
        End Sub
        Public ReadOnly Property HauteurFile As Double
            Get
                Return vHauteurFile
            End Get
        End Property
        Public ReadOnly Property DecZ As Double
            Get
                Return vDecZ
            End Get
        End Property
        ''' <summary>
        ''' Returns Nothing here, as do the level and face versions.
        ''' </summary>
        Public Overrides Function Nomenclature() As System.Collections.Generic.List(Of clItemDecompte)
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' One storey of the tower. Its constructor places rails at both ends and at the back, then its
    ''' stair flight and guard pieces unless it is the top level, then its four faces.
    ''' </summary>
    Friend Class clNiveauEscalu
        Inherits clModuleTesca
        Private vHauteurNiveau As Double
        Private vNumNiveau As Integer
        Friend Faces As New List(Of clFaceEscalu)

        Public Sub New(ByRef pTour As clTESCALU, ByVal pNomModule As String, ByVal pPosX As Double, ByVal pPosY As Double, ByVal pPosZ As Double, ByVal pHauteurNiveau As Double)
            MyBase.New(pTour, pNomModule, pPosX, pPosY, pPosZ)

            ' The level is added to Niveaux only after this constructor returns, so the current
            ' count is its future index, and Tour.Niveaux holds only the levels below it.
            vNumNiveau = Tour.Niveaux.Count
            vHauteurNiveau = pHauteurNiveau

            ' These locals hide the PosX/PosY fields. Even levels put their flight at the far
            ' corner (2.5, -width), odd ones at the origin, so flights alternate ends from storey
            ' to storey; Me.PosX stays the level origin.
            Dim PosX As Double = 0
            Dim PosY As Double = 0
            If IsNiveauPair Then
                PosX = Tour.LongueurTour
                PosY = -Tour.vLargeurTour
            End If
            PlaceLissesPosZ(PosX)

            Dim LargeurVolee As Double = 0
            Dim RefVolee
            ' The top level (PosZ = Hauteur) gets no flight or guard, only rails and faces.
            If Me.PosZ < Tour.Hauteur Then

                RefVolee = RefEsca(Tour.vLargeurTour, vHauteurNiveau, LargeurVolee)

                ' The flight goes in before its guard; each routine acts on Selection.Last right
                ' after its own InsereBlock.
                InsereVolee(RefVolee, PosX, PosY)
                InsereGCVolee(RefVolee, PosX, PosY)
            End If

            ' Faces 0 to 3 are named "NIVEAU" + 3-digit level + "_FACE" + index, the layout
            ' SwitchFace parses.
            For I As Integer = 0 To 3
                Faces.Add(New clFaceEscalu(Tour, "NIVEAU" & NumNiveau.ToString("000") & "_FACE" & I.ToString("0"), Me.PosX, Me.PosY, Me.PosZ, I, Me))
            Next
        End Sub
        ''' <summary>
        ''' Faces release their own selections first, then the level's selection is cleared through
        ''' the base.
        ''' </summary>
        Public Sub Dispose()
            For Each Face As clFaceEscalu In Faces
                Face.Dispose()
            Next
            Faces.Clear()

            MyBase.Dispose()

            GC.SuppressFinalize(Me)
            Console.WriteLine("Object " & GetHashCode() & " disposed.")
        End Sub
        ''' <summary>
        ''' Places rails across the width, turned 90° about Z, at the flight end and at the opposite
        ''' end, adds extra rails one or two units up depending on the tower type, and adds one
        ''' length rail on the back line.
        ''' </summary>
        Private Sub PlaceLissesPosZ(ByVal pPosXVolee As Double)
            'Critères 2m
            If Not (Me.PosZ < 2 And pPosXVolee < 0) Then
                myCurrentDoc.InsereBlock(Me.myModele.GetRefLisse(Tour.vLargeurTour, True), pPosXVolee, 0, Me.PosZ, 0, 1, 0, "", Selection, Nothing)
                myCurrentDoc.RotateLastElement(pPosXVolee, 0, Me.PosZ, "Z", 90)
            End If
            ' At the opposite end the rail goes at PosZ in general and at PosZ + 1 when PosZ = 1.
            ' It is left out when PosZ ≠ 1 and the level below is 1 high, a check made from level
            ' index 2 on.
            If Not Me.PosZ = 1 And Not (Me.NumNiveau > 1 AndAlso Tour.Niveaux.Item(Me.NumNiveau - 1).HauteurNiveau = 1) Then
                myCurrentDoc.InsereBlock(Me.myModele.GetRefLisse(Tour.vLargeurTour, False), -pPosXVolee + Tour.LongueurTour, 0, Me.PosZ, 0, 1, 0, "", Selection, Nothing)
                myCurrentDoc.RotateLastElement(-pPosXVolee + Tour.LongueurTour, 0, Me.PosZ, "Z", 90)
            ElseIf Me.PosZ = 1 Then
                myCurrentDoc.InsereBlock(Me.myModele.GetRefLisse(Tour.vLargeurTour, False), -pPosXVolee + Tour.LongueurTour, 0, Me.PosZ + 1, 0, 1, 0, "", Selection, Nothing)
                myCurrentDoc.RotateLastElement(-pPosXVolee + Tour.LongueurTour, 0, Me.PosZ, "Z", 90)
            End If

            'Si niveau = 2m on met une lisse
            If Tour.TypeTour = eTypeTour.Niveaux_2m And Me.PosZ Mod 2 = 1 Then
                ' For Niveaux_2m, levels at odd PosZ, which exist after a 1-high ground level, get
                ' another rail at PosZ + 1 on the opposite end.
                myCurrentDoc.InsereBlock(Me.myModele.GetRefLisse(Tour.vLargeurTour, False), -pPosXVolee + Tour.LongueurTour, 0, Me.PosZ + 1, 0, 1, 0, "", Selection, Nothing)
                myCurrentDoc.RotateLastElement(-pPosXVolee + Tour.LongueurTour, 0, Me.PosZ, "Z", 90)
            ElseIf Tour.TypeTour = eTypeTour.Niveaux_1m_2m And Me.HauteurNiveau = 1 And Me.PosZ Mod 2 = 0 And Me.PosZ + 2 < Tour.Hauteur Then
                myCurrentDoc.InsereBlock(Me.myModele.GetRefLisse(Tour.vLargeurTour, False), pPosXVolee, 0, Me.PosZ + 2, 0, 1, 0, "", Selection, Nothing)
                myCurrentDoc.RotateLastElement(pPosXVolee, 0, Me.PosZ, "Z", 90)
            End If

            ' The range runs from -width to -width, so the loop body runs once with Y = -width: a
            ' single rail of the tower length on the back line.
            Dim LargEsca As Double = -Tour.vLargeurTour
            Dim deb As Double = -Tour.vLargeurTour
            For Y As Double = deb To LargEsca Step -deb
                myCurrentDoc.InsereBlock(Me.myModele.GetRefLisse(Tour.LongueurTour, False), Me.PosX, Y, Me.PosZ, 0, -1, 0, "", Selection, Nothing)
            Next


        End Sub
        ''' <summary>
        ''' Puts the guard at the top of the level, halfway across the width: x = 0.5 for a far-end
        ''' flight, -2.0 for an origin flight. It then turns or shifts the guard and adds
        ''' "HMGCESCALUEXTR" end pieces. ins refers to the guard itself, so its InsertionPoint
        ''' follows the later moves.
        ''' </summary>
        Private Sub InsereGCVolee(ByVal pRefVolee As String, ByVal pPosXVolee As Double, ByVal pPosYVolee As Double)
            myCurrentDoc.InsereBlock(Me.RefGEsca(pRefVolee), pPosXVolee - Tour.LongueurTour + 0.5, -Tour.vLargeurTour / 2, Me.PosZ + vHauteurNiveau, 0, -1, 0, "", Selection, Nothing)
            Dim ins As vdInsert = Selection.Last

            ' For an origin flight, a 180° turn about (0, -width/2) takes x = -2.0 to 2.0, then a
            ' 0.04 shift toward +Y; the storey two units below the top also gets an end piece one
            ' unit above.
            If pPosYVolee = 0 Then
                myCurrentDoc.RotateLastElement(0, -Tour.vLargeurTour / 2, 0, "Z", 180)
                myCurrentDoc.myDoc.CommandAction.CmdMove(Selection.Last, New gPoint(0, 0, 0), New gPoint(0, 0.04, 0))

                If Me.PosZ + 2 = Tour.Hauteur Then
                    myCurrentDoc.InsereBlock("HMGCESCALUEXTR", ins.InsertionPoint.x, ins.InsertionPoint.y, ins.InsertionPoint.z + 1, 0, 1, 0, "", Selection, Nothing)
                End If
            ElseIf HauteurNiveau = 2 Then
                myCurrentDoc.myDoc.CommandAction.CmdMove(Selection.Last, New gPoint(0, 0, 0), New gPoint(0, -0.04, 0))
                If Me.PosZ + 2 = Tour.Hauteur Then
                    myCurrentDoc.InsereBlock("HMGCESCALUEXTR", ins.InsertionPoint.x, ins.InsertionPoint.y, ins.InsertionPoint.z + 1, 0, 1, 0, "", Selection, Nothing)
                    myCurrentDoc.RotateLastElement(ins.InsertionPoint.x, ins.InsertionPoint.y, ins.InsertionPoint.z + 1, "Z", 180)
                ElseIf Me.PosZ = 0 Then
                    myCurrentDoc.InsereBlock("HMGCESCALUEXTR", ins.InsertionPoint.x + 1.5, ins.InsertionPoint.y, ins.InsertionPoint.z - 1, 0, 1, 0, "", Selection, Nothing)
                End If
            ElseIf HauteurNiveau = 1 And (Me.PosZ > 1 Or Me.PosZ = Tour.Hauteur) Then
                Dim deltaX As Double
                If Me.PosZ > 0 Then deltaX = 0.75 Else deltaX = 0
                myCurrentDoc.myDoc.CommandAction.CmdMove(Selection.Last, New gPoint(0, 0, 0), New gPoint(deltaX, -0.04, 0))
                myCurrentDoc.InsereBlock("HMGCESCALUEXTR", ins.InsertionPoint.x, ins.InsertionPoint.y, ins.InsertionPoint.z + 1, 0, 1, 0, "", Selection, Nothing)
                myCurrentDoc.RotateLastElement(ins.InsertionPoint.x, ins.InsertionPoint.y, ins.InsertionPoint.z + 1, "Z", 180)
            ElseIf HauteurNiveau = 1 And Me.PosZ = 0 Then
                myCurrentDoc.InsereBlock("HMGCESCALUEXTR", ins.InsertionPoint.x + 0.75, ins.InsertionPoint.y, ins.InsertionPoint.z, 0, 1, 0, "", Selection, Nothing)
            End If
        End Sub
        ''' <summary>
        ''' Inserts the flight with direction (0, 0, -1) at the corner chosen by level parity.
        ''' Origin flights turn 180° and shift 0.09 toward -Y, plus 0.75 along X for a 1-high ground
        ''' level; far-end flights shift 0.09 toward +Y.
        ''' </summary>
        Private Sub InsereVolee(ByVal pRefVolee As String, ByVal pPosXVolee As Double, ByVal pPosYVolee As Double)
            myCurrentDoc.InsereBlock(pRefVolee, pPosXVolee, pPosYVolee, PosZ, 0, 0, -1, "", Selection, Nothing)
            If pPosYVolee = 0 Then
                myCurrentDoc.RotateLastElement(pPosXVolee, pPosYVolee, Me.PosZ, "Z", 180)

                Dim deltaxVolee As Double = 0
                If HauteurNiveau = 1 And Me.PosZ = 0 Then
                    deltaxVolee = 0.75
                Else
                    deltaxVolee = 0
                End If
                myCurrentDoc.myDoc.CommandAction.CmdMove(Selection.Last, New gPoint(0, 0, 0), New gPoint(deltaxVolee, -0.09, 0))
            Else
                myCurrentDoc.myDoc.CommandAction.CmdMove(Selection.Last, New gPoint(0, 0, 0), New gPoint(0, 0.09, 0))
                ' A 1-high ground level at the far end, level 0 in Niveaux_1m_2m, moves its flight
                ' back 0.75 and gets a rail at the flight end, a landing at x = 1.75, and two
                ' plates at x = 1.80 and 2.15, all turned -90°.
                If HauteurNiveau = 1 And Me.PosZ = 0 Then
                    myCurrentDoc.myDoc.CommandAction.CmdMove(Selection.Last, New gPoint(0, 0, 0), New gPoint(-0.75, 0, 0))
                    myCurrentDoc.InsereBlock(Me.myModele.GetRefLisse(Tour.vLargeurTour, False), pPosXVolee, 0, Me.PosZ, 0, 1, 0, "", Selection, Nothing)
                    myCurrentDoc.RotateLastElement(pPosXVolee, 0, Me.PosZ, "Z", 90)

                    ' The landing reference is built from the width in centimetres: 1.5 gives
                    ' "HMTIP150" and 2 gives "HMTIP200".
                    myCurrentDoc.InsereBlock("HMTIP" & (Tour.vLargeurTour * 100).ToString("000"), Tour.LongueurTour - 0.75, Me.PosY, Me.PosZ, 0, -1, 0, "", Selection, Nothing)
                    myCurrentDoc.RotateLastElement(Tour.LongueurTour - 0.75, Me.PosY, Me.PosZ, "Z", -90)
                    myCurrentDoc.InsereBlock(Tour.vModele.GetRefPlateau(Tour.vLargeurTour, 0.3, 0), Tour.LongueurTour - 0.75 + 0.05, Me.PosY, Me.PosZ, 0, -1, 0, "", Selection, Nothing)
                    myCurrentDoc.RotateLastElement(Tour.LongueurTour - 0.75 + 0.05, Me.PosY, Me.PosZ, "Z", -90)
                    myCurrentDoc.InsereBlock(Tour.vModele.GetRefPlateau(Tour.vLargeurTour, 0.3, 0), Tour.LongueurTour - 0.75 + 0.4, Me.PosY, Me.PosZ, 0, -1, 0, "", Selection, Nothing)
                    myCurrentDoc.RotateLastElement(Tour.LongueurTour - 0.75 + 0.4, Me.PosY, Me.PosZ, "Z", -90)
                ElseIf HauteurNiveau = 1 Then
                    myCurrentDoc.InsereBlock("HMTIP" & (Tour.vLargeurTour * 100).ToString("000"), 0.75, Me.PosY, Me.PosZ + 1, 0, -1, 0, "", Selection, Nothing)
                    myCurrentDoc.RotateLastElement(0.75, Me.PosY, Me.PosZ, "Z", -90)

                    myCurrentDoc.InsereBlock("HMPLA0753CL6", Me.PosX, -1.12, Me.PosZ + 1, 0, -1, 0, "", Selection, Nothing)
                    myCurrentDoc.InsereBlock("HMPLA0753CL6", Me.PosX, -1.45, Me.PosZ + 1, 0, -1, 0, "", Selection, Nothing)

                    If Me.PosZ + 1 = Tour.vHauteur Then
                        Dim DecGC As Double = 0.7
                        If Tour.vLargeurTour = 2 Then DecGC = 1
                        myCurrentDoc.InsereBlock(myModele.GetRefMontGC, 0.75, -Tour.vLargeurTour + DecGC, Me.PosZ + 1, 0, -1, 0, "", Selection, Nothing) 'montant GC
                        myCurrentDoc.InsereBlock(Tour.vModele.GetRefPlc4(Tour.vLargeurTour, 0.7), 0, -Tour.vLargeurTour + DecGC, Me.PosZ + 1, 0, -1, 0, "", Selection, Nothing) 'Plinthe d'Angle Porte
                        myCurrentDoc.InsereBlock("HMTRA075", 0, -Tour.vLargeurTour + DecGC, Me.PosZ + 1.5, 0, -1, 0, "", Selection, Nothing) 'Traverse 0.75
                        myCurrentDoc.InsereBlock("HMTRA075", 0, -Tour.vLargeurTour + DecGC, Me.PosZ + 2, 0, -1, 0, "", Selection, Nothing) 'Traverse 0.75
                    End If
                End If
            End If

        End Sub
        ''' <summary>
        ''' Parity of the level index, not of its height; it decides which corner takes the flight
        ''' and which side face gets the plinth block.
        ''' </summary>
        Public ReadOnly Property IsNiveauPair As Boolean
            Get
                Return vNumNiveau Mod 2 = 0

            End Get
        End Property
        Public ReadOnly Property HauteurNiveau As Integer
            Get
                Return vHauteurNiveau
            End Get
        End Property
        Public ReadOnly Property NumNiveau As Integer
            Get
                Return vNumNiveau
            End Get
        End Property
        ''' <summary>
        ''' Picks the flight by level height (2 or 1) and width (1.5, otherwise the wider one) and
        ''' returns its width through LargeurEsca. Any other height returns "" and leaves
        ''' LargeurEsca untouched.
        ''' </summary>
        Private Function RefEsca(ByVal LargeurMaille As Double, ByVal HauteurEsca As Double, ByRef LargeurEsca As Double) As String
            RefEsca = ""
            If HauteurEsca = 2 Then
                If LargeurMaille = 1.5 Then
                    RefEsca = "HMESCALU25020058D"
                    LargeurEsca = 0.58
                Else
                    RefEsca = "HMESCALU25020088D"
                    LargeurEsca = 0.88
                End If
            ElseIf HauteurEsca = 1 Then
                If LargeurMaille = 1.5 Then
                    RefEsca = "HMESCALU17510058D"
                    LargeurEsca = 0.58
                Else
                    RefEsca = "HMESCALU17510088D"
                    LargeurEsca = 0.88
                End If
            End If
        End Function
        ''' <summary>
        ''' Maps the first 14 characters of a flight reference to its guard reference. Substring
        ''' needs at least 14 characters; any other prefix returns "".
        ''' </summary>
        Public Function RefGEsca(ByVal RefEscalier As String) As String
            RefGEsca = ""
            Select Case RefEscalier.Substring(0, 14)
                Case "HMESCALU250200"
                    RefGEsca = "HMGCESCALU200"
                Case "HMESCALU175100"
                    RefGEsca = "HMGCESCALU100"
            End Select
        End Function
        Public Overrides Function Nomenclature() As System.Collections.Generic.List(Of clItemDecompte)
            Return Nothing
        End Function

    End Class

    ''' <summary>
    ''' One side of a level, built closed (rails and diagonal) or open (guard upright, inner plinth
    ''' and cross bars) for faces 1 and 3. Opening and closing can change the diagonal of the same
    ''' face on the level below, so the two must stay in step.
    ''' </summary>
    Friend Class clFaceEscalu
        Inherits clModuleTesca
        ''' <summary>
        ''' 0 is the front (y = 0), 1 the right side (x = 2.5), 2 the back (y = -width) and 3 the
        ''' left side (x = 0).
        ''' </summary>
        Dim NumeroFace As Integer
        Private myNiveau As clNiveauEscalu = Nothing
        ''' <summary>
        ''' 0 for front and back, 90 for the side faces, so their rails and diagonals are turned to
        ''' run along Y.
        ''' </summary>
        Private vRotation As Double = 0
        ''' <summary>
        ''' Height above PosZ up to which rails are stacked every 0.5; 0 means none.
        ''' </summary>
        Private vHauteurLisses As Double = 0
        Private vLongueurFace As Double = 0
        Private vRefDiago As String = ""

        Public Sub New(ByRef pTour As clTESCALU, ByVal pNomModule As String, ByVal pPosX As Double, ByVal pPosY As Double, ByVal pPosZ As Double, ByVal pNumFace As Integer, ByRef pNiveau As clNiveauEscalu)
            MyBase.New(pTour, pNomModule, pPosX, pPosY, pPosZ)

            NumeroFace = pNumFace
            myNiveau = pNiveau

            ConstruitFaceFermee()
        End Sub
        Public EtatFace As eEtatFace
        Public Enum eEtatFace
            Fermee = 0
            Ouverte = 1
        End Enum
        ''' <summary>
        ''' Also removes the origin point added by the base constructor.
        ''' </summary>
        Private Sub EffaceFace()
            For Each Objet As VectorDraw.Professional.vdPrimaries.vdFigure In Selection
                myCurrentDoc.myDoc.Model.Entities.RemoveItem(Objet)
            Next
            Selection.RemoveAll()
        End Sub
        ''' <summary>
        ''' Rebuilds from scratch, which also undoes any move made to this face's own diagonal while
        ''' it was open.
        ''' </summary>
        Private Sub ConstruitFaceFermee()
            EtatFace = eEtatFace.Fermee
            EffaceFace()

            ' Front and back rail heights swap with level parity: the front gets 1 on even levels
            ' and 1.5 on odd ones, the back the reverse.
            If NumeroFace = 0 Then 'Face avant
                PosX = 0
                PosY = 0
                If myNiveau.IsNiveauPair Then
                    vHauteurLisses = 1
                Else
                    vHauteurLisses = 1.5
                End If
                vLongueurFace = Tour.LongueurTour
            ElseIf NumeroFace = 1 Then 'Face droite
                PosX = Tour.LongueurTour
                PosY = 0
                vRotation = 90
                vLongueurFace = Tour.vLargeurTour
                ' The right face gets rails up to 1.5 and a plinth block sized by width only on
                ' even levels above ground. The left face has rails on odd levels and on the
                ' ground, and its plinth block on odd levels above ground.
                If myNiveau.IsNiveauPair And Me.PosZ > 0 Then
                    vHauteurLisses = 1.5
                Else
                    vHauteurLisses = 0
                End If
                If Me.PosZ > 0 And myNiveau.IsNiveauPair Then
                    If Tour.LargeurTour = 1.5 Then
                        myCurrentDoc.InsereBlock("HMPLIM150AX", PosX, 0, Me.PosZ, 0, 1, 0, NomModule, Selection, Nothing)
                    Else
                        myCurrentDoc.InsereBlock("HMPLIM200AX", PosX, 0, Me.PosZ, 0, 1, 0, NomModule, Selection, Nothing)
                    End If
                    myCurrentDoc.RotateLastElement(PosX, 0, Me.PosZ, "Z", 90)
                End If
            ElseIf NumeroFace = 2 Then 'Face arriere
                PosX = 0
                PosY = -Tour.vLargeurTour
                If myNiveau.IsNiveauPair Then
                    vHauteurLisses = 1.5
                Else
                    vHauteurLisses = 1
                End If
                vLongueurFace = Tour.LongueurTour
            ElseIf NumeroFace = 3 Then 'Face Gauche
                PosX = 0
                PosY = 0
                vRotation = 90
                vLongueurFace = Tour.vLargeurTour
                If myNiveau.IsNiveauPair And Me.PosZ > 0 Then
                    vHauteurLisses = 0
                Else
                    vHauteurLisses = 1.5
                End If
                If Me.PosZ > 0 And Not myNiveau.IsNiveauPair Then
                    If Tour.LargeurTour = 1.5 Then
                        myCurrentDoc.InsereBlock("HMPLIM150AX", PosX, 0, Me.PosZ, 0, 1, 0, NomModule, Selection, Nothing)
                    Else
                        myCurrentDoc.InsereBlock("HMPLIM200AX", PosX, 0, Me.PosZ, 0, 1, 0, NomModule, Selection, Nothing)
                    End If
                    myCurrentDoc.RotateLastElement(PosX, 0, Me.PosZ, "Z", 90)
                End If
            End If

            AjouteDiago()

            'Lisses
            If Me.PosZ = Tour.Hauteur Then vHauteurLisses = 1

            ' Rails go every 0.5 above PosZ up to vHauteurLisses, but only within the level's own
            ' height or at Hauteur + 1, the top of the posts. For the front face of an odd level
            ' at PosZ 2 with height 2, rails go at 2.5, 3.0 and 3.5. On the top level
            ' vHauteurLisses is forced to 1.
            For Z As Double = Me.PosZ + 0.5 To Me.PosZ + vHauteurLisses Step 0.5

                If Z <= Me.PosZ + myNiveau.HauteurNiveau Or Z = Tour.vHauteur + 1 Then
                    myCurrentDoc.InsereBlock(Me.myModele.GetRefLisse(vLongueurFace, False), PosX, PosY, Z, 0, -1, 0, NomModule, Selection, Nothing)
                    If vRotation <> 0 Then myCurrentDoc.RotateLastElement(PosX, PosY, Z, "Z", -vRotation)
                End If
            Next
        End Sub
        ''' <summary>
        ''' Removes this face's plinth block and the rails between PosZ + 0.5 and PosZ + 1.5,
        ''' keeping the highest removed rail in PosZGarde. It then adds a guard upright, an inner
        ''' plinth and cross bars up to that height, set 0.7 along the side for width 1.5, or 1
        ''' otherwise.
        ''' </summary>
        Private Sub ConstruitFaceOuverte()
            EtatFace = eEtatFace.Ouverte
            Dim PosZGarde As Double = Me.PosZ

            ' The loop walks backward so RemoveAt does not shift items not yet visited. A block
            ' cannot start with both "HMPLIM" and "HMLIS", so no index is removed twice.
            For I As Integer = Selection.Count - 1 To 0 Step -1
                If Selection.Item(I).GetType.ToString.EndsWith("vdInsert") Then
                    Dim ins As vdInsert = Selection.Item(I)
                    If ins.Block.Name.StartsWith("HMPLIM") Then
                        myCurrentDoc.myDoc.Model.Entities.RemoveItem(ins)
                        Selection.RemoveAt(I)
                    End If
                    If ins.Block.Name.StartsWith("HMLIS") And ins.InsertionPoint.z >= Me.PosZ + 0.5 And ins.InsertionPoint.z <= Me.PosZ + 1.5 Then
                        If ins.InsertionPoint.z > PosZGarde Then PosZGarde = ins.InsertionPoint.z
                        myCurrentDoc.myDoc.Model.Entities.RemoveItem(ins)
                        Selection.RemoveAt(I)
                    End If
                End If
            Next

            Dim RefTra As String
            Dim RefPlInt As String
            Dim DECALAGE As Double
            If Tour.vLargeurTour = 1.5 Then
                RefTra = "HMTRA070"
                RefPlInt = "HMPLIM070AX"
                DECALAGE = 0.7
            Else
                RefTra = "HMTRA100"
                RefPlInt = "HMPLIM100AX"
                DECALAGE = 1
            End If
            Select Case NumeroFace
                Case 1 'Face droite

                    myCurrentDoc.InsereBlock(myModele.GetRefMontGC, PosX, -Tour.vLargeurTour + DECALAGE, Me.PosZ, 0, -1, 0, NomModule, Selection, Nothing)
                    myCurrentDoc.InsereBlock(RefPlInt, PosX, -Tour.vLargeurTour + DECALAGE, Me.PosZ + 0, 0, -1, 0, NomModule, Selection, Nothing)
                    myCurrentDoc.RotateLastElement(PosX, -Tour.vLargeurTour + DECALAGE, Me.PosZ, "Z", -90)

                    ' If no rail was removed, PosZGarde stays at PosZ and no cross bar is placed.
                    ' At PosZ + 1.5 a 0.5 rail is also added one step lower.
                    For Z As Double = Me.PosZ + 0.5 To PosZGarde Step 0.5
                        myCurrentDoc.InsereBlock(RefTra, PosX, -Tour.vLargeurTour + DECALAGE, Z, 0, -1, 0, NomModule, Selection, Nothing)
                        myCurrentDoc.RotateLastElement(PosX, -Tour.vLargeurTour + DECALAGE, Z, "Z", -90)
                        If Z = Me.PosZ + 1.5 Then
                            myCurrentDoc.InsereBlock(Me.myModele.GetRefLisse(0.5, False), PosX, -Tour.vLargeurTour + DECALAGE, Z - 0.5, 0, -1, 0, NomModule, Selection, Nothing)
                        End If
                    Next

                    ' At odd PosZ (1, 3, 5…), Niveaux_1m_2m adds a rail across the width at PosZ +
                    ' 2, and the diagonal moves down 1 above PosZ 3 or is erased at 1 and 3. At
                    ' even PosZ the diagonal moves up 1.
                    If (Me.PosZ - 1) Mod 2 = 0 Then
                        If Tour.vTypeTour = eTypeTour.Niveaux_1m_2m Then
                            myCurrentDoc.InsereBlock(Tour.GetModele.GetRefLisse(Tour.vLargeurTour, False), PosX, 0, Me.PosZ + 2, 0, -1, 0, NomModule, Selection, Nothing)
                            myCurrentDoc.RotateLastElement(PosX, 0, Me.PosZ + 2, "Z", -90)
                        End If
                        If Me.PosZ - 1 > 2 Then
                            DeplaceDiago(-1)
                        Else
                            EffaceDiago()
                        End If
                    ElseIf Me.PosZ Mod 2 = 0 Then
                        DeplaceDiago(1)
                    End If
                ' Opening the back face only does the removals above.
                Case 2 'Face Arrière
                Case 3 'Face gauche
                    myCurrentDoc.InsereBlock(myModele.GetRefMontGC, PosX, PosY - DECALAGE, PosZ, 0, -1, 0, NomModule, Selection, Nothing)
                    myCurrentDoc.InsereBlock(RefPlInt, PosX, PosY, PosZ + 0, 0, -1, 0, NomModule, Selection, Nothing)
                    myCurrentDoc.RotateLastElement(PosX, PosY, PosZ, "Z", -90)

                    For Z As Double = Me.PosZ + 0.5 To PosZGarde Step 0.5
                        myCurrentDoc.InsereBlock(RefTra, PosX, PosY, Z, 0, -1, 0, NomModule, Selection, Nothing)
                        myCurrentDoc.RotateLastElement(PosX, PosY, Z, "Z", -90)
                        If Z = Me.PosZ + 1.5 Then
                            myCurrentDoc.InsereBlock(Me.myModele.GetRefLisse(0.5, False), PosX, PosY - DECALAGE, Z - 0.45, 0, -1, 0, NomModule, Selection, Nothing)
                        End If
                    Next

                    ' At PosZ = 1 the left diagonal to drop belongs to the level below (NumNiveau
                    ' - 1), and in Niveaux_1m_2m that level's left diagonal is also moved down 1.
                    ' SwithFace re-adds it or moves it back when closing.
                    If (Me.PosZ - 1) Mod 2 = 0 Then
                        If PosZ > 1 Then
                            DeplaceDiago(-1)
                        Else
                            Tour.Niveaux.Item(myNiveau.NumNiveau - 1).Faces.Item(NumeroFace).EffaceDiago()
                        End If
                        If Tour.TypeTour = eTypeTour.Niveaux_1m_2m Then
                            Tour.Niveaux.Item(myNiveau.NumNiveau - 1).Faces.Item(NumeroFace).DeplaceDiago(-1)
                        End If

                    ElseIf Me.PosZ Mod 2 = 0 Then
                        DeplaceDiago(1)
                    End If
            End Select
        End Sub
        ''' <summary>
        ''' Without an insert given, takes the last "HMDIA" block of this face. It moves the block
        ''' by pDecZ if the block stays above 0 and its top (base + 2) stays within Hauteur + 1;
        ''' otherwise it erases the block. With Hauteur 6: base 4 + 1 gives 5, and 7 ≤ 7, so it
        ''' moves; base 5 + 1 gives 8 &gt; 7, so it is erased.
        ''' </summary>
        Friend Sub DeplaceDiago(ByVal pDecZ As Double, Optional ByVal ins As vdInsert = Nothing)
            If IsNothing(ins) Then
                For Each objet As VectorDraw.Professional.vdPrimaries.vdFigure In Selection
                    If objet.GetType.ToString.EndsWith("vdInsert") Then
                        Dim Inserts As vdInsert = objet
                        If Inserts.Block.Name.StartsWith("HMDIA") Then
                            ins = Inserts
                        End If
                    End If
                Next
            End If

            If Not IsNothing(ins) Then
                If ins.InsertionPoint.z + pDecZ > 0 And ins.InsertionPoint.z + pDecZ + 2 <= Tour.Hauteur + 1 Then
                    myCurrentDoc.myDoc.CommandAction.CmdMove(ins, New gPoint(0, 0, 0), New gPoint(0, 0, pDecZ))
                Else
                    EffaceDiago(ins)
                End If
            End If

        End Sub
        ''' <summary>
        ''' Without an insert given, takes the first "HMDIA" block. ins is reset after each other
        ''' insert, so a non-matching block is never removed. With no diagonal, nothing happens.
        ''' </summary>
        Friend Sub EffaceDiago(Optional ByVal ins As vdInsert = Nothing)
            If IsNothing(ins) Then
                For Each objet As VectorDraw.Professional.vdPrimaries.vdFigure In Selection
                    If objet.GetType.ToString.EndsWith("vdInsert") Then
                        ins = objet
                        If ins.Block.Name.StartsWith("HMDIA") Then
                            ins = objet
                            Exit For
                        Else
                            ins = Nothing
                        End If
                    End If

                Next
            End If

            If Not IsNothing(ins) Then
                Selection.RemoveItem(ins)
                myCurrentDoc.myDoc.Model.Entities.RemoveItem(ins)
            End If
        End Sub
        ''' <summary>
        ''' Places at most one diagonal per face. It goes at PosZ on even PosZ at least one unit
        ''' below the top, or at PosZ - 1 on odd PosZ above 1, spanning the bay below. Front and
        ''' back use "HMDIA2502", mirrored. Sides use a name built from the width (1.5 gives
        ''' "HMDIA1502"), turned and shifted 0.05 along X. The right face skips the ground level,
        ''' and on sides the odd case needs the level below not to be 1 high.
        ''' </summary>
        Friend Sub AjouteDiago()
            Select Case NumeroFace
                Case 0
                    vRefDiago = "HMDIA2502"
                    If Me.PosZ <= Tour.Hauteur - 1 And Me.PosZ Mod 2 = 0 Then
                        myCurrentDoc.InsereBlock(vRefDiago, PosX, PosY, Me.PosZ, 0, -1, 0, NomModule, Selection, Nothing)
                        myCurrentDoc.MirrorLastElement(PosX, PosY + 0.02, Me.PosZ, "X", "no", Selection)
                    ElseIf Me.PosZ - 1 > 0 And (Me.PosZ - 1) Mod 2 = 0 Then
                        myCurrentDoc.InsereBlock(vRefDiago, PosX, PosY, Me.PosZ - 1, 0, -1, 0, NomModule, Selection, Nothing)
                        myCurrentDoc.MirrorLastElement(PosX, PosY + 0.02, Me.PosZ, "X", "no", Selection)
                    End If
                Case 1
                    If Me.PosZ <= Tour.Hauteur - 1 And Me.PosZ Mod 2 = 0 And Me.PosZ > 0 Then
                        vRefDiago = "HMDIA" & (Tour.vLargeurTour * 100).ToString("000") & "2"
                        myCurrentDoc.InsereBlock(vRefDiago, PosX + vLongueurFace, PosY, Me.PosZ, 0, 1, 0, NomModule, Selection, Nothing)
                        myCurrentDoc.RotateLastElement(PosX, PosY, Me.PosZ, "Z", -vRotation)
                        myCurrentDoc.myDoc.CommandAction.CmdMove(Selection.Last, New gPoint(0, 0, 0), New gPoint(0.05, 0, 0))
                    ElseIf (Me.PosZ - 1) Mod 2 = 0 And Me.PosZ - 1 > 0 And (myNiveau.NumNiveau > 0 AndAlso Not (Tour.Niveaux.Item(myNiveau.NumNiveau - 1).HauteurNiveau = 1)) Then
                        vRefDiago = "HMDIA" & (Tour.vLargeurTour * 100).ToString("000") & "2"
                        myCurrentDoc.InsereBlock(vRefDiago, PosX + vLongueurFace, PosY, Me.PosZ - 1, 0, 1, 0, NomModule, Selection, Nothing)
                        myCurrentDoc.RotateLastElement(PosX, PosY, Me.PosZ, "Z", -vRotation)
                        myCurrentDoc.myDoc.CommandAction.CmdMove(Selection.Last, New gPoint(0, 0, 0), New gPoint(0.05, 0, 0))

                    End If
                Case 2
                    vRefDiago = "HMDIA2502"
                    If Me.PosZ <= Tour.Hauteur - 1 And Me.PosZ Mod 2 = 0 Then
                        myCurrentDoc.InsereBlock(vRefDiago, PosX, PosY - 0.05, Me.PosZ, 0, -1, 0, NomModule, Selection, Nothing)
                        myCurrentDoc.MirrorLastElement(PosX + vLongueurFace / 2, PosY, Me.PosZ + 1, "Y", "no", Selection)
                    ElseIf Me.PosZ - 1 > 0 And (Me.PosZ - 1) Mod 2 = 0 Then
                        myCurrentDoc.InsereBlock(vRefDiago, PosX, PosY - 0.05, Me.PosZ - 1, 0, -1, 0, NomModule, Selection, Nothing)
                        myCurrentDoc.MirrorLastElement(PosX + vLongueurFace / 2, PosY, Me.PosZ + 1, "Y", "no", Selection)
                    End If
                Case 3
                    vRefDiago = "HMDIA" & (Tour.vLargeurTour * 100).ToString("000") & "2"
                    If Me.PosZ <= Tour.Hauteur - 1 And Me.PosZ Mod 2 = 0 Then
                        myCurrentDoc.InsereBlock(vRefDiago, PosX, PosY, Me.PosZ, 0, 1, 0, NomModule, Selection, Nothing)
                        myCurrentDoc.RotateLastElement(PosX, PosY, Me.PosZ, "Z", vRotation)
                        myCurrentDoc.myDoc.CommandAction.CmdMove(Selection.Last, New gPoint(0, 0, 0), New gPoint(-0.05, 0, 0))
                    ElseIf (Me.PosZ - 1) Mod 2 = 0 And Me.PosZ - 1 > 0 And (myNiveau.NumNiveau > 0 AndAlso Not (Tour.Niveaux.Item(myNiveau.NumNiveau - 1).HauteurNiveau = 1)) Then
                        myCurrentDoc.InsereBlock(vRefDiago, PosX, PosY, Me.PosZ - 1, 0, 1, 0, NomModule, Selection, Nothing)
                        myCurrentDoc.RotateLastElement(PosX, PosY, Me.PosZ, "Z", vRotation)
                        myCurrentDoc.myDoc.CommandAction.CmdMove(Selection.Last, New gPoint(0, 0, 0), New gPoint(-0.05, 0, 0))
                    End If
            End Select
        End Sub
        ''' <summary>
        ''' Toggles the face. Closing rebuilds it from scratch. Then, for a left face at odd PosZ,
        ''' it reverses what opening did on the level below: that level's diagonal is added again
        ''' when PosZ ≤ 1, or moved back up 1 in Niveaux_1m_2m.
        ''' </summary>
        Public Sub SwithFace()
            If EtatFace = eEtatFace.Ouverte Then
                ConstruitFaceFermee()
                If NumeroFace = 3 AndAlso (Me.PosZ - 1) Mod 2 = 0 Then
                    If Me.PosZ <= 1 Then
                        Tour.Niveaux.Item(myNiveau.NumNiveau - 1).Faces.Item(NumeroFace).AjouteDiago()
                    End If
                    If Tour.TypeTour = eTypeTour.Niveaux_1m_2m AndAlso Me.PosZ > 1 Then
                        Tour.Niveaux.Item(myNiveau.NumNiveau - 1).Faces.Item(NumeroFace).DeplaceDiago(1)
                    End If
                End If
            Else
                ConstruitFaceOuverte()
            End If
        End Sub
        Public Overrides Function Nomenclature() As System.Collections.Generic.List(Of clItemDecompte)
            Return Nothing
        End Function

    End Class

End Class
