' Builds the console platform of one level along the façade. The constructor checks the level's
' console reference through the model. When that check passes, it walks each mesh of the façade
' and places a console, the inner rails and the decking. Whether or not the check passed, it then
' adds an end guard at the origin, a closing console with post at the obtained length, and an end
' guard at that length from the origin. Every block is inserted into the module's Selection, so
' the base class can clear or dispose them as one group.
Imports MultiDEC.ClModele

Public Class clConsole
    Inherits clModuleHM

    Private vNiveau As clNiveau
    Private vConsole As ClModele.sConsole

    Public Sub New(ByRef pFacade As clFacade2020, pNomModule As String, pPosX As Double, pPosY As Double, pPosZ As Double, ByRef pNiveau As clNiveau)
        MyBase.Initialize(pFacade, pNomModule, pPosX, pPosY, pPosZ)
        vNiveau = pNiveau
        vConsole = myModele.CheckConsole(pNiveau.RefConsole)

        Dim FlagPoteau As Boolean = False
        If vConsole.Valide Then
            'Placement des consoles
            For Each newMaille As clMaille In Facade.Mailles
                ' A post is added at the mesh starting at X = 0, or on every mesh when an interior
                ' safety type is set; Or evaluates both sides.
                FlagPoteau = newMaille.PosX = 0 Or facade.GetStructureFacade().myStructure.GetTypeSecuInt <> ClModele.eTypeGC.Sans
                PlaceConsole(newMaille.PosX, FlagPoteau)
                PlaceSecuInt(newMaille.PosX, newMaille.Longueur)
                PlacePlateau(newMaille.PosX, newMaille.Longueur)
            Next
        End If
        'Ajout du GC
        AjouteAbout(PosX, True, False)
        PlaceConsole(Facade.GetStructureFacade.LongueurObtenue, True)
        AjouteAbout(PosX + Facade.GetStructureFacade.LongueurObtenue, False, True)

    End Sub

    Private Sub PlaceConsole(pPosX As Double, pPoteau As Boolean)
        ' The console goes at Y = 0 on the level's Z and is rotated 90° about Z around its
        ' insertion point. The end accessory and the post sit at Y = console width, with the post
        ' raised by the console's DecZ.
        myDoc.InsereBlock(vNiveau.RefConsole, pPosX, 0, vNiveau.PosZ, 0, -1, 0, "ESSAI", Selection, Nothing)
        myDoc.RotateLastElement(pPosX, 0, vNiveau.PosZ, "Z", 90)
        If vConsole.AccBout <> "" Then myDoc.InsereBlock(vConsole.AccBout, pPosX, vConsole.Largeur, vNiveau.PosZ, 0, -1, 0, "ESSAI", Selection, Nothing)
        If pPoteau Then myDoc.InsereBlock(myModele(1, 0.7), pPosX, vConsole.Largeur, vNiveau.PosZ + vConsole.DecZ, 0, -1, 0, "ESSAI", Selection, Nothing)
    End Sub

    Private Sub PlaceSecuInt(pPosX As Double, pLongueur As Double)
        ' The base rail is always inserted, with a layer built from the level height, e.g. PosZ 4
        ' gives "CON004". The rails at +0.5 and +1 and the toe board come only with an interior
        ' safety type.
        myDoc.InsereBlock(myModele.GetRefLisse(pLongueur, False), pPosX, vConsole.Largeur, vNiveau.PosZ, 0, -1, 0, $"CON{vNiveau.PosZ.ToString("000")}", Selection, Nothing)
        If Facade.GetStructureFacade.myStructure.GetTypeSecuInt <> ClModele.eTypeGC.Sans Then
            myDoc.InsereBlock(myModele.GetRefLisse(pLongueur, False), pPosX, vConsole.Largeur, vNiveau.PosZ + 0.5, 0, -1, 0, "ESSAI", Selection, Nothing)
            myDoc.InsereBlock(myModele.GetRefLisse(pLongueur, False), pPosX, vConsole.Largeur, vNiveau.PosZ + 1, 0, -1, 0, "ESSAI", Selection, Nothing)
            myDoc.InsereBlock(myModele.GetRefPlinthe(myModele.TypePlintheint, pLongueur), pPosX, vConsole.Largeur, vNiveau.PosZ, 0, -1, 0, "ESSAI", Selection, Nothing)
        End If
    End Sub

    Private Sub PlacePlateau(pPosX As Double, pLongueur As Double)
        Dim newLargeur As Double = vConsole.Largeur
        Dim vLargeurPlateau As Double = 0
        ' Boards are laid across the console width, each one offset by the width already covered,
        ' until 0.198 or less remains. With a 0.6 console and boards coming back 0.3 wide, they go
        ' at PosY and PosY + 0.3, then 0 remains and the loop ends.
        Do While newLargeur > 0.198
            myDoc.InsereBlock(myModele.GetRefPlateau(pLongueur, newLargeur, vLargeurPlateau), pPosX, PosY + vConsole.largeur - newLargeur, vNiveau.PosZ, 0, -1, 0, "ESSAI", Selection, Nothing)
            newLargeur -= vLargeurPlateau
        Loop
    End Sub

    Public Sub AjouteAbout(pPosX As Double, pAboutGauche As Boolean, pAboutDroit As Boolean)
        Dim pMirrorY As String = "no"
        ' Mirroring is requested only when both ends are flagged; the constructor's two calls set
        ' one flag each, so they pass "no".
        If pAboutGauche And pAboutDroit Then pMirrorY = "yes"

        Dim vTypeGC As ClModele.eTypeGC
        Dim vTypePlinthe As ClModele.eTypePlinthe
        ' Consoles narrower than 0.7 always get plain rails and no toe board, whatever the model's
        ' end settings; heights below are relative to the module's PosZ, not the level's.
        If vConsole.Largeur < 0.7 Then
            vTypeGC = ClModele.eTypeGC.Lisses
            vTypePlinthe = ClModele.eTypePlinthe.SANS
        Else
            vTypeGC = myModele.TypeABOUT
            vTypePlinthe = myModele.TypePlintheAbout
        End If

        Select Case vTypeGC
            Case ClModele.eTypeGC.Lisses, ClModele.eTypeGC.MDS1
                ' The Double loop runs twice, at +0.5 and +1.
                For ipas As Double = 0.5 To 1 Step 0.5
                    If vConsole.Largeur > 0 Then
                        myDoc.InsereBlock(myModele.GetRefLisse(vConsole.Largeur, False), pPosX, PosY, PosZ + ipas, 0, -1, 0, "LAC" & vNiveau.IndexNiveau.ToString("000"), Selection, Nothing)
                        myDoc.RotateLastElement(pPosX, PosY, PosZ + ipas, "Z", 90)
                    End If
                Next
            Case ClModele.eTypeGC.MDS2
                myDoc.InsereBlock(myModele.GetRefGC(myModele.TypeABOUT, vConsole.Largeur), pPosX, PosY, PosZ, 0, -1, 0, "GCE" & vNiveau.IndexNiveau.ToString("000"), Selection, Nothing)
                myDoc.RotateLastElement(pPosX, PosY, PosZ, "Z", 90)
                ' At the right end the MDS2 guard is mirrored on Y about the point at half the
                ' console width.
                If pAboutDroit Then myDoc.MirrorLastElement(pPosX, PosY + vConsole.Largeur / 2, PosZ, "Y", pMirrorY, Selection)
            Case ClModele.eTypeGC.About
                myDoc.InsereBlock(myModele.GetRefGCA(myModele.TypeABOUT, vConsole.Largeur), pPosX, PosY, PosZ + 1, 0, -1, 0, "GCE" & vNiveau.IndexNiveau.ToString("000"), Selection, Nothing)
                myDoc.RotateLastElement(pPosX, PosY, PosZ + 1, "Z", 90)
        End Select

        'Placement plinthe
        If vTypePlinthe <> ClModele.eTypePlinthe.SANS Then
            myDoc.InsereBlock(myModele.GetRefPlinthe(vTypePlinthe, vConsole.Largeur), pPosX, PosY, PosZ, 0, -1, 0, "PLIA" & vNiveau.IndexNiveau.ToString("000"), Selection, Nothing)
            myDoc.RotateLastElement(pPosX, PosY, PosZ, "Z", 90)
        End If
    End Sub

    Public Overrides Function Nomenclature() As List(Of clItemDecompte)
        Throw New NotImplementedException()
    End Function
End Class
