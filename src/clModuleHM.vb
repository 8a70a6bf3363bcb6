' Base for each placed module. Derived constructors must call Initialize, since the parameterless
' constructor does nothing. Initialize binds the module to its façade and current drawing,
' registers a selection named from the façade and module, and adds an origin point as its first
' entity. Later inserts go through InsertElement into that same selection. The selection then
' serves to move, mirror, copy, clear or dispose the module as one group.
Imports VectorDraw.Professional.vdCollections
Imports VectorDraw.Professional.vdPrimaries
Imports VectorDraw.Professional.vdFigures
Imports VectorDraw.Geometry

Public MustInherit Class clModuleHM
    Public PosX As Double
    Public PosY As Double
    Public PosZ As Double
    Public NomModule As String = ""
    Public Facade As clFacade2020
    Public Selection As vdSelection
    ''' <summary>
    ''' Cached at Initialize and used by inserts, ClearItem, moves and mirrors, whereas myDoc looks
    ''' the current document up again on each access.
    ''' </summary>
    Private myCurrentDoc As clDocDessin = Nothing
    Public MustOverride Function Nomenclature() As List(Of clItemDecompte)

    Public Sub Initialize(ByRef pFacade As clFacade2020, pNomModule As String, pPosX As Double, pPosY As Double, pPosZ As Double)
        Facade = pFacade
        NomModule = pNomModule
        myCurrentDoc = Facade.GetStructureFacade.myStructure.CurrentDocument
        Selection = New vdSelection(Facade.Nom & "_" & pNomModule)
        Selection.SetUnRegisterDocument(myCurrentDoc.myDoc)
        myCurrentDoc.myDoc.Selections.Add(Selection)
        PosX = pPosX
        PosY = pPosY
        PosZ = pPosZ
        AjoutePointOrigine()
    End Sub

    Protected Sub New()

    End Sub

    Public Sub Dispose()
        ' Acts only when a current document exists: it deletes each entity of the selection from
        ' the model, empties the selection and unregisters it from the document.
        If Not IsNothing(myDoc) AndAlso Not IsNothing(myDoc.myDoc) Then
            For Each o As vdFigure In Selection
                myDoc.myDoc.Model.Entities.RemoveItem(o)
            Next
            Selection.RemoveAll()
            myDoc.myDoc.Selections.RemoveItem(Selection)
        End If
        GC.SuppressFinalize(Me)
        Console.WriteLine("Object " & Me.GetHashCode & " disposed.")
    End Sub

    Friend Sub AjoutePointOrigine()
        Dim nPoint As New vdPoint(myCurrentDoc.myDoc, PositionOrigine())
        myCurrentDoc.myDoc.Model.Entities.Add(nPoint)
        Selection.Add(nPoint)
    End Sub

    Public ReadOnly Property myDoc As clDocDessin
        Get
            myDoc = Facade.GetStructureFacade.myStructure.CurrentDocument
        End Get
    End Property

    Public Function PositionOrigine() As gPoint
        Return New gPoint(PosX, PosY, PosZ)
    End Function

    Public Overridable Sub ClearItem()
        For Each o As vdFigure In Selection
            myCurrentDoc.myDoc.Model.Entities.RemoveItem(o)
        Next
        ' The origin point is removed too, so callers that need Position must call
        ' AjoutePointOrigine again.
        Selection.RemoveAll()
    End Sub

    Public Sub Selectionne(ByRef pSelection As vdSelection)
        For Each vFig As vdFigure In Selection
            pSelection.Add(vFig)
        Next
    End Sub

    Public Sub DeplaceRelatif(DeltaX As Double, DeltaY As Double, DeltaZ As Double)
        Dim PtOrigine As New gPoint(PosX, PosY, PosZ)
        Dim PtDestination As New gPoint(PosX + DeltaX, PosY + DeltaY, PosZ + DeltaZ)
        ' Moves the selected entities by the delta; PosX, PosY and PosZ keep their old values.
        myCurrentDoc.myDoc.CommandAction.CmdMove(Selection, PtOrigine, PtDestination)
    End Sub

    Public Sub Miroir(pVecX As Double, pVecY As Double, pVecZ As Double, pKeepOriginal As Boolean)
        Dim PtOrigine As New gPoint(PosX, PosY, PosZ)
        Dim PtDestination As New gPoint(PosX + pVecX, PosY + pVecY, PosZ + pVecZ)
        If pKeepOriginal Then
            myCurrentDoc.myDoc.CommandAction.CmdMirror(Selection, PtOrigine, PtDestination, "yes")
        Else
            myCurrentDoc.myDoc.CommandAction.CmdMirror(Selection, PtOrigine, PtDestination, "no")
        End If
    End Sub

    Public Sub InsertPoteaux(pReference As String, pPosX As Double, pPosY As Double, pPosZ As Double, pVecX As Double, pVecY As Double, pVecZ As Double, pLabel As String)
        ' The reference, RefVis and RefEcrou go at the same point, all raised by DecPoteaux.
        InsertElement(pReference, pPosX, pPosY, pPosZ + DecPoteaux, pVecX, pVecY, pVecZ, pLabel)
        InsertElement(RefVis, pPosX, pPosY, pPosZ + DecPoteaux, pVecX, pVecY, pVecZ, pLabel)
        InsertElement(RefEcrou, pPosX, pPosY, pPosZ + DecPoteaux, pVecX, pVecY, pVecZ, pLabel)
    End Sub

    Public Sub InsertElement(pReference As String, pPosX As Double, pPosY As Double, pPosZ As Double, pVecX As Double, pVecY As Double, pVecZ As Double, pLabel As String)
        myCurrentDoc.InsereBlock(pReference, pPosX, pPosY, pPosZ, pVecX, pVecY, pVecZ, pLabel, Selection, Nothing)
    End Sub

    Public ReadOnly Property myModele As ClModele
        Get
            myModele = Facade.GetStructureFacade.myStructure.GetModele
        End Get
    End Property
End Class
