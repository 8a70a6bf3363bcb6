' Lets the user pick and order columns, then writes them as a semicolon-separated CSV file, either
' from a grid of decompte rows or from the Tarif table of a dataset. Each constructor first
' restores the saved column list, with its order and check marks, from its own ini file under the
' application data folder, then appends the remaining columns not yet listed. On OK the chosen
' file gets a header line of the checked names followed by one line per row. The list is then
' saved back to the ini file, so the next opening restores it. The up and down buttons reorder the
' list, which sets the column order of the CSV.
Option Explicit On
Imports System.IO
Imports System.Text

Public Class frmSaveCSV


    Private InidecomptefileName As String
    Private IniDbfileName As String
    ''' <summary>
    ''' Each constructor sets only one of these two fields; btnOK_Click picks the export from
    ''' whichever is not Nothing.
    ''' </summary>
    Private dgvDecompte As DataGridView = Nothing
    Private myDs As MultiDECDataSet = Nothing

    ''' <summary>
    ''' ReadParam runs while myDs is still Nothing, so saved names are checked against
    ''' frmParam.GridDecompte's columns; visible columns not restored are then appended unchecked.
    ''' </summary>
    Public Sub New(ByRef pGridDecompte As DataGridView)

        InidecomptefileName = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\MultiDEC\paramcsv.ini"
        IniDbfileName = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\MultiDEC\paramexpdb.ini"

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        dgvDecompte = pGridDecompte

        CheckedListBox1.Items.Clear()
        ReadParam(InidecomptefileName)

        'remplie liste avec colonnes visibles
        For Each col As DataGridViewColumn In dgvDecompte.Columns
            ' The Contains test stops a column already restored from the ini file from being
            ' listed a second time.
            If col.Visible And Not CheckedListBox1.Items.Contains(col.Name) Then
                CheckedListBox1.Items.Add(col.Name)
            End If
        Next
    End Sub

    Public Sub New(ByRef pDS As MultiDECDataSet)

        InidecomptefileName = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\MultiDEC\paramcsv.ini"
        IniDbfileName = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\MultiDEC\paramexpdb.ini"

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

        CheckedListBox1.Items.Clear()
        ' myDs is set before ReadParam, which checks the saved names against the table's columns.
        myDs = pDS
        ReadParam(IniDbfileName)

        'remplie liste avec colonnes
        For Each col As DataColumn In myDs.Tarif.Columns
            ' Columns whose caption contains "Prix" are never offered for export; the Contains test
            ' stops a column restored by ReadParam from being listed twice.
            If Not col.Caption.Contains("Prix") And Not CheckedListBox1.Items.Contains(col.Caption) Then
                CheckedListBox1.Items.Add(col.Caption)
            End If
        Next

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        Using fileExp As New SaveFileDialog
            fileExp.Filter = "Fichier CSV|*.csv"
            fileExp.FileName = "export.csv"
            fileExp.Title = "Export décompte CSV"

            ' On cancel nothing is written and the form stays open.
            If fileExp.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso fileExp.FileName <> "" Then
                Using csvFile As New System.IO.StreamWriter(fileExp.OpenFile, Encoding.UTF8)
                    If Not IsNothing(dgvDecompte) Then
                        ExportDecompte(csvFile)
                        ' The column list is saved only after the export returns, so an exception
                        ' during the export leaves the previous ini file unchanged.
                        SaveParam(InidecomptefileName)
                    End If
                    If Not IsNothing(myDs) Then
                        ExportDatabase(csvFile)
                        SaveParam(IniDbfileName)
                    End If
                End Using

                MsgBox("Export terminé !", MsgBoxStyle.Information, "Export CSV")
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If

        End Using

    End Sub

    ''' <summary>
    ''' Columns follow the order of CheckedItems, so the list order set with the up and down buttons
    ''' is the CSV column order. Header names are written without ChampCSV quoting.
    ''' </summary>
    Private Sub ExportDecompte(ByRef pFile As StreamWriter)
        Dim ligneText As String = ""
        Dim first As Boolean = True

        For Each item As String In CheckedListBox1.CheckedItems
            If (Not first) Then
                ligneText += ";"
            End If
            ligneText += item
            first = False
        Next

        pFile.WriteLine(ligneText)

        ' Rows come from frmParam.GridDecompte, with cells looked up by column name.
        For Each ligne As DataGridViewRow In frmParam.GridDecompte.Rows
            ligneText = ""
            first = True
            For Each item As String In CheckedListBox1.CheckedItems
                If (Not first) Then
                    ligneText += ";"
                End If
                ' A DBNull cell gives an empty field, but the separator is still written. For
                ' example, checked A and B with A=1 and B null give the line "1;".
                If Not IsDBNull(ligne.Cells(item).Value) Then
                    ligneText &= ChampCSV(CStr(ligne.Cells(item).Value))
                Else
                    ligneText += ""
                End If

                first = False
            Next
            pFile.WriteLine(ligneText)
        Next
    End Sub

    Private Sub ExportDatabase(ByRef pFile As StreamWriter)
        Dim ligneText As String = ""
        Dim first As Boolean = True

        For Each item As String In CheckedListBox1.CheckedItems
            If (Not first) Then
                ligneText += ";"
            End If
            ligneText += item
            first = False
        Next

        pFile.WriteLine(ligneText)

        ' Each Tarif row gives one line, and checked names are looked up as table column names.
        For Each ligne As DataRow In myDs.Tarif.Rows
            ligneText = ""
            first = True
            For Each item As String In CheckedListBox1.CheckedItems
                If (Not first) Then
                    ligneText += ";"
                End If
                If Not IsDBNull(ligne.Item(item)) Then
                    ligneText += ChampCSV(ligne.Item(item).ToString)
                Else
                    ligneText += ""
                End If

                first = False
            Next
            pFile.WriteLine(ligneText)
        Next
    End Sub

    ''' <summary>
    ''' A value holding a ";", a quote or a line break is written between quotes, its quotes doubled,
    ''' so the fields of its line stay in their columns.
    ''' </summary>
    Private Function ChampCSV(ByVal pValeur As String) As String
        ' For example, the value a;b"c becomes "a;b""c", with its quote doubled and the whole
        ' value in quotes.
        If pValeur IsNot Nothing AndAlso pValeur.IndexOfAny({";"c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
            Return """" & pValeur.Replace("""", """""") & """"
        End If
        Return pValeur
    End Function

    ''' <summary>
    ''' Each line is written as "name;X" for a checked item or "name;" for an unchecked one, in the
    ''' current list order. The file is overwritten rather than appended to.
    ''' </summary>
    Private Sub SaveParam(ByVal pFilename As String)
        Using ParamFile As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(pFilename, False)
            Dim ASelectedState As String
            With CheckedListBox1
                For i As Integer = 0 To .Items.Count - 1
                    ASelectedState = ""
                    If .GetItemChecked(i) Then
                        ASelectedState = "X"
                    End If
                    ParamFile.WriteLine(.Items(i) & ";" & ASelectedState)
                Next
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Any error is swallowed, keeping the items read so far. This covers a missing file on first
    ''' use and a line without ";", where ligne(1) is out of range.
    ''' </summary>
    Private Sub ReadParam(ByVal pfileName As String)
        Try
            Dim ligne() As String
            Using paramFile As System.IO.StreamReader = My.Computer.FileSystem.OpenTextFileReader(pfileName)
                Do While Not paramFile.EndOfStream
                    ligne = paramFile.ReadLine.Split(";")

                    ' The three-argument If evaluates only the branch it picks, so frmParam is not
                    ' touched in dataset mode. A saved name is kept only if that column still
                    ' exists.
                    If If(IsNothing(myDs), Not IsNothing(frmParam.GridDecompte.Columns(ligne(0))), myDs.Tarif.Columns.Contains(ligne(0))) Then
                        CheckedListBox1.Items.Add(ligne(0), (ligne(1) = "X"))
                    End If
                Loop
            End Using

        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnUP_Click(sender As Object, e As EventArgs) Handles btnUP.Click
        With CheckedListBox1
            ' The first item cannot move up, and -1 (no selection) also fails this test.
            If .SelectedIndex > 0 Then
                MoveItem(.SelectedIndex, .SelectedIndex - 1)
            End If
        End With
    End Sub

    Private Sub btnDOWN_Click(sender As Object, e As EventArgs) Handles btnDOWN.Click
        With CheckedListBox1
            If .SelectedIndex >= 0 AndAlso .SelectedIndex < .Items.Count - 1 Then
                MoveItem(.SelectedIndex, .SelectedIndex + 1)
            End If
        End With
    End Sub

    ''' <summary>
    ''' The check state is read before RemoveAt, since removing the item drops it. An indeterminate
    ''' item is reinserted as checked. Moving the selection with the item lets repeated clicks keep
    ''' moving it.
    ''' </summary>
    Private Sub MoveItem(ByVal pCurrentIndex As Integer, ByVal pNewIndex As Integer)
        With CheckedListBox1
            Dim aCheckedState As CheckState = CheckState.Unchecked
            Select Case .GetItemCheckState(pCurrentIndex)
                Case CheckState.Checked
                    aCheckedState = CheckState.Checked
                Case CheckState.Indeterminate
                    aCheckedState = CheckState.Checked
            End Select

            Dim aText As String = .Items(pCurrentIndex)
            .Items.RemoveAt(pCurrentIndex)
            .Items.Insert(pNewIndex, aText)
            .SetItemCheckState(pNewIndex, aCheckedState)
            .SelectedIndex = pNewIndex
        End With
    End Sub
End Class
