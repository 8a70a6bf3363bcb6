''' <summary>
''' Une ligne de nomenclature : une référence de pièce et sa quantité.
''' </summary>
Public Class clItemDecompte

    Private vCode As String
    Private vQte As Integer

    Public Sub New(ByVal pCode As String, ByVal pQte As Integer)
        vCode = pCode
        vQte = pQte
    End Sub

    Public ReadOnly Property Code() As String
        Get
            Return vCode
        End Get
    End Property

    Public Property Qte() As Integer
        Get
            Return vQte
        End Get
        Set(ByVal value As Integer)
            vQte = value
        End Set
    End Property

    ''' <summary>
    ''' Poids de la ligne : quantité × "Poids U" de la pièce dans le tarif, lu à chaque appel car Qte change
    ''' après la création. Une pièce absente du tarif pèse 0.
    ''' </summary>
    Public ReadOnly Property Poids() As Double
        Get
            Dim lRow As MultiDECDataSet.TarifRow = frmParam.MultiDECDataSet.Tarif.FindByRéférence(vCode)
            If IsNothing(lRow) OrElse lRow.IsNull("Poids U") Then Return 0
            Return vQte * lRow.Poids_U
        End Get
    End Property

End Class
