' Places lifting points and counts them: the constructor inserts the HMCOLLEV block four times at
' the module position into Selection, and Nomenclature groups the inserts of Selection by block
' name.
Imports VectorDraw.Geometry
Imports VectorDraw.Professional.vdCollections
Imports VectorDraw.Professional.vdFigures
Imports VectorDraw.Professional.vdObjects

Public Class clLevage
    Inherits clModuleSA

    Public Sub New(ByVal pSA As clSafeAccess, pNomModule As String)
        '¤placement Points de Levage
        Initialize(pSA, pNomModule, pSA.PosX, pSA.PosY, pSA.PosZ)
        ' All four copies go to the same point and differ only as separate entries in Selection.
        For tempCompteur As Integer = 1 To 4
            SA.Document.InsereBlock("HMCOLLEV", PosX, PosY, PosZ, 0, 0, 0, "HMCOLLEV", Selection, Nothing)
        Next

    End Sub

    Public Overrides Function Nomenclature() As List(Of clItemDecompte)
        Nomenclature = New List(Of clItemDecompte)

        ' No summary line is added here, so the four inserts yield a single HMCOLLEV item with Qte
        ' 4.
        For Each tempInsert As vdInsert In Selection
            Dim tempItem As clItemDecompte = Nothing
            tempItem = Nomenclature.Find(Function(Article As clItemDecompte) Article.Code = tempInsert.Block.Name)

            If Not IsNothing(tempItem) Then
                tempItem.Qte += 1
            Else
                Nomenclature.Add(New clItemDecompte(tempInsert.Block.Name, 1))
            End If
        Next

    End Function

End Class
