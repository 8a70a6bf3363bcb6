' Builds the parts of a Safe Access assembly as blocks in a VectorDraw document and lists the
' article quantities each part needs. The abstract base gives each module a named vdSelection
' registered in the owner's document. Derived constructors call Initialize first, then insert
' blocks through SA.Document.InsereBlock, passing that selection so every insert stays grouped
' with its module. Moving, rotating, removing and counting all work on that selection.
' Nomenclature either counts inserts by block name or returns kit codes, depending on
' SA.DecompteDetail, and the label given at insertion decides which inserts a kit code already
' covers.
Imports System.Collections.Generic
Imports VectorDraw.Professional.vdFigures
Imports VectorDraw.Geometry
Imports VectorDraw.Professional.vdObjects
Imports VectorDraw.Professional.vdCollections
Imports VectorDraw.Serialize
Imports VectorDraw.Professional.Constants
Imports VectorDraw.Professional.Threading.TaskModel

''' <summary>
''' Déclare les objets nécessaires à l'utilisation de Safe Access
''' </summary>
''' <remarks></remarks>
Public MustInherit Class clModuleSA
    ''' <summary>
    ''' Module origin. Derived constructors place their blocks relative to it, and DeplaceRelatif
    ''' uses it as the base point; no shown code updates it after a move.
    ''' </summary>
    Public PosX, PosY, PosZ As Double
    Public NomModule As String = ""
    ''' <summary>
    ''' Owning assembly; supplies the document, the dimensions (Largeur, LongueurUtile) and the
    ''' counting mode read by Nomenclature.
    ''' </summary>
    Public SA As clSafeAccess

    ''' <summary>
    ''' Holds the inserts this module creates; Dispose, the move methods and Nomenclature all work
    ''' only from its contents.
    ''' </summary>
    Public Selection As vdSelection

    ''' <summary>
    ''' Returns code and quantity lines for this module; each subclass decides whether it lists kit
    ''' codes, individual blocks, or both.
    ''' </summary>
    Public MustOverride Function Nomenclature() As List(Of clItemDecompte)

    ''' <summary>
    ''' Must run before any insertion, because Selection is Nothing until here. The selection name
    ''' joins the assembly and module names, so NomSA "A" with module "B" gives "A_B". It does not
    ''' set NomModule; clKitEmov assigns that itself.
    ''' </summary>
    Public Sub Initialize(ByRef pSA As clSafeAccess, pNomModule As String, pPosX As Double, pPosY As Double, pPosZ As Double)
        SA = pSA
        Selection = New vdSelection(SA.NomSA & "_" & pNomModule)
        Selection.SetUnRegisterDocument(SA.CurrentDoc)
        SA.CurrentDoc.Selections.Add(Selection)
        PosX = pPosX
        PosY = pPosY
        PosZ = pPosZ
    End Sub

    ''' <summary>
    ''' Copies the selection with ToList before looping, so removing items does not change the
    ''' collection being enumerated. Cast(Of vdInsert) expects every item to be a vdInsert. Each
    ''' insert is taken out of both the selection and the model entities.
    ''' </summary>
    Public Sub Dispose()
        For Each obj As vdInsert In Selection.Cast(Of vdInsert).ToList()
            Selection.RemoveItem(obj)
            SA.CurrentDoc.Model.Entities.RemoveItem(obj)
        Next
    End Sub

    ''' <summary>
    ''' Inserts the given post block plus the RefVis and RefEcrou blocks at the same point and
    ''' direction, all raised by DecPoteaux, so the three stay aligned.
    ''' </summary>
    Public Sub InsertPoteaux(pReference As String, pPosX As Double, pPosY As Double, pPosZ As Double, pVecX As Double, pVecY As Double, pVecZ As Double, pLabel As String)
        SA.Document.InsereBlock(pReference, pPosX, pPosY, pPosZ + DecPoteaux, pVecX, pVecY, pVecZ, pLabel, Selection)
        SA.Document.InsereBlock(RefVis, pPosX, pPosY, pPosZ + DecPoteaux, pVecX, pVecY, pVecZ, pLabel, Selection)
        SA.Document.InsereBlock(RefEcrou, pPosX, pPosY, pPosZ + DecPoteaux, pVecX, pVecY, pVecZ, pLabel, Selection)
    End Sub

    ''' <summary>
    ''' Moves the whole selection by the delta. Only the difference between the two points matters,
    ''' so leaving PosX/PosY/PosZ unchanged still makes repeated calls add up correctly.
    ''' </summary>
    Public Sub DeplaceRelatif(DeltaX As Double, DeltaY As Double, DeltaZ As Double)
        Dim PtOrigine As New gPoint(PosX, PosY, PosZ)
        Dim PtDestination As New gPoint(PosX + DeltaX, PosY + DeltaY, PosZ + DeltaZ)
        SA.CurrentDoc.CommandAction.CmdMove(Selection, PtOrigine, PtDestination)
    End Sub


End Class
''' <summary>
''' Kit of blocks placed along the useful length, counted as a single kit article.
''' </summary>
Public Class clKitEmov
    Inherits clModuleSA
    Dim Reference As String = ""

    ''' <summary>
    ''' Builds everything at the owner's position. The main blocks and wheel blocks sit at the
    ''' quarter and three-quarter points, on the far (PosY - Largeur) and near (PosY) sides
    ''' respectively.
    ''' </summary>
    Public Sub New(pSA As clSafeAccess, pNomModule As String)
        Initialize(pSA, pNomModule, pSA.PosX, pSA.PosY, pSA.PosZ)
        Me.NomModule = pNomModule
        Reference = "HMSAKITEMOV"
        Dim LongueurKit As Double = SA.LongueurUtile
        ' A useful length of 13 spaces the kit over 12, so the quarter points become 3 and 9
        ' instead of 3.25 and 9.75.
        If SA.LongueurUtile = 13 Then
            LongueurKit -= 1
        End If
        SA.Document.InsereBlock("HMSAKITEMOV", PosX + LongueurKit / 4, PosY - SA.Largeur, PosZ, 0, -1, 0, "HMSAKITEMOV", Selection)
        SA.Document.InsereBlock("HMSAKITEMOV", PosX + 3 * LongueurKit / 4, PosY - SA.Largeur, PosZ, 0, -1, 0, "HMSAKITEMOV", Selection)
        SA.Document.InsereBlock("HMSAROUELIB", PosX + LongueurKit / 4, PosY, PosZ, 0, -1, 0, "HMSAKITEMOV", Selection)
        SA.Document.InsereBlock("HMSAROUELIB", PosX + 3 * LongueurKit / 4, PosY, PosZ, 0, -1, 0, "HMSAKITEMOV", Selection)
        ' Midpoint of the kit length; the stacked parts above are placed at fixed heights over it.
        Dim PosGyro = PosX + LongueurKit / 2

        SA.Document.InsereBlock("HMSAGYROSUP", PosGyro, PosY, PosZ + 1.5, 0, -1, 0, "HMSAKITEMOV", Selection)
        SA.Document.InsereBlock("HMSAGYROPROTECT", PosGyro, PosY, PosZ + 2, 0, -1, 0, "HMSAKITEMOV", Selection)
        SA.Document.InsereBlock("HMSAGYROPROTECT", PosGyro, PosY, PosZ + 2, 0, -1, 0, "HMSAKITEMOV", Selection)
        SA.Document.InsereBlock("HMSASUPBAT", PosGyro, PosY - 0.15, PosZ + 0.1, 0, -1, 0, "HMSAKITEMOV", Selection)
        SA.Document.InsereBlock("HMSASUPARM", PosGyro, PosY - 0.15, PosZ + 0.9, 1, 0, 0, "HMSAKITEMOV", Selection)

    End Sub

    ''' <summary>
    ''' Always one HMSAKITEMOV, whatever the counting mode and whatever inserts the selection holds.
    ''' </summary>
    Public Overrides Function Nomenclature() As List(Of clItemDecompte)
        Return New List(Of clItemDecompte) From {
            New clItemDecompte("HMSAKITEMOV", 1)
        }
    End Function

End Class
''' <summary>
'''  Module de Pont Levis Modèle 11502
''' </summary>
''' <remarks></remarks>
Public Class clPontLevis
    Inherits clModuleSA
    ''' <summary>
    ''' When True, the blocks at PosX - 0.7 and beyond (second junction, extra posts, plateform,
    ''' treuil) are skipped.
    ''' </summary>
    Public ReceptionOnly As Boolean

    ''' <summary>
    ''' Needs SA.Escaliers(0) to exist already, because it shifts that stair to make room. The
    ''' junction at PosX is always added.
    ''' </summary>
    Public Sub New(ByRef pSA As clSafeAccess, pNomModule As String, pReceptionOnly As Boolean)
        ReceptionOnly = pReceptionOnly
        Initialize(pSA, pNomModule, pSA.PosX, pSA.PosY, pSA.PosZ)

        SA.Jonctions.Add(New clJonctionSA(pSA, "JONCTIONPL2", PosX, False))

        Dim X As Double
        If Not ReceptionOnly Then
            SA.Jonctions.Add(New clJonctionSA(pSA, "JONCTIONPL1", PosX - 0.7, True))
            ' The full version moves the stair by -1 in X, then moves its gate back by 0.3, a net
            ' -0.7 for the gate. The reception-only version moves the stair by -0.7.
            SA.Escaliers(0).DeplaceRelatif(-1, 0, 0)
            SA.Escaliers(0).DeplacePortillon(0.3, 0, 0)

            SA.Document.InsereBlock("HMPOT15", PosX - 1, PosY - SA.Largeur - 0.15, PosZ + DecPoteaux, 0, -1, 0, , Selection)
            ' Runs for X = 0.5, 1.0 and 1.5, giving three HMCHAPEDOUBLE at those heights; these
            ' multiples of 0.5 are exact in binary, so the end bound is reached.
            For X = 0.5 To 1.5 Step 0.5
                SA.Document.InsereBlock("HMCHAPEDOUBLE", PosX - 1, PosY - SA.Largeur - 0.15, PosZ + X, 1, 0, 0, , Selection)
            Next
        Else
            pSA.Escaliers(0).DeplaceRelatif(-0.7, 0, 0)
        End If
        ' X takes 0, 0.5, 1, 1.5 and 2. The near side gets rails at every height except 0.5
        ' (four), and the far side only at 0 and 1 (two). So HMTRA070 totals 6, and so does
        ' HMTRA030 unless ReceptionOnly.
        For X = 0 To 2 Step 0.5
            If X <> 0.5 Then
                If Not ReceptionOnly Then
                    SA.Document.InsereBlock("HMTRA030", PosX - 0.7, PosY, PosZ + X, 0, 1, 0, , Selection)
                End If
                SA.Document.InsereBlock("HMTRA070", PosX, PosY, PosZ + X, 0, 1, 0, , Selection)
            End If
            If X = 0 Or X = 1 Then
                If Not ReceptionOnly Then
                    SA.Document.InsereBlock("HMTRA030", PosX - 0.7, PosY - SA.Largeur, PosZ + X, 0, 1, 0, , Selection)
                End If
                SA.Document.InsereBlock("HMTRA070", PosX, PosY - SA.Largeur, PosZ + X, 0, 1, 0, , Selection)
            End If
        Next
        SA.Document.InsereBlock("HMDIA0701", PosX, PosY - SA.Largeur - 0.05, PosZ + 1, 0, -1, 0, , Selection)
        SA.Document.InsereBlock("HMDIA0702", PosX - 0.7, PosY + 0.05, PosZ, 0, 1, 0, , Selection)
        ' Mirrors the HMDIA0702 just inserted about Y through its own insertion point; it must
        ' directly follow that insertion.
        SA.Document.MirrorLastElement(PosX - 0.7, PosY + 0.05, PosZ, "Y", "no", Selection)


        SA.Document.InsereBlock("HMPLAF1003CL6", PosX - 0.35, PosY, PosZ + 1, -1, 0, 0, , Selection)
        SA.Document.InsereBlock("HMPLAF1003CL6", PosX - 0.65, PosY, PosZ + 1, -1, 0, 0, , Selection)
        SA.Document.InsereBlock("HMPLIM070AX", PosX - 0.7, PosY, PosZ + 1, 0, -1, 0, , Selection)
        If Not ReceptionOnly Then
            SA.Document.InsereBlock("HMPLAF1002CL6", PosX - 0.95, PosY, PosZ + 1, -1, 0, 0, , Selection)

            ' Label "HMSAPL" marks parts that detail counting leaves to the single HMSAPL article.
            SA.Document.InsereBlock("HMSAPLPLATEF", PosX, PosY - SA.Largeur, PosZ + 1, 0, -1, 0, "HMSAPL", Selection)
            SA.Document.InsereBlock("HMSAPLGC", PosX - 0.7, PosY - SA.Largeur - 0.2, PosZ + 0.95, 0, 1, 0, "HMSAPL", Selection)
            SA.Document.InsereBlock("HMSAPLSUPCRO", PosX, PosY - SA.Largeur, PosZ + 1, 0, -1, 0, "HMSAPL", Selection)

            SA.Document.InsereBlock("HMSATREUIL", PosX - 1.03, PosY - SA.Largeur, PosZ + 2.15 + DecPoteaux, 0, -1, 0, "HMSAPL", Selection)
            SA.Document.InsereBlock("HMSAPLSUPTREUIL", PosX - 1, PosY - SA.Largeur, PosZ + 2.15 + DecPoteaux, 0, -1, 0, "HMSAPL", Selection)
            SA.Document.InsereBlock("HMSAPLLISSE", PosX - 1, PosY - SA.Largeur, PosZ + 2, 0, -1, 0, "HMSAPL", Selection)
        End If
    End Sub

    ''' <summary>
    ''' In detail mode, the full version gets one HMSAPL, and every insert whose label does not
    ''' start with "HMSAPL" is tallied by block name. For example, the six HMTRA070 inserts give one
    ''' line with quantity 6. In summary mode, the full version returns only the two kit codes, and
    ''' ReceptionOnly returns an empty list.
    ''' </summary>
    Public Overrides Function Nomenclature() As List(Of clItemDecompte)
        Dim Result As New List(Of clItemDecompte)
        Dim ReferenceToCheck = ""

        If SA.DecompteDetail Then
            ReferenceToCheck = "HMSAPL"
            If Not ReceptionOnly Then
                Result.Add(New clItemDecompte("HMSAPL", 1))
            End If


            For Each obj As vdInsert In Selection
                If Not obj.Label.StartsWith(ReferenceToCheck) Then
                    Dim Article As clItemDecompte = Nothing
                    ' Find returns the first line with the same block name or Nothing, so each
                    ' block name appears only once in Result.
                    Article = Result.Find(Function(Ligne) Ligne.Code = obj.Block.Name)
                    If Not IsNothing(Article) Then
                        Article.Qte += 1
                    Else
                        Result.Add(New clItemDecompte(obj.Block.Name, 1))
                    End If
                End If
            Next

        Else
            If Not ReceptionOnly Then
                ReferenceToCheck = "HMSAPLKIT"
                Result.Add(New clItemDecompte("HMSAPLKITS", 1))
                Result.Add(New clItemDecompte("HMSAPLKITP", 1))
            End If
        End If
        Return Result
    End Function

End Class


Public Class clFlyingDeck
    Inherits clModuleSA

    ''' <summary>
    ''' X position of the parking bay built by AjouteParking.
    ''' </summary>
    Dim PosParking As Double
    ''' <summary>
    ''' X offset where the rail starts; stays 0 in the shown code.
    ''' </summary>
    Dim DecX As Double = 0

    ''' <summary>
    ''' Parking comes first, then the rail, then the deck block at one third of the useful length.
    ''' </summary>
    Public Sub New(ByRef pSA As clSafeAccess, pNomModule As String, pPosParking As Double)
        Initialize(pSA, pNomModule, pSA.PosX, pSA.PosY, pSA.PosZ)
        PosParking = pPosParking

        AjouteParking()
        AjouteRail()

        SA.Document.InsereBlock("HMSAFD", DecX + SA.LongueurUtile / 3, -SA.Largeur + 0.1, PosZ + 1.01, 0, -1, 0, "HMSAFDKIT", Selection)
    End Sub

    ''' <summary>
    ''' Summary mode returns the two kit codes plus every insert whose label is not exactly
    ''' "HMSAFDKIT", so the rail parts inserted with other labels are still listed one by one.
    ''' Detail mode counts every insert.
    ''' </summary>
    Public Overrides Function Nomenclature() As List(Of clItemDecompte)
        Dim Result As New List(Of clItemDecompte)

        If Not SA.DecompteDetail Then
            Result.Add(New clItemDecompte("HMSAFDKITS", 1))
            Result.Add(New clItemDecompte("HMSAFDKITP", 1))
        End If

        For Each obj As vdInsert In Selection
            ' Equivalent to: in detail mode, take every insert; otherwise, skip only inserts
            ' labelled "HMSAFDKIT".
            If (Not SA.DecompteDetail And obj.Label <> "HMSAFDKIT") Or SA.DecompteDetail Then
                Dim Article As clItemDecompte = Nothing
                Article = Result.Find(Function(Ligne) Ligne.Code = obj.Block.Name)
                If Not IsNothing(Article) Then
                    Article.Qte += 1
                Else
                    Result.Add(New clItemDecompte(obj.Block.Name, 1))
                End If
            End If
        Next

        Return Result
    End Function

    ''' <summary>
    ''' With a positive Largeur, the loop runs twice, A = 0 and A = Largeur, building the same set
    ''' of parts on the near side and on the far side (Y = -A).
    ''' </summary>
    Private Sub AjouteParking()
        For A As Double = 0 To SA.Largeur Step SA.Largeur
            SA.Document.InsereBlock("HMCON1000E", PosParking, -A, PosZ + 1, 0, -1, 0, "HMSAFDKIT", Selection)
            SA.Document.InsereBlock("HMEMB", PosParking + 1, -A, PosZ + 1, 0, -1, 0, "HMSAFDKIT", Selection)
            SA.Document.InsereBlock("HMPOT10", PosParking + 1, -A, PosZ + 1, 0, -1, 0, "HMSAFDKIT", Selection)
            SA.Document.InsereBlock("HMPLIM100AX", PosParking, -A, PosZ + 1, 0, -1, 0, "HMSAFDKIT", Selection)
            SA.Document.InsereBlock("HMTRA100", PosParking, -A, PosZ + 1.5, 0, -1, 0, "HMSAFDKIT", Selection)
            SA.Document.InsereBlock("HMTRA100", PosParking, -A, PosZ + 2, 0, -1, 0, "HMSAFDKIT", Selection)
        Next
        ' The cross pieces and three planks close the parking at PosParking + 1; the planks sit at
        ' PosY - 0.05, - 0.35 and - 0.65.
        SA.Document.InsereBlock("HMTRA100", PosParking + 1, 0, PosZ + 1, -1, 0, 0, "HMSAFDKIT", Selection)
        SA.Document.InsereBlock("HMGCA100", PosParking + 1, 0, PosZ + 2, -1, 0, 0, "HMSAFDKIT", Selection)
        SA.Document.InsereBlock("HMPLAF1003CL6", PosParking + 1, PosY - 0.05, PosZ + 1, 0, 1, 0, "HMSAFDKIT", Selection)
        SA.Document.InsereBlock("HMPLAF1003CL6", PosParking + 1, PosY - 0.35, PosZ + 1, 0, 1, 0, "HMSAFDKIT", Selection)
        SA.Document.InsereBlock("HMPLAF1003CL6", PosParking + 1, PosY - 0.65, PosZ + 1, 0, 1, 0, "HMSAFDKIT", Selection)
    End Sub

    ''' <summary>
    ''' Picks the rail pair and the post spacing from LongueurUtile. Any length other than 8, 10, 12
    ''' or 13 inserts no rail blocks and leaves NbPoteaux at 0, which skips the post loop. The end
    ''' post, URAIL and hand-support parts are still inserted.
    ''' </summary>
    Private Sub AjouteRail()
        ' Rail
        Dim NbPoteaux As Double = 0.0
        Dim FinKit As Double = SA.LongueurUtile
        ' The first rail block starts at DecX. The second starts at DecX + LongueurUtile + 1,
        ' where the final post is placed below.
        Select Case SA.LongueurUtile
            Case 8
                SA.Document.InsereBlock("HMSAFDRAILSTSA900", DecX, -0.05, PosZ + 2.15 + DecPoteaux, 0, 1, 0, "", Selection)
                SA.Document.InsereBlock("HMSAFDRAILSA900", DecX + SA.LongueurUtile + 1, -0.05, PosZ + 2.15 + DecPoteaux, 0, 1, 0, "", Selection)
                NbPoteaux = 2
            Case 10
                SA.Document.InsereBlock("HMSAFDRAILSTSA1100", DecX, -0.05, PosZ + 2.15 + DecPoteaux, 0, 1, 0, "", Selection)
                SA.Document.InsereBlock("HMSAFDRAILSA1100", DecX + SA.LongueurUtile + 1, -0.05, PosZ + 2.15 + DecPoteaux, 0, 1, 0, "", Selection)
                NbPoteaux = 2.5
            Case 12
                SA.Document.InsereBlock("HMSAFDRAILSTSA1300", DecX, -0.05, PosZ + 2.15 + DecPoteaux, 0, 1, 0, "", Selection)
                SA.Document.InsereBlock("HMSAFDRAILSA1300", DecX + SA.LongueurUtile + 1, -0.05, PosZ + 2.15 + DecPoteaux, 0, 1, 0, "", Selection)
                NbPoteaux = 3
            Case 13
                SA.Document.InsereBlock("HMSAFDRAILSTSA1470", DecX, -0.05, PosZ + 2.15 + DecPoteaux, 0, 1, 0, "", Selection)
                SA.Document.InsereBlock("HMSAFDRAILSA1470", DecX + SA.LongueurUtile + 1, -0.05, PosZ + 2.15 + DecPoteaux, 0, 1, 0, "", Selection)
                ' Length 13 stops the post run at 12, so the posts stay on multiples of 3.
                FinKit = 12
                NbPoteaux = 3
        End Select

        ' Poteaux
        If NbPoteaux <> 0 Then
            ' Places posts from DecX to DecX + FinKit every NbPoteaux. Length 10 with step 2.5
            ' gives 0, 2.5, 5, 7.5 and 10. Length 13 gives 0, 3, 6, 9 and 12. Length 8 with step 2
            ' gives 0 through 8, five posts, plus the end post at 9.
            For X = DecX To DecX + FinKit Step NbPoteaux
                ' Each post is a bracket plus the VSZ10020CHC and VEF10 blocks at the same point.
                SA.Document.InsereBlock("HMSAFDSUPRAIL", X, 0, PosZ + 2.15 + DecPoteaux, 0, -1, 0, "", Selection)
                SA.Document.InsereBlock("VSZ10020CHC", X, 0, PosZ + 2.15 + DecPoteaux, 0, 1, 0, "", Selection)
                SA.Document.InsereBlock("VEF10", X, 0, PosZ + 2.15 + DecPoteaux, 0, 2, 0, "", Selection)
            Next
        End If
        SA.Document.InsereBlock("HMSAFDSUPRAIL", DecX + SA.LongueurUtile + 1, 0, PosZ + 2.15 + DecPoteaux, 0, -1, 0, "", Selection)
        SA.Document.InsereBlock("VSZ10020CHC", DecX + SA.LongueurUtile + 1, 0, PosZ + 2.15 + DecPoteaux, 0, 1, 0, "", Selection)
        SA.Document.InsereBlock("VEF10", DecX + SA.LongueurUtile + 1, 0, PosZ + 2.15 + DecPoteaux, 0, 2, 0, "", Selection)

        ' URAIL
        SA.Document.InsereBlock("URAIL6256MDBL", DecX + (SA.LongueurUtile + 1) / 2, -0.05, PosZ + 2.15 + DecPoteaux, 0, 1, 0, "HMSAFDKIT", Selection)

        ' Porte Mains
        SA.Document.InsereBlock("HMSAFDCORBUT", 0, -0.05, PosZ + 2.15 + DecPoteaux, 0, -1, 0, "HMSAFDKIT", Selection)
        ' Hand-support fixings labelled "HMSAFDKIT" are covered by the kit codes in summary mode.
        SA.Document.InsereBlock("VSZ10030CHC", 0, -0.05, PosZ + 2.15 + DecPoteaux, 0, 1, 0, "HMSAFDKIT", Selection)
        SA.Document.InsereBlock("VEF10", 0, -0.05, PosZ + 2.15 + DecPoteaux, 0, 1, 0, "HMSAFDKIT", Selection)
    End Sub
End Class
''' <summary>
''' Escalier d'Accès
''' </summary>
''' <remarks></remarks>
Public Class clEscalierSA
    Inherits clModuleSA
    ''' <summary>
    ''' Span in X between the two pairs of posts; also the offset used when turning an exit stair.
    ''' </summary>
    Public Longueur As Double = 1.5
    ''' <summary>
    ''' Chosen at construction; Sortie turns the finished stair round.
    ''' </summary>
    Public TypeEscal As enumTypeEscal

    Public Enum enumTypeEscal
        Entree
        Sortie
    End Enum

    ''' <summary>
    ''' Uses the given X with the owner's Y and Z. Most Z values below are absolute heights; only
    ''' the InsertPoteaux calls add PosZ.
    ''' </summary>
    Public Sub New(ByRef pSA As clSafeAccess, pNomModule As String, pPosX As Double, pTypeEscal As enumTypeEscal)
        Initialize(pSA, pNomModule, pPosX, pSA.PosY, pSA.PosZ)
        TypeEscal = pTypeEscal

        SA.Document.InsereBlock("HMEMB", PosX, PosY, 0, 0, -1, 0, "HMSAESCALIERS", Selection)
        ' The four corners (PosX, PosY), (PosX+Longueur, PosY), (PosX+Longueur, PosY-Largeur) and
        ' (PosX, PosY-Largeur) each get a base plate and a post.
        InsertPoteaux("HMPOT20", PosX, PosY, PosZ, 0, -1, 0, "HMSAESCALIERS")

        SA.Document.InsereBlock("HMCADS100", PosX + Longueur, PosY, PosZ + 1, -1, 0, 0, "HMSAESCALIERS", Selection)

        SA.Document.InsereBlock("HMEMB", PosX + Longueur, PosY, 0, 0, -1, 0, "HMSAESCALIERS", Selection)
        InsertPoteaux("HMPOT20", PosX + Longueur, PosY, PosZ, 0, -1, 0, "HMSAESCALIERS")
        SA.Document.InsereBlock("HMEMB", PosX + Longueur, PosY - SA.Largeur, 0, 0, -1, 0, "HMSAESCALIERS", Selection)
        InsertPoteaux("HMPOT20", PosX + Longueur, PosY - SA.Largeur, PosZ, 0, -1, 0, "HMSAESCALIERS")

        SA.Document.InsereBlock("HMEMB", PosX, PosY - SA.Largeur, 0, 0, -1, 0, "HMSAESCALIERS", Selection)
        InsertPoteaux("HMPOT20", PosX, PosY - SA.Largeur, PosZ, 0, -1, 0, "HMSAESCALIERS")

        SA.Document.InsereBlock("HMLIS150", PosX, PosY - SA.Largeur, 1, 0, -1, 0, "HMSAESCALIERS", Selection)
        SA.Document.InsereBlock("HMLIS150", PosX, PosY - SA.Largeur, 1.5, 0, -1, 0, "HMSAESCALIERS", Selection)
        SA.Document.InsereBlock("HMLIS150", PosX, PosY - SA.Largeur, 2, 0, -1, 0, "HMSAESCALIERS", Selection)

        SA.Document.InsereBlock("HMLIS150", PosX, PosY, 1, 0, -1, 0, "HMSAESCALIERS", Selection)
        SA.Document.InsereBlock("HMLIS150", PosX, PosY, 1.5, 0, -1, 0, "HMSAESCALIERS", Selection)
        SA.Document.InsereBlock("HMLIS150", PosX, PosY, 2, 0, -1, 0, "HMSAESCALIERS", Selection)

        SA.Document.InsereBlock("HMTRA100", PosX, PosY, 2, -1, 0, 0, "HMSAESCALIERS", Selection)
        SA.Document.InsereBlock("HMPORTILLONPLIN100", PosX + Longueur, PosY, 2, 1, 0, 0, "HMSAESCALIERS", Selection)
        ' Mirrors the gate just inserted about X through its insertion point, so it must directly
        ' follow it.
        SA.Document.MirrorLastElement(PosX + Longueur, PosY, 2, "X", "no", Selection)

        SA.Document.InsereBlock("HMSAFACLIM1433", PosX + Longueur, PosY, 0.5, 0, -1, 0, "HMSAESCALIERS", Selection)
        SA.Document.InsereBlock("HMSAFACLIM1433", PosX + Longueur, PosY - SA.Largeur, 0.5, 0, -1, 0, "HMSAESCALIERS", Selection)

        SA.Document.InsereBlock("HMDIA1502", PosX, PosY + 0.05, 0, 0, -1, 0, "HMSAESCALIERS", Selection)
        SA.Document.InsereBlock("HMDIA1502", PosX, PosY - SA.Largeur - 0.05, 0, 0, -1, 0, "HMSAESCALIERS", Selection)
        SA.Document.InsereBlock("HMDIA1510", PosX, PosY + 0.05 - SA.Largeur, 0.5, 0, -1, 0, "HMSAESCALIERS", Selection)
        SA.Document.InsereBlock("HMDIA1510", PosX, PosY + 0.05 - SA.Largeur, 1, 0, -1, 0, "HMSAESCALIERS", Selection)
        SA.Document.InsereBlock("HMDIA1510", PosX, PosY - 0.05, 0.5, 0, -1, 0, "HMSAESCALIERS", Selection)
        SA.Document.InsereBlock("HMDIA1510", PosX, PosY - 0.05, 1, 0, -1, 0, "HMSAESCALIERS", Selection)
        ' PLATEFORME
        SA.Document.InsereBlock("HMPLAF1003CL6", PosX, PosY, -0.2, -1, 0, 0, "HMSAESCALIERP", Selection)
        SA.Document.InsereBlock("HMPLAF1003CL6", PosX + 0.25, PosY, 0.0, -1, 0, 0, "HMSAESCALIERP", Selection)
        SA.Document.InsereBlock("HMPLAF1003CL6", PosX + 0.5, PosY, 0.2, -1, 0, 0, "HMSAESCALIERP", Selection)
        SA.Document.InsereBlock("HMPLAF1003CL6", PosX + 0.75, PosY, 0.4, -1, 0, 0, "HMSAESCALIERP", Selection)
        SA.Document.InsereBlock("HMPLAF1003CL6", PosX + 1, PosY, 0.6, -1, 0, 0, "HMSAESCALIERP", Selection)
        SA.Document.InsereBlock("HMPLAF1003CL6", PosX + 1.25, PosY, 0.8, -1, 0, 0, "HMSAESCALIERP", Selection)

        ' Rotates the whole stair 180° about Z through (PosX, PosY, PosZ), then moves that point
        ' to (PosX+Longueur, PosY-Largeur, 0). The footprint lands back on the rectangle
        ' PosX..PosX+Longueur by PosY-Largeur..PosY, now facing the other way.
        If pTypeEscal = enumTypeEscal.Sortie Then
            Dim BasePoint = New gPoint(PosX, PosY, PosZ)
            SA.CurrentDoc.CommandAction.CmdRotate3d("Z", Selection, BasePoint, 180)
            SA.CurrentDoc.CommandAction.CmdMove(Selection, BasePoint, New gPoint(PosX + Longueur, PosY - SA.Largeur, 0))
        End If

    End Sub

    Public ReadOnly Property PositionActuelle As gPoint
        Get
            ' Returns the insertion point of the selection's first item, cast to vdInsert; it
            ' reflects moves, unlike PosX. It needs a non-empty selection.
            Return CType(Selection.Item(0), vdInsert).InsertionPoint
        End Get
    End Property

    ''' <summary>
    ''' Every shown insert has a label starting with "HMSAESCALIER", so summary mode yields just the
    ''' two kit codes. Detail mode counts each insert by block name.
    ''' </summary>
    Public Overrides Function Nomenclature() As List(Of clItemDecompte)
        Dim Result As New List(Of clItemDecompte)

        If Not SA.DecompteDetail Then
            Result.Add(New clItemDecompte("HMSAESCALIERS", 1))
            Result.Add(New clItemDecompte("HMSAESCALIERP", 1))
        End If

        For Each obj As vdInsert In Selection
            If (Not obj.Label.StartsWith("HMSAESCALIER") And Not SA.DecompteDetail) Or SA.DecompteDetail Then
                Dim Article As clItemDecompte = Nothing
                Article = Result.Find(Function(Ligne) Ligne.Code = obj.Block.Name)
                If Not IsNothing(Article) Then
                    Article.Qte += 1
                Else
                    Result.Add(New clItemDecompte(obj.Block.Name, 1))
                End If
            End If
        Next

        Return Result
    End Function

    ''' <summary>
    ''' Moves each gate insert on its own by the given vector from its own insertion point, leaving
    ''' the rest of the stair in place.
    ''' </summary>
    Public Sub DeplacePortillon(pvecX As Double, pvecY As Double, pVecZ As Double)
        For Each obj As vdInsert In Selection
            If obj.Block.Name.StartsWith("HMPORTILLON") Then
                Dim Port = obj
                SA.CurrentDoc.CommandAction.CmdMove(obj, Port.InsertionPoint, New gPoint(Port.InsertionPoint.x + pvecX, Port.InsertionPoint.y + pvecY, Port.InsertionPoint.z + pVecZ))
            End If
        Next
    End Sub

End Class
