' Builds a junction module by inserting blocks into the drawing, then counts those blocks for the
' parts list. The constructor picks one of two module references from the optional flag. It tags
' every block it places directly with that reference and collects them in Selection. Nomenclature
' walks Selection and gives either one summary line for the module or a count per block name when
' SA.DecompteDetail is set. TourneCadreStab only acts on inserts already in Selection, so it has
' an effect only after the constructor has run.
Imports VectorDraw.Actions
Imports VectorDraw.Geometry
Imports VectorDraw.Professional.Constants
Imports VectorDraw.Professional.vdCollections
Imports VectorDraw.Professional.vdFigures
Imports VectorDraw.Professional.vdPrimaries
Imports VectorDraw.Professional.vdObjects

Public Class clJonctionSA
    Inherits clModuleSA

    Private X2pot20 As Boolean = False
    Private Reference As String = ""

    Public Sub New(ByRef pSA As clSafeAccess, pNomModule As String, pPosX As Double, Optional pX2Pot20 As Boolean = False)
        Initialize(pSA, pNomModule, pPosX, pSA.PosY, pSA.PosZ)
        X2pot20 = pX2Pot20
        ' The flag sets the reference used as the label and the post block on the PosY - Largeur
        ' side, while the PosY side always gets HMPOT20.
        If X2pot20 Then
            Reference = "HMSAJONCTION2M"
        Else
            Reference = "HMSAJONCTION1M"
        End If
        '¤Structure
        SA.Document.InsereBlock("HMCADS100", PosX, PosY - SA.Largeur, 1, 1, 0, 0, Reference, Selection, Nothing) : '¤CADRE STAB
        '¤Membrures
        SA.Document.InsereBlock("HMEMB", PosX, PosY - SA.Largeur, 0, 0, -1, 0, Reference, Selection, Nothing) : '¤MEMBRURE
        If X2pot20 Then
            InsertPoteaux("HMPOT20", PosX, PosY - SA.Largeur, PosZ, 0, -1, 0, Reference)
        Else
            InsertPoteaux("HMPOT10TET", PosX, PosY - SA.Largeur, PosZ, 0, -1, 0, Reference)
        End If

        SA.Document.InsereBlock("HMEMB", PosX, PosY, 0, 0, -1, 0, Reference, Selection, Nothing) : '¤MEMBRURE
        InsertPoteaux("HMPOT20", PosX, PosY, PosZ, 0, -1, 0, Reference)
        '¤parement INT STD ==>les poteaux s'insère dans la phase
    End Sub

    Public Sub TourneCadreStab()
        For Each tempEnt As vdFigure In Selection
            If tempEnt.GetType().ToString.EndsWith("vdInsert") Then
                Dim tempIns As vdInsert = CType(tempEnt, vdInsert)
                If tempIns.Block.Name = "HMCADS100" Then
                    ' The two mirror points share x and y and differ only in z, so the axis is
                    ' vertical and lies 0.5 beyond the insertion point in Y.
                    SA.CurrentDoc.CommandAction.CmdMirror(tempIns, New gPoint(tempIns.InsertionPoint.x, tempIns.InsertionPoint.y + 0.5, tempIns.InsertionPoint.z), New gPoint(tempIns.InsertionPoint.x, tempIns.InsertionPoint.y + 0.5, tempIns.InsertionPoint.z + 0.5), "no")
                End If
            End If
        Next
    End Sub

    Public Overrides Function Nomenclature() As List(Of clItemDecompte)
        Nomenclature = New List(Of clItemDecompte)

        ' Summary mode lists the module once under its reference, and the loop below then skips
        ' inserts labelled with it; detail mode adds no summary line and counts each insert by
        ' block name.
        If SA.DecompteDetail = False Then
            Nomenclature.Add(New clItemDecompte(Reference, 1))
        End If

        For Each tempInsert As vdInsert In Selection
            If (SA.DecompteDetail = False And tempInsert.Label <> Reference) Or SA.DecompteDetail = True Then 'Pas de listing des sous modules
                Dim tempItem As clItemDecompte = Nothing
                ' Inserts with the same block name fold into one line, so in detail mode the two
                ' HMEMB inserts give one HMEMB item with Qte 2.
                tempItem = Nomenclature.Find(Function(Article As clItemDecompte) Article.Code = tempInsert.Block.Name)

                If Not IsNothing(tempItem) Then
                    tempItem.Qte += 1
                Else
                    Nomenclature.Add(New clItemDecompte(tempInsert.Block.Name, 1))
                End If
            End If
        Next
    End Function

End Class
