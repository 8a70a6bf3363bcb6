' Packs the state of a parameter form and its drawing into a zip archive and restores them from
' one. In Save mode the constructor makes a random temp folder, exports the drawing there as
' modele.dwg and starts parametres.mdc with a version header and a structure line. SaveContainer
' then walks the controls recursively and writes tagged lines, and SaveToFile writes the footer
' and zips the folder. In Open mode, OpenFile extracts the archive into the temp folder, reads the
' header and structure line to prepare the form, then replays the control lines through
' ReadContainer, ReadCtrl and ReadDataGridView before loading the drawing. Each block opens with
' "<...>" and closes with a matching "</...>" line, and every reader stops on that exact closing
' text, so type and name strings must match between save and read.
Imports System.IO
Imports Ionic.Zip
Public Class clFileDevis
    Implements IDisposable
    ''' <summary>
    ''' Set only by OpenFile and shared by all the Read methods. Each one consumes lines up to its
    ''' own closing tag and leaves the reader on the next line for its caller.
    ''' </summary>
    Dim myReader As StreamReader
    ''' <summary>
    ''' Created only in Save mode, by the constructor; the Save methods append to it in call order.
    ''' </summary>
    Dim myWriter As StreamWriter
    Dim myDocDessin As clDocDessin
    ''' <summary>
    ''' A new folder under the system temp path for each instance. It holds modele.dwg and
    ''' parametres.mdc before zipping or after extraction; it has no trailing separator, so later
    ''' paths add "\".
    ''' </summary>
    Dim tmpPath As String
    Enum eFileDevisMode
        Save
        Open
    End Enum
    Dim myMode As eFileDevisMode
    ''' <summary>
    ''' Makes sure the footer is written once, even when both SaveToFile and Dispose call
    ''' CloseWriter.
    ''' </summary>
    Dim WriterClosed As Boolean = False
    Sub New(ByVal pMode As eFileDevisMode, ByRef pDocDessin As clDocDessin)
        myMode = pMode
        myDocDessin = pDocDessin
        ' GetTempPath ends with a separator, so appending the random name gives a direct subfolder
        ' of the temp directory.
        tmpPath = Path.GetTempPath() + Path.GetRandomFileName()
        Directory.CreateDirectory(tmpPath)
        If myMode = eFileDevisMode.Save Then
            ' The drawing is exported into the same folder so that SaveToFile zips it alongside
            ' the parameters.
            myDocDessin.myDoc.ExportToFile(tmpPath + "\modele.dwg")
            myWriter = New StreamWriter(tmpPath + "\parametres.mdc")
            ' Must match StartMsg in OpenFile character for character, or the file is rejected on
            ' opening.
            myWriter.WriteLine($"<multidec|versionfichier:3>")
            If myDocDessin.typeStructure = clDocDessin.eTypeStructure.Facade Then
                ' The enums are interpolated by name, for example
                ' "<structure:Facade|configuration:En_L>"; OpenFile splits on "|" and ":" to get
                ' back "Facade" and "En_L".
                myWriter.WriteLine($"<structure:{myDocDessin.typeStructure}|configuration:{myDocDessin.GetStructureHM.ConfigStructure}>")
            Else
                myWriter.WriteLine("<structure:{0}|configuration:{1}", CInt(TypeStructure), "N/A")
            End If
        End If

    End Sub
    ''' <summary>
    ''' Gives callers the temp folder, whose whole contents SaveToFile zips.
    ''' </summary>
    ReadOnly Property GetPath
        Get
            Return tmpPath
        End Get
    End Property
    ''' <summary>
    ''' Writes the footer that OpenFile compares with EndMsg. Flushing and closing make
    ''' parametres.mdc complete on disk before it is zipped.
    ''' </summary>
    Private Sub CloseWriter()
        If WriterClosed = False Then
            myWriter.WriteLine($"</multidec|versionfichier:3>")
            myWriter.Flush()
            myWriter.Close()
            WriterClosed = True
        End If
    End Sub
    ''' <summary>
    ''' Closes the writer first, so no SaveContainer call can follow. Deleting an existing file
    ''' first means the archive holds only the current temp folder's files.
    ''' </summary>
    Public Sub SaveToFile(ByVal pFileName As String)
        CloseWriter()
        Try
            If File.Exists(pFileName) Then
                File.Delete(pFileName)
            End If
            Using zip As ZipFile = New ZipFile(pFileName)
                ' AddDirectory puts the folder's contents at the archive root, which is where
                ' OpenFile expects modele.dwg and parametres.mdc after extraction.
                zip.AddDirectory(tmpPath)
                zip.Save()
            End Using

        Catch ex As Exception
            ' The caller reports the failure, so the quote is not shown as saved.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Steps run in a fixed order: extract, check the header, set up the form for the structure
    ''' type, restore the controls, then load the drawing.
    ''' </summary>
    Sub OpenFile(ByVal pFileName As String, ByVal ParentForm As frmParam)
        Dim TypeFacade As String
        Dim FirstLine As String
        Dim ConfigStructure As String
        'Extraction du fichier
        Using zip As ZipFile = New ZipFile(pFileName)
            ' The trailing separator keeps the prefix test from accepting a sibling folder whose
            ' name merely starts with the same text, such as "abc1" next to "abc".
            Dim basePath As String = Path.GetFullPath(tmpPath).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
            For Each entry As ZipEntry In zip
                Dim targetPath As String = Path.GetFullPath(Path.Combine(tmpPath, entry.FileName))
                ' Entries whose resolved path falls outside the temp folder, such as "..\x", are
                ' not extracted.
                If targetPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase) Then
                    entry.Extract(tmpPath)
                End If
            Next
        End Using
        ' The reader stays open after this method returns; Dispose closes it.
        myReader = New StreamReader($"{tmpPath}\parametres.mdc")
        FirstLine = myReader.ReadLine
        ConfigStructure = ""
        Dim StartMsg As String = "<multidec|versionfichier:3>"
        Dim EndMsg As String = "</multidec|versionfichier:3>"
        'test si fichier MultiDEC
        If FirstLine.StartsWith(StartMsg) Then
            FirstLine = myReader.ReadLine
            If FirstLine.StartsWith("<structure:") Then
                ' "<structure:Facade|configuration:Droite>" splits on "|" to "<structure:Facade",
                ' then on ":" to "Facade".
                TypeFacade = FirstLine.Split(New Char() {"|"c})(0).Split(New Char() {":"c})(1)
                If TypeFacade = "Facade" Then
                    ' The second part, "configuration:Droite>", becomes "Droite>" and then, once
                    ' ">" is removed, "Droite".
                    ConfigStructure = FirstLine.Split(New Char() {"|"c})(1).Split(New Char() {":"c})(1).Replace(">", "")
                End If
                Select Case TypeFacade
                    Case "Facade"
                        ' The tabs are shown and InitFacade runs before CurrentFacade is used. A
                        ' configuration text that matches no case leaves ConfigStructure
                        ' unchanged.
                        ParentForm.AfficheTab("TabFacade2020")
                        ParentForm.AfficheTab("TabStructure")
                        ParentForm.InitFacade()
                        Select Case ConfigStructure
                            Case "Droite"
                                ParentForm.CurrentFacade.ConfigStructure = ClModele.eConfigStructure.Droite
                            Case "En_L"
                                ParentForm.CurrentFacade.ConfigStructure = ClModele.eConfigStructure.En_L
                            Case "En_U"
                                ParentForm.CurrentFacade.ConfigStructure = ClModele.eConfigStructure.En_U
                        End Select
                        ParentForm.CurrentFacade.AfficheStructures()
                        myDocDessin.typeStructure = clDocDessin.eTypeStructure.Facade
                    Case clDocDessin.eTypeStructure.EscalierLimons
                        ParentForm.InitTourLimon()
                    Case clDocDessin.eTypeStructure.EscaliersAlu
                        ParentForm.InitTourAlu()
                    Case clDocDessin.eTypeStructure.SafeAccess
                        TypeStructure = clDocDessin.eTypeStructure.SafeAccess
                        ParentForm.InitSafeAccess()
                    Case Else
                End Select
                ' Each pass restores the form's container block through ReadContainer. The loop
                ' ends when the next line is the footer or the stream runs out.
                ParentForm.AfficheTab("TabDecompte")
                Do Until FirstLine = EndMsg Or myReader.EndOfStream = True
                    ReadContainer(ParentForm)
                    If Not (myReader.EndOfStream) Then
                        FirstLine = myReader.ReadLine
                    End If
                Loop
                ' The drawing is loaded only after every control line has been read.
                myDocDessin.OpenBibli($"{tmpPath}\modele.dwg", False)
                myDocDessin.AfficheControle()
            End If
        Else
            MsgBox("Format de fichier non reconnu par cette version de MultiDEC", vbCritical Or vbMsgBoxSetForeground, "Ouverture Devis")
        End If
    End Sub
    ''' <summary>
    ''' Late-bound on Object, so any control that has the requested property works. Property names
    ''' are matched case-insensitively, and each one is written as a single "&lt;name:value&gt;"
    ''' line between opening and closing lines built from the full type name and control name.
    ''' </summary>
    Private Sub SaveCtrl(ByVal pCtrl As Object, ByVal pProperties As String())
        myWriter.WriteLine($"<{pCtrl.GetType.ToString}|name:{pCtrl.Name}>")
        For Each tmpProp As String In pProperties
            Select Case tmpProp.ToLower
                Case "text"
                    myWriter.WriteLine($"<text:{pCtrl.text}>")
                Case "value"
                    myWriter.WriteLine($"<value:{pCtrl.Value}>")
                Case "checkstate"
                    ' The tag is written with capitals; ReadCtrl lowercases the line before
                    ' matching, so it still matches.
                    myWriter.WriteLine($"<CheckState:{pCtrl.CheckState}>")
                Case "checked"
                    myWriter.WriteLine($"<checked:{pCtrl.Checked}>")
                Case "selecteditem"
                    myWriter.WriteLine($"<selecteditem:{pCtrl.SelectedItem}>")
            End Select
        Next
        myWriter.WriteLine($"</{pCtrl.GetType.ToString}|name:{pCtrl.Name}>")

    End Sub
    ''' <summary>
    ''' Expects ReadContainer to have consumed the opening line already, and reads until the exact
    ''' closing line. For "&lt;text:abc&gt;" (length 10), Substring(6, 3) gives "abc", dropping the
    ''' tag and the "&gt;".
    ''' </summary>
    Private Sub ReadCtrl(ByVal pCtrl As Object)
        Dim TxtBuffer As String = myReader.ReadLine
        Dim txtBufferToLower As String
        Do Until TxtBuffer = $"</{pCtrl.GetType.ToString}|name:{pCtrl.Name}>"
            txtBufferToLower = TxtBuffer.ToLower

            Select Case True
                Case txtBufferToLower.StartsWith("<text:")
                    ' The lowercased copy is used only for matching; the value comes from the
                    ' original line so its case is kept.
                    pCtrl.text = TxtBuffer.Substring(6, txtBufferToLower.Length - 7)
                Case txtBufferToLower.StartsWith("<value:")
                    pCtrl.value = TxtBuffer.Substring(7, txtBufferToLower.Length - 8)
                Case txtBufferToLower.StartsWith("<checkstate:")
                    pCtrl.checkstate = ParseCheckState(TxtBuffer.Substring(12, txtBufferToLower.Length - 13))
                Case txtBufferToLower.StartsWith("<checked:")
                    ' Compared with "True" because that is how a Boolean is interpolated on save.
                    pCtrl.checked = (TxtBuffer.Substring(9, txtBufferToLower.Length - 10) = "True")
                Case txtBufferToLower.StartsWith("<selecteditem:")
                    pCtrl.selecteditem = TxtBuffer.Substring(14, txtBufferToLower.Length - 15)
            End Select
            TxtBuffer = myReader.ReadLine
        Loop
    End Sub
    ''' <summary>
    ''' Any text other than "Checked", including "Indeterminate", gives Unchecked.
    ''' </summary>
    Private Function ParseCheckState(ByVal pValeur As String) As CheckState
        Select Case pValeur
            Case "Checked"
                Return CheckState.Checked
            Case Else
                Return CheckState.Unchecked
        End Select
    End Function
    ''' <summary>
    ''' Adding rows is switched off while the rows are written, so the grid's blank new-row
    ''' placeholder is not saved; the setting is restored afterwards. A cell line looks like
    ''' "&lt;cell:2:ColName|value:12&gt;", carrying the displayed FormattedValue.
    ''' </summary>
    Private Sub SaveDataGridView(ByVal pGrid As DataGridView)
        myWriter.WriteLine($"<{pGrid.GetType.ToString}|name:{pGrid.Name}>")
        Dim tmpAllowUserToAddRows As Boolean = pGrid.AllowUserToAddRows
        pGrid.AllowUserToAddRows = False
        For Each dr As DataGridViewRow In pGrid.Rows
            myWriter.WriteLine($"<row:{dr.Index}>")
            For Each dc As DataGridViewCell In dr.Cells
                myWriter.WriteLine($"<cell:{dc.ColumnIndex}:{dc.OwningColumn.Name}|value:{dc.FormattedValue}>")
            Next
            myWriter.WriteLine($"</row:{dr.Index}>")
        Next
        myWriter.WriteLine($"</{pGrid.GetType.ToString}|name:{pGrid.Name}>")
        pGrid.AllowUserToAddRows = tmpAllowUserToAddRows
    End Sub
    ''' <summary>
    ''' Rows are appended to whatever the grid already holds. Lines other than "&lt;row:" openings
    ''' are ignored.
    ''' </summary>
    Private Sub ReadDataGridView(ByVal pGrid As DataGridView)
        Dim buffer As String
        buffer = myReader.ReadLine
        While Not (buffer = $"</{pGrid.GetType.ToString}|name:{pGrid.Name}>")
            If buffer.StartsWith("<row:") Then
                Dim tmpAddControl As Control
                Dim tmpUcStruct As ucStructFacade
                ' These rows are rebuilt through clMaille and clNiveau. They rely on the grid
                ' sitting exactly four parent levels below a ucStructFacade.
                If pGrid.Name = "GridLongMailles" Then
                    With pGrid.Rows
                        ' The fourth Parent up is a control whose own parent is taken as the
                        ' ucStructFacade passed to the clMaille constructor together with the
                        ' parsed row.
                        tmpAddControl = pGrid.Parent.Parent.Parent.Parent
                        tmpUcStruct = tmpAddControl.Parent
                        Dim tmpMaille As New clMaille(tmpUcStruct, ReadDataGridViewRow(pGrid, buffer))
                        tmpAddControl.Parent = tmpUcStruct
                        .Add(tmpMaille)
                    End With
                ElseIf pGrid.Name = "GridPlanchers" Then
                    With pGrid.Rows
                        tmpAddControl = pGrid.Parent.Parent.Parent.Parent
                        tmpUcStruct = tmpAddControl.Parent
                        Dim tmpNiveau As New clNiveau(tmpUcStruct, ReadDataGridViewRow(pGrid, buffer))
                        tmpAddControl.Parent = tmpUcStruct
                        .Add(tmpNiveau)
                    End With
                Else
                    pGrid.Rows.Add(ReadDataGridViewRow(pGrid, buffer))
                End If
            End If
            buffer = myReader.ReadLine
        End While
    End Sub
    ''' <summary>
    ''' The closing tag comes from the opening one, so "&lt;row:3&gt;" ends at "&lt;/row:3&gt;".
    ''' CreateCells gives one cell per grid column, which is why cells can be looked up by index.
    ''' </summary>
    Private Function ReadDataGridViewRow(ByVal pGrid As DataGridView, ByVal pEntete As String) As DataGridViewRow
        Dim buffer As String
        buffer = myReader.ReadLine
        Dim tmpdr As New DataGridViewRow
        tmpdr.CreateCells(pGrid)
        While Not (buffer = pEntete.Replace("<row:", "</row:"))
            If buffer.StartsWith("<cell:") Then
                ' The column is found by index, not by the saved column name; the text is
                ' converted to Integer implicitly.
                Dim tmpCol As Integer = buffer.Split(New Char() {"|"c})(0).Split(New Char() {":"c})(1)
                Dim tmpValue As String
                ' For "<cell:2:C|value:a:b>", the split limited to two parts gives "value:a:b>",
                ' then "a:b>", and removing the last character gives "a:b". The limits keep any
                ' ":" or "|" inside the value.
                tmpValue = buffer.Split(New Char() {"|"c}, 2)(1).Split(New Char() {":"c}, 2)(1)
                tmpValue = tmpValue.Substring(0, tmpValue.Length - 1)
                With tmpdr.Cells.Item(tmpCol)
                    Select Case .[GetType]().ToString()
                        Case "System.Windows.Forms.DataGridViewTextBoxCell", "System.Windows.Forms.DataGridViewComboBoxCell"
                            .Value = tmpValue
                        Case "System.Windows.Forms.DataGridViewCheckBoxCell"
                            .Value = tmpValue.Equals("True")

                        ' Cells of other types keep the value CreateCells gave them.
                        Case Else
                    End Select
                End With
            End If
            buffer = myReader.ReadLine
        End While
        Return tmpdr
    End Function
    ''' <summary>
    ''' Takes the name from "&lt;Type|name:Foo&gt;", giving "Foo", and searches all descendants of
    ''' pParent; callers use the first match.
    ''' </summary>
    Private Function FindControl(ByVal pParent As Control, ByVal pTxtBuffer As String) As Control()
        Return pParent.Controls.Find(pTxtBuffer.Split(New Char() {"|"c})(1).Split(New Char() {":"c})(1).Replace(">", ""), True)
    End Function
    ''' <summary>
    ''' Mirrors SaveContainer recursively. A nested container saved with an empty name is not
    ''' entered; its children's lines are then read at this level, where FindControl's recursive
    ''' search still finds them.
    ''' </summary>
    Private Sub ReadContainer(ByVal myContainer As Control)
        Dim TxtBuffer As String
        TxtBuffer = myReader.ReadLine
        Do Until TxtBuffer = $"</container:{myContainer.GetType.ToString}|name:{myContainer.Name}>"
            Select Case True
                Case TxtBuffer.StartsWith("<container:")
                    If TxtBuffer.Split(New Char() {"|"c})(1).Split(New Char() {":"c})(1).Replace(">", "") <> "" Then ReadContainer(FindControl(myContainer, TxtBuffer)(0))
                Case TxtBuffer.StartsWith("<System.Windows.Forms.ComboBox"), TxtBuffer.StartsWith("<System.Windows.Forms.CheckedListBox"), TxtBuffer.StartsWith("<System.Windows.Forms.CheckBox")
                    ReadCtrl(FindControl(myContainer, TxtBuffer)(0))
                Case TxtBuffer.StartsWith("<System.Windows.Forms.TextBox"), TxtBuffer.StartsWith("<System.Windows.Forms.DateTimePicker"), TxtBuffer.StartsWith("<System.Windows.Forms.RadioButton")
                    ReadCtrl(FindControl(myContainer, TxtBuffer)(0))
                Case TxtBuffer.StartsWith("<System.Windows.Forms.DataGridView")
                    ReadDataGridView(FindControl(myContainer, TxtBuffer)(0))

                ' Reaching the footer ends this read immediately, even inside nested containers.
                Case TxtBuffer.StartsWith("</multidec|versionfichier:")
                    Exit Do
            End Select
            TxtBuffer = myReader.ReadLine
        Loop
    End Sub

    ''' <summary>
    ''' Any control with children, other than a DataGridView, is treated as a container and entered
    ''' recursively. Controls tagged "NoSave" are skipped, unlisted types write nothing, and each
    ''' saved type stores the one property ReadCtrl knows how to parse.
    ''' </summary>
    Public Sub SaveContainer(ByVal Container As Object)
        Dim ctrl As Control
        myWriter.WriteLine($"<container:{Container.GetType.ToString}|name:{Container.Name}>")
        ' ReadContainer has no case for this line, so it is passed over on reading.
        If Container.GetType.ToString = "System.Windows.Forms.SplitterPanel" Then
            If Container.top = 0 Then
                myWriter.WriteLine("<splitterpaniel:Panel1>")
            Else
                myWriter.WriteLine("<splitterpaniel:Panel1>")
            End If
        End If
        For Each ctrl In Container.controls
            ' A DataGridView hosts its scroll bars as child controls, so without this test it
            ' would be saved as a container instead of a grid.
            If ctrl.Controls.Count > 0 And (Not ctrl.GetType.ToString.EndsWith("DataGridView")) Then
                SaveContainer(ctrl)
            Else

                Select Case ctrl.GetType.ToString
                    Case "System.Windows.Forms.ComboBox", "System.Windows.Forms.CheckedListBox"
                        If ctrl.Tag <> "NoSave" Then SaveCtrl(ctrl, New String() {"selecteditem"})
                    Case "System.Windows.Forms.DataGridView"
                        If ctrl.Tag <> "NoSave" Then SaveDataGridView(ctrl)
                    Case "System.Windows.Forms.CheckBox"
                        If ctrl.Tag <> "NoSave" Then SaveCtrl(ctrl, New String() {"checkstate"})
                    Case "System.Windows.Forms.TextBox"
                        If ctrl.Tag <> "NoSave" Then SaveCtrl(ctrl, New String() {"text"})
                    Case "System.Windows.Forms.DateTimePicker"
                        If ctrl.Tag <> "NoSave" Then SaveCtrl(ctrl, New String() {"value"})
                    Case "System.Windows.Forms.RadioButton"
                        If ctrl.Tag <> "NoSave" Then SaveCtrl(ctrl, New String() {"checked"})
                    Case "System.Windows.Forms.RichTextBox", "System.Windows.Forms.Label", "System.Windows.Forms.Button", "System.Windows.Forms.PictureBox"

                    Case Else

                End Select

            End If
        Next ctrl
        myWriter.WriteLine($"</container:{Container.GetType.ToString}|name:{Container.Name}>")
        myWriter.Flush()
    End Sub

    ' IDisposable
    Private disposedValue As Boolean
    ''' <summary>
    ''' In Save mode it writes the footer if still missing and deletes the temp folder. In Open mode
    ''' only the reader is closed. disposedValue makes repeated calls do nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If Not IsNothing(myWriter) Then
                    CloseWriter()
                    Directory.Delete(tmpPath, True)
                ElseIf Not IsNothing(myReader) Then
                    myReader.Close()
                End If
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
    End Sub

End Class
