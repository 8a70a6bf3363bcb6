' Handles the lifecycle of a quote (devis): starting a new one, opening it, saving it and showing
' or hiding its tab pages. Opening and saving both go through a clFileDevis bound to
' CurrentDocument. Saving writes each tab page still in tabcontrol2 into that container, then to
' an .mdc file, and copies the document's last PDF beside it. The form fields FileName and
' SavePath are shared between NouveauDevis, SaveDevisAs and SaveDevis and decide where the next
' save goes. Tabs are hidden by moving their pages into HiddenTabControl and shown again by moving
' them back.
Imports System.IO
Imports VectorDraw.Actions
Imports Ionic.Zip

Partial Public Class frmParam
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the reference and date, and asks before clearing a non-empty site or client name. It
    ''' then clicks btnNumAuto, so that button's handler runs only after the fields are reset.
    ''' </summary>
    Private Sub NouveauDevis()
        Saved = False
        txtRefDecompte.Clear()
        DateTimePicker1.Value = Now
        If txtChantier.Text <> "" Then
            If MsgBox("Garder le nom du chantier ?", MsgBoxStyle.YesNo, "Nouveau Devis") = MsgBoxResult.No Then
                txtChantier.Clear()
            End If
        End If
        If txtClient.Text <> "" Then
            If MsgBox("Garder le nom du client ?", MsgBoxStyle.YesNo, "Nouveau Devis") = MsgBoxResult.No Then
                txtClient.Clear()
            End If
        End If
        ' SaveDevis uses the default folder only when SavePath is empty, so clearing it sends the
        ' next save to that folder.
        FileName = ""
        SavePath = ""
        btnNumAuto.PerformClick()
    End Sub
    Public ReadOnly Property CurrentDocument() As clDocDessin
        Get
            Return oCurrentDocument
        End Get
    End Property

    ''' <summary>
    ''' Only drops the reference to the document; nothing is disposed here.
    ''' </summary>
    Public Sub CloseCurrentDoc()
        If Not IsNothing(oCurrentDocument) Then
            oCurrentDocument = Nothing
        End If
    End Sub
    ''' <summary>
    ''' OnLoad raises the form's Load event, so its Load handlers run again, receiving Nothing as
    ''' their event arguments.
    ''' </summary>
    Public Sub ExecuteLoad()
        MyBase.OnLoad(Nothing)
    End Sub

    Private Sub SaveDevisAs()
        Dim sMsg = "Veuillez entrer la nouvelle référence du décompte. Il sera enregistré dans " & myDefault.txtDevisFolder.Text & "."
        Dim Defaultvalue = txtRefDecompte.Text
        ' InputBox returns "" both on Cancel and on an empty entry, and either one abandons the
        ' save.
        Dim sNewRefDecompte = InputBox(sMsg, "Enregistrer sous", Defaultvalue)
        If sNewRefDecompte <> "" Then
            txtRefDecompte.Text = sNewRefDecompte
            FileName = txtRefDecompte.Text
            ' For example, reference "Q7" with client "X" gives the file name "Q7-X".
            If CurrentDocument.NomClient <> "" Then FileName &= "-" & CurrentDocument.NomClient
            SaveDevis(FileName)
        Else
            MsgBox("Enregistrement abandonné", MsgBoxStyle.OkOnly, "Enregistrer sous")
        End If
    End Sub


    Private Sub OpenDevis(FileName As String)
        ' The open count is cleared first, so values from the previous quote do not remain on the
        ' form; the file is read into CurrentDocument and this form.
        ClearDecompte()
        Me.FileName = FileName
        Using oFileDevis As New clFileDevis(clFileDevis.eFileDevisMode.Open, CurrentDocument)
            oFileDevis.OpenFile(Me.FileName, Me)
        End Using
        ' The totals are not saved: they are those of the opened count.
        MajMontantDecompte()
    End Sub

    Private Sub SaveDevis(FileName As String)
        Cursor = Cursors.WaitCursor
        Dim oStreamWriter As StreamWriter = Nothing
        ' A full path is split into its file name and its folder. For example,
        ' "C:\Devis\Q7\Q7-X.mdc" gives FileName "Q7-X.mdc" and SavePath "C:\Devis\Q7".
        ' Substring(1) removes the leading backslash added by the loop. Mono's file dialogs
        ' give "/" separators.
        If FileName.Contains("\") Or FileName.Contains("/") Then
            Dim arrFile = FileName.Split({"\"c, "/"c})
            FileName = arrFile(arrFile.GetUpperBound(0))
            SavePath = ""
            For Each sPath In arrFile
                If sPath <> FileName Then
                    SavePath &= "\" & sPath
                End If
            Next
            SavePath = SavePath.Substring(1)
        ElseIf SavePath = "" Then
            SavePath = myDefault.DevisFolder & "\" & FileName
        End If
        ' The extension is removed here and added once when the file is written, so "Q7-X.mdc"
        ' does not become "Q7-X.mdc.mdc".
        If FileName.Contains(".mdc") Then
            FileName = FileName.Replace(".mdc", "")
        End If
        ' Dir with the Directory attribute returns "" when the folder is missing.
        If Dir(SavePath, FileAttribute.Directory) = "" Then MkDir(SavePath)
        Try

            'Sauvegarde du cloud
            Using oFileDevis As New clFileDevis(clFileDevis.eFileDevisMode.Save, CurrentDocument)
                ' Only pages still in tabcontrol2 are saved; pages moved to HiddenTabControl by
                ' CacheTab are skipped.
                For Each oTabPage As TabPage In tabcontrol2.TabPages
                    Select Case oTabPage.Name
                        Case "tabTarif", "tabStructure"
                            'ne pas sauvegarder
                        Case Else
                            oFileDevis.SaveContainer(oTabPage)
                    End Select
                Next
                oFileDevis.SaveToFile($"{SavePath}\{FileName}.mdc")
            End Using
            If CurrentDocument.LastPDF <> "" Then
                ' The PDF takes the .mdc base name. The drawing is saved only if the dialog
                ' returns a name.
                FileCopy(CurrentDocument.LastPDF, SavePath & "\" & FileName & ".pdf")
                Dim sFilter As String = ""

                Dim SaveFileDlg = CurrentDocument.myDoc.GetSaveFileNameDlg(CurrentDocument.myDoc.FileName, sFilter)
                If SaveFileDlg <> "" Then CurrentDocument.myDoc.SaveAs(SaveFileDlg)
            End If
            MsgBox("Données sauvegardées", MsgBoxStyle.Information, "Sauve décompte")
        Catch ex As Exception
            ' Any exception during saving ends here without being rethrown, so the cursor is still
            ' restored below.
            MsgBox("La sauvegarde a échouée", MsgBoxStyle.Critical, "Sauve décompte")
            If Not oStreamWriter Is Nothing Then
                oStreamWriter.Close()
            End If
        End Try
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' End stops the whole application as soon as this form has closed.
    ''' </summary>
    Private Sub frmParam_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub

    Private Sub frmParam_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    ''' <summary>
    ''' The page is moved rather than deleted so AfficheTab can restore it. An unknown key does
    ''' nothing.
    ''' </summary>
    Public Sub CacheTab(TabKey As String)
        If tabcontrol2.TabPages.ContainsKey(TabKey) Then
            ' Mono re-enters the tab strip with its old selected index when the page that holds the
            ' focus is removed; the focus goes to the strip first.
            If tabcontrol2.TabPages(TabKey).Contains(ActiveControl) OrElse ActiveControl Is tabcontrol2.TabPages(TabKey) Then ActiveControl = tabcontrol2
            HiddenTabControl.TabPages.Add(tabcontrol2.TabPages(TabKey))
            tabcontrol2.TabPages.RemoveByKey(TabKey)
        End If
    End Sub

    Public Sub AfficheTab(TabKey As String)
        If HiddenTabControl.TabPages.ContainsKey(TabKey) Then
            ' A restored page is appended at the end of the strip, so its original position is not
            ' kept.
            tabcontrol2.TabPages.Add(HiddenTabControl.TabPages(TabKey))
            HiddenTabControl.TabPages.RemoveByKey(TabKey)
        End If
    End Sub

    ''' <summary>
    ''' Each help file is loaded independently; a missing or unreadable file hides only its own box.
    ''' </summary>
    Private Sub ChargeInstructions()
        Try
            rtfGENERAL.Rtf = File.ReadAllText(Application.StartupPath & "\lib\GENERAL.rtf")
        Catch ex As Exception
            rtfGENERAL.Visible = False
        End Try
        Try
            rtfLIMONS.Rtf = File.ReadAllText(Application.StartupPath & "\lib\LIMONS.rtf")
        Catch ex As Exception
            rtfLIMONS.Visible = False
        End Try
        Try
            rtfTESCALU.Rtf = File.ReadAllText(Application.StartupPath & "\lib\TESCALU.rtf")
        Catch ex As Exception
            rtfTESCALU.Visible = False
        End Try
    End Sub

    Private Sub InitTab()
        ' Runs at start-up. TabTarif stays visible only on one named computer.
        CacheTab("TabPlateforme")
        CacheTab("TabStructure")
        CacheTab("TabDecompte")
        CacheTab("TabPlan")
        If My.Computer.Name <> "appserver.example" Then
            CacheTab("TabTarif")
        End If
        CacheTab("TabFacade")
        CacheTab("TabFacade2020")
        CacheTab("TabTourEscalier")
        CacheTab("TabToursLimons")
        CacheTab("TabSafeAccess")

        ToolStripMenuModele.Enabled = False
    End Sub

    Private Sub EffaceTmpLib()
        Try
            ' Kill raises an error when no file matches, which is ignored together with any other
            ' error.
            Kill(My.Application.GetEnvironmentVariable("TMP") & "\lib\*.*")
        Catch ex As Exception
            'Rien à effacer
        End Try
    End Sub
End Class
