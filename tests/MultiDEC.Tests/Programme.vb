''' <summary>
''' Le programme tel que frmParam le joint, démarré derrière le contrôle de licence : la
''' bibliothèque est posée dans le dossier lib temporaire comme DecryptLib la laisse, puis la
''' suite de frmParam_Load s'exécute.
''' </summary>
Public Module Programme

    Private Demarre As Boolean
    ''' <summary>Les onglets visibles une fois le démarrage fini.</summary>
    Public OngletsAuDemarrage As String()

    Public ReadOnly Property Form As frmParam
        Get
            Return Global.MultiDEC.My.MyProject.Forms.frmParam
        End Get
    End Property

    Public ReadOnly Property DossierLib As String
        Get
            Return FileIO.SpecialDirectories.Temp & "\lib"
        End Get
    End Property

    ''' <summary>Copie la bibliothèque de test (data\lib) dans le dossier lib temporaire.</summary>
    Public Sub PoseBibliotheque()
        Dim source = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Programme).Assembly.Location), "data", "lib")
        FileIO.FileSystem.CopyDirectory(source, DossierLib, True)
    End Sub

    Public Sub Demarrer()
        If Demarre Then Exit Sub
        Ui.Run(Sub()
                   ' Comme l'écran de démarrage, avant la fenêtre principale.
                   OptionRegionales.DecimalSeparator = "."
                   Dim f = Form
                   ' La fenêtre s'affiche sans son Load, que la licence arrêterait ; ses étapes suivent.
                   Dim load = f.GetType().GetMethod("frmParam_Load", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                   RemoveHandler f.Load, CType([Delegate].CreateDelegate(GetType(EventHandler), f, load), EventHandler)
                   f.Show()
                   Appelle(f, "EffaceTmpLib")
                   Appelle(f, "ChargeInstructions")
                   Appelle(f, "InitTab")
                   PoseBibliotheque()
                   f.GetType().GetField("oCurrentDocument", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, New clDocDessin)
                   f.CurrentDocument.DateEtude = f.DateTimePicker1.Value
                   Appelle(f, "NouveauDevis")
                   OpenBib(f.MultiDECDataSet)
                   f.TarifBindingSource.DataSource = f.MultiDECDataSet.Tarif
                   f.TarifBindingSource.ResumeBinding()
                   f.NouveauToolStripMenuItem.PerformClick()
                   f.CbLargeurEsca.Items.Clear()
                   f.CbLargeurEsca.Items.AddRange(New Object() {"1m50", "2m00"})
                   OngletsAuDemarrage = f.tabcontrol2.TabPages.Cast(Of TabPage).Select(Function(t) t.Name).ToArray()
               End Sub)
        Demarre = True
    End Sub

End Module
