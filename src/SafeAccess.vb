' Holds the catalogue references and spacing rules for the modelled access structure, most of them
' picked from the usable length in metres. Lengths 4 and 8, 5 and 10, and 6, 12 and 13 each share
' one reference, and any other length gives an empty string. InitModele keeps the drawing document
' and sets its initial 3D view. FinaliseDessin fits, redraws and cleans up the document reached
' through modSafeAccess.
Imports System.Drawing
Imports VectorDraw.Geometry
Imports VectorDraw.Serialize
Imports VectorDraw.Render
Imports VectorDraw.Actions
Imports VectorDraw.Professional.vdObjects
Imports VectorDraw.Professional.Geometry
Imports VectorDraw.Professional
Imports System
Module SafeAccessModele

    Private oCurrentDocument As clDocDessin
    ''' <summary>
    ''' Read from the length combo when the module's fields are first initialised: "m" is replaced
    ''' by SepDec before CSng converts it, so later combo changes don't reach this field.
    ''' </summary>
    Private longueurU As Double = CSng(frmParam.cbLongUtile.Text.Replace("m", SepDec))
    Private largeurSA As Short = 1
    Private DecZ As Double = 0.04
    Private vis As String = "VSZ10070"
    Private ecrou As String = "VEF10"
    Private refEmb As String = "HMEMB"
    Private refPot20 As String = "HMPOT20"
    Dim PosX As Double = 0, PosY As Double = 0, PosZ As Double = 0

#Region "Méthodes"

    ''' <summary>
    ''' Keeps the document in oCurrentDocument before setting its view, so the view call acts on the
    ''' document just passed in.
    ''' </summary>
    Public Sub InitModele(ByRef pDocument As clDocDessin)
        oCurrentDocument = pDocument


        oCurrentDocument.SetVueInitiale3D()
    End Sub

    ''' <summary>
    ''' For example, 5 and 10 both give "HMPLIM250AX", while a length such as 7 falls through and
    ''' returns "".
    ''' </summary>
    Private Function RefPlinthe(longueurUtile As Double) As String
        Dim s As String
        s = ""
        Select Case longueurUtile
            Case 4, 8
                s = "HMPLIM200AX"
            Case 5, 10
                s = "HMPLIM250AX"
            Case 6, 12, 13
                s = "HMPLIM300AX"
            Case 8
                s = "HMPLIM070AX"

        End Select
        RefPlinthe = s
    End Function
    ''' <summary>
    ''' Only a length of 13 gives an end reference; every other length returns "".
    ''' </summary>
    Private Function RefPlintheFin(longueurUtile As Double) As String
        Dim s As String
        s = ""
        Select Case longueurUtile
            Case 13
                s = "HMPLIM100AX"

        End Select
        RefPlintheFin = s
    End Function
    Private Function RefPoutre(longueurUtile As Double) As String
        Dim s As String
        s = ""
        Select Case longueurUtile
            Case 4, 8
                s = "HMPOUT400E"
            Case 5, 10
                s = "HMPOUT500E"
            Case 6, 12, 13
                s = "HMPOUT600E"
        End Select
        RefPoutre = s
    End Function
    Private Function RefCadreStabi() As String
        Return "HMCADS100"
    End Function

    ''' <summary>
    ''' The return type is undeclared, so the Double is returned as Object. Case 13 is tested before
    ''' Is &gt; 6, so 13 gives 3 rather than 3.25. Other results: 4 gives 2, 6 gives 3, 12 gives 3.
    ''' </summary>
    Private Function TailleMaille(longueurU As Double)
        Dim s As Double

        Select Case longueurU
            Case Is <= 6
                s = longueurU / 2
            Case 13
                s = 3
            Case Is > 6
                s = longueurU / 4

        End Select
        TailleMaille = s
    End Function

    ''' <summary>
    ''' Index 0 selects "HMSOCROUFC750"; any other value selects "HMSAROUELIB".
    ''' </summary>
    Private Function RefRoues(indexSocleReglable) As String
        Dim s As String
        s = ""
        If indexSocleReglable = 0 Then
            s = "HMSOCROUFC750"
        Else s = "HMSAROUELIB"
        End If
        Return s

    End Function

    Private Function RefRouesPiv(indexSocleReglable) As String
        Dim s As String
        s = ""
        If indexSocleReglable = 0 Then
            s = "HMSOCROUFC750PIV"
        Else s = "HMSAROUEPIV"
        End If
        Return s

    End Function

    ''' <summary>
    ''' Index 0 means no motorised kit and gives "".
    ''' </summary>
    Private Function RefRouesMot(indexRouesMotorisee) As String
        Dim s As String
        s = ""
        If indexRouesMotorisee <> 0 Then
            s = "HMSAKITEMOV"
        End If
        Return s
    End Function

    ''' <summary>
    ''' The initial space never survives, because Case Else sets "" for unlisted lengths.
    ''' </summary>
    Private Function refDiagoH(longueurU As Double) As String
        Dim s As String = " "
        Select Case longueurU
            Case 4, 8
                s = "HMTUB250"
            Case 5, 10
                s = "HMDHO100250"
            Case 6, 12, 13
                s = "HMDHO100300"
            Case Else
                s = ""
        End Select
        refDiagoH = s
    End Function

    ''' <summary>
    ''' LLU is re-read from the combo, but the tests below use the longueurU field; 13 is treated as
    ''' 12 for the spacing.
    ''' </summary>
    Private Sub PlaceDiagoH()
        Dim i As Double = 0
        Dim LLU As Double = CSng(frmParam.cbLongUtile.Text.Replace("m", SepDec))
        Dim Dx, Pas As Double
        If longueurU = 13 Then LLU = 12
        If longueurU = 4 Or longueurU = 8 Then


        End If
        ' Below 8, two positions half a length apart are visited: for 6, i takes 0 and 3.
        If longueurU < 8 Then
            Dx = LLU / 2
            Pas = LLU / 2
            For i = 0 To Dx Step Pas
            Next
        Else
            ' From 8 up, the span stops one mesh short, so for 12 (mesh 3) i takes 0, 3, 6 and 9.
            Dx = LLU - TailleMaille(longueurU)
            Pas = TailleMaille(longueurU)
            For i = 0 To Dx Step Pas

            Next
        End If


    End Sub
    ''' <summary>
    ''' Uses the same length grouping as the other reference functions, so adding a length means
    ''' updating each of them.
    ''' </summary>
    Private Function refLisses(longueurU As Double) As String
        Dim s As String
        s = ""
        Select Case longueurU
            Case 4, 8
                s = "HMLIS200"
            Case 5, 10
                s = "HMLIS250"
            Case 6, 12, 13
                s = "HMLIS300"
        End Select
        Return s
    End Function

    Private Function refPlateaux(longueurU As Double) As String
        Dim s As String

        s = ""
        Select Case longueurU
            Case 4, 8
                s = "HMPLAF2003CL6"
            Case 5, 10
                s = "HMPLAF2503CL6"
            Case 6, 12, 13
                s = "HMPLAF3003CL6"
        End Select
        Return s
    End Function
    Private Function refPlinthes(longueurU As Double) As String
        Dim s As String

        s = ""
        Select Case longueurU
            Case 4, 8
                s = "HMPLIM200AX"
            Case 5, 10
                s = "HMPLIM250AX"
            Case 6, 12, 13
                s = "HMPLIM300AX"
        End Select
        Return s
    End Function

    Private Function refDiagoV(longueurU As Double) As String
        Dim s As String

        s = ""
        Select Case longueurU
            Case 4, 8
                s = "HMDIA2002"
            Case 5, 10
                s = "HMDIA2502"
            Case 6, 12, 13
                s = "HMDIA3002"
        End Select
        Return s
    End Function

    ''' <summary>
    ''' Zooms the active layout and the document to their extents, redraws, then runs the document's
    ''' garbage collector.
    ''' </summary>
    Public Sub FinaliseDessin()

        modSafeAccess.CurrentDocument.myDoc.ActiveLayOut.ZoomExtents()
        modSafeAccess.CurrentDocument.myDoc.ZoomExtents()
        modSafeAccess.CurrentDocument.myDoc.Redraw(True)
        modSafeAccess.CurrentDocument.myDoc.GarbageCollector()

    End Sub

#End Region


End Module
