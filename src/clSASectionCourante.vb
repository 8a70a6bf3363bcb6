Imports VectorDraw.Geometry
Imports VectorDraw.Professional.Constants
Imports VectorDraw.Professional.vdCollections
Imports VectorDraw.Professional.vdFigures
Imports VectorDraw.Professional.vdObjects
Imports VectorDraw.Professional.vdPrimaries
Imports VectorDraw.Professional.vdSelections

Public Class clSASectionCourante
    Inherits clModuleSA

    ''' <summary>
    ''' Longueur drives both the choice of block names and the spacing of the halves, and any value
    ''' of 1 or less takes the 1 m branch.
    ''' </summary>
    Public Longueur As Integer
    Private Reference As String = ""

    Public Sub New(ByRef pSA As clSafeAccess, pNomModule As String, pPosX As Double, pLongueur As Integer)
        Initialize(pSA, pNomModule, pPosX, pSA.PosY, pSA.PosZ)
        Longueur = pLongueur

        ' An empty name means the part is not used for that length: ModuleRenfLon is blank for 4,
        ' and only the 4 m case sets ModuleBout and ModuleFixPoteauxLisse.
        Dim ModuleStruc As String = ""
        Dim ModuleRenfLon As String = ""
        Dim ModuleHMCOFRA380 As String = ""
        Dim ModulePLAF As String = ""
        Dim ModuleFixMembPlaf As String = ""
        Dim ModuleFixPoteauxLisse As String = ""
        Dim ModuleVisDysco As String = ""
        Dim ModuleBout As String = ""

        ' Only 4, 5 and 6 fill these names, so for other lengths Reference and every block name
        ' keep their empty defaults.
        Select Case Longueur
            Case 4
                Reference = "HMSAMODULE4M"
                ModuleStruc = "HMPOUT400E"
                ModuleRenfLon = ""
                ModuleHMCOFRA380 = "HMDIA2002"                      '¤FIXATION SERVANT A CALER LES HMCOLAB
                ModulePLAF = "HMLIS200"
                ModuleFixMembPlaf = "HMPLIM200AX"
                ModuleVisDysco = "HMPLAF2003CL6"
                ModuleBout = "HMTUB250"
                ModuleFixPoteauxLisse = "HMCOLF49"
            Case 5
                Reference = "HMSAMODULE5M"
                ModuleStruc = "HMPOUT500E"
                ModuleRenfLon = "HMDHO100250"
                ModuleHMCOFRA380 = "HMDIA2502"
                ModulePLAF = "HMLIS250"
                ModuleFixMembPlaf = "HMPLIM250AX"
                ModuleVisDysco = "HMPLAF2503CL6"
            Case 6
                Reference = "HMSAMODULE6M"
                ModuleStruc = "HMPOUT600E"
                ModuleRenfLon = "HMDHO100300"
                ModuleHMCOFRA380 = "HMDIA3002"
                ModulePLAF = "HMLIS300"
                ModuleFixMembPlaf = "HMPLIM300AX"
                ModuleVisDysco = "HMPLAF3003CL6"
        End Select

        If Longueur > 1 Then
            For I As Double = 0 To Longueur / 2 Step Longueur / 2
                ' I = 0 takes the end branch below, while the middle value, above 1 for lengths 4
                ' to 6, gets the cross frame, the intermediate posts and the reinforcement.
                If I > 1 Then  '¤ on commence à I=2
                    '===CADRES STABS+ RENFORTS
                    SA.Document.InsereBlock("HMCADS100", PosX + I, PosY - SA.Largeur, PosZ + 1, 1, 0, 0, Reference + "S", Selection, Nothing) : '¤CADRE STAB
                    SA.Document.InsereBlock("HMPOT05TET", PosX + I, PosY - SA.Largeur, PosZ + 0.5, 0, -1, 0, Reference + "S", Selection, Nothing) : '¤POTEAU INTERMEDIAIRE 05m
                    SA.Document.InsereBlock("HMPOT15", PosX + I, PosY, PosZ + 0.5, 0, -1, 0, Reference + "S", Selection, Nothing) : '¤POTEAU INTERMEDIAIRE 15m
                    '¤ FIXATION SOUS MODULE
                    SA.Document.InsereBlock(ModuleHMCOFRA380, PosX + Longueur / 2 + I, PosY + 0.05, PosZ, 0, 1, 0, Reference + "S", Selection, Nothing)
                    If ModuleRenfLon <> "" Then
                        SA.Document.InsereBlock(ModuleRenfLon, PosX + I, PosY, PosZ, 0, -1, 0, Reference + "S", Selection, Nothing)
                        ' The mirror and the move act on the element just inserted, so they must
                        ' stay directly after its InsereBlock; the move lifts the reinforcement by
                        ' 0.5.
                        SA.Document.MirrorLastElement(PosX + I / 2, PosY - 0.5, PosZ, "Z", "yes", Selection)
                        SA.Document.MoveLastElement(PosX + I, PosY, PosZ, PosX + I, PosY, PosZ + 0.5)
                    End If
                Else '¤ IL N Y A QUE LES MODULES EXTREMITES QUI N ONT PAS DE POTEAUX INTER et PAS DE RENFORT
                    I = 0
                    SA.Document.InsereBlock(ModuleStruc, PosX, PosY, PosZ, 0, -1, 0, Reference + "S", Selection, Nothing)
                    SA.Document.InsereBlock(ModuleStruc, PosX, PosY - SA.Largeur, PosZ, 0, -1, 0, Reference + "S", Selection, Nothing)
                    '¤ FIXATION SOUS MODULE
                    SA.Document.InsereBlock(ModuleHMCOFRA380, PosX, PosY + 0.05, PosZ, 0, -1, 0, Reference + "S", Selection, Nothing)
                    SA.Document.MirrorLastElement(PosX, PosY + 0.05, PosZ, "Z", "no", Selection)
                    If ModuleRenfLon <> "" Then
                        ' Here the reinforcement goes in 0.5 higher, and the move brings it back
                        ' down by 0.5, the reverse of the middle pass.
                        SA.Document.InsereBlock(ModuleRenfLon, PosX + I, PosY, PosZ + 0.5, 0, -1, 0, Reference + "S", Selection, Nothing)
                        SA.Document.MirrorLastElement(PosX + I / 2, PosY - 0.5, PosZ + 0.5, "Z", "yes", Selection)
                        SA.Document.MoveLastElement(PosX, PosY, PosZ, PosX, PosY, PosZ - 0.5)
                    End If
                End If
                '¤ Fixation bouts trapèzes
                If ModuleBout <> "" Then
                    SA.Document.InsereBlock(ModuleBout, PosX + I - 0.1, PosY - SA.Largeur - 0.07, PosZ + 0.1, 0, 0, 0, Reference + "S", Selection, Nothing)
                    ' Each rotation turns about the corner point PosX + I, PosY - Largeur rather
                    ' than the offset insertion point, so the 0.1 and 0.07 offsets swing with the
                    ' block.
                    SA.Document.RotateLastElement(PosX + I, PosY - SA.Largeur, PosZ + 0.1, "Z", 26.565)
                    '¤ Plaques sous fixation
                    SA.Document.InsereBlock(ModuleFixPoteauxLisse, PosX + I + Longueur / 2, PosY, PosZ + 0.1, 0, 0, 0, Reference + "S", Selection, Nothing)
                    ' 206.565 is 180 degrees more than the 26.565 used for the ends, so the plates
                    ' turn the opposite way.
                    SA.Document.RotateLastElement(PosX + I + Longueur / 2, PosY, PosZ + 0.1, "Z", 206.565)
                    SA.Document.InsereBlock(ModuleFixPoteauxLisse, PosX + I, PosY - SA.Largeur, PosZ + 0.1, 0, 0, 0, Reference + "S", Selection, Nothing)
                    SA.Document.RotateLastElement(PosX + I, PosY - SA.Largeur, PosZ + 0.1, "Z", 206.565)
                    SA.Document.InsereBlock(ModuleBout, PosX + I - 0.1, PosY - SA.Largeur - 0.07, PosZ + 0.55, 0, 0, 0, Reference + "S", Selection, Nothing)
                    SA.Document.RotateLastElement(PosX + I, PosY - SA.Largeur, PosZ + 0.55, "Z", 26.565)
                    '¤ Plaques sous fixation
                    SA.Document.InsereBlock(ModuleFixPoteauxLisse, PosX + I + Longueur / 2, PosY, PosZ + 0.55, 0, 0, 0, Reference + "S", Selection, Nothing)
                    SA.Document.RotateLastElement(PosX + I + Longueur / 2, PosY, PosZ + 0.55, "Z", 206.565)
                    SA.Document.InsereBlock(ModuleFixPoteauxLisse, PosX + I, PosY - SA.Largeur, PosZ + 0.55, 0, 0, 0, Reference + "S", Selection, Nothing)
                    SA.Document.RotateLastElement(PosX + I, PosY - SA.Largeur, PosZ + 0.55, "Z", 206.565)
                End If
                ' These four ceiling blocks and the fixing below are placed on both passes, once
                ' per half module.
                SA.Document.InsereBlock(ModulePLAF, PosX + I, PosY, PosZ + 1, 0, -1, 0, Reference + "S", Selection, Nothing)
                SA.Document.InsereBlock(ModulePLAF, PosX + I, PosY - SA.Largeur, PosZ + 1, 0, -1, 0, Reference + "S", Selection, Nothing)
                SA.Document.InsereBlock(ModulePLAF, PosX + I, PosY, PosZ + 1.5, 0, -1, 0, Reference + "S", Selection, Nothing)
                SA.Document.InsereBlock(ModulePLAF, PosX + I, PosY, PosZ + 2, 0, -1, 0, Reference + "S", Selection, Nothing)
                '¤ FIXATION DES VIS INOX ELINGUEES
                SA.Document.InsereBlock(ModuleFixMembPlaf, PosX + I, PosY, PosZ + 1, 0, -1, 0, Reference + "S", Selection, Nothing)

                ' The three screw blocks sit 0.3 apart in Y at the far end of each half and are
                ' labelled with P instead of S, which keeps them apart in the summary count.
                SA.Document.InsereBlock(ModuleVisDysco, PosX + Longueur / 2 + I, PosY - 0.05, PosZ + 1, 0, 1, 0, Reference + "P", Selection, Nothing)
                SA.Document.InsereBlock(ModuleVisDysco, PosX + Longueur / 2 + I, PosY - 0.35, PosZ + 1, 0, 1, 0, Reference + "P", Selection, Nothing)
                SA.Document.InsereBlock(ModuleVisDysco, PosX + Longueur / 2 + I, PosY - 0.65, PosZ + 1, 0, 1, 0, Reference + "P", Selection, Nothing)
            Next
        Else '¤ Module 1 M
            ' The 1 m branch uses fixed block names and ignores the case table above.
            Reference = "HMSAMODULE1M"
            SA.Document.InsereBlock("HMCADS100", PosX, PosY, PosZ + 1, 0, -1, 0, Reference + "S", Selection, Nothing) : '¤CADRE STAB
            '¤ FIXATION SOUS MODULE
            SA.Document.InsereBlock("HMCADS100", PosX, PosY - SA.Largeur, PosZ + 1, 0, -1, 0, Reference + "S", Selection, Nothing) : '¤CADRE STAB
            '¤ Plaques Sous Fixation
            SA.Document.InsereBlock("HMPLIM100AX", PosX, PosY, PosZ + 1, 0, -1, 0, Reference + "S", Selection, Nothing)
            '¤platelage
            SA.Document.InsereBlock("HMTRA100", PosX, PosY, PosZ + 1.5, 0, -1, 0, Reference + "S", Selection, Nothing)
            SA.Document.InsereBlock("HMTRA100", PosX, PosY, PosZ + 2, 0, -1, 0, Reference + "S", Selection, Nothing)
            '¤ FIXATION GARDE CORP
            SA.Document.InsereBlock("HMDIA1002", PosX + 1, PosY + 0.05, PosZ, 0, 1, 0, Reference + "S", Selection, Nothing)
            SA.Document.InsereBlock("HMDIA1001", PosX, PosY - SA.Largeur - 0.05, PosZ, 0, -1, 0, Reference + "S", Selection, Nothing)
            '¤ VISSERIE (VIS ET RONDELLE )
            SA.Document.InsereBlock("HMPLAF1003CL6", PosX + Longueur, PosY - 0.05, PosZ + 1, 0, 1, 0, Reference + "P", Selection, Nothing)
            SA.Document.InsereBlock("HMPLAF1003CL6", PosX + Longueur, PosY - 0.35, PosZ + 1, 0, 1, 0, Reference + "P", Selection, Nothing)
            SA.Document.InsereBlock("HMPLAF1003CL6", PosX + Longueur, PosY - 0.65, PosZ + 1, 0, 1, 0, Reference + "P", Selection, Nothing)
        End If

    End Sub

    Public Overrides Function Nomenclature() As List(Of clItemDecompte)
        Nomenclature = New List(Of clItemDecompte)

        ' Summary mode lists the section as the two labels used in the constructor, each with
        ' quantity 1, whatever the number of inserts.
        If SA.DecompteDetail = False Then
            Nomenclature.Add(New clItemDecompte(Reference + "S", 1))
            Nomenclature.Add(New clItemDecompte(Reference + "P", 1))
        End If

        For Each tempFig As vdFigure In Selection
            ' Only figures whose type name ends in vdInsert are counted, and other figures in
            ' Selection are passed over.
            If tempFig.GetType().ToString.EndsWith("vdInsert") Then
                Dim tempInsert As vdInsert = CType(tempFig, vdInsert)
                ' And binds tighter than Or, so summary mode skips inserts whose label begins with
                ' Reference (both S and P), and detail mode counts every insert by block name: for
                ' 5 m, three HMPLAF2503CL6 per half give Qte 6.
                If tempInsert.Label.StartsWith(Reference) = False And SA.DecompteDetail = False Or SA.DecompteDetail Then 'Pas de listing des sous modules
                    Dim tempItem As clItemDecompte = Nothing
                    tempItem = Nomenclature.Find(Function(Article As clItemDecompte) Article.Code = tempInsert.Block.Name)

                    If Not IsNothing(tempItem) Then
                        tempItem.Qte += 1
                    Else
                        Nomenclature.Add(New clItemDecompte(tempInsert.Block.Name, 1))
                    End If
                End If
            End If
        Next
    End Function

End Class
