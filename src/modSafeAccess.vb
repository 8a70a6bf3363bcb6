''' <summary>
''' Plateformes Safe Access du devis en cours : le document où elles sont dessinées, leur liste et
''' l'affichage des cotes.
''' </summary>
Module modSafeAccess

    Public CurrentDocument As clDocDessin
    Public SafeAccess As New List(Of clSafeAccess)
    Public CurrentSafeAccess As clSafeAccess
    Public AfficheCotes As Boolean

    Public Sub Init(ByRef pDocument As clDocDessin)
        CurrentDocument = pDocument
        CurrentDocument.SetVueInitiale3D()
    End Sub

    ''' <summary>Libère les plateformes et vide la liste.</summary>
    Public Sub Clear()
        For Each sa As clSafeAccess In SafeAccess
            sa.Dispose()
        Next
        SafeAccess.Clear()
        CurrentSafeAccess = Nothing
    End Sub

End Module
