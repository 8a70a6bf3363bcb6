' Builds one junction at a position along a facade: at each level it inserts a horizontal rail at
' the front and, where asked, a toe board at the back, then adds height or width dimensions when
' the junction ends the run. It also creates two vertical post lines (clFile), one at depth 0 and
' one at depth -Largeur. The constructor must run first, since it caches the heights and neighbour
' bays that Createfiles and MajFiles reuse. Other methods remove duplicate post lines shared with
' another junction, rebuild or delete post lines, gather figures into a selection, and clear the
' model items.
Imports Microsoft.VisualBasic.Information
Imports MultiDEC.ClModele
Imports VectorDraw.Geometry
Imports VectorDraw.Professional.vdCollections
Imports VectorDraw.Professional.vdFigures
Imports VectorDraw.Professional.vdPrimaries
Public Class clJonction
    Inherits clModuleHM
    ''' <summary>
    ''' Createfiles always adds the interior line first and the exterior line second. Lines cleared
    ''' by CheckDoublonFile or ClearItem stay in this list.
    ''' </summary>
    Public files As List(Of clFile)
    Private vAbout As Boolean
    Private vMailleAvant As clMaille = Nothing
    Private vMailleApres As clMaille = Nothing

    ''' <summary>
    ''' Read once in the constructor. Createfiles uses these cached values, so later changes on the
    ''' facade do not reach rebuilt post lines.
    ''' </summary>
    Private vHauteurPlancher As Double = 0.0
    Private vHauteurTotale As Double = 0.0
    Public Sub New(ByVal pFacade As clFacade2020, ByVal pNomModule As String, ByVal pPosX As Double, ByVal pAbout As Boolean,
                    ByRef pMailleAvant As clMaille, ByRef pMailleApres As clMaille)

        ' Must run before anything that uses Facade, myDoc or Selection. Y and Z start at 0, so
        ' rails sit at depth 0.
        Initialize(pFacade, pNomModule, pPosX, 0.0, 0.0)
        vMailleAvant = pMailleAvant
        vMailleApres = pMailleApres
        vAbout = pAbout
        vHauteurPlancher = Facade.GetStructureFacade.HauteurPlancher
        vHauteurTotale = Facade.GetStructureFacade.HauteurTotale
        files = New List(Of clFile)
        ' Runs after the neighbour bays and cached heights are set, because Createfiles tests
        ' both.
        Createfiles()
        For Each lNiveau As clNiveau In Facade.Niveaux
            Dim Renfort As Boolean = False
            Dim MailleAvantNothing As Boolean = False
            Dim MailleApresNothing As Boolean = False
            If Facade.GetStructureFacade.LargeurRenforcee Then
                If IsNothing(MailleAvant) Then MailleAvantNothing = True
                If IsNothing(MailleApres) Then MailleApresNothing = True
                ' A rail is reinforced only when the reinforced-width option is on: every full
                ' level, and any level beside an access bay.
                If MailleAvantNothing AndAlso ((Not MailleApresNothing AndAlso pMailleApres.TypeMaille = clMaille.eTypeMaille.Accès) Or (lNiveau.TypeNiveau = clNiveau.eTypeNiveau.Complet)) Then
                    Renfort = True
                End If
                If MailleApresNothing AndAlso ((Not MailleAvantNothing AndAlso pMailleAvant.TypeMaille = clMaille.eTypeMaille.Accès) Or (lNiveau.TypeNiveau = clNiveau.eTypeNiveau.Complet)) Then
                    Renfort = True
                End If
                ' Example: both neighbours exist, the level is not full, and the previous bay is
                ' an access bay, so the rail is reinforced. When both neighbours are Nothing, only
                ' the full-level test applies, through the two checks above.
                If (Not MailleAvantNothing And Not MailleApresNothing) AndAlso
                    (lNiveau.TypeNiveau = clNiveau.eTypeNiveau.Complet Or (
                    (pMailleAvant.TypeMaille = clMaille.eTypeMaille.Accès Or pMailleApres.TypeMaille = clMaille.eTypeMaille.Accès))) Then
                    Renfort = True
                End If
            End If
            ' The rail reference depends on the facade width and the reinforcement flag. It is
            ' placed at level height PosZ and turned 270° about Z.
            InsertElement(myModele.GetRefLisse(Facade.GetStructureFacade.Largeur, Renfort), pPosX, 0.0, lNiveau.PosZ, 0.0, -1.0, 0.0, "TRA")
            myDoc.RotateLastElement(pPosX, 0.0, lNiveau.PosZ, "Z", 270.0)
            If lNiveau.PareGravois Then
                ' The toe board sits on the exterior side (y = -Largeur) and is turned 90°, facing
                ' opposite the rail.
                myDoc.InsereBlock("HMPARGRA", pPosX, -Facade.GetStructureFacade.Largeur, lNiveau.PosZ, 0.0, 1.0, 0.0, "PGC", Selection, Nothing)
                myDoc.RotateLastElement(pPosX, -Facade.GetStructureFacade.Largeur, lNiveau.PosZ, "Z", 90.0)
            End If

        Next lNiveau
        ' A junction with neither neighbour gets no dimensions. A junction with only the previous
        ' bay missing gets height dimensions, and one with only the next bay missing gets a width
        ' dimension.
        If Not (IsNothing(MailleAvant) And IsNothing(MailleApres)) Then 'On ne pose pas les cotes sur les files
            ' Only facade S1, S2 in an L layout, or S3 in a U layout get height dimensions, on the
            ' left for S1 and on the right for the others.
            If IsNothing(MailleAvant) And Facade.GetStructureFacade.chkAfficheCotes.Checked Then
                If Facade.Nom = "S1" Then
                    PlaceCoteHauteur(True)
                ElseIf Facade.GetStructureFacade.myStructure.ConfigStructure = ClModele.eConfigStructure.En_L And Facade.Nom = "S2" Then
                    PlaceCoteHauteur(False)
                ElseIf Facade.GetStructureFacade.myStructure.ConfigStructure = ClModele.eConfigStructure.En_U And Facade.Nom = "S3" Then
                    PlaceCoteHauteur(False)
                End If
            ElseIf IsNothing(MailleApres) And Facade.GetStructureFacade.chkAfficheCotes.Checked Then
                'Cote largeur jonction
                With Facade.GetStructureFacade
                    Using PointDepart As New gPoint(PosX, -.Largeur, 0), PointDirection As New gPoint(0, -.Largeur, 0),
                        PointTexte As New gPoint(0, -.Largeur - 1, -1)
                        myDoc.PlaceCote(PointDepart, PointDirection, PointTexte, 90, "ZX", Selection, "", 0.3)
                    End Using
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes this junction's own figures whose insertion point is above HauteurMax. Figures that
    ''' throw on InsertionPoint are skipped silently, and post-line figures are not touched.
    ''' </summary>
    Public Sub CleanJonction(ByVal HauteurMax As Double)
        For Each Fig In Selection
            Try
                If Fig.InsertionPoint.z > HauteurMax Then Fig.Deleted = True
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Places three dimensions at y = -Largeur: floor height and total height in the ZX plane, then
    ''' the width at the top in the XY plane. Example with LongueurObtenue = 10 on the right side:
    ''' texts at x = 10.6 and 11.1. On the left side they sit at -0.5 and -1.0.
    ''' </summary>
    Private Sub PlaceCoteHauteur(ByVal pGauche As Boolean)
        Dim lLongueurobtenue As Double

        With Facade.GetStructureFacade
            lLongueurobtenue = 0
            Dim lDeltaX As Double = -0.5
            Dim lDeltaY As Double = -0.5
            If Not pGauche Then
                lLongueurobtenue = .LongueurObtenue
                lDeltaX = .LongueurObtenue + 0.6
                lDeltaY = 0.5
            End If

            Using PointDepart As New gPoint(lLongueurobtenue, -.Largeur, .HauteurPlancher), PointDirection As New gPoint(lLongueurobtenue, -.Largeur, 0), PointTexte As New gPoint(lDeltaX, -.Largeur, 0)
                myDoc.PlaceCote(PointDepart, PointDirection, PointTexte, 0, "ZX", Selection, "", 0.3)
            End Using
            Using PointDepart As New gPoint(lLongueurobtenue, -.Largeur, .HauteurTotale), PointDirection As New gPoint(lLongueurobtenue, -.Largeur, 0), PointTexte As New gPoint(lDeltaX + lDeltaY, -.Largeur, 0)
                myDoc.PlaceCote(PointDepart, PointDirection, PointTexte, 0, "ZX", Selection, "", 0.3)
            End Using
            'cote largeur jonction
            Using PointDepart As New gPoint(lLongueurobtenue, -.Largeur, .HauteurTotale), PointDirection As New gPoint(lLongueurobtenue, 0, .HauteurTotale), PointTexte As New gPoint(lDeltaX + lDeltaY, 0, .HauteurTotale + 0.5)
                myDoc.PlaceCote(PointDepart, PointDirection, PointTexte, 0, "XY", Selection, "", 0.3)
            End Using

        End With
    End Sub
    ''' <summary>
    ''' Compares the first figure of each of pjonction's post lines with the first figure of each of
    ''' this junction's lines. When two share a point, the shorter line is cleared. On equal
    ''' heights, pjonction's line is cleared. Each of pjonction's lines must hold a vdPoint as its
    ''' first figure. Cleared lines stay in both lists.
    ''' </summary>
    Public Sub CheckDoublonFile(ByRef pjonction As clJonction)
        Dim listsuppression As List(Of clFile) = New List(Of clFile)
        For Each lFile As clFile In pjonction.files
            Dim plposte As vdPoint = CType(lFile.Selection(0), vdPoint)
            For Each lfileTraite As clFile In files
                If lfileTraite.Selection.Count > 0 Then
                    Dim plpostetraite As vdPoint = CType(lfileTraite.Selection(0), vdPoint)
                    If MemePoint(plposte.InsertionPoint, plpostetraite.InsertionPoint) Then
                        If lfileTraite.HauteurFile >= lFile.HauteurFile Then
                            listsuppression.Add(lFile)
                        ElseIf lfileTraite.HauteurFile < lFile.HauteurFile Then
                            listsuppression.Add(lfileTraite)
                        End If
                    End If
                End If
            Next lfileTraite
        Next lFile
        For Each lDeleteFile As clFile In listsuppression
            lDeleteFile.ClearItem()
        Next
        listsuppression.Clear()
    End Sub
    Public Function MemePoint(ByVal point1 As gPoint, ByVal point2 As gPoint) As Boolean
        ' Matches points after rounding each axis to 2 decimals. For example, x = 2.004 and 2.001
        ' match, but 2.004 and 2.006 do not (2.00 against 2.01), though the second pair is closer.
        Return Math.Round(point1.x, 2) = Math.Round(point2.x, 2) And Math.Round(point1.y, 2) = Math.Round(point2.y, 2) And Math.Round(point1.z, 2) = Math.Round(point2.z, 2)

    End Function
    ''' <summary>
    ''' Adds this junction's figures first, then the figures of each post line.
    ''' </summary>
    Public Sub Selectionne(ByRef pSelection As vdSelection)
        For Each lFigure As vdFigure In Selection
            pSelection.Add(lFigure)
        Next lFigure
        For Each lfile As clFile In files
            lfile.Selectionne(pSelection)
        Next lfile
    End Sub
    ''' <summary>
    ''' The old post lines leave the model, then are rebuilt from the heights cached in the
    ''' constructor, not from the current facade values.
    ''' </summary>
    Public Sub MajFiles()
        ' DeleteFile removes the entry from the list, so index 0 always points at the next
        ' remaining line.
        Do While files.Count > 0
            DeleteFile(0)
        Loop
        Createfiles()
    End Sub
    ''' <summary>
    ''' Removes the line's figures from the current document's model, refreshes the entities once,
    ''' then drops the line. The index must be valid.
    ''' </summary>
    Public Sub DeleteFile(ByVal pindexfile As Integer)
        Dim lFile As clFile = files(pindexfile)
        For Each LFig As vdFigure In lFile.Selection
            Facade.GetStructureFacade.myStructure.CurrentDocument.myDoc.Model.Entities.RemoveItem(LFig)
        Next
        Facade.GetStructureFacade.myStructure.CurrentDocument.myDoc.Model.Entities.Update()
        files.Remove(lFile)
    End Sub
    Private Sub Createfiles()
        ' And binds tighter than Or here. A full-height interior line is used for a MultiFACADE
        ' junction strictly inside the facade length. Otherwise it is used when a neighbour is
        ' missing, or when the security type is not Sans and the top level's Console cell is
        ' empty. In every other case the line stops at floor height.
        If myModele.Modele = ClModele.eModele.MultiFACADE And PosX > 0.0 And PosX < Facade.GetStructureFacade.Longueur Then
            files.Add(New clFile(Facade, "FILE_INT", PosX, 0, 0, vHauteurTotale, vAbout))
        ElseIf IsNothing(MailleAvant) Or IsNothing(MailleApres) Or Facade.GetStructureFacade.myStructure.GetTypeSecuInt <> ClModele.eTypeGC.Sans _
            And Facade.Niveaux(Facade.Niveaux.Count - 1).Cells("Console").Value = "" Then
            files.Add(New clFile(Facade, "FILE_INT", PosX, 0, 0, vHauteurTotale, vAbout))
        Else
            files.Add(New clFile(Facade, "FILE_INT", PosX, 0, 0, vHauteurPlancher, vAbout))
        End If
        ' The exterior line always runs to the full height.
        files.Add(New clFile(Facade, "FILE_EXT", PosX, -Facade.GetStructureFacade.Largeur, 0, vHauteurTotale, vAbout))
    End Sub
    Public ReadOnly Property MailleAvant() As clMaille
        Get
            Return vMailleAvant
        End Get
    End Property
    Public ReadOnly Property MailleApres() As clMaille
        Get
            Return vMailleApres
        End Get
    End Property
    ''' <summary>
    ''' The junction adds nothing to the count by itself.
    ''' </summary>
    Public Overrides Function Nomenclature() As System.Collections.Generic.List(Of clItemDecompte)
        Return New List(Of clItemDecompte)
    End Function
    ''' <summary>
    ''' The files list is kept after clearing, so CheckDoublonFile and Selectionne still walk the
    ''' cleared lines.
    ''' </summary>
    Public Overrides Sub ClearItem()
        MyBase.ClearItem()
        For Each lfile As clFile In files
            lfile.ClearItem()
        Next
    End Sub
End Class
