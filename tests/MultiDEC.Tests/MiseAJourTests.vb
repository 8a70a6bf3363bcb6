''' <summary>
''' Mises à jour : les questions du démarrage (File Converter Lite, nouvelle version), dans un
''' processus enfant, et Outils ▸ Mise à jour bibliothèque ▸ Télécharger, contre le site de
''' remplacement (stubs/update-site/site.py) servi sur un port libre de 127.0.0.1 le temps du test.
''' </summary>
Public Class MiseAJourTests

    Private Const Licence = "Impossible de charger la licence !", Echec = "Téléchargement Echoué !"

    <Fact>
    Public Sub InstallerFileConverterLiteAuDemarrage()
        Using site As New SiteMAJ("3.0.0.0")
            Dim d = NouveauDossier(False)
            VerifieMessages(ProcessusEnfant.Demarrer(d, site.Adresse, "Yes", "frmMAJ", "Cancel"), "File Converter Lite doit être installé", Licence)
            ' frmMAJ a téléchargé l'archive, décompressé et lancé l'installateur, qui installe
            ' File Converter Lite ; au démarrage suivant, plus de question (ni de mise à jour : le
            ' site publie la version en cours).
            Dim installe = IO.Path.Combine(d, "config", "File Converter Lite"), limite = Now.AddSeconds(60)
            Do Until IO.Directory.Exists(installe) OrElse Now > limite
                Threading.Thread.Sleep(100)
            Loop
            Assert.True(IO.Directory.Exists(installe))
            VerifieMessages(ProcessusEnfant.Demarrer(d, site.Adresse, "Cancel"), Licence)
        End Using
    End Sub

    <Fact>
    Public Sub MettreAJourAuDemarrage()
        Using site As New SiteMAJ("9.0.0.0")
            Dim d = NouveauDossier(True), tmp = IO.Path.Combine(d, "tmp")
            VerifieMessages(ProcessusEnfant.Demarrer(d, site.Adresse, "Yes", "frmMAJ", "Cancel"), "Mettre à jour votre version 3.0.0.0 vers 9.0.0.0 ?", Echec, Licence)
            ' Bibliothèque et programme sont téléchargés ; la mise à jour de la bibliothèque demande la
            ' bibliothèque sous licence, absente ici : elle échoue, et le programme n'est pas installé.
            For Each f In {"GENERIC.lic", "MultiDEC.zip"}
                Assert.Equal(IO.File.ReadAllBytes(IO.Path.Combine(site.Dossier, f)), IO.File.ReadAllBytes(IO.Path.Combine(tmp, f)))
            Next
            Assert.False(IO.Directory.Exists(IO.Path.Combine(tmp, "MajMultiDec")))
        End Using
    End Sub

    <Fact>
    Public Sub PasDeQuestionSiteInjoignable()
        Dim d = NouveauDossier(True)
        VerifieMessages(ProcessusEnfant.Demarrer(d, "http://127.0.0.1:" & SiteMAJ.PortLibre() & "/", "Cancel"), Licence)
    End Sub

    <Fact>
    Public Sub TelechargerLaBibliotheque()
        Programme.Demarrer()
        Using site As New SiteMAJ("3.0.0.0")
            MultiDEC.My.MySettings.Default.SiteMiseAJour = site.Adresse
            IO.File.Delete(IO.Path.GetTempPath() & "GENERIC.lic")
            Ui.Repondre(AttendMAJ())
            Ui.Run(Sub() Programme.Form.ToolStripMenuTéléchargerMaj.PerformClick())
            ' Le fichier est téléchargé ; sa mise en place demande la bibliothèque sous licence, absente ici.
            Assert.Equal(IO.File.ReadAllText(IO.Path.Combine(site.Dossier, "GENERIC.lic")), IO.File.ReadAllText(IO.Path.GetTempPath() & "GENERIC.lic"))
            Assert.Equal({Echec}, Ui.Messages.ToArray())
        End Using
        ' Site injoignable : l'échec du téléchargement est dit, et la mise à jour ne se poursuit pas.
        MultiDEC.My.MySettings.Default.SiteMiseAJour = "http://127.0.0.1:" & SiteMAJ.PortLibre() & "/"
        IO.File.Delete(IO.Path.GetTempPath() & "GENERIC.lic")
        Dim console As String = Nothing
        Ui.Repondre(New Action(Of Form)(Sub(m)
                                            Dim maj = Application.OpenForms.OfType(Of frmMAJ)().Last()
                                            AttendMAJ()(m)
                                            console = maj.txtConsole.Text
                                        End Sub))
        Ui.Run(Sub() Programme.Form.ToolStripMenuTéléchargerMaj.PerformClick())
        Assert.Equal({Echec}, Ui.Messages.ToArray())
        Assert.DoesNotContain("Début de Mise à jour", console)
    End Sub

    ''' <summary>Dossier neuf d'un processus enfant ; File Converter Lite y est installé si pFCLite.</summary>
    Private Shared Function NouveauDossier(pFCLite As Boolean) As String
        Dim d = IO.Path.Combine(IO.Path.GetTempPath(), "enfant" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(d, "config"))
        If pFCLite Then IO.Directory.CreateDirectory(IO.Path.Combine(d, "config", "File Converter Lite"))
        Return d
    End Function

    Private Shared Sub VerifieMessages(pVus() As String, ParamArray pAttendus() As String)
        Assert.True(pVus.Length = pAttendus.Length AndAlso pVus.Zip(pAttendus, Function(v, a) v.Contains(a)).All(Function(b) b), "Messages : " & String.Join(" | ", pVus))
    End Sub

    ''' <summary>Réponse à frmMAJ, qui travaille seule : son message (noté dans Ui.Messages), déjà
    ''' là ou attendu jusqu'à ce qu'elle ait fini, reçoit OK, puis Fermer si elle est encore ouverte.</summary>
    Friend Shared Function AttendMAJ() As Action(Of Form)
        Return Sub(f)
                   Dim maj = Application.OpenForms.OfType(Of frmMAJ)().Last()
                   If f IsNot maj Then
                       ' Son message est déjà là, noté par Ui.
                       OK(f)
                   Else
                       Dim vus = Ui.Messages.Count, limite = Now.AddSeconds(60)
                       Using t As New Timer With {.Interval = 50}
                           AddHandler t.Tick, Sub()
                                                  Dim m = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Visible AndAlso x.GetType().Name = "MessageBoxForm")
                                                  If m Is Nothing Then Exit Sub
                                                  Ui.Messages.Add(CStr(m.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(m)))
                                                  OK(m)
                                              End Sub
                           t.Start()
                           Do While maj.Visible AndAlso Ui.Messages.Count = vus AndAlso Not maj.txtConsole.Text.Contains("Mise à jour terminée") AndAlso Now < limite
                               Application.DoEvents()
                               Threading.Thread.Sleep(20)
                           Loop
                       End Using
                   End If
                   If maj.Visible Then maj.btnFermer.PerformClick()
               End Sub
    End Function

    Private Shared Sub OK(pMessage As Form)
        pMessage.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
    End Sub

End Class

''' <summary>Le site de remplacement, servi sur un port libre de 127.0.0.1 ; arrêté par Dispose.</summary>
Friend Class SiteMAJ
    Implements IDisposable

    Public ReadOnly Adresse As String
    Public ReadOnly Dossier As String
    Private ReadOnly Serveur As Diagnostics.Process

    Public Shared Function PortLibre() As Integer
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        PortLibre = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
    End Function

    Public Sub New(pVersion As String)
        Dim port = PortLibre()
        Dossier = IO.Path.Combine(IO.Path.GetTempPath(), "site" & port)
        Dim racine = IO.Path.GetFullPath(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(SiteMAJ).Assembly.Location), "..", "..", "..", "..", ".."))
        Dim psi As New Diagnostics.ProcessStartInfo("python3", String.Format("""{0}"" --port {1} --version {2} --dir ""{3}""", IO.Path.Combine(racine, "stubs", "update-site", "site.py"), port, pVersion, Dossier)) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        ' Le script construit l'installateur de remplacement : sans serveurs de compilation qui lui survivent.
        psi.EnvironmentVariables("MSBUILDDISABLENODEREUSE") = "1"
        psi.EnvironmentVariables("UseSharedCompilation") = "false"
        Serveur = Diagnostics.Process.Start(psi)
        Serveur.BeginErrorReadLine()
        Dim ligne = Serveur.StandardOutput.ReadLineAsync()
        If Not ligne.Wait(180000) OrElse ligne.Result Is Nothing Then
            Dispose()
            Throw New TimeoutException("Le site de mise à jour n'a pas démarré.")
        End If
        Adresse = "http://127.0.0.1:" & port & "/"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Serveur.HasExited Then Serveur.Kill()
        Serveur.WaitForExit(10000)
    End Sub

End Class
