' Builds a printable plan sheet on a VectorDraw layout named VuePlan from the current drawing
' document. The constructor picks the paper and the inner print area, clears the sheet, then draws
' logos, a border and a title block, fills the block for the structure type and adds orthographic
' or 3D viewports of the model. The drawing methods all write to the shared layout and read the
' shared printArea box, so SetFormatPapier must run before any of them. Viewport sizes come from
' splitting printArea in proportion to the structure's measures, and the views share one
' ViewSize-based scale. ExportePDF later prints that layout to a file the user chooses and opens
' it.
Imports VectorDraw.Geometry
Imports VectorDraw.Geometry.Globals
Imports VectorDraw.Professional.Constants
Imports VectorDraw.Professional.vdFigures
Imports VectorDraw.Professional.vdObjects
Imports VectorDraw.Professional.vdPrimaries
Imports VectorDraw.Render

Public Class clMiseenplan
    Implements IDisposable

    ''' <summary>
    ''' Member names are compared as text with the printer's paper names in SetFormatPapier, so
    ''' renaming A4 or A3 changes which paper gets selected.
    ''' </summary>
    Enum eFormatPapier
        A4 = 0
        A3 = 1
    End Enum

    ''' <summary>
    ''' The constructor handles TroisVues and QuatreVues_Tours explicitly; TroisVues_Perspective,
    ''' Perspectives and any other value all lead to the single 3D viewport.
    ''' </summary>
    Enum eTypeVues
        TroisVues = 0
        TroisVues_Perspective = 1
        QuatreVues_Tours = 2
        Perspectives = 3
    End Enum

    ''' <summary>
    ''' Width and height of one viewport on the sheet: first filled with model measures plus
    ''' margins, then overwritten with that view's share of the paper.
    ''' </summary>
    Private Structure dimVues
        Public Longueur As Double
        Public hauteur As Double
    End Structure

    ''' <summary>
    ''' Backing value of LandScape; SetFormatPapier sets the printer orientation directly and does
    ''' not update this field.
    ''' </summary>
    Private vLandScape As Boolean
    Public myDoc As clDocDessin
    ''' <summary>
    ''' Layout named VuePlan that the sheet entities are added to.
    ''' </summary>
    Private vLay As vdLayout
    Private printer As vdPrint
    ''' <summary>
    ''' Inner drawing frame, the paper window inset by 10 on each side, set by SetFormatPapier; view
    ''' sizes, the border and the title-block width are all taken from it.
    ''' </summary>
    Private printArea As Box
    ''' <summary>
    ''' Order matters: SetLayout provides vLay and its printer, and SetFormatPapier then sets
    ''' printArea, which the border, title block and views all read. EffacePage runs before anything
    ''' is drawn, so a rebuilt sheet does not stack on top of the previous one.
    ''' </summary>
    Sub New(ByRef pmyDoc As clDocDessin, ByVal pTypeVue As eTypeVues)
        myDoc = pmyDoc

        SetLayout("VuePlan")

        printer = vLay.Printer
        ' The printer name starts as the document's file name; ExportePDF replaces it with the
        ' path the user picks.
        printer.PrinterName = myDoc.DecFilename
        SetFormatPapier(eFormatPapier.A4, True)

        Me.EffacePage()
        PlaceLogo()
        DessineBordure()
        Me.DessineCartouche()

        ' Only Facade, SafeAccess, EscalierLimons and EscaliersAlu add their own block content;
        ' other types keep the generic title block.
        If myDoc.typeStructure = clDocDessin.eTypeStructure.Facade Then
            Me.CompleteCartoucheFacade()
        ElseIf myDoc.typeStructure = clDocDessin.eTypeStructure.SafeAccess Then
            Me.CompleteCartoucheSafeAccess()
        ElseIf myDoc.typeStructure = clDocDessin.eTypeStructure.EscalierLimons Then
            Me.CompleteCartoucheLimon()
        ElseIf myDoc.typeStructure = clDocDessin.eTypeStructure.EscaliersAlu Then
            Me.CompleteCartoucheTEscalu()
        End If
        If pTypeVue = eTypeVues.TroisVues Then
            ' SafeAccess dimensions are moved and restyled in the model before the viewports are
            ' created and zoomed to extents.
            If myDoc.typeStructure = clDocDessin.eTypeStructure.SafeAccess Then TourneCotesSA(Math.PI / 2)
            InsereVues()
        ElseIf pTypeVue = eTypeVues.QuatreVues_Tours Then
            Insere4VuesTours()
        Else
            InsereVue3D()
        End If

    End Sub

    ''' <summary>
    ''' Releases the printer and the print-area box; the layout and the entities already added to it
    ''' stay in the document.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Me.printer.Dispose()
        Me.printArea.Dispose()
        GC.SuppressFinalize(Me)
        Console.WriteLine("Object " & GetHashCode() & " disposed.")
    End Sub

    ''' <summary>
    ''' Reuses an existing layout with this name, or creates one with document defaults and a white
    ''' background. It then refills the control's tabs and rebinds printer to this layout's printer.
    ''' </summary>
    Public Sub SetLayout(ByVal pNom As String)

        vLay = myDoc.myDoc.LayOuts.FindName(pNom)

        If IsNothing(vLay) = True Then
            vLay = New vdLayout(myDoc.myDoc, pNom)
            vLay.setDocumentDefaults()
            vLay.BkColorEx = Color.White
            vLay.VisibleOnForms = True
            vLay.Update()
        End If
        myDoc.myControl.ReFillTabs()
        printer = vLay.Printer
    End Sub

    Public Sub EffacePage()
        ' Removes every entity from the layout, so a new sheet starts empty even when the layout
        ' already existed.
        vLay.Entities.RemoveAll()
    End Sub

    ''' <summary>
    ''' Fills the sheet above the title block with one hidden-line viewport that uses the document's
    ''' current view orientation. Its height leaves 30 for the title band plus 1 more. On A4
    ''' landscape, where printArea is 277 by 190, the viewport is 276 by 159 with its top-left
    ''' corner at (10.5, 199.5), so its bottom edge sits at 40.5, just above the title-block line at
    ''' 40.
    ''' </summary>
    Public Sub InsereVue3D()
        Dim vFace As vdViewport
        Const vMarge = 30.0

        vFace = New vdViewport(myDoc.myDoc)
        With vFace
            .setDocumentDefaults()
            .PenColor = New vdColor(Color.Transparent)
            .Height = printArea.Height - vMarge - 1
            .Width = printArea.Width - 1
            .RenderMode = vdRender.Mode.HiddenLine
            .World2ViewMatrix = myDoc.myDoc.World2ViewMatrix
            .Label = "Vue 3D"
            .Center = New gPoint(10.5 + .Width / 2.0, printer.PrintWindow.Height - 10.5 - .Height / 2.0)
            .ZoomExtents()

            ' For limon towers the zoom follows the tower's proportions. With LongueurTour 9 and
            ' HauteurTour 1, ratioPage is 10/3 = 3.33; against a 276 by 159 viewport (ratioView
            ' 1.74) ratio is 1.92, so ViewSize grows by 1.92. With LongueurTour 3 and HauteurTour
            ' 4, ratio is 0.67/1.74 = 0.38 and ViewSize only grows by 10%.
            If TypeStructure = clDocDessin.eTypeStructure.EscalierLimons Then
                Dim ratioPage = (myDoc.GetLimon.LongueurTour + 1.0) / (myDoc.GetLimon.HauteurTour + 2)
                Dim ratioView = .Width / .Height
                Dim ratio = ratioPage / ratioView
                If ratio > 1 Then .ViewSize = .ViewSize * ratio Else .ViewSize = .ViewSize * 1.1

            End If

            .Update()
            .Refresh()
        End With
        vLay.Entities.Add(vFace)

    End Sub

    ''' <summary>
    ''' Restyles every dimension entity in the model (blue, pen width 0, text height 0.2) and,
    ''' depending on the label prefix, moves its dimension line and sets a +Z extrusion. Entities
    ''' are picked by the ending of their type name, so any type whose name ends in vdDimension is
    ''' handled.
    ''' </summary>
    Private Sub TourneCotesSA(pAngle As Double)
        For Each ent As vdFigure In myDoc.myDoc.Model.Entities
            If ent.GetType.ToString.EndsWith("vdDimension") Then
                Dim monEnt As vdDimension = ent
                monEnt.PenColor = New vdColor(Color.Blue)
                monEnt.PenWidth = 0
                If monEnt.Label.StartsWith("LG") Then
                    If monEnt.Label.EndsWith("1") Then
                        ' LG labels ending in 1: the new y is the z gap between the line position
                        ' and the first definition point, minus 0.5. For example, z values 2.5 and
                        ' 2.0 give 0, which the next line replaces by -1.5.
                        Dim pos As Double = monEnt.LinePosition.z - monEnt.DefPoint1.z - 0.5
                        If pos = 0 Then pos = -1.5
                        monEnt.LinePosition = New gPoint(monEnt.LinePosition.x, pos, 0)
                        monEnt.ExtrusionVector = New Vector(0, 0, 1)
                        monEnt.TextHeight = 0.2
                    Else
                        ' Other LG labels: the old z offset is added to the definition point's y,
                        ' and z is kept.
                        monEnt.LinePosition = New gPoint(monEnt.LinePosition.x, monEnt.DefPoint1.y + monEnt.LinePosition.z, monEnt.LinePosition.z)
                        monEnt.ExtrusionVector = New Vector(0, 0, 1)

                        monEnt.TextHeight = 0.2
                    End If

                ElseIf monEnt.Label.StartsWith("LARG") Then
                    ' LARG labels are shifted 0.5 toward -x and brought to z = 0; a LARG label
                    ' never starts with LG, so the order of the tests does not matter.
                    monEnt.LinePosition = New gPoint(monEnt.LinePosition.x - 0.5, monEnt.LinePosition.y, 0)
                    monEnt.ExtrusionVector = New Vector(0, 0, 1)
                    monEnt.TextHeight = 0.2
                Else

                    ' Any other dimension label only gets the smaller text height.
                    monEnt.TextHeight = 0.2
                End If

            End If
        Next
    End Sub


    ''' <summary>
    ''' Lays out five viewports. The right view, the face view and the left view sit side by side
    ''' with a 3D view at the far right, and the top view sits below the face view. For limon and
    ''' aluminium towers, half of printArea.Width is split between face and side widths, and
    ''' printArea.Height minus the 30-high title band is split between face and top heights. The row
    ''' therefore spans from x = 10 to about the frame's right edge, and the stack from y = 40 to
    ''' the frame's top.
    ''' </summary>
    Public Sub Insere4VuesTours()

        ' Copy of the document's current view. It is applied to the 3D viewport and set back on
        ' the document at the end, after myMat has been re-aimed for each orthographic view.
        Dim mat As Matrix = New Matrix(myDoc.myDoc.World2ViewMatrix)

        Dim myMat As Matrix = myDoc.myDoc.Model.World2ViewMatrix()

        Dim largFace As Double
        Dim hautFace, largPerspective, hautPerspective As Double
        Dim ech As Double

        If TypeStructure = clDocDessin.eTypeStructure.EscalierLimons Then
            ' Example on A4 landscape (half width 138.5): LongueurTour 3 and LargeurTour 1 give
            ' ech = 5, largFace = 138.5 × 4/5 = 110.8 and largPerspective = 138.5 × 1/5 = 27.7,
            ' which add back up to 138.5.
            ech = myDoc.GetLimon.LongueurTour + 1.0 + myDoc.GetLimon.LargeurTour  'Facteur d'echelle entre 3D et Plan
            largFace = (printArea.Width / 2.0) * (myDoc.GetLimon.LongueurTour + 1.0) / ech
            largPerspective = (printArea.Width / 2.0) * myDoc.GetLimon.LargeurTour / ech
            ' The height split takes both measures plus 1, times 1000. HauteurTour 4 and
            ' LargeurTour 1 give ech = 5000 + 2000 = 7000, so with 160 available, hautFace = 114.3
            ' and hautPerspective = 45.7.
            ech = (myDoc.GetLimon.HauteurTour + 1) * 1000 + (myDoc.GetLimon.LargeurTour + 1.0) * 1000
            hautFace = (printArea.Height - 30.0) * ((myDoc.GetLimon.HauteurTour + 1) * 1000) / ech
            hautPerspective = (printArea.Height - 30.0) * ((myDoc.GetLimon.LargeurTour + 1.0) * 1000) / ech
        ElseIf TypeStructure = clDocDessin.eTypeStructure.EscaliersAlu Then
            ' Same split for aluminium towers, except that both plan measures get +1 and the
            ' height split uses Hauteur.
            ech = (myDoc.GetTescalu.LargeurTour + 1.0) * 1000 + (myDoc.GetTescalu.LongueurTour + 1.0) * 1000
            largFace = (printArea.Width / 2.0) * ((myDoc.GetTescalu.LongueurTour + 1.0) * 1000) / ech
            largPerspective = (printArea.Width / 2.0) * 1000 * (myDoc.GetTescalu.LargeurTour + 1.0) / ech
            ech = ((myDoc.GetTescalu.Hauteur + 1.0) * 1000 + (myDoc.GetTescalu.LargeurTour + 1.0) * 1000)
            hautFace = (printArea.Height - 30.0) * (((myDoc.GetTescalu.Hauteur) + 1.0) * 1000) / ech
            hautPerspective = (printArea.Height - 30.0) * ((myDoc.GetTescalu.LargeurTour + 1.0) * 1000) / ech
        Else

            ' Other structure types get fixed sizes that do not depend on printArea.
            largFace = 100.0
            largPerspective = 100.0
            hautFace = 200.0
            hautPerspective = 47.0


        End If

        Dim vFace As vdViewport
        Dim vDroite As vdViewport
        Dim vGauche As vdViewport
        Dim vDessus As vdViewport

        Const offsetBordure As Double = 10.0

        'Insertion Vue de Face
        vFace = New vdViewport(myDoc.myDoc)
        With vFace
            .setDocumentDefaults()
            .Render.BkColor = Color.Red
            .BkColorEx = Color.Transparent
            .TransparencyMethod = vdFigure.TransparencyMethodEnum.ByLayer
            .PenColor = New vdColor(Color.Transparent)
            .Height = hautFace - 0.5
            .Width = largFace
            .RenderMode = vdRender.Mode.HiddenLine
            .Label = "Vue de Face"
            ' Each orthographic view re-aims myMat with SetToViewAngles just before assigning it:
            ' 270° for the face, 0° for the right view, 180° for the left view, and a 90° second
            ' angle for the top view.
            myMat.SetToViewAngles(DegreesToRadians(270), DegreesToRadians(0), DegreesToRadians(0))
            .World2ViewMatrix = myMat
            ' Placed to the right of the right view and above the top view: x starts at 10 +
            ' largPerspective, and y starts at 40 + hautPerspective.
            .Center = New gPoint(largPerspective + offsetBordure + .Width / 2.0, 40 + hautPerspective + .Height / 2.0)
            .ZoomExtents()

            ' Limon towers reuse the 3D view's proportion test, here with HauteurTour + 1. When
            ' ratio is at or below 1 the extents zoom is loosened by 7%, and for other types it is
            ' always loosened by 5%.
            If TypeStructure = clDocDessin.eTypeStructure.EscalierLimons Then
                Dim ratioPage = (myDoc.GetLimon.LongueurTour + 1.0) / (myDoc.GetLimon.HauteurTour + 1)
                Dim ratioView = .Width / .Height
                Dim ratio = ratioPage / ratioView
                If ratio > 1 Then .ViewSize = .ViewSize * ratio Else .ViewSize = .ViewSize * 1.07

            Else
                .ViewSize = .ViewSize * 1.05
            End If


            .Update()
            .Refresh()
        End With
        vLay.Entities.Add(vFace)


        'vue de droite

        vDroite = New vdViewport(myDoc.myDoc)
        With vDroite
            .BkColorEx = Color.Transparent

            .PenColor = New vdColor(Color.Transparent)
            .Height = vFace.Height

            .Width = largPerspective

            .RenderMode = vdRender.Mode.HiddenLine
            .Label = "Vue de droite"
            myMat.SetToViewAngles(DegreesToRadians(0), DegreesToRadians(0), DegreesToRadians(0))
            .World2ViewMatrix = myMat
            .Center = New gPoint(offsetBordure + vDroite.Width / 2.0, vFace.Center.y)
            .ZoomExtents()
            ' Same ViewSize and same height as the face view, so both show the model at one scale.
            .ViewSize = vFace.ViewSize

            .Update()
            .Refresh()
        End With
        vLay.Entities.Add(vDroite)


        vGauche = New vdViewport(myDoc.myDoc)
        With vGauche
            .BkColorEx = Color.Transparent
            .PenColor = New vdColor(Color.Transparent)
            .Height = vFace.Height
            .Width = largPerspective

            .RenderMode = vdRender.Mode.HiddenLine
            .Label = "Vue de gauche"
            myMat.SetToViewAngles(DegreesToRadians(180), DegreesToRadians(0), DegreesToRadians(0))
            .World2ViewMatrix = myMat
            ' x starts after the right view and the face view, so the three views in the row
            ' touch.
            .Center = New gPoint(offsetBordure + vDroite.Width + vFace.Width + .Width / 2.0, vFace.Center.y)
            .ZoomExtents()
            .ViewSize = vFace.ViewSize

            .Update()
            .Refresh()
        End With
        vLay.Entities.Add(vGauche)


        vDessus = New vdViewport(myDoc.myDoc)
        With vDessus
            .BkColorEx = Color.Transparent
            .TransparencyMethod = vdFigure.TransparencyMethodEnum.ByLayer
            .PenColor = New vdColor(Color.Transparent)
            .Width = vFace.Width
            .Height = hautPerspective
            .RenderMode = vdRender.Mode.HiddenLine
            .Label = "Vue de Dessus"
            myMat.SetToViewAngles(DegreesToRadians(0), DegreesToRadians(90), DegreesToRadians(0))
            .World2ViewMatrix = myMat
            .Center = New gPoint(vFace.Center.x, 40 + vDessus.Height / 2.0)
            .ZoomExtents()
            ' The top view is shorter than the face view, so ViewSize is scaled by the height
            ' ratio to keep one scale. Heights 45.7 and 113.8 give a factor of about 0.40.
            .ViewSize = vFace.ViewSize * (vDessus.Height / vFace.Height)
            .Update()
            .Refresh()
        End With

        ' Inserted at index 0 of the layout's entities rather than appended.
        vLay.Entities.InsertAt(0, vDessus)
        vLay.ViewCenter = New gPoint(148.5, 205.0)

        Dim vExtMat As vdViewport
        vExtMat = New vdViewport(myDoc.myDoc)

        ' Last view in the row: the saved document view (mat), zoomed out by 10% and placed after
        ' the left view.
        With vExtMat
            .BkColorEx = Color.Transparent
            .TransparencyMethod = vdFigure.TransparencyMethodEnum.ByLayer
            .PenColor = New vdColor(Color.Transparent)

            .Width = vFace.Width - 0.5
            .Height = vFace.Height
            .RenderMode = vdRender.Mode.HiddenLine
            .Label = "Vue de Dessus"
            .World2ViewMatrix = mat
            .Center = New gPoint(offsetBordure + largPerspective * 2 + largFace + .Width / 2.0, vFace.Center.y)
            .ZoomExtents()
            .ViewSize = .ViewSize * 1.1
            .Update()
            .Refresh()
        End With
        vLay.Entities.Add(vExtMat)

        printer.PrintScale.Numerator = 1
        printer.PrintScale.Denumerator = 1

        vLay.Update()
        vLay.Refresh()
        ' Puts back the view the document had before the orthographic angles were applied.
        myDoc.myDoc.World2ViewMatrix = mat
        myDoc.myDoc.Update()


    End Sub


    ''' <summary>
    ''' Places the face, side and top viewports. Each structure type first yields model widths and
    ''' heights with margins. The pair of widths is then scaled to fill printArea.Width, and the
    ''' pair of heights to fill printArea.Height minus 30, so the face and side views share one
    ''' width split and the face and top views share one height split.
    ''' </summary>
    Public Sub InsereVues()
        ' The check only shows a message; the method carries on.
        If IsNothing(myDoc.myDoc.World2ViewMatrix) Then
            MsgBox("myDoc.myDoc.World2ViewMatrix is nothing")
        End If
        ' Snapshot of the document view, restored at the end.
        Dim monMatrix As New Matrix(myDoc.myDoc.World2ViewMatrix)
        Dim dimFace As New dimVues
        Dim dimDessus As New dimVues
        Dim dimCote As New dimVues


        Dim longeurTotal As Double = 0.0

        Dim ech As Double

        If myDoc.typeStructure = clDocDessin.eTypeStructure.Facade Then
            Dim myStructure As ucStructureHM = myDoc.GetStructureHM


            'On defini les dimensions des vues = dimFace, dimdessus et dimCote en fonction de la config Choisie
            Select Case myStructure.ConfigStructure
                ' Example on A4 landscape: LongueurObtenue 10 and Largeur 1 give 12 and 3, and ech
                ' is 15. The face gets 277 × 12/15 = 221.6 and the side view gets the remaining
                ' 55.4. When ContainsPareGravois is set, 1.5 is added to the side measure first.
                Case ClModele.eConfigStructure.Droite
                    dimFace.Longueur = myStructure.S1.LongueurObtenue + 2
                    dimCote.Longueur = myStructure.S1.Largeur + 2
                    If myStructure.S1.myFacade.ContainsPareGravois Then dimCote.Longueur += 1.5

                    'On calcule le facteur d'échelle qui tiendra compte de la longeur de la structure dimFace.Longueur + dimCote.Longueur 
                    ech = (dimFace.Longueur + dimCote.Longueur)
                    'Ensuite on ajoute et partage la longeurs de la zone de travail entre Long et Larg

                    dimFace.Longueur = printArea.Width * dimFace.Longueur / ech
                    dimCote.Longueur = printArea.Width - dimFace.Longueur

                    ' The heights share the 160 left above the title band on A4 landscape.
                    ' HauteurTotale 5 and Largeur 1 give 6 and 3, so the face view is 106.7 high
                    ' and the top view 53.3.
                    dimFace.hauteur = myStructure.S1.HauteurTotale + 1
                    dimDessus.hauteur = myStructure.S1.Largeur + 2
                    If myStructure.S1.myFacade.ContainsPareGravois Then dimDessus.hauteur += 1.5

                    ech = (dimFace.hauteur + dimDessus.hauteur)
                    dimFace.hauteur = (printArea.Height - 30) * dimFace.hauteur / ech
                    dimDessus.hauteur = printArea.Height - 30 - dimFace.hauteur
                    dimCote.hauteur = dimFace.hauteur
                    dimDessus.Longueur = dimFace.Longueur
                ' For an L layout, the face spans segment 2's obtained length plus segment 1's
                ' width, and the side view spans segment 1's obtained length, each with a margin
                ' of 1. The face height follows the taller of S1 and S2, and the top view uses
                ' S1.Longueur.
                Case ClModele.eConfigStructure.En_L
                    dimFace.Longueur = 1 + myStructure.S2.LongueurObtenue + myStructure.S1.Largeur
                    If myStructure.S1.myFacade.ContainsPareGravois Then dimFace.Longueur += 1.5
                    dimCote.Longueur = 1 + myStructure.S1.LongueurObtenue
                    If myStructure.S2.myFacade.ContainsPareGravois Then dimCote.Longueur += 1.5

                    ech = (dimFace.Longueur + dimCote.Longueur)
                    dimFace.Longueur = printArea.Width * (dimFace.Longueur / ech)
                    dimCote.Longueur = printArea.Width - dimFace.Longueur
                    If myStructure.S1.HauteurTotale < myStructure.S2.HauteurTotale Then
                        dimFace.hauteur = myStructure.S2.HauteurTotale + 2
                    Else
                        dimFace.hauteur = myStructure.S1.HauteurTotale + 2
                    End If

                    dimDessus.hauteur = myStructure.S1.Longueur + 2
                    If myStructure.S2.ContainsPareGravois Then dimDessus.hauteur += 1.5


                    ech = (dimDessus.hauteur + dimFace.hauteur)
                    dimFace.hauteur = (printArea.Height - 30) * dimFace.hauteur / ech
                    dimDessus.hauteur = printArea.Height - 30 - dimFace.hauteur
                    dimCote.hauteur = dimFace.hauteur
                    dimDessus.Longueur = dimFace.Longueur


                ' For a U layout, the face uses S3.LongueurObtenue and the side view uses
                ' S2.Longueur, with no margin. The face height starts from S1 and is replaced by
                ' S2 or S3 plus 2 when that segment's HauteurTotale exceeds the running value.
                Case ClModele.eConfigStructure.En_U

                    dimFace.Longueur = myStructure.S3.LongueurObtenue
                    dimCote.Longueur = myStructure.S2.Longueur

                    ech = (dimFace.Longueur + dimCote.Longueur)
                    dimFace.Longueur = printArea.Width * (dimFace.Longueur / ech)

                    dimCote.Longueur = printArea.Width - dimFace.Longueur

                    dimFace.hauteur = myStructure.S1.HauteurTotale + 2
                    dimDessus.hauteur = myStructure.S2.Longueur + 2

                    If myStructure.S2.HauteurTotale > dimFace.hauteur Then dimFace.hauteur = myStructure.S2.HauteurTotale + 2

                    If myStructure.S3.HauteurTotale > dimFace.hauteur Then dimFace.hauteur = myStructure.S3.HauteurTotale + 2

                    ech = (dimDessus.hauteur + dimFace.hauteur)
                    dimFace.hauteur = (printArea.Height - 30) * dimFace.hauteur / ech
                    dimDessus.hauteur = printArea.Height - 30 - dimFace.hauteur
                    dimCote.hauteur = dimFace.hauteur
                    dimDessus.Longueur = dimFace.Longueur
            End Select
        ElseIf myDoc.typeStructure = clDocDessin.eTypeStructure.SafeAccess Then
            ' ListOfSafeAccess must hold at least one entry, since index 0 is read
            ' unconditionally; the longer of the first two lengths is used.
            longeurTotal = myDoc.ListOfSafeAccess(0).LongueurTotale
            If myDoc.ListOfSafeAccess.Count > 1 Then If myDoc.ListOfSafeAccess(1).LongueurTotale > longeurTotal Then longeurTotal = myDoc.ListOfSafeAccess(1).LongueurTotale
            Dim myStructure As clSafeAccess = myDoc.ListOfSafeAccess(0)
            ' PontLevis on the first structure widens the side and top views from 2 to 5.5. A
            ' length of 6 without PontLevis gives 8 and 2, so 221.6 and 55.4 on A4 landscape;
            ' heights 5.5 and 2 split 160 into 117.3 and 42.7.
            dimFace.Longueur = 2 + longeurTotal
            dimCote.Longueur = 2
            If myStructure.PontLevis Then dimCote.Longueur = 5.5
            ech = (dimFace.Longueur + dimCote.Longueur)
            dimFace.Longueur = printArea.Width * (dimFace.Longueur / ech)

            dimCote.Longueur = printArea.Width - dimFace.Longueur
            dimFace.hauteur = 5.5
            dimDessus.hauteur = 2
            If myStructure.PontLevis Then dimDessus.hauteur = 5.5
            ech = (dimDessus.hauteur + dimFace.hauteur)
            dimFace.hauteur = (printArea.Height - 30) * dimFace.hauteur / ech
            dimDessus.hauteur = printArea.Height - 30 - dimFace.hauteur
            dimDessus.Longueur = dimFace.Longueur
            dimCote.hauteur = dimFace.hauteur
        ElseIf myDoc.typeStructure = clDocDessin.eTypeStructure.EscaliersAlu Then
            ' Aluminium towers use Hauteur and fixed 2.5 values directly as sheet sizes, without
            ' the proportional split. For structure types not handled in these branches, all sizes
            ' stay 0.
            dimFace.hauteur = myDoc.GetTescalu.Hauteur
            dimFace.Longueur = 2.5
            dimCote.Longueur = 2.5
            dimCote.hauteur = dimFace.hauteur

            dimDessus.hauteur = 2.5
            dimDessus.Longueur = dimFace.Longueur

        End If

        'Insertion Vue de Face
        Dim col As Color = Color.Transparent
        Dim mat As Matrix = myDoc.myDoc.Model.World2ViewMatrix
        Dim vFace As New vdViewport(myDoc.myDoc)
        With vFace
            .setDocumentDefaults()
            .PenWidth = 0
            .PenColor = New vdColor(col)
            .Height = dimFace.hauteur
            .Width = dimFace.Longueur
            .RenderMode = vdRender.Mode.HiddenLine
            .Label = "Vue de Face"
            mat.SetToViewAngles(DegreesToRadians(270), DegreesToRadians(0), DegreesToRadians(0))
            .World2ViewMatrix = mat

            ' Anchored by its top-left corner at (10.5, PrintWindow.Height - 10.5), just inside
            ' the frame.
            .Center = New gPoint(10.5 + .Width / 2.0, printer.PrintWindow.Height - 10.5 - .Height / 2.0)

            .ZoomExtents()
            Console.WriteLine(.ViewSize)
            .Update()
            .Refresh()
        End With
        vLay.Entities.Add(vFace)

        Dim vCote As New vdViewport(myDoc.myDoc)
        With vCote
            .PenWidth = 0
            .BkColorEx = Color.Transparent
            .PenColor = New vdColor(col)
            .Height = dimCote.hauteur
            .Width = dimCote.Longueur
            .RenderMode = vdRender.Mode.HiddenLine
            .Label = "Vue de Cote"
            mat.SetToViewAngles(DegreesToRadians(180), DegreesToRadians(0), DegreesToRadians(0))
            .World2ViewMatrix = mat
            ' The right edge is placed at 9 + printArea.Width, one unit inside the frame's right
            ' side, and the view is level with the face view.
            .Center = New gPoint(10 + printArea.Width - 1 - .Width / 2.0, vFace.Center.y)
            .ZoomExtents()
            ' Shares the face view's ViewSize; both views have the same height, so their scales
            ' match.
            .ViewSize = vFace.ViewSize
            If myDoc.typeStructure <> clDocDessin.eTypeStructure.SafeAccess Then
                ' For a straight facade, the side view's horizontal view centre is set to
                ' S1.Largeur.
                If myDoc.typeStructure = clDocDessin.eTypeStructure.Facade Then
                    If myDoc.GetStructureHM.ConfigStructure = ClModele.eConfigStructure.Droite Then
                        .ViewCenter.x = myDoc.GetStructureHM.S1.Largeur

                    End If


                End If
            End If
            .Update()
            .Refresh()
        End With
        vLay.Entities.Add(vCote)

        Dim vDessus As New vdViewport(myDoc.myDoc)
        With vDessus
            .PenWidth = 0
            .PenColor = New vdColor(col)
            .Width = dimDessus.Longueur
            .Height = dimDessus.hauteur
            .RenderMode = vdRender.Mode.HiddenLine
            .Label = "Vue de Dessus"
            mat.SetToViewAngles(DegreesToRadians(0), DegreesToRadians(90), DegreesToRadians(0))
            .World2ViewMatrix = mat
            ' Below the face view on the same x centre, rising from the title-band line at y = 40.
            .Center = New gPoint(vFace.Center.x, 40 + vDessus.Height / 2.0)
            .ZoomExtents()
            ' Keeps the face view's scale: for example, heights 53.3 and 106.7 give half the face
            ' view's ViewSize.
            .ViewSize = vFace.ViewSize * (vDessus.Height / vFace.Height)

            Console.WriteLine("View Size {0}, face {1}", .ViewSize, vFace.ViewSize)
            .Update()
            .Refresh()
        End With

        vLay.Entities.InsertAt(0, vDessus)

        printer.PrintScale.Numerator = 1
        printer.PrintScale.Denumerator = 1

        vLay.Update()
        vLay.Refresh()
        ' Restores the document view saved in monMatrix.
        myDoc.myDoc.World2ViewMatrix = monMatrix
        myDoc.myDoc.Update()


    End Sub

    ''' <summary>
    ''' Adds images from lib\images under the TEMP folder. A model-specific logo goes at (12,14),
    ''' chosen from the facade, limon or aluminium model, and SafeAccess sheets get their own logo
    ''' there. A common logo is always placed at (12,22). Models not listed in the Select add no
    ''' model logo.
    ''' </summary>
    Private Sub PlaceLogo()
        myDoc.myDoc.ActivePenColor = New vdColor(Color.Transparent)
        Dim modele As ClModele.eModele
        Dim avecModele As Boolean = True
        If myDoc.typeStructure = clDocDessin.eTypeStructure.Facade Then
            modele = myDoc.GetStructureHM.GetModeleHM()
        ElseIf myDoc.typeStructure = clDocDessin.eTypeStructure.EscalierLimons Then
            modele = myDoc.GetLimon.myModele.Modele
        ElseIf myDoc.typeStructure = clDocDessin.eTypeStructure.EscaliersAlu Then
            modele = myDoc.GetTescalu.GetModele.Modele
        Else
            avecModele = False
        End If


        If avecModele Then
            Select Case modele


                Case ClModele.eModele.MultiRETO, ClModele.eModele.MultiRETO_EMB
                    InsereImage("LogoMR", My.Application.GetEnvironmentVariable("TEMP") & "\lib\images\AlbeNex.png", vLay, New gPoint(12, 14, 0), 40, 0)
                Case ClModele.eModele.MultiSYSTEM, ClModele.eModele.MultiFACADE
                    InsereImage("LogoMS", My.Application.GetEnvironmentVariable("TEMP") & "\lib\images\MultiSystem.png", vLay, New gPoint(12, 14, 0), 40, 0)

            End Select

        ElseIf myDoc.typeStructure = clDocDessin.eTypeStructure.SafeAccess Then
            InsereImage("LogoSafeAccess", My.Application.GetEnvironmentVariable("TEMP") & "\lib\images\SafeACCESS.png", vLay, New gPoint(12, 14, 0), 40, 0)
        End If
        InsereImage("Logo", My.Application.GetEnvironmentVariable("TEMP") & "\lib\images\logo.jpg", vLay, New gPoint(12, 22, 0), 40, 0)


    End Sub

    ''' <summary>
    ''' Creates an image definition named pNom for the file, then adds an image entity that uses it
    ''' to pLay at the given point, scale and rotation.
    ''' </summary>
    Private Sub InsereImage(ByVal pNom As String, ByVal pFileName As String, ByVal pLay As vdLayout, ByVal pInsertionPoint As gPoint, ByVal pScale As Double, ByVal pRotation As Double)
        Dim MyImageDef As New vdImageDef(myDoc.myDoc, pNom)
        MyImageDef.FileName = pFileName
        pLay.Entities.Add(New vdImage(myDoc.myDoc, MyImageDef, pInsertionPoint, pScale, pRotation))
    End Sub
    ''' <summary>
    ''' Adds a multi-line text to the sheet layout at pPoint, with pSize as the text height and
    ''' pBoxWidth as the text box width, all in sheet units.
    ''' </summary>
    Private Sub InsereTexte(ByVal pText As String, ByVal pSize As Double, ByVal pPoint As gPoint, ByVal pColor As Color, ByVal pBoxWidth As Double)
        Using monTexte As New vdMText(myDoc.myDoc)

            monTexte.Height = pSize
            monTexte.PenColor = New vdColor(pColor)
            monTexte.BoxWidth = pBoxWidth
            monTexte.InsertionPoint = pPoint
            monTexte.TextString = pText
            monTexte.Update()
            vLay.Entities.Add(monTexte)
        End Using
    End Sub


    ''' <summary>
    ''' Draws the title block in the band between y = 10 and y = 40 and fills its fixed fields from
    ''' frmParam. The x positions are written for a sheet 420 wide and multiplied by echKfact =
    ''' PrintWindow.Width / 420. That factor is 1 on A3 landscape and 0.707 on A4 landscape, where
    ''' the 375 separator lands at 265.2.
    ''' </summary>
    Public Sub DessineCartouche()
        Dim vLayer As New vdLayer(myDoc.myDoc, "cartouche", New vdColor(Color.Red))
        vLay.Entities.Add(vLayer)
        Dim echKfact As Double = printer.PrintWindow.Width / 420.0
        myDoc.myDoc.ActivePenColor = New vdColor(Color.Black)
        myDoc.myDoc.ActivePenWidth = 0
        myDoc.myDoc.ActiveLayer.PenColor = New vdColor(Color.Black)

        ' Top edge of the band across the full frame width; printArea starts at x = 10.
        vLay.Entities.Add(New vdLine(myDoc.myDoc, New gPoint(10, 40), New gPoint(10 + printArea.Width, 40)))
        vLay.Entities.Add(New vdLine(myDoc.myDoc, New gPoint(55, 10), New gPoint(55, 40)))
        ' Pairs of lines half a unit apart draw double separators around the middle cell, at
        ' 154.5–155 and 374.5–375.
        vLay.Entities.Add(New vdLine(myDoc.myDoc, New gPoint(155 * echKfact, 10), New gPoint(155 * echKfact, 40)))
        vLay.Entities.Add(New vdLine(myDoc.myDoc, New gPoint(154.5 * echKfact, 10), New gPoint(154.5 * echKfact, 40)))

        vLay.Entities.Add(New vdLine(myDoc.myDoc, New gPoint(375 * echKfact, 10), New gPoint(375 * echKfact, 40)))
        vLay.Entities.Add(New vdLine(myDoc.myDoc, New gPoint(374.5 * echKfact, 10), New gPoint(374.5 * echKfact, 40)))

        ' Right column: three rows split at y = 30 and y = 20, each with a black caption and a
        ' larger blue value below it.
        InsereTexte("Réf. décompte", 2, New gPoint(376 * echKfact, 39), Color.Black, 38)
        InsereTexte(frmParam.txtRefDecompte.Text, 3 * echKfact, New gPoint(376 * echKfact, 36), Color.Blue, 33 * echKfact)

        vLay.Entities.Add(New vdLine(myDoc.myDoc, New gPoint(375 * echKfact, 30), New gPoint(10 + printArea.Width, 30)))
        InsereTexte("Date décompte", 2 * echKfact, New gPoint(376 * echKfact, 29), Color.Black, 38)
        InsereTexte(Format(frmParam.DateTimePicker1.Value, "dd/MM/yyyy"), 3 * echKfact, New gPoint(376 * echKfact, 26), Color.Blue, 33 * echKfact)

        vLay.Entities.Add(New vdLine(myDoc.myDoc, New gPoint(375 * echKfact, 20), New gPoint(10 + printArea.Width, 20)))
        InsereTexte("Poids Total", 2 * echKfact, New gPoint(376 * echKfact, 19), Color.Black, 38 * echKfact)
        ' Val reads the leading number of the text, or 0 if there is none, and the format rounds
        ' it to a whole number, so 1250.7 becomes 1251 kg.
        InsereTexte(Format(Val(frmParam.txtPoidsTotal.Text), "0 kg"), 3 * echKfact, New gPoint(376 * echKfact, 16), Color.Blue, 33 * echKfact)

        ' Left cell between x = 55 and the middle separator, split at y = 25 into customer and
        ' site rows.
        vLay.Entities.Add(New vdLine(myDoc.myDoc, New gPoint(55, 25), New gPoint(155 * echKfact, 25)))
        InsereTexte("Nom du Client", 2 * echKfact, New gPoint(56, 39), Color.Black, 38 * echKfact)
        InsereTexte(frmParam.txtClient.Text, 3 * echKfact, New gPoint(56, 36), Color.Blue, 98 * echKfact)

        InsereTexte("Nom du Chantier", 2 * echKfact, New gPoint(56, 24), Color.Black, 38 * echKfact)
        InsereTexte(frmParam.txtChantier.Text, 3 * echKfact, New gPoint(56, 21), Color.Blue, 98 * echKfact)

        InsereTexte("Configuration", 2, New gPoint(156 * echKfact, 39), Color.Black, 38 * echKfact)
        ' Version caption at (12,13), below the logos placed by PlaceLogo.
        InsereTexte("MultiDEC " & myVersion, 2 * echKfact, New gPoint(12, 13, 0), Color.Red, 54 * echKfact)
        vLay.Update()
        vLay.Refresh()

    End Sub

    ''' <summary>
    ''' Writes three blue description lines from the aluminium-tower fields of frmParam into the
    ''' middle cell at y = 34, 28 and 22. It then writes the red notice at y = 13 stating that the
    ''' plan is only an illustration.
    ''' </summary>
    Public Sub CompleteCartoucheTEscalu()
        Dim echKfact As Double = printer.PrintWindow.Width / 420.0
        InsereTexte("Tour Escaliers à volées alu " & frmParam.cbConfigTourEsca.Text & " / Dernier palier à " & frmParam.TxtHauteuresca.Text & " m", 4 * echKfact, New gPoint(156 * echKfact, 34), Color.Blue, 220 * echKfact)
        InsereTexte("Echafaudage " & frmParam.CbModèleTESCAL.Text & " avec plateaux " & frmParam.cbPlateauxTESCAL.Text, 4 * echKfact, New gPoint(156 * echKfact, 28), Color.Blue, 220 * echKfact)
        InsereTexte("Section de base (Long x Larg) : 2m50 x " & frmParam.CbLargeurEsca.Text, 4 * echKfact, New gPoint(156 * echKfact, 22), Color.Blue, 220 * echKfact)
        InsereTexte("Ce plan est une illustration pour un devis. Il ne peut en aucun cas servir de plan de montage ou d'exécution.", 2 * echKfact, New gPoint(156 * echKfact, 13), Color.Red, 200 * echKfact)
        vLay.Update()
        vLay.Refresh()

    End Sub

    Public Sub CompleteCartoucheLimon()
        Dim echKfact As Double = printer.PrintWindow.Width / 420.0
        InsereTexte("Tour Escaliers en Limons " & frmParam.CbConfigTourLimon.Text & " / Dernier palier à " & frmParam.TxtHauteurLimon.Text & " m", 4 * echKfact, New gPoint(156 * echKfact, 34), Color.Blue, 220 * echKfact)
        InsereTexte("Echafaudage " & frmParam.cbModeleLIMON.Text & " avec plateaux " & frmParam.cbPlateauxLIMON.Text, 4 * echKfact, New gPoint(156 * echKfact, 29), Color.Blue, 220 * echKfact)
        InsereTexte("Largeur Volées : " & frmParam.CbLVoleeLimon.Text, 4 * echKfact, New gPoint(156 * echKfact, 24), Color.Blue, 220 * echKfact)
        InsereTexte("Largeur Paliers : " & frmParam.CbLPalierLimon.Text, 4 * echKfact, New gPoint(156 * echKfact, 19), Color.Blue, 220 * echKfact)
        InsereTexte("Ce plan est une illustration pour un devis. Il ne peut en aucun cas servir de plan de montage ou d'exécution.", 2 * echKfact, New gPoint(156 * echKfact, 13), Color.Red, 200 * echKfact)
        vLay.Update()
        vLay.Refresh()

    End Sub

    ''' <summary>
    ''' Turns the middle cell into a table, with a header row between y = 36 and y = 28 and then one
    ''' row per structure. Columns are 17.5 wide from x = 200. The loop draws lines at 200, 217.5,
    ''' 235, 252.5, 287.5, 305, 322.5 and 340, skipping 270 so that the movement column is two
    ''' widths wide for its longer text.
    ''' </summary>
    Public Sub CompleteCartoucheSafeAccess()
        Dim echKfact As Double = printer.PrintWindow.Width / 420.0
        myDoc.myDoc.ActivePenColor = New vdColor(Color.Black)
        vLay.Entities.Add(New vdLine(myDoc.myDoc, New gPoint(155 * echKfact, 36), New gPoint(375 * echKfact, 36)))
        vLay.Entities.Add(New vdLine(myDoc.myDoc, New gPoint(155 * echKfact, 28), New gPoint(375 * echKfact, 28)))

        ' 17.5 and its running sums are exact in binary floating point, so 200 + 4 × 17.5 equals
        ' 270 exactly and the <> test skips it. The loop ends at 340 because 357.5 exceeds 350.
        For xLigne As Double = 200 To 350 Step 17.5
            If xLigne <> 270 Then
                vLay.Entities.Add(New vdLine(myDoc.myDoc, New gPoint(xLigne * echKfact, 10), New gPoint(xLigne * echKfact, 36)))

            End If
        Next
        InsereTexte("Module", 2 * echKfact, New gPoint(156 * echKfact, 35), Color.Black, 54 * echKfact)
        InsereTexte("Long Utile", 2 * echKfact, New gPoint(201 * echKfact, 35), Color.Black, 17 * echKfact)
        InsereTexte("Long Totale", 2 * echKfact, New gPoint(218.5 * echKfact, 35), Color.Black, 17 * echKfact)
        InsereTexte("Pont Levis", 2 * echKfact, New gPoint(236 * echKfact, 35), Color.Black, 17 * echKfact)
        InsereTexte("Déplacement", 2 * echKfact, New gPoint(253.5 * echKfact, 35), Color.Black, 17 * echKfact)
        InsereTexte("Flying Deck", 2 * echKfact, New gPoint(288.5 * echKfact, 35), Color.Black, 17 * echKfact)
        InsereTexte("Double Accès", 2 * echKfact, New gPoint(306 * echKfact, 35), Color.Black, 17 * echKfact)
        InsereTexte("Levage", 2 * echKfact, New gPoint(323.5 * echKfact, 35), Color.Black, 17 * echKfact)
        InsereTexte("Poids Total", 2 * echKfact, New gPoint(341 * echKfact, 35), Color.Black, 17 * echKfact)
        Dim i As Integer = 0
        ' Row i is written at y = 27 - 6i, which gives 27, 21 and 15 for the first three
        ' structures.
        For Each myStructure As clSafeAccess In myDoc.ListOfSafeAccess
            InsereTexte("Safe Access n° " & (i + 1).ToString("0"), 3 * echKfact, New gPoint(156 * echKfact, 27 - (6 * i)), Color.Blue, 54 * echKfact)
            InsereTexte(myStructure.LongueurUtile.ToString("0.0 m"), 3 * echKfact, New gPoint(201 * echKfact, 27 - (6 * i)), Color.Blue, 24 * echKfact)
            InsereTexte(myStructure.LongueurTotale.ToString("0.0 m"), 3 * echKfact, New gPoint(218.5 * echKfact, 27 - (6 * i)), Color.Blue, 24 * echKfact)
            InsereTexte(OuiNon(myStructure.PontLevis), 3 * echKfact, New gPoint(236 * echKfact, 27 - (6 * i)), Color.Blue, 24 * echKfact)
            ' eMove selects between the motorised and free-wheel text, which is written in a
            ' 48-wide box covering the merged column.
            If myStructure.eMove Then
                InsereTexte("Motorisé e-Mov", 3 * echKfact, New gPoint(253.5 * echKfact, 27 - (6 * i)), Color.Blue, 48 * echKfact)

            Else
                InsereTexte("Roues libres", 3 * echKfact, New gPoint(253.5 * echKfact, 27 - (6 * i)), Color.Blue, 48 * echKfact)
            End If
            InsereTexte(OuiNon(myStructure.FlyingDeck), 3 * echKfact, New gPoint(288.5 * echKfact, 27 - (6 * i)), Color.Blue, 24 * echKfact)
            InsereTexte(OuiNon(myStructure.DoubleAcces), 3 * echKfact, New gPoint(306 * echKfact, 27 - (6 * i)), Color.Blue, 24 * echKfact)
            InsereTexte(OuiNon(myStructure.Levage), 3 * echKfact, New gPoint(323.5 * echKfact, 27 - (6 * i)), Color.Blue, 24 * echKfact)
            InsereTexte(myStructure.PoidsTotal.ToString("0.0 kg"), 3 * echKfact, New gPoint(341 * echKfact, 27 - (6 * i)), Color.Blue, 24 * echKfact)
            i += 1

        Next

        vLay.Update()
        vLay.Refresh()

    End Sub


    ''' <summary>
    ''' Adds a dimensions table at the right of the middle cell, with a double line at 302.5–303 and
    ''' columns at 310, 325, 340 and 355. To its left go caption/value rows for the model and safety
    ''' options read from the facade control. The lines at 325 and 340 stop at y = 35, so the
    ''' Dimensions caption spans the columns above them.
    ''' </summary>
    Public Sub CompleteCartoucheFacade()
        Dim echKfact As Double = printer.PrintWindow.Width / 420.0
        myDoc.myDoc.ActivePenColor = New vdColor(Color.Black)

        vLay.Entities.Add(New vdLine(myDoc.myDoc, New gPoint(355 * echKfact, 10), New gPoint(355 * echKfact, 40)))
        vLay.Entities.Add(New vdLine(myDoc.myDoc, New gPoint(340 * echKfact, 10), New gPoint(340 * echKfact, 35)))
        vLay.Entities.Add(New vdLine(myDoc.myDoc, New gPoint(325 * echKfact, 10), New gPoint(325 * echKfact, 35)))
        vLay.Entities.Add(New vdLine(myDoc.myDoc, New gPoint(310 * echKfact, 10), New gPoint(310 * echKfact, 40)))
        vLay.Entities.Add(New vdLine(myDoc.myDoc, New gPoint(303 * echKfact, 10), New gPoint(303 * echKfact, 40)))
        vLay.Entities.Add(New vdLine(myDoc.myDoc, New gPoint(302.5 * echKfact, 10), New gPoint(302.5 * echKfact, 40)))

        vLay.Entities.Add(New vdLine(myDoc.myDoc, New gPoint(303 * echKfact, 30), New gPoint(375 * echKfact, 30)))
        InsereTexte("Dimensions", 3, New gPoint(320 * echKfact, 39, 0), Color.Black, 25 * echKfact)

        InsereTexte("Long.", 2 * echKfact, New gPoint(311 * echKfact, 33, 0), Color.Black, 25 * echKfact)
        InsereTexte("Larg.", 2 * echKfact, New gPoint(326 * echKfact, 33, 0), Color.Black, 25 * echKfact)
        InsereTexte("Haut.", 2 * echKfact, New gPoint(341 * echKfact, 33, 0), Color.Black, 25 * echKfact)
        InsereTexte("Nb Ama.", 2 * echKfact, New gPoint(356 * echKfact, 33, 0), Color.Black, 25 * echKfact)

        InsereTexte("N°", 3 * echKfact, New gPoint(304 * echKfact, 39, 0), Color.Black, 4 * echKfact)
        Dim myStructure As ucStructureHM = myDoc.GetStructureHM
        ' The segment 1 row is always written. Segment 2 goes at y = 23 unless the layout is
        ' straight, and segment 3 goes at y = 18 only for a U layout.
        InsereTexte("1", 3 * echKfact, New gPoint(305 * echKfact, 28, 0), Color.Blue, 9 * echKfact)
        InsereTexte(myStructure.S1.lblLongueurObtenue.Text, 3 * echKfact, New gPoint(311 * echKfact, 28, 0), Color.Blue, 9 * echKfact)
        InsereTexte(myStructure.S1.cbLargeurMaille.Text, 3 * echKfact, New gPoint(326 * echKfact, 28, 0), Color.Blue, 9 * echKfact)
        InsereTexte(myStructure.S1.lblHauteurTotale.Text, 3 * echKfact, New gPoint(341 * echKfact, 28, 0), Color.Blue, 9 * echKfact)
        ' The anchor count text is followed directly by the net type text.
        InsereTexte(myStructure.S1.txtNbreAmarrage.Text & (myStructure.S1.TypeFilet), 3 * echKfact, New gPoint(356 * echKfact, 28, 0), Color.Blue, 12 * echKfact)


        If myStructure.ConfigStructure <> ClModele.eConfigStructure.Droite Then
            InsereTexte("2", 3 * echKfact, New gPoint(305 * echKfact, 23, 0), Color.Blue, 9 * echKfact)
            InsereTexte(myStructure.S2.lblLongueurObtenue.Text, 3 * echKfact, New gPoint(311 * echKfact, 23, 0), Color.Blue, 9 * echKfact)
            InsereTexte(myStructure.S2.cbLargeurMaille.Text, 3 * echKfact, New gPoint(326 * echKfact, 23, 0), Color.Blue, 9 * echKfact)
            InsereTexte(myStructure.S2.lblHauteurTotale.Text, 3 * echKfact, New gPoint(341 * echKfact, 23, 0), Color.Blue, 9 * echKfact)
            InsereTexte(myStructure.S2.txtNbreAmarrage.Text & (myStructure.S2.TypeFilet), 3 * echKfact, New gPoint(356 * echKfact, 23, 0), Color.Blue, 12 * echKfact)
        End If
        If myStructure.ConfigStructure = ClModele.eConfigStructure.En_U Then
            InsereTexte("3", 3 * echKfact, New gPoint(305 * echKfact, 18, 0), Color.Blue, 9)
            InsereTexte(myStructure.S3.lblLongueurObtenue.Text, 3 * echKfact, New gPoint(311 * echKfact, 18, 0), Color.Blue, 9 * echKfact)
            InsereTexte(myStructure.S3.cbLargeurMaille.Text, 3 * echKfact, New gPoint(326 * echKfact, 18, 0), Color.Blue, 9 * echKfact)
            InsereTexte(myStructure.S3.lblHauteurTotale.Text, 3 * echKfact, New gPoint(341 * echKfact, 18, 0), Color.Blue, 9 * echKfact)
            InsereTexte(myStructure.S3.txtNbreAmarrage.Text & (myStructure.S3.TypeFilet), 3 * echKfact, New gPoint(356 * echKfact, 18, 0), Color.Blue, 12 * echKfact)
        End If

        InsereTexte("Modèle", 3 * echKfact, New gPoint(156 * echKfact, 35, 0), Color.Black, (37 * echKfact))
        ' Rows are 5 apart from y = 30 down to y = 15, with captions at x = 156 and values at x =
        ' 195.
        vLay.Entities.Add(New vdLine(myDoc.myDoc, New gPoint(155 * echKfact, 30), New gPoint(302.5 * echKfact, 30)))
        InsereTexte("Sécurité Intérieure ", 3 * echKfact, New gPoint(156 * echKfact, 29), Color.Black, 37)
        vLay.Entities.Add(New vdLine(myDoc.myDoc, New gPoint(155 * echKfact, 25), New gPoint(302.5 * echKfact, 25)))
        InsereTexte("Sécurité Extérieure ", 3 * echKfact, New gPoint(156 * echKfact, 24, 0), Color.Black, 37)
        vLay.Entities.Add(New vdLine(myDoc.myDoc, New gPoint(155 * echKfact, 20), New gPoint(302.5 * echKfact, 20)))
        InsereTexte("Abouts ", 3 * echKfact, New gPoint(156 * echKfact, 19, 0), Color.Black, 37)
        vLay.Entities.Add(New vdLine(myDoc.myDoc, New gPoint(155 * echKfact, 15), New gPoint(302.5 * echKfact, 15)))
        InsereTexte("Planchers ", 3 * echKfact, New gPoint(156 * echKfact, 14, 0), Color.Black, 37 * echKfact)

        InsereTexte(myStructure.cbModeleHM.Text, 3 * echKfact, New gPoint(195 * echKfact, 35, 0), Color.Blue, 100 * echKfact)
        InsereTexte(myStructure.cbSecuInt.Text, 3 * echKfact, New gPoint(195 * echKfact, 29, 0), Color.Blue, 60 * echKfact)
        InsereTexte(myStructure.cbSecuExt.Text, 3 * echKfact, New gPoint(195 * echKfact, 24, 0), Color.Blue, 60 * echKfact)
        InsereTexte(myStructure.cbSecuAbout.Text, 3 * echKfact, New gPoint(195 * echKfact, 19, 0), Color.Blue, 60 * echKfact)
        InsereTexte(myStructure.cbTypePlateau.Text, 3 * echKfact, New gPoint(195 * echKfact, 14, 0), Color.Blue, 60 * echKfact)


        vLay.Update()
        vLay.Refresh()

    End Sub

    ''' <summary>
    ''' Yes/no text for the Boolean cells of the SafeAccess table.
    ''' </summary>
    Function OuiNon(ByVal pChk As Boolean) As String
        If pChk Then
            Return "Oui"
        Else
            Return "Non"
        End If
    End Function
    ''' <summary>
    ''' Sets export settings on the document, asks the user for a target file, then prints the
    ''' layout to it and opens it.
    ''' </summary>
    Function ExportePDF() As Boolean
        Dim monDoc As vdDocument = myDoc.myDoc
        Dim str As String = ""
        monDoc.FileProperties.Author = "CYRAZO - MultiDEC"
        monDoc.FileProperties.CompressionMethod = vdFileProperties.Compression.TIFF_CCITT_Group4
        monDoc.FileProperties.PDFExportProperties = 2
        monDoc.RenderingQuality = vdRender.RenderingQualityMode.High
        ' The print resolution of 200 and the high rendering quality apply to this export.
        printer.Resolution = 200

        Using SaveFileDialog1 As New SaveFileDialog()
            SaveFileDialog1.Filter = "Fichiers PDF (*.pdf)|*.pdf"

            SaveFileDialog1.FilterIndex = 0

            SaveFileDialog1.RestoreDirectory = True
            ' Proposes the document's current file name in the user's Documents folder; choosing
            ' an existing file brings up an overwrite prompt.
            SaveFileDialog1.FileName = myDoc.DecFilename
            SaveFileDialog1.OverwritePrompt = True
            SaveFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            SaveFileDialog1.DefaultExt = "*.pdf"
            SaveFileDialog1.AddExtension = True


            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                str = SaveFileDialog1.FileName
            Else
                str = ""
            End If

        End Using
        ' The wait cursor stays on frmParam until printing and the open call have returned.
        frmParam.Cursor = Cursors.WaitCursor

        If str <> "" Then
            ' The chosen path becomes the document file name, the printer name and the print
            ' document name; LastPDF and Process.Start reuse it.
            myDoc.DecFilename = str
            printer.PrinterName = myDoc.DecFilename
            printer.DocumentName = printer.PrinterName
            ' Recentres the layout on the middle of the paper window and zooms to its extents,
            ' which include the border points from DessineBordure, before printing those extents
            ' centred on the paper.
            vLay.ViewCenter = New gPoint(printer.PrintWindow.Width / 2.0, printer.PrintWindow.Height / 2.0)

            vLay.ZoomExtents()
            printer.PrintExtents()
            printer.CenterDrawingToPaper()
            printer.PrintOut()
            myDoc.LastPDF = printer.DocumentName
            ' Starts a process on the saved path to open the file.
            System.Diagnostics.Process.Start(printer.DocumentName)


        End If
        frmParam.Cursor = Cursors.Default
        ' True when the plan was exported, False when the dialog was cancelled.
        Return str <> ""

    End Function


    ''' <summary>
    ''' Selects the first printer paper whose upper-cased name contains the enum name, A4 or A3. It
    ''' sets the orientation and the print window in millimetres (297 × 210 for A4 landscape, 420 ×
    ''' 297 for A3 landscape). printArea is derived 10 inside that window, so A4 landscape gives
    ''' (10,10)–(287,200), which is 277 × 190.
    ''' </summary>
    Public Sub SetFormatPapier(ByVal pFormat As eFormatPapier, ByVal pLandScape As Boolean)

        For Each nomPapier As String In printer.GetPapers
            If nomPapier.ToUpper.Contains(pFormat.ToString) Then
                printer.SelectPaper(nomPapier)
                printer.LandScape = pLandScape

                If pFormat.ToString = "A3" Then
                    If pLandScape = True Then
                        printer.PrintWindow = New Box(New gPoint(0.0, 0.0), New gPoint(420, 297.0))
                    Else
                        printer.PrintWindow = New Box(New gPoint(0.0, 0.0), New gPoint(297, 420.0))

                    End If

                ElseIf pFormat.ToString = "A4" Then

                    If pLandScape = True Then
                        printer.PrintWindow = New Box(New gPoint(0.0, 0.0), New gPoint(297, 210.0))
                    Else
                        printer.PrintWindow = New Box(New gPoint(0.0, 0.0), New gPoint(210, 297.0))
                    End If

                End If
                printArea = New Box(New gPoint(printer.PrintWindow.Min.x + 10, printer.PrintWindow.Min.y + 10), New gPoint(printer.PrintWindow.Max.x - 10, printer.PrintWindow.Max.y - 10))
                ' Only the first matching paper is used.
                Exit For
            End If
        Next

        ' If no paper matched a non-A4 request, the method retries with A4; the A4 guard stops the
        ' recursion when A4 is also missing.
        If IsNothing(printArea) And pFormat <> eFormatPapier.A4 Then
            SetFormatPapier(eFormatPapier.A4, pLandScape)
        End If
        vLay.Update()
        vLay.Refresh()

    End Sub
    ''' <summary>
    ''' Stores the flag and applies it to the printer when one is bound; SetFormatPapier sets
    ''' printer.LandScape directly and does not use this property.
    ''' </summary>
    Public Property LandScape As Boolean
        Get
            Return vLandScape
        End Get
        Set(value As Boolean)
            vLandScape = value
            If Not IsNothing(printer) Then printer.LandScape = vLandScape
        End Set
    End Property

    ''' <summary>
    ''' Draws the frame around printArea, plus two points 1 unit beyond its lower-left and
    ''' upper-right corners. The rectangle starts 0.5 outside the lower-left corner and, being 0.5
    ''' larger, ends on the upper-right corner. The points widen the layout's extents, which
    ''' ExportePDF zooms to and prints.
    ''' </summary>
    Private Sub DessineBordure()
        myDoc.myDoc.ActivePenColor = New vdColor(Color.Black)
        Using monrect As New vdRect(myDoc.myDoc, New gPoint(printArea.Min.x - 0.5, printArea.Min.y - 0.5), printArea.Width + 0.5, printArea.Height + 0.5, 0)
            monrect.LineTypeScale = 2
            monrect.LineWeight = VdConstLineWeight.LW_158
            monrect.PenColor = New vdColor(Color.Black)
            vLay.Entities.Add(monrect)
        End Using


        Using monpoint As New vdPoint(myDoc.myDoc, New gPoint(printArea.Min.x - 1, printArea.Min.y - 1))
            vLay.Entities.Add(monpoint)
        End Using
        Using monpoint1 As New vdPoint(myDoc.myDoc, New gPoint(printArea.Max.x + 1, printArea.Max.y + 1))
            vLay.Entities.Add(monpoint1)
        End Using
    End Sub

End Class
