' Handles startup and the menu and header events of the quote form. On load it checks for a
' required converter and for updates, clears the temporary library folder, and loads instructions
' and tabs. It then loops until the licence library decrypts or the user quits, and only after
' that builds the current drawing document, a new quote and the tariff dataset. Header text and
' date handlers write straight into CurrentDocument, so they depend on the document that Load
' creates. The material-count grid is filled by Decompte and kept consistent by the cell-change
' handler, which looks up tariff rows by reference and recomputes line amounts and totals.
Imports System.Drawing.Drawing2D
Imports VectorDraw.Geometry
Imports VectorDraw.Professional
Imports VectorDraw.Professional.vdObjects
Imports VectorDraw.Render
Imports VectorDraw.Serialize
Imports System.Array
Imports System.IO.Compression
Imports System.Security.Permissions
Imports System.IO

Partial Public Class frmParam
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The steps run in a fixed order: the licence must load before the document and quote are
    ''' created, and OpenBib must fill MultiDECDataSet before the Tarif binding source is attached
    ''' to it.
    ''' </summary>
    Private Sub frmParam_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim result As Microsoft.VisualBasic.MsgBoxResult


        ' vérification de la présence de file converter lite
        If Not CheckFCLite() Then
            ' Declining does not stop startup; loading continues without the converter.
            result = MsgBox("File Converter Lite doit être installé pour que MultiDEC fonctionne. voulez-vous l'installer maintenant ?",
                           vbQuestion + vbYesNo + vbMsgBoxSetForeground, "File Converter Lite")
            If result = vbYes Then
                Using f = New frmMAJ(frmMAJ.etypeMaj.fc_lite)
                    f.ShowDialog()
                End Using
            End If
        End If

        ' vérification des mises à jour
        If CheckUpdate() Then
            ' Declining only skips the update; the rest of Load runs as usual.
            result = MsgBox("Une mise à jour de MultiDEC est disponible sur le cyrazo.com" & vbCrLf _
                            & "Mettre à jour votre version " & myVersionNumber & " vers " & OnLineVersionNumber & " ?",
                            vbQuestion + vbYesNo + vbMsgBoxSetForeground, "Mise à jour")
            If result = vbYes Then
                Using f2 = New frmMAJ(frmMAJ.etypeMaj.All)
                    f2.ShowDialog()
                End Using
            End If
        End If

        ' effacer librairie temporaire existante
        EffaceTmpLib()

        ' chargement des instructions
        ChargeInstructions()

        ' initialisation des TAB
        InitTab()

        ' titre
        Me.Text = "MultiDEC " + SplashScreen1.Version.Text

        ' vérification licence
        If My.Computer.FileSystem.GetDirectoryInfo(My.Computer.FileSystem.SpecialDirectories.Temp & "\lib").Exists Then
            ' Every file under Temp\lib, subfolders included, is deleted permanently rather than
            ' recycled, so DecryptLib starts from a folder with no leftover files; the folders
            ' themselves are kept.
            For Each f As String In My.Computer.FileSystem.GetFiles(My.Computer.FileSystem.SpecialDirectories.Temp & "\lib", FileIO.SearchOption.SearchAllSubDirectories, "*.*")
                My.Computer.FileSystem.DeleteFile(f, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently)
            Next
        End If

' DecryptLib is retried until it returns True. Cancel on the message or on the registration dialog
' ends the whole process with End, and any other registration result tries again.
retry:
        If Not DecryptLib() Then
            result = MsgBox("Impossible de charger la licence !" & vbCrLf &
                            "Voulez vous installer ou demander une licence utilisateur ?",
                            vbCritical + vbOKCancel + vbMsgBoxSetForeground, "Chargement licence")
            If result = vbCancel Then
                End
            ElseIf frmRegister.ShowDialog() = DialogResult.Cancel Then
                End
            End If
            ' on retente
            GoTo retry
        End If

        Me.CenterToScreen()

        ' intialisation document devis
        oCurrentDocument = New clDocDessin
        ' The date is copied once here because DateTimePicker1_ValueChanged only fires on later
        ' changes, so the initial picker value would otherwise never reach the document.
        Me.CurrentDocument.DateEtude = Me.DateTimePicker1.Value

        ' intialisation d'un devis
        NouveauDevis()

        ' ouvrir biblio
        Try
            ' A failed read only shows a message. Startup continues with an unfilled Tarif table,
            ' so VersionBib returns an empty string and reference lookups find no rows.
            OpenBib(MultiDECDataSet)
        Catch ex As Exception
            MsgBox("Impossible de lire le fichier bib !" & vbCrLf &
                   "Il ne sera pas possible d'afficher le décompte.", vbCritical + vbOKOnly, "Erreur MultiDEC")
        End Try

        ' on chagre le dataset tarif dans le datagrid
        TarifBindingSource.DataSource = MultiDECDataSet.Tarif
        TarifBindingSource.ResumeBinding()

        ' init NEW
        NouveauToolStripMenuItem.PerformClick()

        ' liste largeur escalier
        CbLargeurEsca.Items.Clear()
        ' Stair widths are a fixed two-item list rebuilt on each load.
        CbLargeurEsca.Items.AddRange(New Object() {"1m50", "2m00"})

    End Sub

    ''' <summary>
    ''' The library version is stored in the Famille column of the tariff row whose reference is
    ''' "TARIF"; an empty string means that row is absent.
    ''' </summary>
    Public ReadOnly Property VersionBib As String
        Get
            Dim TarifRow As MultiDECDataSet.TarifRow = MultiDECDataSet.Tarif.FindByRéférence("TARIF")
            If Not IsNothing(TarifRow) Then
                Return TarifRow.Famille
            Else
                Return ""
            End If
        End Get
    End Property

    Private Sub OptionMultiReto_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Resets the form for a new quote: it hides the eight structure-specific tabs, regenerates the
    ''' study number through the auto button, selects the first tab, re-enables the four structure
    ''' buttons and closes frmPoutre if it is open.
    ''' </summary>
    Private Sub NouveauToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles NouveauToolStripMenuItem1.Click
        NouveauDevis()
        CacheTab("TabStructure")
        CacheTab("TabDecompte")
        CacheTab("TabPlan")
        CacheTab("TabToursLimons")
        CacheTab("TabTourEscalier")
        CacheTab("TabFacade")
        CacheTab("TabFacade2020")
        CacheTab("TabSafeAccess")
        ModèleToolStripMenuItem.Enabled = False
        btnNumAuto.PerformClick()
        tabcontrol2.SelectedTab = tabcontrol2.TabPages(0)

        btnTourLimon.Enabled = True
        btnTourAlu.Enabled = True
        btnFacade.Enabled = True
        btnSafeAccess.Enabled = True

        If Not My.Application.OpenForms.Item("frmPoutre") Is Nothing Then
            My.Application.OpenForms.Item("frmPoutre").Close()
        End If
    End Sub

    Private Sub EnregistrerToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles EnregistrerToolStripMenuItem1.Click

        ' An empty FileName means the quote has not yet been saved to a file, so the user is asked
        ' for a path.
        If Me.FileName = "" Then
            SaveDevisAs()
        Else
            SaveDevis(Me.FileName)
        End If
    End Sub

    Private Sub EnregistrersousToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles EnregistrersousToolStripMenuItem1.Click
        SaveDevisAs()
    End Sub

    Private Sub OuvrirToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles OuvrirToolStripMenuItem1.Click
        Using o = New OpenFileDialog()
            o.Title = "Ouvrir le devis"
            o.Filter = "Fichier MultiDEC (*.mdc)|*.mdc|Tous les fichiers (*.*)|*.*"
            o.RestoreDirectory = True
            o.InitialDirectory = Me.myDefault.DevisFolder
            o.FilterIndex = 1

            ' A cancelled dialog or an empty name opens nothing.
            If o.ShowDialog() = DialogResult.OK And o.FileName <> "" Then
                OpenDevis(o.FileName)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Empty entry and exit cells on the current row default to "Sans" before the row is validated;
    ''' sender is used late-bound.
    ''' </summary>
    Private Sub dgEscalNiveaux_RowValidating(sender As Object, e As DataGridViewCellCancelEventArgs)
        If sender.currentrow.Cells("Entree").Value Is Nothing Then
            sender.currentrow.Cells("Entree").Value = "Sans"
        End If
        If sender.currentrow.Cells("Sortie").Value Is Nothing Then
            sender.currentrow.Cells("Sortie").Value = "Sans"
        End If
    End Sub

    Private Sub InstallerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InstallerToolStripMenuItem.Click
        ' The new library is not reloaded into the running dataset, hence the restart message.
        If MajBibli() Then
            MsgBox("Vous devez quitter et rouvrir MultiDEC pour que la nouvelle bibliothèque soit chargée.", vbInformation + vbOKOnly, "MàJ Bibliothèque")
        End If

    End Sub

    Private Sub ÀproposdeToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ÀproposdeToolStripMenuItem1.Click
        AboutBox1.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Each keystroke updates the document, so it always matches the text box.
    ''' </summary>
    Private Sub txtChantier_TextChanged(sender As Object, e As EventArgs) Handles txtChantier.TextChanged
        Me.CurrentDocument.NomChantier = Me.txtChantier.Text
    End Sub

    Private Sub txtClient_TextChanged(sender As Object, e As EventArgs) Handles txtClient.TextChanged
        Me.CurrentDocument.NomClient = Me.txtClient.Text
    End Sub

    Private Sub txtRefDecompte_TextChanged(sender As Object, e As EventArgs) Handles txtRefDecompte.TextChanged
        Me.CurrentDocument.NumEtude = Me.txtRefDecompte.Text
    End Sub

    Private Sub btnNumAuto_Click(sender As Object, e As EventArgs) Handles btnNumAuto.Click
        NumEtudeAuto()
    End Sub

    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged
        Me.CurrentDocument.DateEtude = Me.DateTimePicker1.Value
    End Sub

    Private Sub ParamètresParDéfautToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParamètresParDéfautToolStripMenuItem.Click
        FrmDefaut.Show()

    End Sub

    Private Sub btnDecompte_Click(sender As Object, e As EventArgs) Handles btnDecompte.Click
        Decompte()
    End Sub

    Private Sub btnExportExcel_Click(sender As Object, e As EventArgs) Handles btnExportExcel.Click
        Me.Cursor = Cursors.WaitCursor
        ' The Excel template path comes from the text box on the defaults form.
        ExportExcel(myDefault.txtModeleXLS.Text)
        Me.Cursor = Cursors.Default
    End Sub

    Public Sub ClearDecompte()
        Me.GridDecompte.Rows.Clear()
    End Sub

    ''' <summary>
    ''' SafeAccess structures use the form's own ExecuteDecompte and return early; every other type
    ''' lets the document compute the count and then render it into GridDecompte.
    ''' </summary>
    Private Sub Decompte()
        If TypeStructure = clDocDessin.eTypeStructure.SafeAccess Then
            ExecuteDecompte()
            Exit Sub
        End If
        Dim cd As clDocDessin = CurrentDocument
        cd.ExecuteDecompte()
        cd.AfficheDecompte(Me.GridDecompte)
    End Sub

    ''' <summary>
    ''' Sums Montant and PoidsT over all grid rows; for example, rows of 120.5 € and 79.5 € give
    ''' "200.00€". The check tests the cell object, not its value.
    ''' </summary>
    Private Sub MajMontantDecompte()

        Dim poids As Double = 0
        Dim montant As Double = 0
        Dim lig As DataGridViewRow

        For Each lig In Me.GridDecompte.Rows
            If Not lig.Cells("Référence") Is Nothing Then
                montant += lig.Cells("Montant").Value
                poids += lig.Cells("PoidsT").Value
            End If
        Next

        Me.txtMontantTotal.Text = montant.ToString("0.00€")
        Me.txtPoidsTotal.Text = poids.ToString("0.00")

    End Sub

    Private Sub TabControl2_Click(sender As Object, e As EventArgs) Handles tabcontrol2.Click
        Me.ModèleToolStripMenuItem.Enabled = False

        ' Cases are matched on the tab caption, so renaming a tab changes this behaviour.
        Select Case Me.tabcontrol2.SelectedTab.Text
            Case "Modèle 3D"
                Me.ModèleToolStripMenuItem.Enabled = True
            Case "Décompte Matériel"
                ' Si pas de décompte alors décompte
                If Me.GridDecompte.Rows(0).Cells("Référence").Value = "" Then
                    Decompte()
                End If
                Me.ModèleToolStripMenuItem.Enabled = False
        End Select

    End Sub

    ''' <summary>
    ''' Keeps grid rows consistent. Header events (RowIndex -1) are ignored, and any exception is
    ''' swallowed, which can leave a row only partly updated without a message.
    ''' </summary>
    Private Sub GridDecompte_CellValueChanged1(sender As Object, e As DataGridViewCellEventArgs)

        Try
            If e.RowIndex = -1 Then
                Exit Sub
            End If

            If (Me.GridDecompte.Columns(e.ColumnIndex).Name = "Quantité") Or (Me.GridDecompte.Columns(e.ColumnIndex).Name = "PrixU") Or (Me.GridDecompte.Columns(e.ColumnIndex).Name = "PoidsU") Then
                With Me.GridDecompte.Rows(e.RowIndex)
                    ' Line totals are quantity times unit value; for example, quantity 4 at PrixU
                    ' 12.5 gives Montant 50.
                    .Cells("Montant").Value = .Cells("Quantité").Value * .Cells("PrixU").Value
                    .Cells("PoidsT").Value = .Cells("Quantité").Value * .Cells("PoidsU").Value

                    ' on recalcule le total du montant
                    MajMontantDecompte()

                End With

            End If

            ' The first column holds the reference that triggers the tariff lookup.
            If e.ColumnIndex = 0 Then
                ' on remplit les valeurs suivantes 
                With Me.GridDecompte.Rows(e.RowIndex)
                    If Not .Cells("Référence") Is Nothing Then
                        Dim r() As DataRow
                        ' Single quotes are doubled for the DataTable filter expression, and
                        ' appending "" turns a Nothing value into an empty string. Only the first
                        ' matching row is used.
                        r = MultiDECDataSet.Tables("Tarif").Select("Référence = '" & Replace(.Cells("Référence").Value & "", "'", "''") & "'")
                        If r.Length > 0 Then
                            .Cells("Désignation").Value = r(0).Item("Désignation")
                            .Cells("PrixTarif").Value = r(0).Item("Prix U")
                            ' PrixU is set from Val of the tariff price. Setting PrixU and PoidsU
                            ' raises CellValueChanged again when this handler is attached, which
                            ' recomputes Montant, PoidsT and the totals.
                            .Cells("PrixU").Value = Val(r(0).Item("Prix U"))
                            .Cells("PoidsU").Value = r(0).Item("Poids U")
                            .Cells("Famille").Value = r(0).Item("Famille")
                            .Cells("Classement").Value = r(0).Item("Classement")
                        End If
                    End If
                End With

            End If
        Catch ex As Exception
            ' ne rien faire
        End Try

    End Sub
End Class
