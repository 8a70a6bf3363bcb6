''' <summary>
''' Jeu de données typé de MultiDEC : la bibliothèque de prix (Tarif) et le décompte matériel du devis (Decompte).
''' Écrit à la main dans la forme d'un DataSet typé généré, avec les seuls membres que le programme appelle.
''' </summary>
<System.ComponentModel.DesignerCategory("code")>
Partial Public Class MultiDECDataSet
    Inherits DataSet

    ''' <summary>
    ''' Both tables are created once in the constructor and never replaced, so the Tarif and
    ''' Decompte properties always return the same instances.
    ''' </summary>
    Private tableTarif As TarifDataTable
    Private tableDecompte As DecompteDataTable

    Public Sub New()
        MyBase.New()
        ' The tables are added between BeginInit and EndInit, so the data set is only in use once
        ' both exist.
        Me.BeginInit()
        Me.DataSetName = "MultiDECDataSet"
        Me.tableTarif = New TarifDataTable()
        MyBase.Tables.Add(Me.tableTarif)
        Me.tableDecompte = New DecompteDataTable()
        MyBase.Tables.Add(Me.tableDecompte)
        Me.EndInit()
    End Sub

    ''' <summary>
    ''' OpenBib, SaveBib, ImportRefClient, ResetRefClient and clItemDecompte.Poids all reach the
    ''' price library through this property.
    ''' </summary>
    Public ReadOnly Property Tarif() As TarifDataTable
        Get
            Return Me.tableTarif
        End Get
    End Property

    Public ReadOnly Property Decompte() As DecompteDataTable
        Get
            Return Me.tableDecompte
        End Get
    End Property

    ''' <summary>Bibliothèque de prix : une ligne par référence ; la ligne "TARIF" porte la version de la bibliothèque dans Famille.</summary>
    Partial Public Class TarifDataTable
        Inherits DataTable
        Implements IEnumerable

        Public Sub New()
            MyBase.New("Tarif")
            ' Référence may not be null and is the primary key, so a reference appears at most
            ' once and adding a second row with the same reference throws.
            Me.Columns.Add("Référence", GetType(String)).AllowDBNull = False
            Me.Columns.Add("RefClient", GetType(String))
            Me.Columns.Add("Désignation", GetType(String))
            ' The names with spaces are read as they stand, for example by clItemDecompte.Poids
            ' through IsNull("Poids U").
            Me.Columns.Add("Prix U", GetType(Double))
            Me.Columns.Add("Poids U", GetType(Double))
            Me.Columns.Add("Famille", GetType(String))
            Me.Columns.Add("Classement", GetType(Integer))
            Me.PrimaryKey = New DataColumn() {Me.Columns("Référence")}
        End Sub

        ''' <summary>
        ''' Rows.Find uses the primary key and gives Nothing when no row matches, which is why
        ''' ImportRefClient and Poids test the result before using it.
        ''' </summary>
        Public Function FindByRéférence(ByVal Référence As String) As TarifRow
            Return CType(Me.Rows.Find(New Object() {Référence}), TarifRow)
        End Function

        ''' <summary>
        ''' Enumerating yields the rows, so For Each can run over the table itself.
        ''' </summary>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New TarifDataTable()
        End Function

        ''' <summary>
        ''' Building TarifRow here lets the CType casts in FindByRéférence and the other typed
        ''' members succeed on every row the table creates.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New TarifRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(TarifRow)
        End Function
    End Class

    ''' <summary>Décompte matériel : quantité par référence.</summary>
    Partial Public Class DecompteDataTable
        Inherits DataTable
        Implements IEnumerable

        Public Sub New()
            MyBase.New("Decompte")
            ' Référence is the key here too, so the count keeps one row per reference; a repeated
            ' reference must be found with FindByRéférence and its quantity changed, not added
            ' again.
            Me.Columns.Add("Référence", GetType(String)).AllowDBNull = False
            Me.Columns.Add("Quantite", GetType(Integer))
            Me.PrimaryKey = New DataColumn() {Me.Columns("Référence")}
        End Sub

        Public Function FindByRéférence(ByVal Référence As String) As DecompteRow
            Return CType(Me.Rows.Find(New Object() {Référence}), DecompteRow)
        End Function

        ''' <summary>
        ''' The row comes back typed but detached; it joins the table only through AddDecompteRow.
        ''' </summary>
        Public Function NewDecompteRow() As DecompteRow
            Return CType(Me.NewRow(), DecompteRow)
        End Function

        ''' <summary>
        ''' Adding throws if Référence was left empty or already exists in the table.
        ''' </summary>
        Public Sub AddDecompteRow(ByVal row As DecompteRow)
            Me.Rows.Add(row)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator()
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New DecompteDataTable()
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New DecompteRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(DecompteRow)
        End Function
    End Class

    Partial Public Class TarifRow
        Inherits DataRow

        ''' <summary>
        ''' Rows are made only by the table's NewRowFromBuilder, never directly.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public ReadOnly Property Référence() As String
            Get
                Return CType(Me("Référence"), String)
            End Get
        End Property

        Public Property RefClient() As String
            Get
                ' After ResetRefClient the cell is DBNull and this cast throws, so IsRefClientNull
                ' must be checked first.
                Return CType(Me("RefClient"), String)
            End Get
            Set(ByVal value As String)
                ' ImportRefClient writes the trimmed second CSV field here.
                Me("RefClient") = value
            End Set
        End Property

        Public Function IsRefClientNull() As Boolean
            Return Me.IsNull("RefClient")
        End Function

        Public ReadOnly Property Désignation() As String
            Get
                Return CType(Me("Désignation"), String)
            End Get
        End Property

        Public ReadOnly Property Prix_U() As Double
            Get
                ' Like the other read-only getters, this throws on an empty cell; Poids avoids
                ' that for weight by testing IsNull before reading.
                Return CType(Me("Prix U"), Double)
            End Get
        End Property

        Public ReadOnly Property Poids_U() As Double
            Get
                Return CType(Me("Poids U"), Double)
            End Get
        End Property

        Public ReadOnly Property Famille() As String
            Get
                Return CType(Me("Famille"), String)
            End Get
        End Property

        Public ReadOnly Property Classement() As Integer
            Get
                Return CType(Me("Classement"), Integer)
            End Get
        End Property
    End Class

    Partial Public Class DecompteRow
        Inherits DataRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        ''' <summary>
        ''' The key must be set before AddDecompteRow because the column refuses null.
        ''' </summary>
        Public Property Référence() As String
            Get
                Return CType(Me("Référence"), String)
            End Get
            Set(ByVal value As String)
                Me("Référence") = value
            End Set
        End Property

        Public Property Quantite() As Integer
            Get
                ' An empty Quantite cell makes this cast throw, so a new row needs a quantity
                ' before it is read.
                Return CType(Me("Quantite"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("Quantite") = value
            End Set
        End Property
    End Class

End Class
