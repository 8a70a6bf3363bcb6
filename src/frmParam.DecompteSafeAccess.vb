Partial Public Class frmParam

    ''' <summary>
    ''' Décompte Safe Access : la nomenclature de chaque plateforme (kits, ou toutes les pièces
    ''' quand le détail est demandé), fusionnée par référence dans le décompte puis affichée.
    ''' </summary>
    Public Sub ExecuteDecompte()
        Dim vDecompte = MultiDECDataSet.Decompte
        vDecompte.Rows.Clear()
        For Each sa As clSafeAccess In SafeAccess
            For Each Item As clItemDecompte In sa.Nomenclature()
                CurrentDocument.AddDecItem(Item.Code, Item.Qte, vDecompte)
            Next
        Next
        CurrentDocument.AfficheDecompte(GridDecompte)
    End Sub

End Class
