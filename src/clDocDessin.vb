' Wraps a VectorDraw scrollable control whose active document holds a 3D block library, and
' builds, counts, dimensions and exports structure models in that document. The constructors open
' the library, and SetStructure records which of the four eTypeStructure kinds is being modelled,
' disposing the previous structure object and emptying the model first. InsereBlock appends one
' coloured insert at a time, and the move, rotate and mirror helpers then act on the last entity
' in the model. ExecuteDecompte tallies the visible inserts by block name into the Decompte data
' table, which AfficheDecompte copies into a grid. PlaceCote adds the dimensions that ExportePDF
' places or purges around a PDF export, depending on typeStructure and on settings held in
' frmParam and modSafeAccess.
Imports System.Security.Cryptography
Imports VectorDraw.Actions
Imports VectorDraw.Geometry
Imports VectorDraw.Professional.Constants
Imports VectorDraw.Professional.vdCollections
Imports VectorDraw.Professional.ConstantsInternal
Imports VectorDraw.Professional.vdFigures
Imports VectorDraw.Professional.vdObjects
Imports VectorDraw.Professional.Utilities
Imports VectorDraw.Render
Imports VectorDraw.Serialize
Imports System.ComponentModel
Imports VectorDraw.Professional.vdPrimaries
Imports VectorDraw.Professional.dTypes


Public Class clDocDessin
#Region "Proprieté"
    ''' <summary>
    ''' Hosts the document that every drawing method uses; myDoc reads its ActiveDocument on each
    ''' access.
    ''' </summary>
    Public myControl As New vdScrollableControl.vdScrollableControl
    Private myFilename As String = ""
    ''' <summary>
    ''' Backing field for DecFilename; an empty value makes the getter build a default name.
    ''' </summary>
    Private myDecFileName As String = ""
    ''' <summary>
    ''' Selects which structure field is live; SetStructure, TitreDocument, ExecuteDecompte and
    ''' ExportePDF all branch on it. It holds Facade (value 0) until SetStructure assigns it.
    ''' </summary>
    Public typeStructure As eTypeStructure
    ''' <summary>
    ''' SetStructure sets only the field that matches typeStructure and leaves the others Nothing.
    ''' </summary>
    Private StructureFacade As ucStructureHM = Nothing
    Private SafeAccess As List(Of clSafeAccess) = Nothing
    Private tescalu As clTESCALU = Nothing
    Private tlimon As clTLIMON = Nothing
    ''' <summary>
    ''' Model value cached by SetStructure; Modele falls back to it when there is no facade control.
    ''' </summary>
    Private vModele As ClModele.eModele
    Public LastPDF As String = ""
    Public NomClient As String = ""
    Public NumEtude As String = ""
    Public NomChantier As String = ""
    Public DateEtude As Date
    Public Enum eTypeStructure
        Facade = 0
        SafeAccess = 1
        EscalierLimons = 2
        EscaliersAlu = 3
    End Enum

    ''' <summary>
    ''' Opens the given drawing without clearing its model, so the entities it contains stay in
    ''' place.
    ''' </summary>
    Sub New(ByVal pFileName As String)
        myFilename = pFileName
        OpenBibli(myFilename, False)
    End Sub

    Sub New()
        ' The default library is lib\Bibli3D.dwg under the TEMP folder, opened with pClean so only
        ' its block definitions remain, ready for InsereBlock.
        myFilename = My.Application.GetEnvironmentVariable("TEMP") & "\lib\Bibli3D.dwg"
        OpenBibli(myFilename, True)
    End Sub


#End Region


    Public Enum ePosBloc
        Gauche
        Dessous
    End Enum

    ''' <summary>
    ''' Tears down the current structure according to the old typeStructure, empties the model, then
    ''' identifies pStructure by the suffix of its type name and stores it in the matching field. A
    ''' List(Of clSafeAccess) is recognised because the ToString of a generic list ends with its
    ''' bracketed element type. An unrecognised object sets Facade but leaves every structure field
    ''' Nothing.
    ''' </summary>
    Public Sub SetStructure(ByVal pStructure As Object)

        Select Case Me.typeStructure
            Case eTypeStructure.EscalierLimons
                Me.tlimon.Dispose()
                Me.tlimon = Nothing
                Exit Select
            Case eTypeStructure.EscaliersAlu
                Me.tescalu.Dispose()
                Me.tescalu = Nothing
                Exit Select
            Case eTypeStructure.Facade
                If Not IsNothing(Me.StructureFacade) Then Me.StructureFacade.Dispose()
                Me.StructureFacade = Nothing
                Exit Select
            Case eTypeStructure.SafeAccess
                If Not IsNothing(Me.SafeAccess) Then
                    ' The SafeAccess list also lives in modSafeAccess, so that module is cleared
                    ' as well as the field.
                    modSafeAccess.Clear()
                    Me.SafeAccess = Nothing
                End If
                Exit Select
        End Select
        ' Cleaning comes after the teardown so the new structure starts from an empty model.
        CleanDoc()

        With pStructure.GetType.ToString
            Select Case True
                Case .EndsWith("clTLIMON")
                    Me.typeStructure = eTypeStructure.EscalierLimons
                    Me.tlimon = pStructure
                    Me.vModele = ClModele.eModele.MultiSYSTEM
                Case .EndsWith("clTESCALU")
                    Me.typeStructure = eTypeStructure.EscaliersAlu
                    Me.tescalu = pStructure
                    Me.vModele = ClModele.eModele.MultiSYSTEM
                Case .EndsWith("[MultiDEC.clSafeAccess]")
                    Me.typeStructure = eTypeStructure.SafeAccess
                    Me.SafeAccess = pStructure
                    Me.vModele = ClModele.eModele.MultiSYSTEM
                Case .EndsWith("ucStructureHM")
                    Me.typeStructure = eTypeStructure.Facade
                    Me.StructureFacade = pStructure
                    ' A facade takes its model from the control itself instead of the fixed value
                    ' used by the other kinds.
                    Me.vModele = Me.StructureFacade.GetModele.Modele
                Case Else
                    Me.typeStructure = eTypeStructure.Facade
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Deletes a group of entities drawn together: each figure is removed from the model, then the
    ''' selection is emptied and unregistered from the document. pSelection must not be Nothing,
    ''' because For Each over Nothing throws.
    ''' </summary>
    Public Sub ClearSelection(ByRef pSelection As vdSelection)
        If Not IsNothing(Me.myDoc) Then
            For Each ent As vdFigure In pSelection
                If Not IsNothing(Me.myDoc) Then Me.myDoc.Model.Entities.RemoveItem(ent)
            Next
            pSelection.RemoveAll()
            Me.myDoc.Selections.RemoveItem(pSelection)
        End If
    End Sub

    Public Sub PurgeCote()
        'Enleve les cotes de la structure pour qu'elles ne soient pas prises en compte dans l'export 3D
        Dim ents = Me.myDoc.Model.Entities
        ' The loop runs backwards so that RemoveAt never shifts an index still to be visited. For
        ' example, removing index 3 of 5 leaves indexes 0 to 2 unchanged.
        For i As Integer = Me.myDoc.Model.Entities.Count - 1 To 0 Step -1
            If ents(i).GetType.ToString.EndsWith("vdDimension") = True Then ents.RemoveAt(i)
        Next
        ents = Nothing
        ' Update and Refresh make the removal show at once.
        Me.myDoc.Model.Update()
        Me.myDoc.Model.Refresh()
    End Sub

#Region "Liste des propriétés accessibles"

    Public ReadOnly Property ListOfSafeAccess As List(Of clSafeAccess)
        Get
            Return Me.SafeAccess
        End Get
    End Property

    Public ReadOnly Property GetStructureHM As ucStructureHM
        Get
            Return Me.StructureFacade
        End Get
    End Property

    Public ReadOnly Property GetTescalu As clTESCALU
        Get
            Return Me.tescalu
        End Get
    End Property

    Public ReadOnly Property GetLimon As clTLIMON
        Get
            Return Me.tlimon
        End Get
    End Property

    ''' <summary>
    ''' Prefers the live facade value over the cached one, so a model changed on the control after
    ''' SetStructure is still reported.
    ''' </summary>
    Public ReadOnly Property Modele As ClModele.eModele
        Get
            If Not IsNothing(Me.StructureFacade) Then Return Me.StructureFacade.GetModele.Modele
            Return Me.vModele
        End Get
    End Property

    Public Property DecFilename As String
        Get
            ' The name is rebuilt when it is empty or when it ends with the prefix and no
            ' reference, so a name made before the reference was typed is regenerated. For
            ' example, reference 1234 gives the prefix followed by 1234.
            If Me.myDecFileName = "" Or Me.myDecFileName.EndsWith("Décompte MultiDEC n° .pdf") Then
                Me.myDecFileName = "Décompte MultiDEC n° " & frmParam.txtRefDecompte.Text
            End If
            Return Me.myDecFileName
        End Get
        Set(value As String)
            Me.myDecFileName = value
        End Set
    End Property

    ''' <summary>
    ''' Read on every access, so it always follows the document currently held by the control.
    ''' </summary>
    Public ReadOnly Property myDoc As vdDocument
        Get
            Return myControl.BaseControl.ActiveDocument
        End Get
    End Property

    ''' <summary>
    ''' Resets the 3D view, then docks the control to fill frmParam's structure tab, clearing that
    ''' tab's previous content first. It then shows the structure, count and plan tabs and enables
    ''' the model menu.
    ''' </summary>
    Public Sub AfficheControle()
        SetVueInitiale3D()
        With frmParam

            .tabStructure.Controls.Clear()
            myControl.Dock = DockStyle.Fill
            myControl.Location = New Point(0, 0)
            .tabStructure.Controls.Add(myControl)
            .AfficheTab("TabStructure")
            .AfficheTab("TabDecompte")
            .AfficheTab("TabPlan")
            .tabcontrol2.SelectTab("tabStructure")
            .ToolStripMenuModele.Enabled = True
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Empties model entities, selections and grips, redraws, then purges erased items. Block
    ''' definitions are kept, so InsereBlock can still find them.
    ''' </summary>
    Public Sub CleanDoc()
        With Me.myControl.BaseControl.ActiveDocument
            .Model.Entities.RemoveAll()
            .Selections.RemoveAll()
            .GetGripSelection().RemoveAll()
            .Update()
            .Redraw(True)
            .ClearEraseItems()
            .GarbageCollector()
        End With
    End Sub

    Public Sub OpenBibli(pfileName As String, pClean As Boolean)

        Try
            ' EnsureDocument guarantees ActiveDocument exists before Open is called on it.
            Me.myControl.BaseControl.EnsureDocument()
            With Me.myControl.BaseControl.ActiveDocument
                .Open(pfileName)
                ' Only a cleaned library has its model entities dropped and its render mode set.
                If pClean Then
                    Me.CleanDoc()
                    .Model.RenderMode = vdRender.Mode.Render
                    .RenderMode = vdRender.Mode.Render
                End If
                'Purge les vues du document
                For Each lyr As vdLayer In .Layers
                    ' Only this named layer is forced on; the other layers keep their saved state.
                    If lyr.Name = "Structure-realiste" Then
                        lyr.On = True
                    End If
                Next
                ' Walks backwards because layouts are removed during the loop. Every layout other
                ' than Model is deleted, and the control's tabs are refilled after each removal.
                For i As Integer = .LayOuts.Count - 1 To 0 Step -1
                    Select Case .LayOuts(i).Name
                        Case Is = "Model"
                            If pClean Then
                                .ClearLayoutEntities(.LayOuts(i))
                                .ClearEraseItems()
                            End If
                            .LayOuts(i).Refresh()
                            .LayOuts(i).RenderMode = vdRender.Mode.Wire3d
                        Case Else
                            .LayOuts.RemoveItem(.LayOuts(i))
                            Me.myControl.ReFillTabs()
                    End Select
                Next
                .Model.BkColorEx = Color.White
                ' Makes the model active, so later drawing and zoom calls target model space.
                .ActiveLayOut = .Model
                .Redraw(True)
            End With

        Catch ex As Exception
            ' Any failure while opening or setting up only shows this message, and the document
            ' stays as it was at that point.
            MsgBox("Impossible d'ouvrir la bibliothèque 3D. La modélisation sera impossible.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Open Bibli 3D")
        End Try
    End Sub

#Region "Gestion du décompte"
    ''' <summary>
    ''' Rebuilds the Decompte rows. Each visible insert that has a block adds 1 under its block
    ''' name, so three visible inserts of the same block give one row with quantity 3. Hidden or
    ''' blockless inserts are not counted.
    ''' </summary>
    Public Sub ExecuteDecompte()
        Dim Block As vdInsert = Nothing
        Dim vDecompte = frmParam.MultiDECDataSet.Decompte
        If IsNothing(vDecompte) Then
            vDecompte = New MultiDECDataSet.DecompteDataTable()
        Else
            vDecompte.Rows.Clear()
        End If
        ' Pour chaque bloc , on vérifie que le bloc existe déjà dans la structure HM. Si oui, on incrémente le nombre,
        ' Sinon on l'ajoute.
        For Each ent As vdFigure In Me.myControl.BaseControl.ActiveDocument.Model.Entities
            If ent.GetType.ToString.EndsWith("vdInsert") = True Then
                Block = CType(ent, vdInsert)
                If Block.Block IsNot Nothing Then
                    If Block.visibility = vdFigure.VisibilityEnum.Visible Then AddDecItem(Block.Block.Name, 1, vDecompte)
                End If
            End If
        Next
        'Charge les amarrages le cas échéant
        Select Case typeStructure
            Case eTypeStructure.Facade
                With GetStructureHM
                    AddAmarrage(vDecompte, .S1.NbAmarrage, .GetLargeurBase)
                    If .ConfigStructure <> ClModele.eConfigStructure.Droite Then AddAmarrage(vDecompte, .S2.NbAmarrage, .GetLargeurBase)
                    If .ConfigStructure = ClModele.eConfigStructure.En_U Then AddAmarrage(vDecompte, .S3.NbAmarrage, .GetLargeurBase)
                End With
        End Select
    End Sub

    ''' <summary>
    ''' Référence acts as the row key through FindByRéférence. A new reference adds a row with pQte,
    ''' while an existing one has pQte added to its quantity inside BeginEdit/EndEdit. A quantity of
    ''' 0 still creates the row.
    ''' </summary>
    Friend Sub AddDecItem(pReference As String, pQte As Integer, ByRef pDecompte As MultiDECDataSet.DecompteDataTable)
        Dim vDecItem As MultiDECDataSet.DecompteRow = pDecompte.FindByRéférence(pReference)
        If IsNothing(vDecItem) Then
            vDecItem = pDecompte.NewDecompteRow
            vDecItem.Référence = pReference
            vDecItem.Quantite = pQte
            pDecompte.AddDecompteRow(vDecItem)
        Else
            vDecItem.BeginEdit()
            vDecItem.Quantite = vDecItem.Quantite + pQte
            vDecItem.EndEdit()
        End If

    End Sub

    ''' <summary>
    ''' Each tie adds one tube, one peg and one anchor, and HMCOLF49 is counted twice. For example,
    ''' 4 ties at _0m75 add HMTUBAMA1500 4, EZPITON12 4, EZCHEVILLE14 4 and HMCOLF49 8, on top of
    ''' any existing quantities.
    ''' </summary>
    Private Sub AddAmarrage(ByRef pDecompte As MultiDECDataSet.DecompteDataTable, pNbAmarrage As Integer, pLargeurBase As ClModele.eLargeurBase)
        Dim vRefAm As String = "HMTUBAMA"
        If pLargeurBase = ClModele.eLargeurBase._0m75 Then vRefAm = vRefAm & "1500"
        AddDecItem(vRefAm, pNbAmarrage, pDecompte)
        AddDecItem("EZPITON12", pNbAmarrage, pDecompte)
        AddDecItem("EZCHEVILLE14", pNbAmarrage, pDecompte)
        AddDecItem("HMCOLF49", 2 * pNbAmarrage, pDecompte)
    End Sub

    ''' <summary>
    ''' Clears the grid and refills it from frmParam's Decompte table, one row per reference with
    ''' its quantity. It then sorts on Classement, so the grid must have columns named Référence,
    ''' Quantité and Classement.
    ''' </summary>
    Public Sub AfficheDecompte(ByRef pGridDecompte As DataGridView)
        With pGridDecompte
            .Rows.Clear()

            For Each dr As MultiDECDataSet.DecompteRow In frmParam.MultiDECDataSet.Decompte
                Dim row As New DataGridViewRow
                row.CreateCells(pGridDecompte)

                ' Rows.Add returns the new row's index, so the With block fills that row.
                With pGridDecompte.Rows(pGridDecompte.Rows.Add(row))
                    Console.WriteLine(row.Cells(0).OwningColumn.Name)
                    .Cells("Référence").Value = dr.Référence
                    .Cells("Quantité").Value = dr.Quantite
                End With
            Next
            .Sort(.Columns("Classement"), System.ComponentModel.ListSortDirection.Ascending)
        End With
    End Sub

#End Region

#Region "Insertion des blocks"

    ''' <summary>
    ''' Inserts one library block by name at the given point, oriented by the extrusion vector. An
    ''' empty reference is ignored, and a block missing from the library shows a message and inserts
    ''' nothing. The insert is appended last in the model, which the last-element helpers rely on,
    ''' and it is also added to pSelection so ClearSelection can later remove the group.
    ''' </summary>
    Public Sub InsereBlock(pReference As String, pPosX As Double, pPosY As Double, pPosZ As Double, pVecX As Double, pVecY As Double, pVecZ As Double, Optional pLabel As String = "", Optional pSelection As vdSelection = Nothing, Optional pColor As Object = Nothing)

        If pReference = "" Then Exit Sub
        Dim Block As New vdInsert
        Block.SetUnRegisterDocument(Me.myDoc)
        Block.setDocumentDefaults()
        Block.Block = myDoc.Blocks.FindName(pReference)
        If IsNothing(Block.Block) Then
            MsgBox("Votre bibliothèque ne contient pas le bloc " & pReference & ".
Veuillez mettre à jour votre licence", MsgBoxStyle.Critical, "Erreur, l'element n'a pas pu être inséré")
            Exit Sub
        End If
        ' Colouring changes the pen colour of the block definition's entities, so every insert of
        ' that block shares the new colour. pColor must be a Color, since it is cast directly.
        If IsNothing(pColor) Then
            CheckColor(Block.Block)
        Else
            ColoreBlock(Block.Block, New vdColor(CType(pColor, Color)))
        End If
        Block.InsertionPoint = New gPoint(pPosX, pPosY, pPosZ)
        Block.ExtrusionVector = New Vector(pVecX, pVecY, pVecZ)
        Block.CreateDefaultAttributes()
        Block.Label = pLabel
        Block.TransparencyMethod = vdFigure.TransparencyMethodEnum.handleFigureTranspacency
        Block.Update()
        If Not IsNothing(pSelection) Then
            pSelection.AddItem(Block)
        End If
        myDoc.Model.Entities.AddItem(Block)
        myDoc.Model.Entities.Update()
    End Sub

    ''' <summary>
    ''' The first matching prefix wins, so order matters: HMGCESCALU becomes steel blue before the
    ''' HMGC gray case, and HMPLAL burlywood before HMPLA gray. A name that matches no prefix keeps
    ''' its library colours.
    ''' </summary>
    Private Sub CheckColor(ByRef pBlock As vdBlock)
        With pBlock.Name
            Select Case True
                Case .StartsWith("HMDIA")
                    ColoreBlock(pBlock, New vdColor(Global.System.Drawing.Color.OrangeRed))
                Case .StartsWith("HMESCALU"), .StartsWith("HMGCESCALU"), .StartsWith("HMESCHA"), .StartsWith("HMSAFACLIM")
                    ColoreBlock(pBlock, New vdColor(Global.System.Drawing.Color.SteelBlue))
                Case .StartsWith("HMPLAL")
                    ColoreBlock(pBlock, New vdColor(Global.System.Drawing.Color.BurlyWood))
                Case .StartsWith("HMGC")
                    ColoreBlock(pBlock, New vdColor(Drawing.Color.Gray))
                Case .StartsWith("HMSOC"), .StartsWith("HMVERORI")
                    ColoreBlock(pBlock, New vdColor(Global.System.Drawing.Color.Gray))
                Case .StartsWith("HMTUB")
                    ColoreBlock(pBlock, New vdColor(Global.System.Drawing.Color.Turquoise))
                Case .StartsWith("HMDHO")
                    ColoreBlock(pBlock, New vdColor(Global.System.Drawing.Color.Turquoise))
                Case .StartsWith("HMCADS")
                    ColoreBlock(pBlock, New vdColor(Drawing.Color.Blue))
                Case .StartsWith("HMPARGRA")
                    ColoreBlock(pBlock, New vdColor(Drawing.Color.Goldenrod))
                Case .StartsWith("HMTOG"), .StartsWith("HMPLA")
                    ColoreBlock(pBlock, New vdColor(Drawing.Color.Gray))
                Case .StartsWith("HMPORTIL"), .StartsWith("HMMONTGC")
                    ColoreBlock(pBlock, New vdColor(Drawing.Color.BlueViolet))
            End Select
        End With

    End Sub
    Private Sub ColoreRoueSA(ByRef pBlock As vdBlock, pCouleur As vdColor)
        Dim CouleurDefaut As New vdColor(System.Drawing.Color.Black)
        Dim CouleurRoue As New vdColor(System.Drawing.Color.Yellow)
        For Each ent As vdFigure In pBlock.Entities
            If ent.PenColor.SystemColor.ToArgb = Drawing.Color.Black.ToArgb Or ent.PenColor.SystemColor.ToArgb = Drawing.Color.White.ToArgb Then
                ent.PenColor = CouleurRoue
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets one pen colour on every entity of the block definition.
    ''' </summary>
    Private Sub ColoreBlock(ByRef pBlock As vdBlock, pCouleur As vdColor)
        For Each ent As vdFigure In pBlock.Entities
            ent.PenColor = pCouleur
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Builds a title from the current structure kind and form controls. For SafeAccess, the first
    ''' item's PontLevis adds the Double prefix, then each item gets its own line, numbered only
    ''' when there is more than one. An example line is "S.A. n°1 : Longueur Utile 6m, Pont Levis".
    ''' The list must hold at least one item, because item 0 is read first.
    ''' </summary>
    Public ReadOnly Property TitreDocument As String
        Get
            Dim vTitre As String = ""
            Select Case Me.typeStructure
                Case eTypeStructure.Facade
                    vTitre = "Echafaudage " & GetStructureHM.cbModeleHM.Text & " avec plateaux " & GetStructureHM.cbTypePlateau.Text & " / Configuration " & GetStructureHM.ConfigStructure.ToString()
                Case eTypeStructure.EscalierLimons
                    vTitre = "Tour escaliers en limons, échafaudage " & frmParam.cbModeleLIMON.Text & " avec plateaux " & frmParam.cbPlateauxLIMON.Text & vbCrLf
                    vTitre = vTitre & "Dernier palier à " & frmParam.TxtHauteurLimon.Text & " m, Largeur Volées : " & frmParam.CbLVoleeLimon.Text & ", Largeur paliers : " & frmParam.CbLPalierLimon.Text & ", Configuration : " & frmParam.CbConfigTourLimon.Text
                Case eTypeStructure.EscaliersAlu
                    vTitre = "Tour escaliers en volées alu, échafaudage " & frmParam.CbModèleTESCAL.Text & " avec plateaux " & frmParam.cbPlateauxTESCAL.Text & vbCrLf
                    vTitre = vTitre & "Dernier palier à " & frmParam.TxtHauteuresca.Text & " m, Largeur Tour : " & frmParam.CbLargeurEsca.Text & ", Configuration : " & frmParam.cbConfigTourEsca.Text
                Case eTypeStructure.SafeAccess
                    If modSafeAccess.SafeAccess(0).PontLevis Then vTitre = "Double "
                    vTitre &= "Plateforme d'accès camions SafeACCESS, échafaudage MultiSYSTEM avec plateaux Fermés"
                    Dim ndx As Integer = 1
                    For Each sa As clSafeAccess In modSafeAccess.SafeAccess
                        vTitre &= vbCrLf
                        If modSafeAccess.SafeAccess.Count > 1 Then vTitre = vTitre & "S.A. n°" & ndx.ToString("0") & " : "
                        With sa
                            vTitre = vTitre & "Longueur Utile " & .LongueurUtile.ToString() & "m"
                            If .FlyingDeck Then vTitre &= ", Flying Deck"
                            If .PontLevis Then vTitre &= ", Pont Levis"
                            If .eMove Then vTitre &= ", Motorisation e-Mov"
                            If .DoubleAcces Then vTitre &= ", Double accès"
                            If .Levage Then vTitre &= ", Levage"
                        End With
                        ndx = ndx + 1
                    Next
                Case Else
                    vTitre = ""
            End Select
            Return vTitre
        End Get
    End Property

#Region "géométrie"

    Public Sub SetVueInitiale3D()

        ' The matrix is changed and assigned back, so the document uses the new view angles of
        ' 300, 20 and 356 degrees, which are converted to radians.
        Dim newMatrix As Matrix = myDoc.World2ViewMatrix
        newMatrix.SetToViewAngles(Globals.DegreesToRadians(300), Globals.DegreesToRadians(20), Globals.DegreesToRadians(356))
        myDoc.World2ViewMatrix = newMatrix
        myDoc.ZoomExtents()
        myDoc.Redraw(True)
        myDoc.ActionLayout.Refresh()
        myControl.Refresh()

    End Sub


    ''' <summary>
    ''' Sets the model view from three angles given in degrees, then zooms to the extents and
    ''' redraws.
    ''' </summary>
    Public Sub SetVue(X As Double, Y As Double, Z As Double)
        Me.myDoc.Model.World2ViewMatrix.SetToViewAngles(Globals.DegreesToRadians(X), Globals.DegreesToRadians(Y), Globals.DegreesToRadians(Z))
        Me.myDoc.Model.ActionUtility.Dispose()
        Me.myDoc.Model.ZoomExtents()
        Me.myDoc.Redraw(True)
    End Sub

    ''' <summary>
    ''' Starts interactive mouse rotation, which continues if pContinuousOrbit is set.
    ''' </summary>
    Public Sub SetRotationLibre(pContinuousOrbit As Boolean)
        Me.myDoc.Model.ActionUtility.getUserDynamicRotEx(pContinuousOrbit)
    End Sub

    ''' <summary>
    ''' Rotates the last model entity about the named axis through the given point. That entity must
    ''' be a vdInsert, and the model must not be empty, or the cast or Last throws.
    ''' </summary>
    Public Sub RotateLastElement(PosX As Double, PosY As Double, PosZ As Double, Axe As String, Angle As Double)
        With Me.myDoc
            Dim ent As vdInsert = .Model.Entities.Last
            Using AxePt As New gPoint(PosX, PosY, PosZ)
                .CommandAction.CmdRotate3d(Axe, ent, AxePt, Angle)
            End Using
        End With
    End Sub

    ''' <summary>
    ''' Same as RotateLastElement, but the axis passes through the insert's own insertion point.
    ''' </summary>
    Public Sub RotateLastOnInsPt(Axe As String, Angle As Double)
        With Me.myDoc
            Dim ent As vdInsert = .Model.Entities.Last
            .CommandAction.CmdRotate3d(Axe, ent, ent.InsertionPoint, Angle)
        End With
    End Sub

    ''' <summary>
    ''' Translates the last insert by the vector from the first point to the second.
    ''' </summary>
    Public Sub MoveLastElement(PosX As Double, PosY As Double, PosZ As Double, ToPosX As Double, ToPosY As Double, ToPosZ As Double)
        With Me.myDoc
            Dim ent As vdInsert = .Model.Entities.Last
            Using FromPt As New gPoint(PosX, PosY, PosZ)
                Using ToPt As New gPoint(ToPosX, ToPosY, ToPosZ)
                    .CommandAction.CmdMove(ent, FromPt, ToPt)
                End Using
            End Using
        End With
    End Sub

    ''' <summary>
    ''' Mirrors the last insert across a line through the given point and one unit along the named
    ''' axis; any axis other than X or Y is treated as Z. For example, Y at (2,0,0) gives the line
    ''' from (2,0,0) to (2,1,0). When pkeep is yes, the new copy is now last in the model and is
    ''' added to pSelection.
    ''' </summary>
    Public Sub MirrorLastElement(PosX As Double, PosY As Double, PosZ As Double, Axe As String, pkeep As String, ByRef pSelection As vdSelection)
        With Me.myDoc
            Console.WriteLine("Nombre entités avant {0}", .Model.Entities.Count)
            Dim ent As vdInsert = .Model.Entities.Last
            Dim pt1 As New gPoint(PosX, PosY, PosZ)
            Dim pt2 As gPoint

            Select Case Axe
                Case Is = "X"
                    pt2 = New gPoint(PosX + 1, PosY, PosZ)
                Case Is = "Y"
                    pt2 = New gPoint(PosX, PosY + 1, PosZ)
                Case Else
                    pt2 = New gPoint(PosX, PosY, PosZ + 1)
            End Select
            .CommandAction.CmdMirror(ent, pt1, pt2, pkeep)
            Console.WriteLine("Nombre entités après {0}", .Model.Entities.Count)
            If pkeep = "yes" Then pSelection.Add(.Model.Entities.Last)
            pt1.Dispose()
            pt2.Dispose()
        End With
    End Sub

#End Region

#Region "Methodes de cotation"
    ''' <summary>
    ''' Adds a blue aligned dimension between dimPt1 and dimPt2, with its line through dimPt3, to
    ''' the active layout, and adds it to pSelection when one is given. Plan sets the normal, and
    ''' reversing its letters flips the sign; an unknown plan keeps the default extrusion. PurgeCote
    ''' later removes such dimensions before a 3D export.
    ''' </summary>
    Public Sub PlaceCote(dimPt1 As gPoint, dimPt2 As gPoint, dimPt3 As gPoint, Rotation As Double, Plan As String,
                         ByRef pSelection As vdSelection,
                         Optional pLabel As String = "",
                         Optional pTextSize As Double = 0.3)
        Dim acDimension As New vdDimension(myDoc)
        acDimension.PenColor = New vdColor(Global.System.Drawing.Color.Blue)
        acDimension.PenWidth = 0
        acDimension.dimType = VdConstDimType.dimAligned
        acDimension.Label = pLabel
        acDimension.DefPoint1 = dimPt1
        acDimension.DefPoint2 = dimPt2
        acDimension.LinePosition = dimPt3
        acDimension.TextHeight = pTextSize
        acDimension.ArrowSize = 0.25
        Select Case Plan.ToUpper
            Case Is = "XY"
                acDimension.ExtrusionVector = New Vector(0, 0, 1)
            Case Is = "YX"
                acDimension.ExtrusionVector = New Vector(0, 0, -1)
            Case Is = "XZ"
                acDimension.ExtrusionVector = New Vector(0, 1, 0)
            Case Is = "ZX"
                acDimension.ExtrusionVector = New Vector(0, -1, 0)
            Case Is = "YZ"
                acDimension.ExtrusionVector = New Vector(-1, 0, 0)
            Case Is = "ZY"
                acDimension.ExtrusionVector = New Vector(1, 0, 0)
        End Select
        myDoc.ActionLayout.Entities.AddItem(acDimension)
        myDoc.ActionDrawFigure(acDimension)
        If Not IsNothing(pSelection) Then pSelection.Add(acDimension)
    End Sub

#End Region

    ''' <summary>
    ''' Exports through a clMiseenplan that the Using block disposes. When dimensions are hidden in
    ''' the model, each structure kind places them for the export and removes them afterwards, so
    ''' the model ends up as the user had it.
    ''' </summary>
    Public Function ExportePDF(ptypeMEP As clMiseenplan.eTypeVues) As Boolean

        Using vMiseEnPlan As New clMiseenplan(Me, ptypeMEP)
            With vMiseEnPlan
                Select Case Me.typeStructure
                    Case eTypeStructure.Facade
                        .ExportePDF()
                    Case eTypeStructure.SafeAccess
                        Dim ndx As Integer = 1
                        ' SafeAccess items are numbered from 1 when their dimensions are placed.
                        If Not modSafeAccess.AfficheCotes Then
                            For Each sa As clSafeAccess In modSafeAccess.SafeAccess
                                sa.PlaceCotes(ndx)
                                ndx = ndx + 1
                            Next
                        End If
                        .ExportePDF()
                        ' All dimensions are purged after the export, then placed again only if
                        ' they are meant to stay visible.
                        CurrentDocument.PurgeCote()
                        ndx = 1
                        If modSafeAccess.AfficheCotes Then
                            For Each sa As clSafeAccess In modSafeAccess.SafeAccess
                                sa.PlaceCotes(ndx)
                                ndx = ndx + 1
                            Next
                        End If
                    Case eTypeStructure.EscaliersAlu
                        If frmParam.chkCotesModeleTESCALU.Checked = False Then tescalu.PlaceCotes()
                        .ExportePDF()
                        If frmParam.chkCotesModeleTESCALU.Checked = False Then tescalu.EffacesCotes(Nothing)
                    Case eTypeStructure.EscalierLimons
                        If frmParam.chkAfficheCotesLIMON.Checked = False Then Me.GetLimon.PlaceCotes()
                        .ExportePDF()
                        If frmParam.chkAfficheCotesLIMON.Checked = False Then Me.GetLimon.EffaceCotes()
                End Select
            End With
        End Using
        Return False
    End Function

End Class
