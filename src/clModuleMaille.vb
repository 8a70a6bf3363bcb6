' Draws one scaffold bay on one level into the shared drawing: lisses, guardrails, plinths,
' abouts, pare-gravois pieces, planks, diagonals and a dimension line. All the work happens in the
' constructor. It takes X from the bay and Z from the level, computes a setback (retrait) once,
' and then calls the Ajoute* routines in a fixed order. The retrait shortens the inner lisses of
' the last bay on a non-straight structure. It also decides whether short lisses are added where a
' neighbouring facade has a lower floor. Each inserted element is tagged with a prefix, then the
' bay index and the level index, both padded to three digits.
Imports VectorDraw.Geometry
Imports VectorDraw.Serialize
Imports VectorDraw.Render
Imports System.ComponentModel

''' <summary>
''' Relies on the base class for myDoc, myModele, Selection, InsertElement and the PosX/PosY/PosZ
''' position. Those must be ready from Initialize before any insertion runs.
''' </summary>
Friend Class clModuleMaille
    Inherits clModuleHM

#Region "Variables"

    ''' <summary>
    ''' Set only by the constructor. The bay gives X, length, index, type and diagonal flags; the
    ''' level gives Z, index, type, height and console reference.
    ''' </summary>
    Private vMaille As clMaille
    Private vNiveau As clNiveau

    ' --- Abouts de la maille
    Private vAboutGauche As Boolean = False
    ''' <summary>
    ''' Both end flags are set by the constructor and overwritten by every AjouteAbout call.
    ''' </summary>
    Private vAboutDroit As Boolean = False

#End Region
    ''' <summary>
    ''' Each call builds the whole bay at once, in this order: pare-gravois, retrait, then
    ''' guardrails or foot lisses, then planks, diagonals and the dimension. The width, floor height
    ''' and option checkboxes are read from the facade's structure.
    ''' </summary>
    Public Sub New(ByRef pFacade As clFacade2020,
                   pNomModule As String,
                   pPosY As Double,
                   pMaille As clMaille,
                   pNiveau As clNiveau,
                   pAboutGauche As Boolean,
                   pAboutDroit As Boolean)

        ' Initialize runs first so that MyBase.PosX and PosZ are valid for every test and
        ' insertion below.
        MyBase.Initialize(pFacade, pNomModule, pMaille.PosX, pPosY, pNiveau.PosZ)

        Me.vMaille = pMaille
        Me.vNiveau = pNiveau

        Me.vAboutGauche = pAboutGauche
        Me.vAboutDroit = pAboutDroit

        ' --- Pare-Gravois
        If Niveau.PareGravois Then
            ' Only the first bay of the facade (PosX = 0) lays the continuous sheet run; every bay
            ' still gets its own tilted lisses further down.
            If MyBase.PosX = 0 Then
                If Me.Facade.Nom = "S2" Then
                    ' On facade "S2" the corner block sits at X = -S1.Largeur and is turned 90°
                    ' about Z. The sheet run below starts there and is lengthened by the same
                    ' width, so the corner is covered too.
                    MyBase.myDoc.InsereBlock("HMPARGRA", -Me.Facade.GetStructureFacade.myStructure.S1.Largeur, Me.PosY - Me.Facade.GetStructureFacade.Largeur, Niveau.PosZ, 0, 1, 0, "PGC", MyBase.Selection, Nothing)
                    MyBase.myDoc.RotateLastElement(-Me.Facade.GetStructureFacade.myStructure.S1.Largeur, Me.PosY - Me.Facade.GetStructureFacade.Largeur, Niveau.PosZ, "Z", 90)

                    PlacePareGravoisToles(-Me.Facade.GetStructureFacade.myStructure.S1.Largeur, Me.PosY - Me.Facade.GetStructureFacade.Largeur, Niveau.PosZ, Me.Facade.GetStructureFacade.LongueurObtenue + Me.Facade.GetStructureFacade.myStructure.S1.Largeur)
                    Me.AjouteLissesPargra(-Me.Facade.GetStructureFacade.myStructure.S1.Largeur, Me.Facade.GetStructureFacade.myStructure.S1.Largeur)
                ElseIf Me.Facade.Nom = "S1" Then
                    ' On facade "S1" the sheet run starts at X = 0 and spans only LongueurObtenue.
                    PlacePareGravoisToles(0, Me.PosY - Me.Facade.GetStructureFacade.Largeur, Niveau.PosZ, Me.Facade.GetStructureFacade.LongueurObtenue)
                End If
            End If
            ' Runs for every bay whenever the level has pare-gravois, and covers just this bay's
            ' length from its own X.
            AjouteLissesPargra(MyBase.PosX, Me.vMaille.Longueur)
        End If

        ' For example, on facade "S1" of a non-Droite structure whose S2 width is 1, the last bay
        ' (length 2.5) gets retrait = 1. Its inner lisses are then drawn 1.5 long.
        Dim retrait As Integer = 0
        ' The retrait can only be non-zero for the last bay of a non-Droite structure whose length
        ' is over 1.
        If Me.Facade.GetStructureFacade.myStructure.ConfigStructure <> ClModele.eConfigStructure.Droite And Me.vMaille.Index = Me.Facade.Mailles.Count - 1 And Me.Maille.Longueur > 1 Then
            If Me.Facade.Nom = "S1" And Me.Facade.GetStructureFacade.myStructure.S2.Largeur = 1 Then
                retrait = 1
            End If
            ' For an En_U structure, facade "S2" is set back the same way when S3 has width 1.
            If Me.Facade.GetStructureFacade.myStructure.ConfigStructure = ClModele.eConfigStructure.En_U AndAlso (Me.Facade.Nom = "S2" And Me.Facade.GetStructureFacade.myStructure.S3.Largeur = 1) Then
                retrait = 1
            End If
        End If

        ' Levels above 0 get exterior and interior guardrails plus abouts. The ground level gets
        ' only foot lisses.
        If MyBase.PosZ > 0 Then
            'Secus sur les échafaudages
            Me.AjouteSecuExt()
            ' The retrait passed here both shortens the inner lisses and can trigger the short
            ' setback lisses in AjouteSecuInt.
            Me.AjouteSecuInt(retrait)
            ' Explicit end flags take priority. Without them, an access bay on a level whose type
            ' is not Complet gets end pieces on both sides.
            If pAboutGauche Or pAboutDroit Then
                Me.AjouteAbout(pAboutGauche, pAboutDroit)
            ElseIf Maille.TypeMaille = clMaille.eTypeMaille.Accès And Niveau.TypeNiveau <> clNiveau.eTypeNiveau.Complet Then
                AjouteAbout(True, True)
            End If
        Else
            'Lisse en pied sur l'échaffaudage
            Me.AjouteLissesPied(retrait)
        End If

        ' --- Plateaux
        Me.AjoutePlateaux()

        ' --- Diagos
        Me.AjouteDiagos()

        ' The dimension is drawn only on the ground level and only when the facade's dimension
        ' checkbox is ticked.
        If Me.Niveau.PosZ = 0 And Me.Facade.GetStructureFacade.chkAfficheCotes.Checked Then Me.AjouteCotes()

    End Sub
    ''' <summary>
    ''' Adds three lisses along the outside of the pare-gravois, at heights 0.27, 1.2 and 2.15 above
    ''' the level. Each is 0.1 beyond the outer face and tilted 35° about X.
    ''' </summary>
    Private Sub AjouteLissesPargra(pPosX As Double, pLongueur As Double)

        ' The same reference, chosen from pLongueur, is used for all three lisses.
        Dim RefLisse As String = myModele.GetRefLisse(pLongueur, False)


        ' Each lisse is inserted at the far end of the run (pPosX + pLongueur), and
        ' RotateLastElement then tilts that newly inserted lisse.
        myDoc.InsereBlock(RefLisse, pPosX + pLongueur, Me.PosY - Me.Facade.GetStructureFacade.Largeur - 0.1, Me.PosZ + 0.27, 0, 1, 0, "PGL1", Selection, Nothing)
        myDoc.RotateLastElement(pPosX, Me.PosY - Me.Facade.GetStructureFacade.Largeur, Me.PosZ, "X", 35)

        myDoc.InsereBlock(RefLisse, pPosX + pLongueur, Me.PosY - Me.Facade.GetStructureFacade.Largeur - 0.1, Me.PosZ + 1.2, 0, 1, 0, "PGL2", Selection, Nothing)
        myDoc.RotateLastElement(pPosX + pLongueur, Me.PosY - Me.Facade.GetStructureFacade.Largeur, Me.PosZ, "X", 35)

        myDoc.InsereBlock(RefLisse, pPosX + pLongueur, Me.PosY - Me.Facade.GetStructureFacade.Largeur - 0.1, Me.PosZ + 2.15, 0, 1, 0, "PGL3", Selection, Nothing)
        myDoc.RotateLastElement(pPosX + pLongueur, Me.PosY - Me.Facade.GetStructureFacade.Largeur, Me.PosZ, "X", 35)

    End Sub
    ''' <summary>
    ''' Lays hooks and sheets every 0.8 from pPosXDebut to pPosXDebut + pLongueur. For example,
    ''' start 0 and length 2.0 give steps at 0, 0.8 and 1.6. The sheets land at 0.8, 1.6 and 2.0,
    ''' the last one clamped to the run's end.
    ''' </summary>
    Public Sub PlacePareGravoisToles(pPosXDebut As Double, pPosY As Double, pPosZ As Double, pLongueur As Double)
        Dim ecartCrochet As Double = 0.8
        Dim ecartToles As Double = 0.8
        Dim i As Double
        ' The counter is a Double, so the loop includes the end point only when repeated 0.8 steps
        ' reach it exactly.
        For i = pPosXDebut To pPosXDebut + pLongueur Step ecartToles

            ' Three hooks go in at each step: two at +0.3 and one at +0.075 above pPosZ.
            myDoc.InsereBlock("HMCROCHE", i, pPosY, pPosZ + 0.3, 0, 1, 0, "PGCRO1", Selection, Nothing)
            myDoc.InsereBlock("HMCROCHE", i, pPosY, pPosZ + 0.3, 0, 1, 0, "PGCRO2", Selection, Nothing)
            myDoc.InsereBlock("HMCROCHE", i, pPosY, pPosZ + 0.075, 0, 1, 0, "PGCRO3", Selection, Nothing)

            ' Only the final step can pass this test, so the last sheet is pinned to the run's end
            ' instead of overshooting it.
            If i > pPosXDebut + pLongueur - ecartToles Then
                myDoc.InsereBlock("HMTOG200", pPosXDebut + pLongueur, pPosY - 0.1, pPosZ + 0.1, 0, 1, 0, "PG", Selection, Nothing)
            Else
                myDoc.InsereBlock("HMTOG200", i + ecartCrochet, pPosY - 0.1, pPosZ + 0.1, 0, 1, 0, "PG", Selection, Nothing)
            End If

            ' Each sheet is tilted -55° about X, pivoting at the current step, 0.1 outside the
            ' face.
            myDoc.RotateLastElement(i, pPosY - 0.1, pPosZ + 0.1, "X", -55)

        Next

    End Sub
    Public Sub AjouteAbout(pAboutGauche As Boolean, pAboutDroit As Boolean)

        ' -----------------------------------------------------------------------------------
        ' Sub-routine qui ajoute les abouts sur la maille donnée
        ' The sub-routine adds the abouts on the given mesh
        ' -----------------------------------------------------------------------------------

        Me.vAboutGauche = pAboutGauche
        ' The stored flags record only the last request; drawing below uses the parameters
        ' directly.
        Me.vAboutDroit = pAboutDroit

        ' Set to "yes" only when both ends are requested. It is then passed to every
        ' MirrorLastElement call below.
        Dim miroir As String = "no"
        If pAboutGauche And pAboutDroit Then miroir = "yes"

        ' The first bay on a level strictly between 0 and 2 gets the HMECH…LIS piece and a plinth
        ' gate instead of a model-typed guardrail.
        If MyBase.PosZ > 0 And MyBase.PosZ < 2 And MyBase.PosX = 0 Then
            ' ----------------------------------------------------------------------------------------------------
            ' ----------------------------- ABOUT ET PORTILLON DE PLINTHE ----------------------------------------
            ' ----------------------------------------------------------------------------------------------------

            Dim RefLisse As String = String.Format("HMECH{0}LIS", (MyBase.PosZ * 100).ToString("000"))

            ' Both references are built from a number scaled by 100 and padded to three digits.
            ' For example, PosZ 1 gives HMECH100LIS, and width 0.73 gives HMPORTILLONPLIN073.
            Dim RefPortillonPlin As String = String.Format("HMPORTILLONPLIN{0}", (Me.Facade.GetStructureFacade.Largeur * 100).ToString("000"))

            ' The about piece is placed at half the facade width and then turned 180° about Z
            ' around the bay's corner point.
            MyBase.myDoc.InsereBlock(RefLisse, MyBase.PosX, MyBase.PosY + Me.Facade.GetStructureFacade.Largeur / 2,
                                     MyBase.PosZ, 0, -1, 0, "ECA" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"), MyBase.Selection, Nothing)
            MyBase.myDoc.RotateLastElement(MyBase.PosX, MyBase.PosY, MyBase.PosZ, "Z", 180)

            ' The plinth gate sits one unit above the level, at the bay's own corner.
            MyBase.myDoc.InsereBlock(RefPortillonPlin, MyBase.PosX, MyBase.PosY, MyBase.PosZ + 1, 0, -1, 0,
                                     "ECA" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"), MyBase.Selection, Nothing)
        Else

            ' ----------------------------------------------------------------------------------------------------
            ' --------------------------  Abouts et garde-corps  -------------------------------------------------
            ' ----------------------------------------------------------------------------------------------------

            Select Case Me.myModele.TypeABOUT
                ' Two about lisses are drawn across the facade width, at +0.5 and +1, each turned
                ' 90° about Z to run across the width.
                Case ClModele.eTypeGC.Lisses
                    MyBase.myDoc.InsereBlock(Me.myModele.GetRefLisse(Me.Facade.GetStructureFacade.Largeur, False), MyBase.PosX, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ + 0.5, 0, -1, 0,
                                             "LA1" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"), MyBase.Selection, Nothing)
                    MyBase.myDoc.RotateLastElement(MyBase.PosX, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ + 0.5, "Z", 90)

                    ' The piece is first drawn at the left end. A right-end request mirrors it
                    ' about the bay's mid-length (PosX + Longueur / 2).
                    If pAboutDroit Then MyBase.myDoc.MirrorLastElement(MyBase.PosX + Me.Maille.Longueur / 2, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ, "Y", miroir, MyBase.Selection)


                    MyBase.myDoc.InsereBlock(Me.myModele.GetRefLisse(Me.Facade.GetStructureFacade.Largeur, False), MyBase.PosX, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ + 1, 0, -1, 0,
                                         "LA1" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"), MyBase.Selection, Nothing)
                    MyBase.myDoc.RotateLastElement(MyBase.PosX, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ, "Z", 90)
                    If pAboutDroit Then MyBase.myDoc.MirrorLastElement(MyBase.PosX + Me.Maille.Longueur / 2, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ + 1, "Y", miroir, MyBase.Selection)


                ' MDS1 and MDS2 use a single guardrail frame sized from the facade width, drawn at
                ' the level's own height.
                Case ClModele.eTypeGC.MDS1, ClModele.eTypeGC.MDS2
                    MyBase.myDoc.InsereBlock(Me.myModele.GetRefGC(Me.myModele.TypeABOUT, Me.Facade.GetStructureFacade.Largeur), MyBase.PosX, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ, 0, -1, 0,
                                             "GCE" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"), MyBase.Selection, Nothing)
                    MyBase.myDoc.RotateLastElement(MyBase.PosX, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ, "Z", 90)
                    If pAboutDroit Then MyBase.myDoc.MirrorLastElement(MyBase.PosX + Me.Maille.Longueur / 2, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ, "Y", miroir, MyBase.Selection)

                ' The About type takes its reference from GetRefGCA and sits one unit above the
                ' level.
                Case ClModele.eTypeGC.About
                    MyBase.myDoc.InsereBlock(Me.myModele.GetRefGCA(Me.myModele.TypeABOUT, Me.Facade.GetStructureFacade.Largeur), MyBase.PosX, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ + 1, 0, -1, 0,
                                             "GCE" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"), MyBase.Selection, Nothing)
                    MyBase.myDoc.RotateLastElement(MyBase.PosX, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ + 1, "Z", 90)

                    If pAboutDroit Then MyBase.myDoc.MirrorLastElement(MyBase.PosX + Me.Maille.Longueur / 2, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ + 1, "Y", miroir, MyBase.Selection)

            End Select

            ' ----------------------------------------------------------------------------------------------
            ' ----------------------------------------  PLINTHE ABOUT  -------------------------------------
            ' ----------------------------------------------------------------------------------------------

            If Me.myModele.TypePlintheAbout <> ClModele.eTypePlinthe.SANS Then
                ' The about plinth is drawn only when TypePlintheAbout is not SANS; it is turned
                ' and mirrored like the guardrail above it.
                MyBase.myDoc.InsereBlock(Me.myModele.GetRefPlinthe(Me.myModele.TypePlintheAbout, Me.Facade.GetStructureFacade.Largeur), MyBase.PosX, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ, 0, -1, 0,
                                         "PLIA" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"), MyBase.Selection, Nothing)
                MyBase.myDoc.RotateLastElement(MyBase.PosX, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ, "Z", 90)
                If pAboutDroit Then MyBase.myDoc.MirrorLastElement(MyBase.PosX + Me.Maille.Longueur / 2, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ, "Y", miroir, MyBase.Selection)
            End If
        End If

        ' With the couvreur option, the level at floor height gets one more about lisse at +1.5.
        If Me.Facade.GetStructureFacade.chkCouvreur.Checked And MyBase.PosZ = Me.Facade.GetStructureFacade.HauteurPlancher Then
            MyBase.myDoc.InsereBlock(Me.myModele.GetRefLisse(Me.Facade.GetStructureFacade.Largeur, False), MyBase.PosX, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur,
                                     MyBase.PosZ + 1.5, 0, -1, 0,
                                     "LAC" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"), MyBase.Selection, Nothing)
            MyBase.myDoc.RotateLastElement(MyBase.PosX, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ + 0.5, "Z", 90)
            If pAboutDroit Then MyBase.myDoc.MirrorLastElement(MyBase.PosX + Maille.Longueur / 2,
                                                                    MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ, "Y", miroir, MyBase.Selection)
        End If

    End Sub
    ''' <summary>
    ''' Draws the outer-face protection along the bay at PosY - Largeur. The pieces depend on the
    ''' model's exterior guardrail type, and other types add nothing in the Select.
    ''' </summary>
    Private Sub AjouteSecuExt()

        Select Case Me.myModele.TypeGCEXT
            Case ClModele.eTypeGC.Lisses

                ' Lisses type: three full-length lisses at 0, +0.5 and +1.
                Me.InsertElement(Me.myModele.GetRefLisse(Me.vMaille.Longueur, False), MyBase.PosX, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ, 0, -1, 0, "LE1" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"))
                Me.InsertElement(Me.myModele.GetRefLisse(Me.vMaille.Longueur, False), MyBase.PosX, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ + 0.5, 0, -1, 0, "LE2" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"))
                Me.InsertElement(Me.myModele.GetRefLisse(Me.vMaille.Longueur, False), MyBase.PosX, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ + 1, 0, -1, 0, "LE3" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"))

                ' An access bay below floor height gets an extra safety lisse at +1.5, sized by
                ' GetRefLisseSecu for the exterior type.
                If Me.vMaille.TypeMaille = clMaille.eTypeMaille.Accès And Me.Niveau.PosZ < Me.Facade.GetStructureFacade.HauteurPlancher Then
                    Me.InsertElement(Me.myModele.GetRefLisseSecu(Me.vMaille.Longueur, Me.myModele.TypeGCEXT), MyBase.PosX, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ + 1.5, 0, -1, 0, "LI4" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"))
                End If
            Case ClModele.eTypeGC.MDS1, ClModele.eTypeGC.MDS2

                ' The MDS frame is inserted at the bay's far end (PosX + Longueur) and faces +Y,
                ' unlike the lisses.
                Me.InsertElement(Me.myModele.GetRefGC(Me.myModele.TypeGCEXT, Me.vMaille.Longueur), MyBase.PosX + Me.Maille.Longueur, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ, 0, 1, 0,
                                     "GCE" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"))

                If Me.vMaille.TypeMaille = clMaille.eTypeMaille.Accès And Me.Niveau.PosZ < Me.Facade.GetStructureFacade.HauteurPlancher Then
                    Me.InsertElement(Me.myModele.GetRefLisseSecu(Me.vMaille.Longueur, Me.myModele.TypeGCEXT), MyBase.PosX, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ + 1.5, 0, -1, 0, "LI4" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"))
                End If

        End Select

        'Plinthe EXT 

        If Not (Me.Maille.Longueur < 1.5 And MyBase.myModele.TypeGCEXT = ClModele.eTypeGC.MDS2) And Not (Me.Maille.TypeMaille = clMaille.eTypeMaille.Travail And Me.Niveau.TypeNiveau <> clNiveau.eTypeNiveau.Complet) Then
            ' The outer plinth is skipped in two cases: a bay shorter than 1.5 with MDS2 exterior
            ' guardrails, or a Travail bay on a level whose type is not Complet.
            Me.InsertElement(Me.myModele.GetRefPlinthe(Me.myModele.TypePlintheExt, Me.vMaille.Longueur), MyBase.PosX, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ, 0, -1, 0, "LE1" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"))
        End If

        ' With the couvreur option, the level at floor height gets a full-length outer lisse at
        ' +1.5.
        If Me.Facade.GetStructureFacade.chkCouvreur.Checked And MyBase.PosZ = Me.Facade.GetStructureFacade.HauteurPlancher Then
            Me.InsertElement(Me.myModele.GetRefLisse(Me.vMaille.Longueur, False), MyBase.PosX, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ + 1.5, 0, -1, 0, "LEC" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"))
        End If

    End Sub
    ''' <summary>
    ''' Draws the inner-face protection along PosY. The inner lisses and guardrails are shortened by
    ''' retrait and stop that far before the bay's end.
    ''' </summary>
    Private Sub AjouteSecuInt(retrait As Double)

        '1. ajout du gc frontal:
        ' Cas du coffre en U de la structure : 

        Dim gardecorpsFrontal As Boolean = True
        ' Becomes True only when the neighbouring facade's floor is lower than this one and this
        ' level is above that floor. The gap at the bay's end then still needs its own short
        ' lisses.
        Dim retraitDroitEnU As Boolean = False
        ' With retrait 0, the last bay of a non-Droite structure on any facade except "S3" gets no
        ' front inner guardrail. Its end meets the next facade.
        If Me.Facade.GetStructureFacade.myStructure.ConfigStructure <> ClModele.eConfigStructure.Droite AndAlso (Me.Maille.Index = Me.Facade.Mailles.Count - 1 And retrait = 0) AndAlso Me.Facade.Nom <> "S3" Then
            gardecorpsFrontal = False
        End If


        If Me.Facade.GetStructureFacade.myStructure.ConfigStructure <> ClModele.eConfigStructure.Droite And retrait > 0 Then
            ' For "S1" the neighbour checked is S2. Below, for "S2" in an En_U structure, it is
            ' S3.
            If Me.Facade.Nom = "S1" And Me.Facade.GetStructureFacade.myStructure.S2.HauteurPlancher < Me.Facade.GetStructureFacade.HauteurPlancher _
                And Me.PosZ > Me.Facade.GetStructureFacade.myStructure.S2.HauteurPlancher Then
                retraitDroitEnU = True
            ElseIf Me.Facade.Nom = "S2" And Me.Facade.GetStructureFacade.myStructure.ConfigStructure = ClModele.eConfigStructure.En_U _
                AndAlso (Me.Facade.GetStructureFacade.myStructure.S3.HauteurPlancher < Me.Facade.GetStructureFacade.HauteurPlancher _
                And Me.PosZ > Me.Facade.GetStructureFacade.myStructure.S3.HauteurPlancher) Then
                retraitDroitEnU = True
            End If
        End If
        ' The short setback pieces are added only when the level's RefConsole is empty. For
        ' example, a bay at X 5 of length 2.5 with retrait 1 gets lisses starting at X 6.5, 1
        ' long.
        If retraitDroitEnU = True And Me.Niveau.RefConsole = "" Then
            ' This choice follows the exterior guardrail type, not the interior one.
            Select Case Me.myModele.TypeGCEXT
                Case ClModele.eTypeGC.Sans, ClModele.eTypeGC.Lisses

                    Me.InsertElement(Me.myModele.GetRefLisse(retrait, False), MyBase.PosX + Me.Maille.Longueur - retrait, MyBase.PosY, MyBase.PosZ + 0.5, 0, -1, 0, "LI2" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"))
                    Me.InsertElement(Me.myModele.GetRefLisse(retrait, False), MyBase.PosX + Me.Maille.Longueur - retrait, MyBase.PosY, MyBase.PosZ + 1, 0, -1, 0, "LI3" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"))
                Case ClModele.eTypeGC.MDS1, ClModele.eTypeGC.MDS2


                    Me.InsertElement(Me.myModele.GetRefGC(Me.myModele.TypeGCEXT, retrait), MyBase.PosX + Me.Maille.Longueur - retrait, MyBase.PosY, MyBase.PosZ, 0, -1, 0, "GCI" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"))
            End Select
        End If

        ' lisse en pied
        If Me.myModele.TypeGCInt = ClModele.eTypeGC.Lisses Or Me.myModele.TypeGCInt = ClModele.eTypeGC.Sans Then
            ' The inner foot lisse is drawn for Lisses or Sans interior types, whether or not the
            ' front guardrail is drawn.
            Me.InsertElement(Me.myModele.GetRefLisse(Me.vMaille.Longueur - retrait, False), MyBase.PosX, MyBase.PosY, MyBase.PosZ, 0, -1, 0, "LI1" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"))
        End If

        ' The front inner guardrail, its plinth and its couvreur lisse all depend on
        ' gardecorpsFrontal and on the level having no console reference.
        If gardecorpsFrontal And Me.Niveau.RefConsole = "" Then
            Select Case Me.myModele.TypeGCInt
                Case ClModele.eTypeGC.Lisses
                    Me.InsertElement(Me.myModele.GetRefLisse(Me.vMaille.Longueur - retrait, False), MyBase.PosX, MyBase.PosY, MyBase.PosZ + 0.5, 0, -1, 0, "LI2" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"))
                    Me.InsertElement(Me.myModele.GetRefLisse(Me.vMaille.Longueur - retrait, False), MyBase.PosX, MyBase.PosY, MyBase.PosZ + 1, 0, -1, 0, "LI3" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"))

                    ' An access bay below floor height gets a safety lisse at +1.5, shortened by
                    ' retrait like the rest.
                    If Me.vMaille.TypeMaille = clMaille.eTypeMaille.Accès And Me.Niveau.PosZ < Me.Facade.GetStructureFacade.HauteurPlancher Then
                        Me.InsertElement(Me.myModele.GetRefLisseSecu(Me.vMaille.Longueur - retrait, Me.myModele.TypeGCInt), MyBase.PosX, MyBase.PosY, MyBase.PosZ + 1.5, 0, -1, 0, "LI4" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"))
                    End If
                Case ClModele.eTypeGC.MDS1, ClModele.eTypeGC.MDS2
                    Me.InsertElement(Me.myModele.GetRefGC(Me.myModele.TypeGCInt, Me.vMaille.Longueur - retrait), MyBase.PosX, MyBase.PosY, MyBase.PosZ, 0, -1, 0, "GCI" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"))

                    If Me.vMaille.TypeMaille = clMaille.eTypeMaille.Accès And Me.Niveau.PosZ < Me.Facade.GetStructureFacade.HauteurPlancher Then
                        Me.InsertElement(Me.myModele.GetRefLisseSecu(Me.vMaille.Longueur - retrait, Me.myModele.TypeGCInt), MyBase.PosX, MyBase.PosY, MyBase.PosZ + 1.5, 0, -1, 0, "LI4" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"))
                    End If

            End Select

            'Plinthe Interieure
            If Not (Me.Maille.Longueur < 1.5 And MyBase.myModele.TypeGCEXT = ClModele.eTypeGC.MDS2) And MyBase.myModele.TypeGCInt <> ClModele.eTypeGC.Sans Then
                ' Skipped for a bay shorter than 1.5 with MDS2 exterior guardrails, and when the
                ' interior type is Sans.
                Me.InsertElement(Me.myModele.GetRefPlinthe(Me.myModele.TypePlintheExt, Me.vMaille.Longueur - retrait), MyBase.PosX, MyBase.PosY, MyBase.PosZ, 0, -1, 0, "LE1" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"))
            End If

            ' This couvreur lisse uses the full bay length, not the length less retrait.
            If MyBase.myModele.TypeGCInt <> ClModele.eTypeGC.Sans And Me.Facade.GetStructureFacade.chkCouvreur.Checked And MyBase.PosZ = Me.Facade.GetStructureFacade.HauteurPlancher Then
                Me.InsertElement(Me.myModele.GetRefLisse(Me.vMaille.Longueur, False), MyBase.PosX, MyBase.PosY, MyBase.PosZ + 1.5, 0, -1, 0, "LIC" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"))
            End If
        End If

    End Sub
    ''' <summary>
    ''' Fills the bay width with planks from the outer face inward. Largeur counts the width still
    ''' uncovered.
    ''' </summary>
    Private Sub AjoutePlateaux()

        Dim Largeur As Double = Me.Facade.GetStructureFacade.Largeur
        ' VB evaluates And before Or, so any one of three groups qualifies. They are: a Travail
        ' bay on a Complet level; an access bay on ground level at least 2 high; or a Complet
        ' level below 2 that is at least 2 high.
        Dim LargeurPlateau As Double = 0
        ' plateaux ---------------------------------------------------------------------------------------
        If Me.Maille.TypeMaille = clMaille.eTypeMaille.Travail And Me.Niveau.TypeNiveau = clNiveau.eTypeNiveau.Complet _
        Or Maille.TypeMaille = clMaille.eTypeMaille.Accès And Me.Niveau.PosZ = 0 And vNiveau.Hauteur >= 2 _
        Or Niveau.TypeNiveau = clNiveau.eTypeNiveau.Complet And Me.Niveau.PosZ < 2 And vNiveau.Hauteur >= 2 Then

            ' LargeurPlateau starts at 0 and is read after the call, so the width comes back from
            ' GetRefPlateau. Each plank is laid from the outer face inward, and Largeur shrinks by
            ' that width.
            Me.InsertElement(myModele.GetRefPlateau(Me.Maille.Longueur, Largeur, LargeurPlateau), MyBase.PosX, MyBase.PosY - Largeur, MyBase.PosZ, 0, -1, 0, "PL1" + Format(Me.vMaille.Index, "000") + Format(Me.vNiveau.IndexNiveau, "000"))
            Largeur -= LargeurPlateau

            ' A first plank wider than 0.31 is then moved by its width plus 0.05, for example 0.37
            ' for a 0.32 plank.
            If LargeurPlateau > 0.31 Then
                myDoc.MoveLastElement(0, 0, 0, 0, LargeurPlateau + 0.05, 0)
            End If

            ' This loop ends only if GetRefPlateau hands back a positive plank width through
            ' LargeurPlateau. Filling stops once 0.198 or less is left. For example, a 0.73
            ' width with 0.32 planks leaves 0.41, then 0.09, and no further plank is placed.
            Do Until Largeur <= 0.198
                Me.InsertElement(myModele.GetRefPlateau(Me.Maille.Longueur, Largeur, LargeurPlateau), MyBase.PosX, MyBase.PosY - Largeur, MyBase.PosZ, 0, -1, 0, "PL1" + Format(Me.vMaille.Index, "000") + Format(Me.vNiveau.IndexNiveau, "000"))
                Largeur -= LargeurPlateau
            Loop

        ElseIf Me.Maille.TypeMaille = clMaille.eTypeMaille.Accès And MyBase.PosZ >= 2 Then

            ' Access bays at 2 or above start with an access plank. Its width also comes back
            ' through LargeurPlateau and is subtracted from the width left.
            MyBase.InsertElement(Me.myModele.GetRefPlateauAcces(Me.Maille.Longueur, Largeur, LargeurPlateau), MyBase.PosX, MyBase.PosY - Largeur, MyBase.PosZ, 0, -1, 0, "PA1" + Format(Me.vMaille.Index, "000") + Format(Me.vNiveau.IndexNiveau, "000"))

            ' On odd level indices the access plank is mirrored about the bay's mid-length, so it
            ' alternates side from one level to the next.
            If Me.Niveau.IndexNiveau Mod 2 <> 0 Then
                MyBase.myDoc.MirrorLastElement(MyBase.PosX + Me.Maille.Longueur / 2, MyBase.PosY, MyBase.PosZ, "Y", "no", MyBase.Selection)
            End If

            MyBase.myDoc.MoveLastElement(0, 0, 0, 0, LargeurPlateau + 0.05, 0)
            Largeur -= LargeurPlateau

            ' A bay 2 or shorter whose access plank is at least 0.6 wide also gets the
            ' HMPLALECHELLE piece, mirrored on odd levels the same way.
            If Me.Maille.Longueur <= 2 And LargeurPlateau >= 0.6 Then
                MyBase.InsertElement("HMPLALECHELLE", MyBase.PosX, MyBase.PosY - Largeur, MyBase.PosZ, 0, -1, 0, "PA1" + Format(Me.vMaille.Index, "000") + Format(Me.vNiveau.IndexNiveau, "000"))
                If Me.Niveau.IndexNiveau Mod 2 <> 0 Then
                    MyBase.myDoc.MirrorLastElement(MyBase.PosX + Me.Maille.Longueur / 2, MyBase.PosY, MyBase.PosZ, "Y", "no", MyBase.Selection)
                End If
            End If

            ' The rest of the width is filled with ordinary planks until 0.198 or less is left, as
            ' in the first branch.
            Do Until Largeur <= 0.198
                Me.InsertElement(Me.myModele.GetRefPlateau(Me.Maille.Longueur, Largeur, LargeurPlateau), MyBase.PosX, MyBase.PosY - Largeur, MyBase.PosZ, 0, -1, 0, "PL1" + Format(Me.vMaille.Index, "000") + Format(Me.vNiveau.IndexNiveau, "000"))
                Largeur -= LargeurPlateau
            Loop

        End If

    End Sub
    ''' <summary>
    ''' Ground-level foot lisses. The outer lisse runs the full bay length, and the inner one is
    ''' shortened by retrait.
    ''' </summary>
    Private Sub AjouteLissesPied(retrait As Double)

        ' --------------------
        ' lisses --- (pied)
        ' --------------------

        If Me.Facade.GetStructureFacade.LissesPied Or Me.Maille.Diago Or Me.Maille.TypeMaille = clMaille.eTypeMaille.Accès Then
            ' Drawn when the facade asks for foot lisses, when the bay has a diagonal, or when it
            ' is an access bay.
            Me.InsertElement(Me.myModele.GetRefLisse(Me.vMaille.Longueur, False), MyBase.PosX, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, MyBase.PosZ, 0, -1, 0, "LE1" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"))
            ' The inner foot lisse is left out for the last bay shorter than 1.5 on a facade other
            ' than "S3" in a non-Droite structure.
            If Not (Me.Facade.Nom <> "S3" And Me.Maille.Index = Me.Facade.Mailles.Count - 1 And Me.Maille.Longueur < 1.5 And
                Me.Facade.GetStructureFacade.myStructure.ConfigStructure <> ClModele.eConfigStructure.Droite) Then
                Me.InsertElement(Me.myModele.GetRefLisse(Me.vMaille.Longueur - retrait, False), MyBase.PosX, MyBase.PosY, MyBase.PosZ, 0, -1, 0, "LI1" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"))
            End If
        End If


    End Sub
    ''' <summary>
    ''' Adds a bay diagonal 0.05 beyond the outer face. This happens only when the bay has Diago set
    ''' and the level is below floor height.
    ''' </summary>
    Private Sub AjouteDiagos()

        '''' ============================ DIAGONALES =====================================
        If Me.Maille.Diago And Me.Niveau.PosZ < Me.Facade.GetStructureFacade.HauteurPlancher Then
            Me.InsertElement(Me.myModele.GetRefDiagoH(Me.Maille.Longueur, 2), MyBase.PosX, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur - 0.05, MyBase.PosZ, 0, -1, 0, "DIA" & Format(Me.vMaille.Index, "000") & Format(Me.vNiveau.IndexNiveau, "000"))
            ' DiagoSens2 flips the diagonal about the bay's mid-length so that it slopes the other
            ' way.
            If Me.Maille.DiagoSens2 Then Me.myDoc.MirrorLastElement(MyBase.PosX + Me.Maille.Longueur / 2, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur - 0.05, MyBase.PosZ, "Y", "no", MyBase.Selection)

            ' When the structure has interior protection, the diagonal is mirrored twice more
            ' about the bay centre at half width and +1. The first mirror is on Z with "yes", the
            ' second on Y with "no".
            If Me.Facade.GetStructureFacade.myStructure.GetTypeSecuInt <> ClModele.eTypeGC.Sans Then
                '=================== COUVRE SECU INT =========================
                Me.myDoc.MirrorLastElement(MyBase.PosX + Me.Maille.Longueur / 2, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur / 2, MyBase.PosZ + 1, "Z", "yes", MyBase.Selection)
                Me.myDoc.MirrorLastElement(MyBase.PosX + Me.Maille.Longueur / 2, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur / 2, MyBase.PosZ + 1, "Y", "no", MyBase.Selection)

            End If
        End If

    End Sub
    ''' <summary>
    ''' Places a dimension along the bay's outer edge at Z 0, from PosX to PosX + Longueur. The
    ''' third point lies 0.5 below the far end.
    ''' </summary>
    Private Sub AjouteCotes()

        ' Each gPoint is disposed when its Using block ends, after PlaceCote has used it.
        Using Pt1 As New gPoint(MyBase.PosX, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, 0)
            Using Pt2 As New gPoint(MyBase.PosX + Me.Maille.Longueur, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, 0)
                Using Pt3 As New gPoint(MyBase.PosX + Me.Maille.Longueur, MyBase.PosY - Me.Facade.GetStructureFacade.Largeur, -0.5)
                    Me.myDoc.PlaceCote(Pt1, Pt2, Pt3, 90, "ZX", MyBase.Selection, "", 0.3)
                End Using
            End Using
        End Using

    End Sub

    '--------------------------------------------------------------------------------
    ' --- Propriétés et Méthodes Publiques ---
    '--------------------------------------------------------------------------------

#Region "Propriétés Publiques"


#Region "forcage du Décompte"
    ''' <summary>
    ''' Overrides the base count and always returns Nothing, so callers get no item list from this
    ''' class.
    ''' </summary>
    Public Overrides Function Nomenclature() As List(Of clItemDecompte)
        Return Nothing
    End Function

#End Region

    ''' <summary>
    ''' Exposes the bay given to the constructor. Pare-gravois, retrait and the Ajoute* routines all
    ''' read it.
    ''' </summary>
    Public ReadOnly Property Maille As clMaille
        Get
            Return Me.vMaille
        End Get
    End Property
    ''' <summary>
    ''' Exposes the level given to the constructor; its PosZ became the module's base Z.
    ''' </summary>
    Public ReadOnly Property Niveau As clNiveau
        Get
            Return Me.vNiveau
        End Get
    End Property

#End Region

End Class
