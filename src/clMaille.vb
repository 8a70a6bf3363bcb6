''' <summary>
''' Represents one row of the structure's GridLongMailles grid, with typed properties that read and
''' write its cells, mostly by column name through GetCell. Rows are built from values, from a
''' ";"-separated text line, or by copying another row cell by cell. Each constructor first creates
''' cells from that grid, so cell positions line up with its columns.
''' </summary>
Public Class clMaille
    Inherits DataGridViewRow

    Private vFacade As clFacade2020 = Nothing
    Public Enum eTypeMaille
        Travail
        Accès
    End Enum


    Public Sub New(ByRef pFacade As clFacade2020, pIndex As Integer, pTypeMaille As eTypeMaille, pLongueur As Double, pPosX As Double, pFlagJonction As Boolean)
        vFacade = pFacade
        'Création à partir de valeurs
        Me.CreateCells(vFacade.GetStructureFacade.GridLongMailles)
        CreateCellsInstance()
        FlagJonction = pFlagJonction
        Nombre = 1
        TypeMaille = pTypeMaille
        Longueur = pLongueur
        PosX = pPosX
    End Sub

    Public Sub New(ByRef pStructureFacade As ucStructFacade, pTxtRow As String)
        vFacade = pStructureFacade.myFacade
        Me.CreateCells(pStructureFacade.GridLongMailles)
        CreateCellsInstance()
        'Initiate from text
        For i As Integer = 0 To Cells.Count - 1
            Dim pCellType As String = Cells(i).GetType.ToString
            If pCellType = "System.Windows.Forms.DataGridViewTextBoxCell" OrElse pCellType = "System.Windows.Forms.DataGridViewComboBoxCell" Then
                ' Field i goes to cell i. Text and combo cells take the raw string, check boxes
                ' are true only for exactly "True", and other cell types stay empty. A line with
                ' fewer fields than cells throws.
                Cells(i).Value = pTxtRow.Split(";")(i)
            ElseIf pCellType = "System.Windows.Forms.DataGridViewCheckBoxCell" Then
                Cells(i).Value = pTxtRow.Split(";")(i).Equals("True")
            End If
        Next
    End Sub

    Public Sub New(ByRef pStructureFacade As ucStructFacade, pRow As DataGridViewRow)
        vFacade = pStructureFacade.myFacade
        Me.CreateCells(vFacade.GetStructureFacade.GridLongMailles)
        CreateCellsInstance()
        For i As Integer = 0 To Cells.Count - 1
            Cells(i).Value = pRow.Cells(i).Value
        Next

    End Sub

    Public Function GetCell(pColName As String) As DataGridViewCell
        ' The column is looked up by name in the live grid on each call, so every property using a
        ' missing or renamed column throws.
        Return Cells(vFacade.GetStructureFacade.GridLongMailles.Columns(pColName).Index)
    End Function

    Public Property Nombre As Integer
        Get
            Return GetCell("Nombre").Value
        End Get
        Set(value As Integer)
            GetCell("Nombre").Value = 1
        End Set
    End Property

    Public ReadOnly Property IndexMaille As Integer
        Get
            Return MyBase.Index
        End Get
    End Property

    Public Property Longueur As Double
        Get
            ' Length is kept as text with "m" as the decimal mark, e.g. 2.5 is written "2m50" and
            ' read back as 2.50 through implicit conversion.
            Return Cells(0).Value.ToString.Replace("m", ".")
        End Get
        Set(value As Double)
            Cells(0).Value = value.ToString("0.00").Replace(".", "m")
        End Set
    End Property

    Public Property Diago As Boolean
        Get
            Return GetCell("Diago").Value
        End Get
        Set(value As Boolean)
            GetCell("Diago").Value = value
        End Set
    End Property

    Public Property DiagoSens2 As Boolean
        Get
            Return GetCell("InvDiago").Value
        End Get
        Set(value As Boolean)
            GetCell("InvDiago").Value = value
        End Set
    End Property

    Public Property TypeMaille As eTypeMaille
        Get
            Dim cMaille As DataGridViewComboBoxCell = GetCell("Type")
            ' Returns the value's position in the combo's Items, so it matches the enum only when
            ' the items are listed in enum order; an absent value gives -1.
            Return cMaille.Items.IndexOf(cMaille.Value)
        End Get
        Set(value As eTypeMaille)
            GetCell("Type").Value = value.ToString
        End Set
    End Property

    Public Property PosX As Double
        Get
            Return GetCell("PosX").Value
        End Get
        Set(value As Double)
            GetCell("PosX").Value = value
        End Set
    End Property

    Public Property FlagJonction As Boolean
        Get
            Return GetCell("Jonction").Value
        End Get
        Set(value As Boolean)
            GetCell("Jonction").Value = value
        End Set
    End Property

End Class
