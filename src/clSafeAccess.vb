' Describes one assembly laid out along X: current sections joined by junctions, an entry stair,
' an end piece (exit stair, flying deck or termination), wheels or an eMove kit, and optional
' drawbridge and lifting modules. Assigning LongueurUtile is what builds these parts, and it reads
' the option flags, PosX and DoubleAcces at that moment, so those must be set first. Nomenclature
' merges every built part's item list by code and refreshes PoidsTotal. LongueurTotale and
' PlaceCotes derive lengths and dimension lines from the parts that were built. Mirror and Move
' act on the drawing's selections whose names start with NomSA, and all drawing goes through the
' shared CurrentDocument.
Imports VectorDraw.Geometry
Imports VectorDraw.Professional.vdObjects
Imports VectorDraw.Professional.vdCollections

Public Class clSafeAccess
    Public NomSA As String = ""
    ''' <summary>
    ''' Only written by the LongueurUtile setter, which also builds the parts; for example 10 gives
    ''' two sections of length 5.
    ''' </summary>
    Private vLongueurUtile As Integer
    ''' <summary>
    ''' Stored by the constructor, but every drawing call in this class goes through CurrentDocument
    ''' and CurrentDoc rather than this field.
    ''' </summary>
    Public Document As clDocDessin = Nothing
    Private vPosX As Double = 0.0
    Private vPosY As Double = 0.0
    Private vPosZ As Double = 0.0
    ''' <summary>
    ''' Only used here for the width dimension in PlaceCotes, drawn from Y=0 to -Largeur.
    ''' </summary>
    Public Largeur As Double = 1.0

    Public Sections As List(Of clSASectionCourante)
    Public Jonctions As List(Of clJonctionSA)
    Public Terminaison As clTerminaisonSA
    Public Escaliers As List(Of clEscalierSA)
    Public Roues As clRoues = Nothing
    ''' <summary>
    ''' Read when LongueurUtile is assigned: when True an exit stair replaces the end piece and
    ''' FlyingDeck is ignored; it also adds 1.5 to LongueurTotale and to the total-length dimension.
    ''' </summary>
    Public DoubleAcces As Boolean = False
    ''' <summary>
    ''' These module references are built by the LongueurUtile setter from the matching flags;
    ''' LongueurTotale, Nomenclature and PlaceCotes test these objects, except the quay-1 drawbridge
    ''' offset, which reads the PontLevis flag.
    ''' </summary>
    Public ModFlyingDeck As clFlyingDeck = Nothing
    Public ModPontLevis As clPontLevis = Nothing
    Public ModKitEmov As clKitEmov = Nothing
    Public ModLevage As clLevage = Nothing
    ''' <summary>
    ''' Requests exposed by the FlyingDeck, PontLevis and eMove properties; they only take effect
    ''' when LongueurUtile is next assigned.
    ''' </summary>
    Private oFlyingDeck As Boolean = False
    Private oPontLevis As Boolean = False
    Private oEmove As Boolean = False
    ''' <summary>
    ''' Like the flags above, read only when LongueurUtile is assigned; True creates ModLevage.
    ''' </summary>
    Public Levage As Boolean = False


    Private oDecompteDetail As Boolean = False

    ''' <summary>
    ''' Switches the shared CurrentDocument to its model layout, not pDocument, and starts with
    ''' empty part lists; nothing is built until LongueurUtile is set.
    ''' </summary>
    Public Sub New(ByRef pDocument As clDocDessin, ByVal pNomSA As String)
        Me.Document = pDocument
        CurrentDocument.myDoc.ActiveLayOut = CurrentDocument.myDoc.Model
        Me.Sections = New List(Of clSASectionCourante)
        Me.Jonctions = New List(Of clJonctionSA)
        Me.Escaliers = New List(Of clEscalierSA)
        Me.NomSA = pNomSA
    End Sub
    ''' <summary>
    ''' Empties the part lists and drops the module references held here; nothing is removed from
    ''' the drawing itself.
    ''' </summary>
    Public Sub Dispose()
        Me.Sections.Clear()
        Me.Jonctions.Clear()
        Me.Escaliers.Clear()
        Me.Terminaison = Nothing
        Me.Roues = Nothing
        Me.ModFlyingDeck = Nothing
        Me.ModPontLevis = Nothing
        Me.ModKitEmov = Nothing
        GC.SuppressFinalize(Me)
        Console.WriteLine("Object " & GetHashCode() & " disposed.")
    End Sub
    ''' <summary>
    ''' Adds dimension lines through CurrentDocument.PlaceCote: pNumQuai 1 draws one per section,
    ''' the useful length, the total length, the width and two heights; any other value draws only
    ''' the useful and total lengths at Y=-4.35. Every branch reads Sections.Item(0), so at least
    ''' one section must exist, which means LongueurUtile must have been set to one of its handled
    ''' values.
    ''' </summary>
    Public Sub PlaceCotes(pNumQuai As Integer)
        Dim oPosX As Double = 0.0
        Dim oPosY As Double = Me.LongueurUtile
        Dim oPosZ As Double = 0.0
        Dim oDecalLG As Double = 0.0

        ' With a flying deck built, the quay-1 length and width dimension lines are pushed 0.5
        ' further out.
        If Not IsNothing(Me.ModFlyingDeck) Then
            oDecalLG += 0.5
        End If
        If pNumQuai = 1 Then
            ' One dimension per section from its start to its end at height 2, offset to Z=2.5, or
            ' 3.0 with a flying deck.
            For Each Section As clSASectionCourante In Me.Sections
                '-------------Cotation des sections
                Using pg1 As New gPoint(Section.PosX, 0, 2)
                    Using pg2 As New gPoint(Section.PosX + Section.Longueur, 0, 2)
                        Using pg3 As New gPoint(Section.PosX + Section.Longueur, 0, 2.5 + oDecalLG)
                            CurrentDocument.PlaceCote(pg1, pg2, pg3, 0, "ZX", Section.Selection, "LG1")
                        End Using
                    End Using
                End Using
            Next
            ' Useful length from X=0 to LongueurUtile, one step further out than the section
            ' dimensions.
            Using pg1 As New gPoint(oPosX, oPosZ, 2)
                Using pg2 As New gPoint(oPosY, oPosZ, 2)
                    Using pg3 As New gPoint(oPosY, oPosZ, 3 + oDecalLG)
                        CurrentDocument.PlaceCote(pg1, pg2, pg3, 0, "ZX", Me.Sections.Item(0).Selection, "LG1")
                    End Using
                End Using
            End Using
            '-------------Independant de la largeur-----------------------
            oPosX -= 1.5 '1.2 pour le nez + 0.3 pour complement
            ' Quay 1 takes 1.0 whenever the flag is set. Example: 10 with drawbridge and flying
            ' deck gives X from -2.5 to 11, a span of 13.5, the same as LongueurTotale for a full
            ' drawbridge.
            If Me.PontLevis Then oPosX -= 1.0
            If Me.DoubleAcces Then oPosY += 1.5
            If Not IsNothing(Me.ModFlyingDeck) Then oPosY += 1.0
            Using pg1 As New gPoint(oPosX, oPosZ, 2)
                Using pg2 As New gPoint(oPosY, oPosZ, 2)
                    Using pg3 As New gPoint(oPosY, oPosZ, 3.5 + oDecalLG)
                        CurrentDocument.PlaceCote(pg1, pg2, pg3, 0, "ZX", Me.Sections.Item(0).Selection, "LG1")
                    End Using
                End Using
            End Using
            ' Width drawn along Y at the starting X, from 0 to -Largeur, in the ZY plane.
            Using pg1 As New gPoint(oPosX, oPosZ, 2)
                Using pg2 As New gPoint(oPosX, -Me.Largeur, 2)
                    Using pg3 As New gPoint(oPosX, -Me.Largeur, 3.5 + oDecalLG)
                        CurrentDocument.PlaceCote(pg1, pg2, pg3, 0, "ZY", Me.Sections.Item(0).Selection, "LARG1")
                    End Using
                End Using
            End Using


            ' Two height dimensions at the far X end, from Z=0 to 1 and from Z=0 to 2, offset 0.5
            ' and 1 along X.
            Using pg1 As New gPoint(oPosY, oPosZ, 0)
                Using pg2 As New gPoint(oPosY, oPosZ, 1)
                    Using pg3 As New gPoint(oPosY + 0.5, oPosZ, 1)
                        CurrentDocument.PlaceCote(pg1, pg2, pg3, 0, "ZX", Me.Sections.Item(0).Selection, "HT1")
                    End Using
                End Using
            End Using

            Using pg1 As New gPoint(oPosY, oPosZ, 0)
                Using pg2 As New gPoint(oPosY, oPosZ, 2)
                    Using pg3 As New gPoint(oPosY + 1, oPosZ, 2)
                        CurrentDocument.PlaceCote(pg1, pg2, pg3, 0, "ZX", Me.Sections.Item(0).Selection, "HT1")
                    End Using
                End Using
            End Using

        Else
            'Décalage Z
            oPosZ = -4.35

            ' For quay 2 the value -4.35 is passed as the second (Y) coordinate, so these
            ' dimensions lie at Y=-4.35 on Z=0 and are offset downward to Z=-1 and -1.5.
            Using pg1 As New gPoint(oPosX, oPosZ, 0)
                Using pg2 As New gPoint(oPosY, oPosZ, 0)
                    Using pg3 As New gPoint(oPosY, oPosZ, -1)
                        CurrentDocument.PlaceCote(pg1, pg2, pg3, 0, "ZX", Me.Sections.Item(0).Selection, "LG2")
                    End Using
                End Using
            End Using
            '-------------Independant de la largeur-----------------------
            oPosX -= 1.5 '1.2 pour le nez + 0.3 pour complement
            ' This branch tests the built module rather than the PontLevis flag: 0.7 for a
            ' reception only, 1.0 for a full drawbridge, as in LongueurTotale.
            If Not IsNothing(ModPontLevis) Then oPosX -= If(ModPontLevis.ReceptionOnly, 0.7, 1.0)
            If Me.DoubleAcces Then oPosY += 1.5
            If Not IsNothing(Me.ModFlyingDeck) Then oPosY += 1.0
            Using pg1 As New gPoint(oPosX, oPosZ, 0)
                Using pg2 As New gPoint(oPosY, oPosZ, 0)
                    Using pg3 As New gPoint(oPosY, oPosZ, -1.5)
                        CurrentDocument.PlaceCote(pg1, pg2, pg3, 0, "ZX", Me.Sections.Item(0).Selection, "LG2")
                    End Using
                End Using
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Returns the shared CurrentDocument's vdDocument, whose selections Mirror and Move iterate,
    ''' whatever the Document field holds.
    ''' </summary>
    Public ReadOnly Property CurrentDoc() As vdDocument
        Get
            Return CurrentDocument.myDoc
        End Get
    End Property
    Public Property DecompteDetail() As Boolean
        Get
            Return oDecompteDetail
        End Get
        Set(pvalue As Boolean)
            oDecompteDetail = pvalue
        End Set
    End Property

    ''' <summary>
    ''' Mirrors each selection whose name starts with NomSA about the axis from the origin to
    ''' (pVecX, pVecY, pVecZ); matching is by prefix, so another assembly's selection whose name
    ''' begins with this NomSA is included too.
    ''' </summary>
    Public Sub Mirror(ByVal pVecX As Double, ByVal pVecY As Double, ByVal pVecZ As Double)
        For Each Item As vdSelection In Me.CurrentDoc.Selections
            If Item.Name.StartsWith(Me.NomSA) Then
                CurrentDocument.myDoc.CommandAction.CmdMirror(Item, New gPoint(0, 0, 0), New gPoint(pVecX, pVecY, pVecZ), "no")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Moves matching selections by the vector from the origin to (pVecX, pVecY, pVecZ); PosX, PosY
    ''' and PosZ are not changed here.
    ''' </summary>
    Public Sub Move(ByVal pVecX As Double, ByVal pVecY As Double, ByVal pVecZ As Double)
        For Each Item As vdSelection In Me.CurrentDoc.Selections
            If Item.Name.StartsWith(Me.NomSA) Then
                CurrentDocument.myDoc.CommandAction.CmdMove(Item, New gPoint(0, 0, 0), New gPoint(pVecX, pVecY, pVecZ))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Request only: the drawbridge module is created at the next LongueurUtile assignment, and
    ''' quay-1 PlaceCotes also reads this flag directly.
    ''' </summary>
    Public Property PontLevis() As Boolean
        Get
            Return Me.oPontLevis
        End Get
        Set(ByVal pValue As Boolean)
            Me.oPontLevis = pValue
        End Set
    End Property
    ''' <summary>
    ''' Chooses between the eMove kit and free wheels at the next LongueurUtile assignment.
    ''' </summary>
    Public Property eMove() As Boolean
        Get
            Return Me.oEmove
        End Get
        Set(ByVal pValue As Boolean)
            Me.oEmove = pValue
        End Set
    End Property
    ''' <summary>
    ''' Honoured only when DoubleAcces is False at build time.
    ''' </summary>
    Public Property FlyingDeck() As Boolean
        Get
            Return Me.oFlyingDeck
        End Get
        Set(ByVal pValue As Boolean)
            Me.oFlyingDeck = pValue
        End Set
    End Property

    ''' <summary>
    ''' Setting this builds the layout, so DoubleAcces, FlyingDeck, PontLevis, eMove, Levage and
    ''' PosX must already hold their final values. The lists are appended to, not cleared, so each
    ''' assignment adds its parts to those already present. Values other than 4, 5, 6, 8, 10, 12 and
    ''' 13 add no section or entry stair but still add the end piece and wheels.
    ''' </summary>
    Public Property LongueurUtile() As Integer
        Get
            Return Me.vLongueurUtile
        End Get
        Set(ByVal pValue As Integer)
            Dim oPosFin As Double = 0.0
            Me.vLongueurUtile = pValue
            ' 4 to 6 give one section; 8, 10 and 12 give two equal sections with a junction at
            ' half the length; 13 is 6 + 6 + a section of 1 with a second junction at 12. Example:
            ' 10 gives SECTION1 at PosX of length 5, JONCTION1 at 5, and SECTION2 at PosX+5 of
            ' length 5.
            Select Case Me.vLongueurUtile
                Case 4
                    ' Entry stair at -1.5, the same 1.5 that LongueurTotale adds and PlaceCotes
                    ' subtracts before X=0.
                    Me.Escaliers.Add(New clEscalierSA(Me, "ENTREE", -1.5, clEscalierSA.enumTypeEscal.Entree))
                    Me.Sections.Add(New clSASectionCourante(Me, "SECTION1", Me.PosX, 4))
                Case 5
                    Me.Escaliers.Add(New clEscalierSA(Me, "ENTREE", -1.5, clEscalierSA.enumTypeEscal.Entree))
                    Me.Sections.Add(New clSASectionCourante(Me, "SECTION1", Me.PosX, 5))
                Case 6
                    Me.Escaliers.Add(New clEscalierSA(Me, "ENTREE", -1.5, clEscalierSA.enumTypeEscal.Entree))
                    Me.Sections.Add(New clSASectionCourante(Me, "SECTION1", Me.PosX, 6))
                Case 8
                    Me.Escaliers.Add(New clEscalierSA(Me, "ENTREE", -1.5, clEscalierSA.enumTypeEscal.Entree))
                    Me.Sections.Add(New clSASectionCourante(Me, "SECTION1", Me.PosX, 4))
                    Me.Jonctions.Add(New clJonctionSA(Me, "JONCTION1", 4, False))
                    Me.Jonctions.Item(Me.Jonctions.Count - 1).TourneCadreStab()
                    Me.Sections.Add(New clSASectionCourante(Me, "SECTION2", Me.PosX + 4, 4))
                Case 10
                    Me.Escaliers.Add(New clEscalierSA(Me, "ENTREE", -1.5, clEscalierSA.enumTypeEscal.Entree))
                    Me.Sections.Add(New clSASectionCourante(Me, "SECTION1", Me.PosX, 5))
                    Me.Jonctions.Add(New clJonctionSA(Me, "JONCTION1", 5, False))
                    Me.Jonctions.Item(Me.Jonctions.Count - 1).TourneCadreStab()
                    Me.Sections.Add(New clSASectionCourante(Me, "SECTION2", Me.PosX + 5, 5))
                Case 12
                    Me.Escaliers.Add(New clEscalierSA(Me, "ENTREE", -1.5, clEscalierSA.enumTypeEscal.Entree))
                    Me.Sections.Add(New clSASectionCourante(Me, "SECTION1", Me.PosX, 6))
                    Me.Jonctions.Add(New clJonctionSA(Me, "JONCTION1", 6, False))
                    Me.Jonctions.Item(Me.Jonctions.Count - 1).TourneCadreStab()
                    Me.Sections.Add(New clSASectionCourante(Me, "SECTION2", Me.PosX + 6, 6))
                Case 13
                    Me.Escaliers.Add(New clEscalierSA(Me, "ENTREE", -1.5, clEscalierSA.enumTypeEscal.Entree))
                    Me.Sections.Add(New clSASectionCourante(Me, "SECTION1", Me.PosX, 6))
                    Me.Jonctions.Add(New clJonctionSA(Me, "JONCTION1", 6, False))
                    Me.Jonctions.Item(Me.Jonctions.Count - 1).TourneCadreStab()
                    Me.Sections.Add(New clSASectionCourante(Me, "SECTION2", Me.PosX + 6, 6))
                    Me.Jonctions.Add(New clJonctionSA(Me, "JONCTION2", 12, False))
                    Me.Sections.Add(New clSASectionCourante(Me, "SECTION3", Me.PosX + 12, 1))
            End Select
            ' End piece at the useful length: an exit stair with double access, otherwise a flying
            ' deck with its own junction, otherwise a plain termination.
            oPosFin = Me.LongueurUtile
            If Me.DoubleAcces Then
                Me.Escaliers.Add(New clEscalierSA(Me, "SORTIE", oPosFin, clEscalierSA.enumTypeEscal.Sortie))
                oPosFin += 1.5
            Else
                If Me.FlyingDeck Then
                    Me.Jonctions.Add(New clJonctionSA(Me, "JONCTIONFD", oPosFin, True))
                    Me.ModFlyingDeck = New clFlyingDeck(Me, "FLYINGDECK", oPosFin)
                Else
                    Me.Terminaison = New clTerminaisonSA(Me, "TERMINAISON", oPosFin)
                End If
            End If
            ' Created only when the flag is set; a ModPontLevis from an earlier assignment is not
            ' removed when the flag is False.
            If Me.PontLevis Then Me.ModPontLevis = New clPontLevis(Me, "PONTLEVIS", False)
            ' Exactly one of ModKitEmov and Roues is left set, so Nomenclature counts either the
            ' kit or the free wheels.
            If Me.eMove Then
                Me.Roues = Nothing
                Me.ModKitEmov = New clKitEmov(Me, "HMSAKITEMOV")
            Else
                Me.ModKitEmov = Nothing
                Me.Roues = New clRoues(Me, "ROUESLIBRES", clRoues.eTypeRoue.RoueLibre)
            End If

            ' Only adds the module; a ModLevage from an earlier assignment stays if Levage is
            ' False.
            If Levage Then
                Me.ModLevage = New clLevage(Me, "LEVAGE")
            End If

        End Set
    End Property
    ''' <summary>
    ''' Useful length plus 1.5 matching the entry stair at -1.5, plus the built drawbridge (0.7 if
    ''' reception only, else 1.0), 1.5 for double access and 1.0 for a flying deck. Example: 12 with
    ''' a full drawbridge and nothing else gives 12 + 1.5 + 1.0 = 14.5.
    ''' </summary>
    Public ReadOnly Property LongueurTotale() As Double
        Get
            Dim Longueur As Double = LongueurUtile + 1.5
            If Not IsNothing(ModPontLevis) Then
                If ModPontLevis.ReceptionOnly Then
                    Longueur += 0.7
                Else
                    Longueur += 1.0
                End If
            End If
            If Me.DoubleAcces Then Longueur += 1.5
            If Not IsNothing(Me.ModFlyingDeck) Then Longueur += 1.0
            Return Longueur
        End Get
    End Property
    ''' <summary>
    ''' Recomputed on each Nomenclature call, so a value set through PoidsTotal lasts only until the
    ''' next call.
    ''' </summary>
    Private vPoidsToTal As Double = 0.0
    Public Property PoidsTotal() As Double
        Get
            Return Me.vPoidsToTal
        End Get
        Set(ByVal pvalue As Double)
            Me.vPoidsToTal = pvalue
        End Set
    End Property

    ''' <summary>
    ''' Merges the item lists of every built part by Code: the first occurrence adds a new
    ''' clItemDecompte with that code and quantity, later ones add to its Qte, so the parts' own
    ''' lists are left unchanged. Parts are visited as sections, junctions, termination, stairs,
    ''' wheels, flying deck, drawbridge, eMove kit, then lifting, which fixes the order of the
    ''' result. Example: two sections each listing code A with Qte 2 give one A with Qte 4.
    ''' </summary>
    Public Function Nomenclature() As List(Of clItemDecompte)
        Dim ListeArticles As New List(Of clItemDecompte)
        Dim Item As clItemDecompte
        For Each Section As clSASectionCourante In Me.Sections
            For Each ItemInterne As clItemDecompte In Section.Nomenclature
                Item = ListeArticles.Find(Function(Article As clItemDecompte) Article.Code = ItemInterne.Code)
                If Not IsNothing(Item) Then
                    Item.Qte += ItemInterne.Qte
                Else
                    ListeArticles.Add(New clItemDecompte(ItemInterne.Code, ItemInterne.Qte))
                End If
            Next
        Next
        If Not IsNothing(Me.Jonctions) Then
            For Each Jonction As clJonctionSA In Me.Jonctions
                For Each ItemInterne As clItemDecompte In Jonction.Nomenclature
                    Item = ListeArticles.Find(Function(Article As clItemDecompte) Article.Code = ItemInterne.Code)
                    If Not IsNothing(Item) Then
                        Item.Qte += ItemInterne.Qte
                    Else
                        ListeArticles.Add(New clItemDecompte(ItemInterne.Code, ItemInterne.Qte))
                    End If
                Next
            Next
        End If
        If Not IsNothing(Me.Terminaison) Then
            For Each ItemInterne As clItemDecompte In Me.Terminaison.Nomenclature
                Item = ListeArticles.Find(Function(Article As clItemDecompte) Article.Code = ItemInterne.Code)
                If Not IsNothing(Item) Then
                    Item.Qte += ItemInterne.Qte
                Else
                    ListeArticles.Add(New clItemDecompte(ItemInterne.Code, ItemInterne.Qte))
                End If
            Next
        End If

        If Not IsNothing(Me.Escaliers) Then
            For Each Escalier As clEscalierSA In Me.Escaliers
                For Each ItemInterne As clItemDecompte In Escalier.Nomenclature
                    Item = ListeArticles.Find(Function(Article As clItemDecompte) Article.Code = ItemInterne.Code)
                    If Not IsNothing(Item) Then
                        Item.Qte += ItemInterne.Qte
                    Else
                        ListeArticles.Add(New clItemDecompte(ItemInterne.Code, ItemInterne.Qte))
                    End If
                Next
            Next
        End If
        If Not IsNothing(Me.Roues) Then
            For Each ItemInterne As clItemDecompte In Me.Roues.Nomenclature
                Item = ListeArticles.Find(Function(Article As clItemDecompte) Article.Code = ItemInterne.Code)
                If Not IsNothing(Item) Then
                    Item.Qte += ItemInterne.Qte
                Else
                    ListeArticles.Add(New clItemDecompte(ItemInterne.Code, ItemInterne.Qte))
                End If
            Next
        End If
        If Not IsNothing(Me.ModFlyingDeck) Then
            For Each ItemInterne As clItemDecompte In Me.ModFlyingDeck.Nomenclature
                Item = ListeArticles.Find(Function(Article As clItemDecompte) Article.Code = ItemInterne.Code)
                If Not IsNothing(Item) Then
                    Item.Qte += ItemInterne.Qte
                Else
                    ListeArticles.Add(New clItemDecompte(ItemInterne.Code, ItemInterne.Qte))
                End If
            Next
        End If
        If Not IsNothing(Me.ModPontLevis) Then
            For Each ItemInterne As clItemDecompte In Me.ModPontLevis.Nomenclature
                Item = ListeArticles.Find(Function(Article As clItemDecompte) Article.Code = ItemInterne.Code)
                If Not IsNothing(Item) Then
                    Item.Qte += ItemInterne.Qte
                Else
                    ListeArticles.Add(New clItemDecompte(ItemInterne.Code, ItemInterne.Qte))
                End If
            Next
        End If
        If Not IsNothing(Me.ModKitEmov) Then
            For Each ItemInterne As clItemDecompte In Me.ModKitEmov.Nomenclature
                Item = ListeArticles.Find(Function(Article As clItemDecompte) Article.Code = ItemInterne.Code)
                If Not IsNothing(Item) Then
                    Item.Qte += ItemInterne.Qte
                Else
                    ListeArticles.Add(New clItemDecompte(ItemInterne.Code, ItemInterne.Qte))
                End If
            Next
        End If
        If Not IsNothing(Me.ModLevage) Then
            For Each ItemInterne As clItemDecompte In Me.ModLevage.Nomenclature
                Item = ListeArticles.Find(Function(Article As clItemDecompte) Article.Code = ItemInterne.Code)
                If Not IsNothing(Item) Then
                    Item.Qte += ItemInterne.Qte
                Else
                    ListeArticles.Add(New clItemDecompte(ItemInterne.Code, ItemInterne.Qte))
                End If
            Next
        End If
        ' PoidsTotal is reset, then summed over the merged items' Poids once every quantity has
        ' been merged.
        Me.vPoidsToTal = 0.0
        For Each Item In ListeArticles
            Me.vPoidsToTal += Item.Poids
        Next
        Return ListeArticles
    End Function
    ''' <summary>
    ''' Stored only; the layout built here reads PosX but not PosY or PosZ.
    ''' </summary>
    Public Property PosY() As Double
        Get
            Return Me.vPosY
        End Get
        Set(ByVal pValue As Double)
            Me.vPosY = pValue
        End Set
    End Property
    ''' <summary>
    ''' Start X of SECTION1; later sections are placed at PosX plus the lengths before them, so set
    ''' it before LongueurUtile.
    ''' </summary>
    Public Property PosX() As Double
        Get
            Return Me.vPosX
        End Get
        Set(ByVal pValue As Double)
            Me.vPosX = pValue
        End Set
    End Property
    Public Property PosZ() As Double
        Get
            Return Me.vPosZ
        End Get
        Set(ByVal pValue As Double)
            Me.vPosZ = pValue
        End Set
    End Property


End Class
