''' <summary>
''' Le vrai démarrage du programme (My.Application : écran d'accueil, puis frmParam et tout son
''' frmParam_Load, contrôle de licence compris) dans un processus enfant, pour les chemins qui finissent
''' par End. L'enfant (tests/Enfant) répond aux boîtes comme Ui.Repondre, dans l'ordre donné
''' ("frmMAJ" attend la fenêtre de mise à jour, voir MiseAJourTests.AttendMAJ ; "clic:Nom" clique
''' le bouton Nom du formulaire modal, qui peut ouvrir une autre boîte), et laisse à sa sortie les
''' textes des MsgBox vus dans messages.txt de son dossier. Une fin sans ce fichier (plantage) ou
''' après deux minutes (enfant tué) est une exception.
''' Exemple : ProcessusEnfant.Demarrer(dossier, "http://127.0.0.1:1/", "OK", "clic:Cancel_Button")
''' </summary>
Public Module ProcessusEnfant

    ''' <summary>Démarre le programme dans un enfant dont le dossier temporaire est pDossier/tmp et les
    ''' données d'application pDossier/config ; attend sa fin et renvoie les messages vus.</summary>
    Public Function Demarrer(pDossier As String, pSite As String, ParamArray pReponses() As String) As String()
        Dim messages = IO.Path.Combine(pDossier, "messages.txt")
        IO.File.Delete(messages)
        Dim bin = IO.Path.GetDirectoryName(GetType(ProcessusEnfant).Assembly.Location)
        Dim sortie = Executer(pDossier, New String() {IO.Path.Combine(bin, "Enfant.exe"), messages, pSite}.Concat(pReponses).ToArray())
        If Not IO.File.Exists(messages) Then Throw New Exception("Le programme s'est arrêté sans finir : " & sortie)
        Return Lire(messages)
    End Function

    ''' <summary>Exécute « mono pArgs » dans l'environnement de pDossier, deux minutes au plus, et renvoie ses sorties.</summary>
    Public Function Executer(pDossier As String, ParamArray pArgs() As String) As String
        Dim tmp = IO.Path.Combine(pDossier, "tmp")
        IO.Directory.CreateDirectory(tmp)
        IO.Directory.CreateDirectory(IO.Path.Combine(pDossier, "config"))
        Dim psi As New Diagnostics.ProcessStartInfo("mono", String.Join(" ", pArgs.Select(Function(a) """" & a & """"))) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        For Each v In {"TEMP", "TMP", "TMPDIR"}
            psi.EnvironmentVariables(v) = tmp
        Next
        psi.EnvironmentVariables("XDG_CONFIG_HOME") = IO.Path.Combine(pDossier, "config")
        psi.EnvironmentVariables("XDG_DATA_HOME") = IO.Path.Combine(pDossier, "data")
        Using p = Diagnostics.Process.Start(psi)
            Dim sortie = p.StandardOutput.ReadToEndAsync()
            Dim erreurs = p.StandardError.ReadToEndAsync()
            If Not p.WaitForExit(120000) Then
                p.Kill()
                Throw New TimeoutException(String.Join(" ", pArgs) & " ne s'est pas terminé : " & String.Join(" | ", Lire(IO.Path.Combine(pDossier, "messages.txt"))))
            End If
            p.WaitForExit()
            Return sortie.Result & erreurs.Result
        End Using
    End Function

    Private Function Lire(pFichier As String) As String()
        If Not IO.File.Exists(pFichier) Then Return {}
        Return IO.File.ReadAllText(pFichier, Text.Encoding.UTF8).Split({ChrW(0)}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>Côté enfant : args = fichier des messages, adresse du site, réponses. Au lieu du site,
    ''' « menu:Nom » démarre le programme derrière le contrôle (Programme.Demarrer) et clique l'élément de
    ''' menu Nom de la fenêtre ; s'il ne finit pas le programme, « (toujours ouvert) » est vu. « test:Nom »
    ''' l'y démarre de même puis appelle DevisTests.Nom, qui ajoute aux messages ce qu'il voit.</summary>
    Public Sub Main(args() As String)
        If args(1) <> "" Then MultiDEC.My.MySettings.Default.SiteMiseAJour = args(1)
        ' End arrête le processus : les messages sont écrits à sa sortie.
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() IO.File.WriteAllText(args(0), String.Join(ChrW(0), Ui.Messages) & ChrW(0), Text.Encoding.UTF8)
        Ui.Repondre(args.Skip(2).Select(Function(r) If(r = "frmMAJ", CObj(MiseAJourTests.AttendMAJ()), If(r.StartsWith("clic:"), CObj(Clic(r.Substring(5))), r))).ToArray())
        If args(1).StartsWith("menu:") Then
            Programme.Demarrer()
            Ui.Run(Sub() CType(GetType(frmParam).GetProperty(args(1).Substring(5), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(Programme.Form), ToolStripMenuItem).PerformClick())
            Ui.Messages.Add("(toujours ouvert)")
            Return
        End If
        If args(1).StartsWith("test:") Then
            Programme.Demarrer()
            Ui.Run(Sub() GetType(DevisTests).GetMethod(args(1).Substring(5)).Invoke(Nothing, Nothing))
            Return
        End If
        Ui.Run(Sub() GetType(frmParam).Assembly.EntryPoint.Invoke(Nothing, New Object() {New String() {}}))
    End Sub

    ''' <summary>Clic sur le bouton pNom du formulaire modal, une fois la réponse rendue (le bouton peut ouvrir une boîte).</summary>
    Private Function Clic(pNom As String) As Action(Of Form)
        Return Sub(f) f.BeginInvoke(New Action(Sub() CType(f.Controls.Find(pNom, True)(0), Button).PerformClick()))
    End Function

End Module
