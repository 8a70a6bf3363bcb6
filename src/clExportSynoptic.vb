''' <summary>
''' Export CSV du décompte sans boîte de dialogue : le titre du devis, puis les colonnes visibles
''' de la grille, dans un fichier que la classe nomme elle-même dans le dossier des devis.
''' </summary>
Public Class clExportSynoptic
    Implements IDisposable

    Private dgvDecompte As DataGridView
    Private Titre As String
    Private Dossier As String

    Public Sub New(ByRef pGridDecompte As DataGridView, pTitre As String, pDossier As String)
        dgvDecompte = pGridDecompte
        Titre = pTitre
        Dossier = pDossier
    End Sub

    ''' <summary>Écrit le fichier et renvoie son chemin.</summary>
    Public Function ExportToFileName() As String
        IO.Directory.CreateDirectory(Dossier)
        Dim FileName As String = IO.Path.Combine(Dossier, "Synoptique " & Now.ToString("yyyyMMdd-HHmmss") & ".csv")
        Dim Colonnes = dgvDecompte.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).ToList()
        Using csvFile As New IO.StreamWriter(FileName, False, Text.Encoding.UTF8)
            csvFile.WriteLine(Titre.Replace(vbCrLf, " "))
            csvFile.WriteLine(String.Join(";", Colonnes.Select(Function(c) c.Name)))
            For Each ligne As DataGridViewRow In dgvDecompte.Rows
                If Not ligne.IsNewRow Then
                    csvFile.WriteLine(String.Join(";", Colonnes.Select(Function(c) If(IsDBNull(ligne.Cells(c.Name).Value), "", ligne.Cells(c.Name).Value & ""))))
                End If
            Next
        End Using
        Return FileName
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        dgvDecompte = Nothing
    End Sub

End Class
