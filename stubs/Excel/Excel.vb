' Stand-in for Excel's automation server (this is not Excel): only the members that MultiDEC's
' export to Excel calls. Workbooks.Add reads the template through NPOI (.xls or .xlsx) into
' cells held in memory; SaveAs writes those sheets and cells back through NPOI. Formulas are kept
' as written, their row references moved as Excel moves them when rows are copied, inserted or
' deleted: nothing here evaluates them, the saved file asks to be recalculated on opening.
Namespace Microsoft.Office.Interop.Excel

    Public Enum XlFileFormat
        xlExcel8 = 56
    End Enum

    <ProgId("Excel.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Public Property DisplayAlerts As Boolean = True
        Public ReadOnly Property Workbooks As Workbooks
        ' Rows taken by the last Range.Copy, from row CopieLigne on, put in by Range.Insert.
        Friend Copie As List(Of SortedDictionary(Of Integer, Object))
        Friend CopieLigne As Integer

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly App As Application

        Friend Sub New(App As Application)
            Me.App = App
        End Sub

        ' A new unsaved workbook holding the sheets and cells of the template; the template file
        ' is only read. A missing file throws.
        Public Function Add(Template As Object) As Workbook
            Dim Classeur As New Workbook(App)
            Using fs = File.OpenRead(CStr(Template))
                Dim Modele = WorkbookFactory.Create(fs)
                For i = 0 To Modele.NumberOfSheets - 1
                    Dim Feuille As New Worksheet(Classeur, Modele.GetSheetName(i))
                    For Each Ligne As IRow In Modele.GetSheetAt(i)
                        For Each Cellule As ICell In Ligne
                            Dim v As Object = Nothing
                            Select Case Cellule.CellType
                                Case CellType.Numeric : v = Cellule.NumericCellValue
                                Case CellType.String : v = Cellule.StringCellValue
                                Case CellType.Boolean : v = Cellule.BooleanCellValue
                                Case CellType.Formula : v = New Formule With {.Texte = Cellule.CellFormula}
                            End Select
                            If v IsNot Nothing Then Feuille.Ligne(Cellule.RowIndex + 1)(Cellule.ColumnIndex + 1) = v
                        Next
                    Next
                    Classeur.Feuilles.Add(Feuille)
                Next
            End Using
            Return Classeur
        End Function
    End Class

    Public Class Workbook
        Friend ReadOnly App As Application
        Friend ReadOnly Feuilles As New List(Of Worksheet)
        Friend Active As Worksheet

        Friend Sub New(App As Application)
            Me.App = App
        End Sub

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return New Sheets(Me)
            End Get
        End Property

        ' Writes .xls with xlExcel8 or, without FileFormat, a name ending in ".xls"; else .xlsx. As
        ' Excel does, a name without extension gets the one of its format; a name without folder
        ' goes to the current folder. An existing file is replaced.
        Public Sub SaveAs(Filename As Object, Optional FileFormat As Object = Nothing)
            Dim Nom As String = CStr(Filename)
            Dim Xls As Boolean
            If FileFormat Is Nothing Then
                Xls = Path.GetExtension(Nom).ToLowerInvariant() = ".xls"
            Else
                Xls = CInt(FileFormat) = XlFileFormat.xlExcel8
            End If
            If Path.GetExtension(Nom) = "" Then Nom &= If(Xls, ".xls", ".xlsx")
            Dim Sortie As IWorkbook
            If Xls Then Sortie = New HSSFWorkbook() Else Sortie = New XSSFWorkbook()
            Dim StyleDate = Sortie.CreateCellStyle()
            StyleDate.DataFormat = 14  'Date courte de la machine qui ouvre le fichier
            For Each Feuille In Feuilles
                Dim Sh = Sortie.CreateSheet(Feuille.Name)
                Sh.ForceFormulaRecalculation = True
                For Each l In Feuille.Lignes
                    Dim r = Sh.CreateRow(l.Key - 1)
                    For Each c In l.Value
                        Dim Cellule = r.CreateCell(c.Key - 1)
                        Dim v = c.Value
                        If TypeOf v Is Formule Then
                            Try
                                Cellule.SetCellFormula(DirectCast(v, Formule).Texte)
                            Catch ex As Exception  'Formule que NPOI ne sait pas lire (ex. noms français) : gardée en texte
                                Cellule.SetCellValue("=" & DirectCast(v, Formule).Texte)
                            End Try
                        ElseIf TypeOf v Is Date Then
                            Cellule.SetCellValue(CDate(v))
                            Cellule.CellStyle = StyleDate
                        ElseIf TypeOf v Is Double Then
                            Cellule.SetCellValue(CDbl(v))
                        ElseIf TypeOf v Is Boolean Then
                            Cellule.SetCellValue(CBool(v))
                        Else
                            Cellule.SetCellValue(CStr(v))
                        End If
                    Next
                Next
            Next
            If Active IsNot Nothing AndAlso Feuilles.Contains(Active) Then Sortie.SetActiveSheet(Feuilles.IndexOf(Active))
            Using fs = File.Create(Nom)
                Sortie.Write(fs)
            End Using
        End Sub
    End Class

    Public Class Sheets
        Implements IEnumerable
        Private ReadOnly Classeur As Workbook

        Friend Sub New(Classeur As Workbook)
            Me.Classeur = Classeur
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As Worksheet
            Get
                For Each Feuille In Classeur.Feuilles
                    If String.Equals(Feuille.Name, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return Feuille
                Next
                Throw New ArgumentException("Feuille introuvable : " & CStr(Index))
            End Get
        End Property

        ' Runs over a copy of the list, so that a sheet can be deleted inside For Each.
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Classeur.Feuilles.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class Worksheet
        Friend ReadOnly Classeur As Workbook
        Public Property Name As String
        ' Cells by row then column, both counted from 1: Double, String, Boolean, Date or Formule.
        Friend Lignes As New SortedDictionary(Of Integer, SortedDictionary(Of Integer, Object))

        Friend Sub New(Classeur As Workbook, Name As String)
            Me.Classeur = Classeur
            Me.Name = Name
        End Sub

        Friend Function Ligne(r As Integer) As SortedDictionary(Of Integer, Object)
            If Not Lignes.ContainsKey(r) Then Lignes(r) = New SortedDictionary(Of Integer, Object)
            Return Lignes(r)
        End Function

        Public ReadOnly Property Cells(RowIndex As Integer, ColumnIndex As Integer) As Range
            Get
                Return New Range(Me, RowIndex, RowIndex, ColumnIndex)
            End Get
        End Property

        ' Whole rows, "a:b" or "a".
        Public ReadOnly Property Rows(Index As Object) As Range
            Get
                Dim Bornes = CStr(Index).Split(":"c)
                Return New Range(Me, CInt(Bornes(0)), CInt(Bornes(Bornes.Length - 1)), 0)
            End Get
        End Property

        Public Sub Delete()
            Classeur.Feuilles.Remove(Me)
        End Sub

        Public Sub Activate()
            Classeur.Active = Me
        End Sub

        ' Nothing is evaluated here (see top of file).
        Public Sub Calculate()
        End Sub

        ' Moves the rows from Depuis on by n rows (down when n > 0; when n < 0, rows Depuis + n to
        ' Depuis - 1 are gone) and, as Excel does, the references of the sheet's formulas to them.
        Friend Sub Decaler(Depuis As Integer, n As Integer)
            Dim Nouvelles As New SortedDictionary(Of Integer, SortedDictionary(Of Integer, Object))
            For Each l In Lignes
                Nouvelles(If(l.Key >= Depuis, l.Key + n, l.Key)) = l.Value
            Next
            Lignes = Nouvelles
            For Each l In Lignes.Values
                For Each c In l.Keys.ToList()
                    If TypeOf l(c) Is Formule Then
                        l(c) = DirectCast(l(c), Formule).Decale(Function(r, Absolue, Bout)
                                                                    If r >= Depuis Then Return r + n
                                                                    If r < Depuis + Math.Min(n, 0) Then Return r
                                                                    ' A range keeps its rows that remain.
                                                                    Return If(Bout = 1, Depuis + n, If(Bout = 2, Depuis + n - 1, 0))
                                                                End Function)
                    End If
                Next
            Next
        End Sub
    End Class

    Friend Class Formule
        Public Texte As String  'Sans le "=" de tête

        ' A cell reference outside quoted texts and sheet names: column and row, each maybe with
        ' "$", and a second cell after ":" for a range. References to other sheets are left alone.
        Private Shared ReadOnly Reference As New Regex("""[^""]*""|'[^']*'|(?<![\w.!$:])(\$?[A-Z]{1,3})(\$?)(\d+)(?::(\$?[A-Z]{1,3})(\$?)(\d+))?(?![\w(!])")

        ' The formula with each row reference replaced by Ligne(row, written with "$", 0 for a
        ' single cell, 1 for a range's first cell, 2 for its last). A row under 1, or a range with
        ' no row left, gives #REF!, as in Excel.
        Friend Function Decale(Ligne As Func(Of Integer, Boolean, Integer, Integer)) As Formule
            Return New Formule With {.Texte = Reference.Replace(Texte, Function(m)
                If Not m.Groups(3).Success Then Return m.Value
                Dim l1 = Ligne(CInt(m.Groups(3).Value), m.Groups(2).Value = "$", If(m.Groups(6).Success, 1, 0))
                If Not m.Groups(6).Success Then Return If(l1 < 1, "#REF!", m.Groups(1).Value & m.Groups(2).Value & l1)
                Dim l2 = Ligne(CInt(m.Groups(6).Value), m.Groups(5).Value = "$", 2)
                Return If(l1 < 1 OrElse l2 < l1, "#REF!", m.Groups(1).Value & m.Groups(2).Value & l1 & ":" & m.Groups(4).Value & m.Groups(5).Value & l2)
            End Function)}
        End Function
    End Class

    ' A cell (Colonne > 0) or whole rows Ligne1 to Ligne2 (Colonne = 0).
    Public Class Range
        Private ReadOnly Feuille As Worksheet
        Private ReadOnly Ligne1, Ligne2, Colonne As Integer

        Friend Sub New(Feuille As Worksheet, Ligne1 As Integer, Ligne2 As Integer, Colonne As Integer)
            Me.Feuille = Feuille
            Me.Ligne1 = Ligne1
            Me.Ligne2 = Ligne2
            Me.Colonne = Colonne
        End Sub

        Public Property Value As Object
            Get
                Dim v As Object = Nothing
                If Feuille.Lignes.ContainsKey(Ligne1) Then Feuille.Lignes(Ligne1).TryGetValue(Colonne, v)
                If TypeOf v Is Formule Then Return "=" & DirectCast(v, Formule).Texte
                Return v
            End Get
            Set(v As Object)
                ' As Excel does: "=…" is a formula, a leading apostrophe keeps the rest as text, a
                ' text that reads as a number is stored as a number, "" empties the cell.
                If v Is Nothing Then
                ElseIf TypeOf v Is String Then
                    Dim s As String = v, d As Double
                    If s = "" Then
                        v = Nothing
                    ElseIf s.StartsWith("=") AndAlso s.Length > 1 Then
                        v = New Formule With {.Texte = s.Substring(1)}
                    ElseIf s.StartsWith("'") Then
                        v = s.Substring(1)
                    ElseIf Double.TryParse(s, NumberStyles.Float, CultureInfo.CurrentCulture, d) Then
                        v = d
                    End If
                Else
                    Select Case Type.GetTypeCode(v.GetType())
                        Case TypeCode.DBNull : v = Nothing
                        Case TypeCode.SByte To TypeCode.Decimal : v = CDbl(v)
                        Case TypeCode.Boolean, TypeCode.DateTime
                        Case Else : v = v.ToString()
                    End Select
                End If
                If v Is Nothing Then
                    If Feuille.Lignes.ContainsKey(Ligne1) Then Feuille.Lignes(Ligne1).Remove(Colonne)
                Else
                    Feuille.Ligne(Ligne1)(Colonne) = v
                End If
            End Set
        End Property

        ' The formula as written, or the constant as text ("" for an empty cell).
        Public Property Formula As Object
            Get
                Dim v = Value
                If v Is Nothing Then Return ""
                If TypeOf v Is Double Then Return CDbl(v).ToString(CultureInfo.InvariantCulture)
                If TypeOf v Is Boolean Then Return If(v, "TRUE", "FALSE")
                Return CStr(v)
            End Get
            Set(v As Object)
                Value = v
            End Set
        End Property

        Public Property FormulaR1C1 As Object
            Get
                Return Formula
            End Get
            Set(v As Object)
                Value = v
            End Set
        End Property

        Public Property FormulaLocal As Object
            Get
                Return Formula
            End Get
            Set(v As Object)
                Value = v
            End Set
        End Property

        ' Nothing is evaluated here (see top of file).
        Public Sub Calculate()
        End Sub

        Public Sub Copy()
            Dim Copie As New List(Of SortedDictionary(Of Integer, Object))
            For r = Ligne1 To Ligne2
                Copie.Add(If(Feuille.Lignes.ContainsKey(r), New SortedDictionary(Of Integer, Object)(Feuille.Lignes(r)), Nothing))
            Next
            Feuille.Classeur.App.Copie = Copie
            Feuille.Classeur.App.CopieLigne = Ligne1
        End Sub

        ' Shifts the rows from Ligne1 down and, after a Copy, fills the new rows with the copied
        ' ones, whose relative row references move with them; else they stay empty.
        Public Sub Insert()
            Dim Copie = Feuille.Classeur.App.Copie
            Dim n = If(Copie Is Nothing, Ligne2 - Ligne1 + 1, Copie.Count)
            Dim d = Ligne1 - Feuille.Classeur.App.CopieLigne
            Feuille.Decaler(Ligne1, n)
            If Copie Is Nothing Then Exit Sub
            For i = 0 To n - 1
                If Copie(i) IsNot Nothing Then
                    Dim l As New SortedDictionary(Of Integer, Object)(Copie(i))
                    For Each c In l.Keys.ToList()
                        If TypeOf l(c) Is Formule Then l(c) = DirectCast(l(c), Formule).Decale(Function(r, Absolue, Bout) If(Absolue, r, r + d))
                    Next
                    Feuille.Lignes(Ligne1 + i) = l
                End If
            Next
        End Sub

        ' Removes rows Ligne1 to Ligne2 and shifts the rows below up.
        Public Sub Delete()
            For r = Ligne1 To Ligne2
                Feuille.Lignes.Remove(r)
            Next
            Feuille.Decaler(Ligne2 + 1, -(Ligne2 - Ligne1 + 1))
        End Sub
    End Class

End Namespace
