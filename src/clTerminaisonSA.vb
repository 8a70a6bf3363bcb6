' Builds the end module under the fixed reference HMSATERMINAISON and counts its parts. The
' constructor inserts a cross frame and a guard rail on the PosY - Largeur side. It then adds a
' chord and HMPOT20 posts on each side, PosY and PosY - Largeur, labelling its direct inserts with
' that reference. Nomenclature either reports one HMSATERMINAISON line and leaves out the labelled
' inserts, or counts every insert in Selection by block name when SA.DecompteDetail is set.
Imports VectorDraw.Geometry
Imports VectorDraw.Professional.vdFigures
Imports VectorDraw.Professional.vdObjects
Imports VectorDraw.Professional.vdSelections

Public Class clTerminaisonSA
    Inherits clModuleSA

    Public Sub New(ByRef pSA As clSafeAccess, pNomModule As String, pPosX As Double)
        'Hypothese : L'orientation du module entrée sortie est PosY vers PosY - Largeur
        '¤==============================================================================================================================================
        '¤  PARTIE BASSE
        '¤==============================================================================================================================================  
        '¤STRUCTURE
        Initialize(pSA, pNomModule, pPosX, pSA.PosY, pSA.PosZ)
        SA.Document.InsereBlock("HMCADS100", PosX, PosY - SA.Largeur, 1, 1, 0, 0, "HMSATERMINAISON", Selection, Nothing) : '¤CADRE STAB
        '¤Membrures
        SA.Document.InsereBlock("HMGCA100", PosX, PosY - SA.Largeur, 2, 1, 0, 0, "HMSATERMINAISON", Selection, Nothing) : '¤GARDE CORPS
        '-----------------------------------------------------------------------------------------------------------
        'Terminaison Haute
        SA.Document.InsereBlock("HMEMB", PosX, PosY, 0, 0, -1, 0, "HMSATERMINAISON", Selection, Nothing) : '¤MEMBRURE SUPERIEURE
        '¤Palier INT STD ==>parapluie INT STD
        InsertPoteaux("HMPOT20", PosX, PosY, PosZ, 0, -1, 0, "HMSATERMINAISON")
        '-----------------------------------------------------------------------------------------------------------
        'Terminaison Basse
        SA.Document.InsereBlock("HMEMB", PosX, PosY - SA.Largeur, 0, 0, -1, 0, "HMSATERMINAISON", Selection, Nothing) : '¤MEMBRURE SUPERIEURE
        '¤Palier INT STD ==>>parapluie INT STD
        InsertPoteaux("HMPOT20", PosX, PosY - SA.Largeur, PosZ, 0, -1, 0, "HMSATERMINAISON")
    End Sub

    Public Overrides Function Nomenclature() As List(Of clItemDecompte)
        Nomenclature = New List(Of clItemDecompte)
        If SA.DecompteDetail = False Then
            Nomenclature.Add(New clItemDecompte("HMSATERMINAISON", 1))
        End If

        For Each tempInsert As vdInsert In Selection
            ' In summary mode the inserts labelled HMSATERMINAISON are covered by the summary
            ' line, while inserts with any other label are still counted by block name.
            If (tempInsert.Label <> "HMSATERMINAISON" And SA.DecompteDetail = False) Or SA.DecompteDetail = True Then 'Pas de listing des sous modules
                Dim tempItem As clItemDecompte = Nothing
                ' A block already listed has its Qte raised, so in detail mode the two HMEMB
                ' inserts give one line with Qte 2.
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
