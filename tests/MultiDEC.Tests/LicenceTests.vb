''' <summary>
''' Licence, enregistrement et bibliothèque. Aucun test ne fait de licence : les fichiers installés
''' comme multidec.dat sont refusés par le contrôle, et SaveBib ne trouve jamais de multidec.dat.
''' </summary>
Public Class LicenceTests

    ''' <summary>
    ''' Compared as exact text against what the child process reports, so any change to the
    ''' program's wording or line break makes the assertions fail.
    ''' </summary>
    Private Const Refus = "Impossible de charger la licence !" & vbCrLf & "Voulez vous installer ou demander une licence utilisateur ?"
    Private Const Rouvrir = "Vous devez quitter et rouvrir MultiDEC pour que la nouvelle bibliothèque soit chargée."

    ''' <summary>
    ''' The per-user roaming folder is where a licensed install keeps multidec.dat. Several tests
    ''' assert that this file is absent before they start, so a test that writes it must delete it
    ''' before it ends.
    ''' </summary>
    Private Shared ReadOnly Property Licence As String
        Get
            Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "MultiDEC", "multidec.dat")
        End Get
    End Property

    ''' <summary>Remet la bibliothèque de test dans le dossier lib et dans le DataSet du programme.</summary>
    Private Shared Sub RemetBibliotheque()
        ' The files are put back on disk first and the DataSet is reloaded from them second.
        ' Reversing the order would reload the modified library. The reload runs through Ui.Run
        ' because the form's DataSet belongs to the UI thread.
        Programme.PoseBibliotheque()
        Ui.Run(Sub() OpenBib(Programme.Form.MultiDECDataSet))
    End Sub

    <Fact>
    Public Sub RefusEtEnregistrementAuDemarrage()
        ' Refus → OK → frmRegister : « Installer la licence reçue par email » (un fichier qui n'est
        ' pas une licence), OK → nouveau contrôle, nouveau refus → OK → Annuler : fin du programme.
        Dim d = IO.Path.Combine(IO.Path.GetTempPath(), "enfant" & Guid.NewGuid().ToString("N"))
        ' The File Converter Lite folder is created in advance so that the child's startup does
        ' not ask to install it before the licence check.
        IO.Directory.CreateDirectory(IO.Path.Combine(d, "config", "File Converter Lite"))
        Dim fichier = IO.Path.Combine(d, "recue.dat")
        ' The plain text fails the licence check. This same text is what the final assertion
        ' expects to find as the installed licence.
        IO.File.WriteAllText(fichier, "pas une licence")
        ' Nothing listens on the free port, so no update question is asked. The answers are
        ' consumed in order: OK on the first refusal, Button2 to install, the file path,
        ' OK_Button, OK on the second refusal, then Cancel_Button to quit.
        Dim vus = ProcessusEnfant.Demarrer(d, "http://127.0.0.1:" & SiteMAJ.PortLibre() & "/",
                                           "OK", "clic:Button2", fichier, "clic:OK_Button", "OK", "clic:Cancel_Button")
        ' Exactly two refusals prove that installing the file triggered a second check.
        Assert.Equal({Refus, Refus}, vus)
        ' The received file is copied unchanged under the child's own config folder, even though
        ' the check then refuses it.
        Assert.Equal("pas une licence", IO.File.ReadAllText(IO.Path.Combine(d, "config", "MultiDEC", "multidec.dat")))
    End Sub

    <Fact>
    Public Sub DemanderUneLicenceParEmail()
        Programme.Demarrer()
        ' Listing the .eml files beforehand lets Except and Single isolate the one new message.
        ' Single fails if no file or several files were written.
        Dim avant = IO.Directory.GetFiles(IO.Path.GetTempPath(), "message-*.eml")
        Ui.Repondre(New Action(Of Form)(Sub(f)
                                            Dim r = DirectCast(f, frmRegister)
                                            r.txtSociété.Text = "Echafaudages Martin"
                                            r.txtNom.Text = "Paul Martin"
                                            r.txtTéléphone.Text = "01 02 03 04 05"
                                            r.txtAdresseEmail.Text = "paul@martin.example"
                                            r.Button1.PerformClick()
                                            r.Cancel_Button.PerformClick()
                                        End Sub))
        Ui.Run(Sub() Programme.Form.DemanderToolStripMenuItem.PerformClick())
        Assert.Empty(Ui.Messages)
        Dim eml = IO.File.ReadAllText(IO.Directory.GetFiles(IO.Path.GetTempPath(), "message-*.eml").Except(avant).Single())
        ' A non-empty code is required; otherwise the last expected line would match with nothing
        ' after the label.
        Assert.NotEqual("", getCPUID())
        For Each ligne In {"To: multidec@cyrazo.com", "Votre Société : Echafaudages Martin", "Votre Nom : Paul Martin",
                           "Votre Tél : 01 02 03 04 05", "Votre Email : paul@martin.example", "Votre Code Logiciel : " & getCPUID()}
            ' Appending vbCrLf forces each field to end its line, so extra text after a value is
            ' not accepted.
            Assert.Contains(ligne & vbCrLf, eml)
        Next
    End Sub

    <Fact>
    Public Sub InstallerUneBibliotheque()
        Programme.Demarrer()
        ' Deux archives qui ne sont pas des licences : l'une en clair, l'autre chiffrée pour un autre mot de passe.
        Dim d = IO.Path.Combine(IO.Path.GetTempPath(), "recues" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(d)
        Dim claire = IO.Path.Combine(d, "claire.dat"), autre = IO.Path.Combine(d, "autre.dat")
        ' A plain archive with no password.
        Using z As New Ionic.Zip.ZipFile
            z.AddEntry("intrus.txt", "en clair")
            z.Save(claire)
        End Using
        ' This archive is encrypted with AES-256 under an unrelated password, so decrypting it
        ' with the program's own password must fail.
        Using z As New Ionic.Zip.ZipFile With {.Password = "autre poste", .Encryption = Ionic.Zip.EncryptionAlgorithm.WinZipAes256}
            z.AddEntry("intrus.txt", "chiffré ailleurs")
            z.Save(autre)
        End Using
        Try
            ' The first round cancels the file dialog. With no message and no remaining answers,
            ' the dialog was shown and nothing was installed.
            Ui.Repondre(New Action(Of Form)(Sub(f) f.CancelButton.PerformClick()))
            Ui.Run(Sub() Programme.Form.InstallerToolStripMenuItem.PerformClick())
            Assert.Empty(Ui.Messages)
            Assert.Equal(0, Ui.ReponsesRestantes)
            Assert.False(IO.File.Exists(Licence))
            For Each fichier In {claire, autre}
                Ui.Repondre(fichier, "OK")
                Ui.Run(Sub() Programme.Form.InstallerToolStripMenuItem.PerformClick())
                Assert.Equal({Rouvrir}, Ui.Messages)
                ' The chosen file is copied byte for byte as the licence, and the restart message
                ' appears, whatever the file contains.
                Assert.Equal(IO.File.ReadAllBytes(fichier), IO.File.ReadAllBytes(Licence))
                ' Because neither archive opens as the library, nothing from it reaches the lib
                ' folder.
                Assert.False(DecryptLib())
                Assert.False(IO.File.Exists(IO.Path.Combine(Programme.DossierLib, "intrus.txt")))
            Next
        Finally
            ' The licence is deleted even on failure, so later tests that assert its absence still
            ' pass.
            IO.File.Delete(Licence)
        End Try
    End Sub

    <Fact>
    Public Sub ReferencesClient()
        Programme.Demarrer()
        Assert.False(IO.File.Exists(Licence))
        Dim f As frmParam = Nothing
        Ui.Run(Sub() f = Programme.Form) ' l'instance par défaut est celle du fil d'interface
        ' Le dossier de l'utilisateur, là où une installation sous licence range multidec.dat et les réglages d'export.
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Licence))
        Dim csv = IO.Path.Combine(IO.Path.GetTempPath(), "refclient" & Guid.NewGuid().ToString("N") & ".csv")
        Dim export = IO.Path.Combine(IO.Path.GetTempPath(), "tarif" & Guid.NewGuid().ToString("N") & ".csv")
        ' The file is semicolon separated, one reference per line. Only HMPOT20 is checked
        ' afterwards.
        IO.File.WriteAllText(csv, "HMPOT20;CLI-20" & vbCrLf & "INCONNU;CLI-X" & vbCrLf)
        ' A second DataSet read from disk proves what was persisted, separately from the form's
        ' in-memory data.
        Dim relue As New MultiDECDataSet
        Try
            ' Importer, gardé dans la base (bib.xml)
            Ui.Repondre("OK", csv, "Yes", "OK")
            Ui.Run(Sub() f.ImporterToolStripMenuItem1.PerformClick())
            Assert.Equal(3, Ui.Messages.Count)
            Assert.Equal("Import terminé !", Ui.Messages.Last())
            Assert.Equal("CLI-20", f.MultiDECDataSet.Tarif.FindByRéférence("HMPOT20").RefClient)
            OpenBib(relue)
            Assert.Equal("CLI-20", relue.Tarif.FindByRéférence("HMPOT20").RefClient)

            ' Exporter les colonnes Référence et RefClient ; les prix ne sont pas proposés
            Dim proposees As String() = Nothing
            Ui.Repondre(New Action(Of Form)(Sub(s)
                                                Dim l = DirectCast(s, frmSaveCSV).CheckedListBox1
                                                proposees = l.Items.Cast(Of String)().ToArray()
                                                l.SetItemChecked(l.Items.IndexOf("Référence"), True)
                                                l.SetItemChecked(l.Items.IndexOf("RefClient"), True)
                                                ' The OK click is posted through BeginInvoke so that
                                                ' it runs once the dialog's own loop has started,
                                                ' after the checks above are applied.
                                                s.BeginInvoke(New Action(Sub() DirectCast(s, frmSaveCSV).btnOK.PerformClick()))
                                            End Sub), export, "OK")
            Ui.Run(Sub() f.ExporterToolStripMenuItem1.PerformClick())
            Assert.Equal({"Export terminé !"}, Ui.Messages)
            Assert.DoesNotContain("Prix U", proposees)
            Dim lignes = IO.File.ReadAllLines(export)
            Assert.Equal("Référence;RefClient", lignes(0))
            Assert.Contains("HMPOT20;CLI-20", lignes)
            ' HMCLE already carries a client reference in the test library, so the export also
            ' writes values that were not imported.
            Assert.Contains("HMCLE;CL-CLE", lignes)

            ' Effacer, pour la session seulement
            Ui.Repondre("OK", "No")
            Ui.Run(Sub() f.EffacerToolStripMenuItem1.PerformClick())
            Assert.Equal(2, Ui.Messages.Count)
            Assert.True(f.MultiDECDataSet.Tarif.Rows.Cast(Of MultiDECDataSet.TarifRow)().All(Function(r) r.IsRefClientNull()))
            OpenBib(relue)
            ' The copy on disk still holds the imported value, so the clear was session-only.
            Assert.Equal("CLI-20", relue.Tarif.FindByRéférence("HMPOT20").RefClient)
        Finally
            ' This puts back the bib.xml that the import changed.
            RemetBibliotheque()
        End Try
    End Sub

    <Fact>
    Public Sub SauverLeTarif()
        Programme.Demarrer()
        Assert.False(IO.File.Exists(Licence))
        Dim f As frmParam = Nothing
        Ui.Run(Sub() f = Programme.Form) ' l'instance par défaut est celle du fil d'interface
        Try
            ' No answer is queued, so any message box counts as a failure.
            Ui.Repondre()
            Ui.Run(Sub()
                       ' L'onglet Tarif, caché sur les postes ordinaires, affiché comme sur le serveur.
                       f.AfficheTab("tabTarif")
                       f.tabcontrol2.SelectedTab = f.tabTarif
                       f.MultiDECDataSet.Tarif.FindByRéférence("HMTUBAMA")("Désignation") = "Tube amarrage 1m"
                       f.btnSaveBIB.PerformClick()
                       f.CacheTab("tabTarif")
                       ' The edit is made after saving and then overwritten by reloading from
                       ' disk, which proves the reload discards unsaved changes.
                       f.MultiDECDataSet.Tarif.FindByRéférence("HMTUBAMA")("Désignation") = "non sauvé"
                       OpenBib(f.MultiDECDataSet)
                   End Sub)
            Assert.Empty(Ui.Messages)
            Assert.Equal("Tube amarrage 1m", f.MultiDECDataSet.Tarif.FindByRéférence("HMTUBAMA").Désignation)
            ' A field that was not edited keeps its value through save and reload.
            Assert.Equal(20.5, f.MultiDECDataSet.Tarif.FindByRéférence("HMPOT20").Prix_U)
            Assert.Equal("2026.1", f.VersionBib)
        Finally
            RemetBibliotheque()
        End Try
    End Sub

End Class
