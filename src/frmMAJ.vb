Imports System.Net
Imports Ionic.Zip
Imports Microsoft.VisualBasic.FileIO
''' <summary>
''' Form that downloads update files into the user's temp folder one after another, then applies
''' them according to the update type passed to the constructor. Progress and status messages go to
''' txtConsole.
''' </summary>
Public Class frmMAJ
    ''' <summary>
    ''' Chooses which files Start queues and which branch of TraiteMAJ applies them once every
    ''' download has finished.
    ''' </summary>
    Enum etypeMaj
        Bibliotheque
        Logiciel
        All
        fc_lite
    End Enum
    ''' <summary>
    ''' Source is the download URL, built from My.Settings.SiteMiseAJour plus a file name. Cible is
    ''' the local path in the temp folder where that file is written.
    ''' </summary>
    Structure sFileAttenteItem
        Dim Source As String
        Dim Cible As String
    End Structure
    Dim TypeMaj As etypeMaj
    ''' <summary>
    ''' Start handles both Activated and Shown. StartDownload sets this flag, so the queue is filled
    ''' and the first download begun only once, even when the form is activated again later.
    ''' </summary>
    Dim started As Boolean = False
    ''' <summary>
    ''' A single WebClient runs one download at a time. Each DownloadFileCompleted event starts the
    ''' next queued item, which chains the downloads.
    ''' </summary>
    Private WithEvents myWebClient As New WebClient
    ''' <summary>
    ''' A Stack hands items out last-in first-out. For All, MultiDEC.zip is downloaded before
    ''' GENERIC.lic. The order does not affect processing, because TraiteMAJ runs only after the
    ''' stack is empty.
    ''' </summary>
    Dim FileAttente As New Stack(Of sFileAttenteItem)

    Public Sub New(ByVal pTypeMaj As etypeMaj)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        TypeMaj = pTypeMaj
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    Private Sub Start(sender As Object, e As EventArgs) Handles Me.Activated, Me.Shown
        RemoveHandler Me.Activated, AddressOf Start
        If (started = False) Then

            Select Case TypeMaj
                Case etypeMaj.Bibliotheque
                    Me.AddItemFileAttente(My.Settings.SiteMiseAJour & "GENERIC.lic", IO.Path.GetTempPath & "GENERIC.lic")
                Case etypeMaj.Logiciel
                    Me.AddItemFileAttente(My.Settings.SiteMiseAJour & "MultiDEC.zip", IO.Path.GetTempPath & "MultiDEC.zip")
                Case etypeMaj.All
                    Me.AddItemFileAttente(My.Settings.SiteMiseAJour & "GENERIC.lic", IO.Path.GetTempPath & "GENERIC.lic")
                    Me.AddItemFileAttente(My.Settings.SiteMiseAJour & "MultiDEC.zip", IO.Path.GetTempPath & "MultiDEC.zip")
                Case etypeMaj.fc_lite
                    Me.AddItemFileAttente(My.Settings.SiteMiseAJour & "fc_lite.zip", IO.Path.GetTempPath & "fc_lite.zip")
            End Select
            ' Every branch above queues at least one item, since the concatenated paths are never
            ' empty.
            Me.StartDownload()

        End If
    End Sub
    ''' <summary>
    ''' Called only from client_DownloadCompleted, after the last queued download has succeeded. For
    ''' fc_lite, the form is given DialogResult.OK only when GetFCLite succeeds. Otherwise the form
    ''' stays open, showing the failure message in the console.
    ''' </summary>
    Private Sub TraiteMAJ()
        Select Case TypeMaj
            Case etypeMaj.Bibliotheque
                Me.MajBibliOnLine()
                Me.txtConsole.Text &= "----" + vbCrLf
                Me.txtConsole.Text &= "Mise à jour terminée. Cliquer sur Fermer pour continuer." + vbCrLf
            Case etypeMaj.Logiciel
                Me.UpdateMultiDec()
                Me.txtConsole.Text &= "----" + vbCrLf
                Me.txtConsole.Text &= "Mise à jour terminée. Cliquer sur Fermer pour continuer." + vbCrLf
            Case etypeMaj.All
                Me.MajBibliOnLine()
                ' The library update must come first. UpdateMultiDec ends the application with End
                ' when it launches setup.exe, so nothing placed after it would run.
                Me.UpdateMultiDec()
                Me.txtConsole.Text &= "----" + vbCrLf
                Me.txtConsole.Text &= "Mise à jour terminée. Cliquer sur Fermer pour continuer." + vbCrLf
            Case etypeMaj.fc_lite
                If (Me.GetFCLite()) Then
                    Me.DialogResult = DialogResult.OK
                End If
        End Select

    End Sub

    Private Sub btnFermer_Click(sender As Object, e As EventArgs) Handles btnFermer.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Any existing target file is deleted first, and a failure to delete it is ignored.
    ''' DownloadFileAsync returns at once, and completion is handled in client_DownloadCompleted. If
    ''' the call throws, for example on a malformed URL, the chain stops and the items still queued
    ''' are never downloaded.
    ''' </summary>
    Sub DownloadFile(ByVal pItem As sFileAttenteItem)
        Try
            Me.txtConsole.Text &= "Démarrage du téléchargement de " & pItem.Source + vbCrLf
            ' efface l'ancien fichier
            Try
                If IO.File.Exists(pItem.Cible) Then
                    IO.File.Delete(pItem.Cible)
                End If
            Catch ex As Exception

            End Try
            myWebClient.DownloadFileAsync(New Uri(pItem.Source), pItem.Cible)
        Catch ex As Exception
            MessageBox.Show("Téléchargement Echoué !")
            Me.txtConsole.Text &= "Téléchargement Terminé ! " & pItem.Source & vbCrLf
        End Try
    End Sub
    Private Sub client_ProgressChanged(ByVal sender As Object, ByVal e As DownloadProgressChangedEventArgs) Handles myWebClient.DownloadProgressChanged
        Try
            ' TotalBytesToReceive is -1 when the server sends no length, so the bar is left
            ' unchanged in that case. Example: 512 of 2048 bytes gives 100*512/2048 = 25, so the
            ' bar shows 25.
            If e.TotalBytesToReceive > 0 Then
                Dim progression As Double = (100 * e.BytesReceived) / e.TotalBytesToReceive
                Me.ProgressBar1.Value = Integer.Parse(Math.Truncate(progression).ToString())
            End If
        Catch ex As Exception
            MessageBox.Show("Téléchargement Echoué !")
            Me.txtConsole.Text &= "Téléchargement Terminé !"
        End Try


    End Sub
    Private Sub client_DownloadCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs) Handles myWebClient.DownloadFileCompleted
        Try
            Me.ProgressBar1.Value = ProgressBar1.Minimum
            ' Un téléchargement en erreur ou annulé arrête la mise à jour : rien n'est traité.
            If e.Error IsNot Nothing OrElse e.Cancelled Then
                MessageBox.Show("Téléchargement Echoué !")
                Me.txtConsole.Text &= "Téléchargement Echoué !" + vbCrLf
                Exit Sub
            End If
            Me.txtConsole.Text &= "Téléchargement Terminé !" + vbCrLf
            ' Pop takes the next item, and its own completion event brings control back here. The
            ' chain ends when the stack is empty.
            If FileAttente.Count > 0 Then
                Me.DownloadFile(Me.FileAttente.Pop)
            Else
                Me.TraiteMAJ()
            End If
        Catch ex As Exception
            MessageBox.Show("Téléchargement Echoué !")
            Me.txtConsole.Text &= "Téléchargement Terminé !"
        End Try

    End Sub
    ''' <summary>
    ''' The parameters are untyped, so they are compared as strings. If either one is empty, nothing
    ''' is queued.
    ''' </summary>
    Sub AddItemFileAttente(ByVal pSource, ByVal pCible)
        If pSource <> "" And pCible <> "" Then
            Dim lItem As New sFileAttenteItem
            lItem.Source = pSource
            lItem.Cible = pCible
            Me.FileAttente.Push(lItem)
        End If
    End Sub
    ''' <summary>
    ''' If nothing was queued, the dialog closes at once with Cancel.
    ''' </summary>
    Sub StartDownload()
        Me.started = True
        If (FileAttente.Count > 0) Then
            Me.DownloadFile(Me.FileAttente.Pop)
        Else
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub
    ''' <summary>
    ''' Runs only when GENERIC.lic was downloaded to the temp folder. It empties the encrypted
    ''' multidec.dat archive under the user's AppData MultiDEC folder and refills it with the
    ''' contents of GENERIC.lic.
    ''' </summary>
    Public Sub MajBibliOnLine()
        Me.txtConsole.Text &= "---" + vbCrLf
        Me.txtConsole.Text &= "Début de Mise à jour de la bibliothèque" + vbCrLf
        If FileIO.FileSystem.FileExists(IO.Path.GetTempPath & "GENERIC.lic") Then
            Using lZipFile As ZipFile = ZipFile.Read(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\MultiDEC\multidec.dat")
                ' This archive's password ends with the machine's CPU id from MainMod.getCPUID, so
                ' it can be read only on the same machine.
                lZipFile.Password = "YOUR_LIBRARY_PASSWORD_PREFIX." + MainMod.getCPUID
                ' The Encryption setting applies to the entries added to this archive afterwards,
                ' so the new library entries are stored with AES-128.
                lZipFile.Encryption = EncryptionAlgorithm.WinZipAes128
                Me.txtConsole.Text &= "Purge de la bibliothèque actuelle" + vbCrLf
                Try
                    ' Entries are removed from the last index down, so no removal shifts the
                    ' entries still to be visited. With 3 entries, indices 2, 1 and 0 are removed.
                    ' Errors here are ignored, and the save below still happens.
                    For i As Integer = lZipFile.Entries.Count To 1 Step -1
                        lZipFile.RemoveEntry(lZipFile.Item(i - 1))
                    Next
                Catch ex As Exception

                End Try
                Me.txtConsole.Text &= "Copie de la nouvelle bibliothèque" + vbCrLf
                Using lZipLib As ZipFile = ZipFile.Read(IO.Path.GetTempPath & "GENERIC.lic")
                    lZipLib.Password = "YOUR_GENERIC_LIBRARY_PASSWORD"
                    lZipLib.Encryption = EncryptionAlgorithm.WinZipAes128
                    Try
                        For Each e As ZipEntry In lZipLib
                            ' Files are extracted into majbibli, overwriting files of the same
                            ' name. AddDirectory then adds everything in that folder to
                            ' multidec.dat. The folder is not emptied here, so files left by
                            ' earlier runs are added too.
                            e.Extract(IO.Path.GetTempPath & "MultiDEC\majbibli", ExtractExistingFileAction.OverwriteSilently)
                        Next
                        lZipFile.AddDirectory(IO.Path.GetTempPath & "MultiDEC\majbibli")

                    Catch ex As Exception

                    End Try
                End Using
                Me.txtConsole.Text &= "Enregistrement de la nouvelle bibliothèque" + vbCrLf

                ' Save writes the emptied and refilled archive back to multidec.dat, even if the
                ' extraction step above failed silently.
                lZipFile.Save()
                Me.txtConsole.Text &= "Fin de la mise à jour de la bibliothèque" + vbCrLf

            End Using
        End If
    End Sub
    ''' <summary>
    ''' Returns False when fc_lite.zip is missing or cannot be extracted. It returns True otherwise,
    ''' even when no setup.exe is found and no installer is launched. Process.Start does not wait
    ''' for the installer to finish.
    ''' </summary>
    Public Function GetFCLite() As Boolean
        Me.txtConsole.Text &= "---" + vbCrLf
        Me.txtConsole.Text &= "Installation de FileConverter Lite" + vbCrLf
        ' verifier la presence du fichier et le dezipper
        If IO.File.Exists(IO.Path.GetTempPath & "fc_lite.zip") Then

            Try

                Using lZipLib As ZipFile = ZipFile.Read(IO.Path.GetTempPath & "fc_lite.zip")
                    Me.txtConsole.Text &= "Décompression de l'archive fc_lite.zip" + vbCrLf
                    For Each e As ZipEntry In lZipLib
                        e.Extract(IO.Path.GetTempPath & "fc_lite", ExtractExistingFileAction.OverwriteSilently)
                    Next

                End Using

            Catch ex As Exception
                Me.txtConsole.Text &= "Echec décompression de l'archive fc_lite" + vbCrLf
                Return False
            End Try
            If (IO.File.Exists(IO.Path.GetTempPath & "fc_lite\setup.exe")) Then
                Me.txtConsole.Text &= "Lancement de l'installation" + vbCrLf
                System.Diagnostics.Process.Start(IO.Path.GetTempPath & "fc_lite\setup.exe")
            End If
        Else
            Me.txtConsole.Text &= "Echec du process d'installation fc_lite" + vbCrLf
            Return False
        End If
        Me.txtConsole.Text &= "Fin du process d'installation fc_lite" + vbCrLf
        Me.txtConsole.Text &= "Cliquer sur Fermer pour lancer MultiDEC." + vbCrLf
        Return True
    End Function
    ''' <summary>
    ''' Extracts MultiDEC.zip into the temp MajMultiDec folder, then launches its setup.exe with
    ''' elevation.
    ''' </summary>
    Public Sub UpdateMultiDec()
        Me.txtConsole.Text &= "Début de Mise à jour du programme" + vbCrLf
        If FileIO.FileSystem.FileExists(IO.Path.GetTempPath & "MultiDEC.zip") Then
            Using lZipFile As ZipFile = ZipFile.Read(IO.Path.GetTempPath & "MultiDec.zip")
                Me.txtConsole.Text &= "Décompression de l'archive" + vbCrLf
                For Each e As ZipEntry In lZipFile
                    e.Extract(IO.Path.GetTempPath & "MajMultiDec", ExtractExistingFileAction.OverwriteSilently)
                Next
            End Using
        End If
        ' This check runs even when the zip was absent, so a setup.exe left over from an earlier
        ' extraction would still be launched.
        If FileIO.FileSystem.FileExists(IO.Path.GetTempPath & "MajMultiDec\setup.exe") Then
            Me.txtConsole.Text &= "Lancement de la mise à jour" + vbCrLf
            ' The runas verb, which requests elevation, is honoured only when UseShellExecute is
            ' True.
            Dim process As New Process With {
            .StartInfo = New ProcessStartInfo With {
               .WindowStyle = ProcessWindowStyle.Maximized,
               .FileName = IO.Path.GetTempPath & "MajMultiDec\setup.exe",
               .UseShellExecute = True,
               .Verb = "runas"
               }
            }
            process.Start()
            ' The End statement that follows terminates the whole application at once. The
            ' completion messages in TraiteMAJ are therefore never shown after a successful
            ' launch.
            Me.txtConsole.Text &= "Arrêt du programme MultiDEC" + vbCrLf
            End
        Else
            Me.txtConsole.Text &= "Programme de mise à jour Setup.exe introuvable." + vbCrLf
            Me.txtConsole.Text &= "Echec de la mise à jour." + vbCrLf
        End If
    End Sub


End Class
