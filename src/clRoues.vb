' Places wheel-related blocks according to the useful length, then counts them. The constructor
' maps SA.LongueurUtile to a case. Lengths 4 to 6 insert four HMSOCROUFC750 blocks at the corners.
' Lengths 8, 10 or 12 insert a HMSAROUELIB pair and a HMSAROUEPIV pair for the RoueLibre type. Any
' other length inserts nothing. Nomenclature reports the module reference and counts every insert
' whose label differs from it.
Imports VectorDraw.Professional.vdCollections
Imports VectorDraw.Professional.vdFigures
Imports VectorDraw.Professional.vdObjects

Public Class clRoues
    Inherits clModuleSA

    Public Enum eTypeRoue As Integer
        RoueLibre = 0
        RoueMotorisée = 1
    End Enum

    Private Reference As String = ""

    Public Sub New(ByRef pSA As clSafeAccess, pNomModule As String, pTypeRoue As eTypeRoue)
        '¤Structure Roulements des Roues
        Initialize(pSA, pNomModule, pSA.PosX, pSA.PosY, pSA.PosZ)
        Dim tempLength As Double = SA.LongueurUtile
        ' A length of 13 is handled as 12, so it takes the 8/10/12 branch, and the wheels sit at
        ' the quarter points of 12 rather than 13.
        If SA.LongueurUtile = 13 Then
            tempLength -= 1
        End If

        Select Case tempLength
            Case 4, 5, 6
                Reference = pNomModule
                'Renforcement Structure
                SA.Document.InsereBlock("HMSOCROUFC750", PosX, PosY, PosZ, -1, 0, 0, "HMSOCROUFC750", Selection, Nothing)
                ' The corners use the unadjusted SA.LongueurUtile in X and SA.Largeur in Y, with
                ' one block per corner.
                SA.Document.InsereBlock("HMSOCROUFC750", PosX + SA.LongueurUtile, PosY, PosZ, -1, 0, 0, "HMSOCROUFC750", Selection, Nothing)
                SA.Document.InsereBlock("HMSOCROUFC750", PosX, PosY - SA.Largeur, PosZ, -1, 0, 0, "HMSOCROUFC750", Selection, Nothing)
                SA.Document.InsereBlock("HMSOCROUFC750", PosX + SA.LongueurUtile, PosY - SA.Largeur, PosZ, -1, 0, 0, "HMSOCROUFC750", Selection, Nothing)
            Case 8, 10, 12
                Select Case pTypeRoue
                    Case eTypeRoue.RoueLibre
                        Reference = pNomModule
                        'Roues libres
                        SA.Document.InsereBlock("HMSAROUELIB", PosX + tempLength / 4, PosY - SA.Largeur, PosZ, 0, -1, 0, "HMSAROUELIB", Selection, Nothing)
                        SA.Document.InsereBlock("HMSAROUELIB", PosX + 3 * tempLength / 4, PosY - SA.Largeur, PosZ, 0, -1, 0, "HMSAROUELIB", Selection, Nothing)
                        'Roues pivos
                        SA.Document.InsereBlock("HMSAROUEPIV", PosX + tempLength / 4, PosY, PosZ, 0, -1, 0, "HMSAROUEPIV", Selection, Nothing)
                        SA.Document.InsereBlock("HMSAROUEPIV", PosX + 3 * tempLength / 4, PosY, PosZ, 0, -1, 0, "HMSAROUEPIV", Selection, Nothing)
                    Case eTypeRoue.RoueMotorisée
                End Select

        End Select

    End Sub

    Public Overrides Function Nomenclature() As List(Of clItemDecompte)
        Nomenclature = New List(Of clItemDecompte)

        ' Reference stays empty when no branch set it, and a module name not starting with HM is
        ' also left out; this class has no DecompteDetail check.
        If Reference.StartsWith("HM") Then
            Nomenclature.Add(New clItemDecompte(Reference, 1))
        End If

        For Each tempInsert As vdInsert In Selection
            ' Each insert is labelled with its own block name, so it is counted unless the module
            ' name equals that block name.
            If tempInsert.Label <> Reference Then
                Dim tempItem As clItemDecompte = Nothing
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
