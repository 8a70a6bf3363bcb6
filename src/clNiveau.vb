''' <summary>
''' Represents one row of the structure's GridPlanchers grid, reading and writing its cells by fixed
''' position: 0 level Z, 1 type combo, 2 console reference, 3 PareGravois, 4 height. The level index
''' is kept in a field, outside the cells. Rows are built from values, copied from another row, or
''' parsed from a ";"-separated line.
''' </summary>
Public Class clNiveau
    Inherits DataGridViewRow
    Public Enum eTypeNiveau 'Reprend uniquement les types simple attachés au plancher
        Complet
        Acces_Seul
        Acces_Seul_diago
    End Enum

    Private vIndexNiveau As Integer
    Private oStructureFacade As ucStructFacade = Nothing

    Public Sub New(ByRef pStructureFacade As ucStructFacade, pIndex As Integer, pTypeNiveau As eTypeNiveau, pPosZ As Double, pHauteur As Double, Optional pRefConsole As String = "")
        oStructureFacade = pStructureFacade
        Me.CreateCells(oStructureFacade.GridPlanchers)
        vIndexNiveau = pIndex
        ' TypeNiveau stores the combo item found at the enum's position.
        TypeNiveau = pTypeNiveau
        PosZ = pPosZ
        RefConsole = pRefConsole
        hauteur = pHauteur
    End Sub

    Public Sub New(ByRef pStructureFacade As ucStructFacade, ByRef prow As DataGridViewRow)
        oStructureFacade = pStructureFacade
        Me.CreateCells(oStructureFacade.GridPlanchers)
        Me.CreateCells(oStructureFacade.GridPlanchers)
        For i As Integer = 0 To Cells.Count - 1
            Cells(i).Value = prow.Cells(i).Value
        Next
        ' The copy's index is the number of levels Niveaux already holds.
        vIndexNiveau = oStructureFacade.Niveaux.Count
    End Sub

    Public Sub New(ByRef pStructureFacade As ucStructFacade, pTxtRow As String)
        oStructureFacade = pStructureFacade
        Me.CreateCells(pStructureFacade.GridPlanchers)
        CreateCellsInstance()
        'Initiate from text
        For iCol As Integer = 0 To Cells.Count - 1
            Dim pCellType As String = Cells(iCol).GetType.ToString
            If pCellType = "System.Windows.Forms.DataGridViewTextBoxCell" OrElse pCellType = "System.Windows.Forms.DataGridViewComboBoxCell" Then
                ' Field i goes to cell i and check boxes are true only for exactly "True"; a short
                ' line throws. This constructor leaves IndexNiveau at 0.
                Cells(iCol).Value = pTxtRow.Split(";")(iCol)
            ElseIf pCellType = "System.Windows.Forms.DataGridViewCheckBoxCell" Then
                Cells(iCol).Value = pTxtRow.Split(";")(iCol).Equals("True")
            End If
        Next
    End Sub

    Public Property Hauteur As Double
        Get
            Return Cells(4).Value
        End Get
        Set(value As Double)
            Cells(4).Value = value
        End Set
    End Property

    Public ReadOnly Property StructureFacade As ucStructFacade
        Get
            Return oStructureFacade
        End Get
    End Property

    Public Property IndexNiveau As Integer
        Get
            Return vIndexNiveau
        End Get
        Set(value As Integer)
            vIndexNiveau = value
        End Set
    End Property

    Public Property PosZ As Double
        Get
            Return Cells(0).Value
        End Get
        Set(value As Double)
            Cells(0).Value = value
        End Set
    End Property

    Public ReadOnly Property cbNiveau As DataGridViewComboBoxCell
        Get
            Return Cells(1)
        End Get
    End Property

    Public Property TypeNiveau As eTypeNiveau
        Get
            ' The item object is stored and read back as its position in Items, so setter and
            ' getter round-trip; an unknown value reads as -1.
            Return cbNiveau.Items.IndexOf(cbNiveau.Value)
        End Get
        Set(value As eTypeNiveau)
            cbNiveau.Value = cbNiveau.Items(CInt(value))
        End Set
    End Property

    Public Property PareGravois As Boolean
        Get
            Return Cells(3).Value
        End Get
        Set(value As Boolean)
            Cells(3).Value = value
        End Set
    End Property

    Public Property RefConsole As String
        Get
            Return Cells(2).Value
        End Get
        Set(value As String)
            Cells(2).Value = value
        End Set
    End Property


    Public Sub MajTypeNiveau()
    End Sub

    Public Sub MajTypeConsole()


    End Sub

    Public Sub MajPareGravois()

    End Sub


End Class
