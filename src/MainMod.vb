''' <summary>
''' Globals of the program shared by every structure, and the licence, library and update functions.
''' </summary>
Module MainMod

    ''' <summary>Kind of structure of the current quote.</summary>
    Public TypeStructure As clDocDessin.eTypeStructure

    ''' <summary>Lift of a post above its base plate, and the screw and nut inserted with every post.</summary>
    Public DecPoteaux As Double = 0.04
    Public RefVis As String = "VSZ10070"
    Public RefEcrou As String = "VEF10"

    ''' <summary>Version of the running program, and the one the update site publishes.</summary>
    Public myVersion As String = Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString(3)
    Public myVersionNumber As String = Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()
    Public OnLineVersionNumber As String = ""

    ''' <summary>Decimal separator of the current culture, so that "0m70" becomes a number.</summary>
    Public ReadOnly Property SepDec As String
        Get
            Return Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        End Get
    End Property

    ''' <summary>Reads the version number published by the update site (My.Settings.SiteMiseAJour) into OnLineVersionNumber;
    ''' True when it is newer than the running version, False when it is not or the site cannot be read.</summary>
    Public Function CheckUpdate() As Boolean
        Try
            Dim lRequest As Net.WebRequest = Net.WebRequest.Create(My.Settings.SiteMiseAJour & "version.txt")
            lRequest.Timeout = 5000
            Using lResponse As Net.WebResponse = lRequest.GetResponse(), lReader As New IO.StreamReader(lResponse.GetResponseStream())
                OnLineVersionNumber = lReader.ReadToEnd().Trim()
            End Using
            Return New Version(OnLineVersionNumber) > New Version(myVersionNumber)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>True when File Converter Lite is installed: its installer puts it in the folder
    ''' "File Converter Lite" of the user's application data.</summary>
    Public Function CheckFCLite() As Boolean
        Return IO.Directory.Exists(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "File Converter Lite"))
    End Function

#Region "Licence et bibliothèque"

    ''' <summary>
    ''' Identifiant du processeur de ce poste, le "Code Logiciel" que l'utilisateur envoie pour obtenir sa licence :
    ''' ProcessorId de Win32_Processor sous Windows, sinon les champs d'identification du premier processeur de /proc/cpuinfo.
    ''' </summary>
    Public Function getCPUID() As String
        Dim lId As String = ""
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            Try
                lId = ProcessorIdWMI()
            Catch ex As Exception
            End Try
        End If
        If lId = "" AndAlso IO.File.Exists("/proc/cpuinfo") Then lId = ProcessorIdCpuinfo()
        Return lId
    End Function

    Private Function ProcessorIdWMI() As String
        Using lRecherche As New System.Management.ManagementObjectSearcher("SELECT ProcessorId FROM Win32_Processor")
            For Each lCpu As System.Management.ManagementObject In lRecherche.Get()
                Return (lCpu("ProcessorId") & "").Trim()
            Next
        End Using
        Return ""
    End Function

    Private Function ProcessorIdCpuinfo() As String
        Dim lChamps() As String = {"vendor_id", "cpu family", "model", "stepping", "CPU implementer", "CPU architecture", "CPU variant", "CPU part", "CPU revision"}
        Dim lValeurs As New List(Of String)
        For Each lLigne As String In IO.File.ReadAllLines("/proc/cpuinfo")
            ' une ligne vide termine la description du premier processeur
            If lLigne.Trim() = "" AndAlso lValeurs.Count > 0 Then Exit For
            Dim lPos As Integer = lLigne.IndexOf(":")
            If lPos > 0 AndAlso lChamps.Contains(lLigne.Substring(0, lPos).Trim()) Then lValeurs.Add(lLigne.Substring(lPos + 1).Trim())
        Next
        Return String.Join("-", lValeurs).ToUpper()
    End Function

    ''' <summary>Bibliothèque sous licence de l'utilisateur (archive chiffrée pour ce processeur).</summary>
    Private Function FichierLicence() As String
        Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "MultiDEC", "multidec.dat")
    End Function

    ''' <summary>Dossier temporaire où la bibliothèque est déchiffrée (vidé au démarrage par frmParam_Load).</summary>
    Private Function DossierLib() As String
        Return IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "lib")
    End Function

    ''' <summary>Tarif de la bibliothèque : table Tarif du DataSet en XML.</summary>
    Private Function FichierBib() As String
        Return IO.Path.Combine(DossierLib(), "bib.xml")
    End Function

    Private Function MotDePasseLib() As String
        Return "YOUR_LIBRARY_PASSWORD_PREFIX." + getCPUID()
    End Function

    ''' <summary>
    ''' Vérification de la licence : déchiffre multidec.dat dans le dossier temporaire lib.
    ''' False si le fichier manque ou si le mot de passe de ce poste ne l'ouvre pas.
    ''' </summary>
    Public Function DecryptLib() As Boolean
        If Not IO.File.Exists(FichierLicence()) Then Return False
        Try
            Using lZipFile As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(FichierLicence())
                lZipFile.Password = MotDePasseLib()
                ' seule une archive chiffrée prouve la licence
                If Not lZipFile.Entries.Any(Function(e) Not e.IsDirectory) Then Return False
                If lZipFile.Entries.Any(Function(e) Not e.IsDirectory AndAlso Not e.UsesEncryption) Then Return False
                For Each e As Ionic.Zip.ZipEntry In lZipFile
                    e.Extract(DossierLib(), Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
                Next
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Installe la licence reçue par email : le fichier choisi par l'utilisateur devient multidec.dat.
    ''' True quand elle est installée, False si l'utilisateur annule.
    ''' </summary>
    Public Function MajBibli() As Boolean
        Using lDialogue As New OpenFileDialog
            lDialogue.Title = "Installer la licence MultiDEC reçue par email"
            lDialogue.Filter = "Licence MultiDEC|*.dat;*.lic|Tous les fichiers|*.*"
            If lDialogue.ShowDialog() <> DialogResult.OK OrElse lDialogue.FileName = "" Then Return False
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(FichierLicence()))
            IO.File.Copy(lDialogue.FileName, FichierLicence(), True)
        End Using
        Return True
    End Function

    ''' <summary>Charge le tarif de la bibliothèque déchiffrée (bib.xml) dans ds.Tarif.</summary>
    Public Sub OpenBib(ByVal ds As MultiDECDataSet)
        ds.Tarif.Clear()
        ds.Tarif.ReadXml(FichierBib())
        ds.Tarif.AcceptChanges()
    End Sub

    ''' <summary>Enregistre ds.Tarif dans bib.xml et le remet dans la bibliothèque sous licence, avec le même mot de passe.</summary>
    Public Sub SaveBib(ByVal ds As MultiDECDataSet)
        ds.Tarif.WriteXml(FichierBib())
        If IO.File.Exists(FichierLicence()) Then
            Using lZipFile As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(FichierLicence())
                lZipFile.Password = MotDePasseLib()
                lZipFile.Encryption = Ionic.Zip.EncryptionAlgorithm.WinZipAes128
                lZipFile.UpdateFile(FichierBib(), "")
                lZipFile.Save()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Importe les références client d'un CSV ";" (RefCYRAZO;RefClient) dans Tarif.RefClient.
    ''' save = True les garde dans la bibliothèque, False pour la session seulement.
    ''' </summary>
    Public Sub ImportRefClient(ByVal ds As MultiDECDataSet, ByVal pFichier As IO.Stream, ByVal save As Boolean)
        Using lLecteur As New IO.StreamReader(pFichier, Text.Encoding.Default, True)
            Do While Not lLecteur.EndOfStream
                Dim lChamps() As String = lLecteur.ReadLine().Split(";"c)
                If lChamps.Length >= 2 Then
                    Dim lRow As MultiDECDataSet.TarifRow = ds.Tarif.FindByRéférence(lChamps(0).Trim())
                    If Not IsNothing(lRow) Then lRow.RefClient = lChamps(1).Trim()
                End If
            Loop
        End Using
        If save Then SaveBib(ds)
    End Sub

    ''' <summary>Efface toutes les références client du tarif ; save = True l'enregistre dans la bibliothèque.</summary>
    Public Sub ResetRefClient(ByVal ds As MultiDECDataSet, ByVal save As Boolean)
        For Each lRow As DataRow In ds.Tarif.Rows
            lRow("RefClient") = DBNull.Value
        Next
        If save Then SaveBib(ds)
    End Sub

#End Region

End Module

''' <summary>Regional options of the program: the decimal separator used by every conversion.</summary>
Module OptionRegionales

    Public Property DecimalSeparator As String
        Get
            Return Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        End Get
        Set(value As String)
            Dim culture = CType(Globalization.CultureInfo.CurrentCulture.Clone(), Globalization.CultureInfo)
            culture.NumberFormat.NumberDecimalSeparator = value
            Threading.Thread.CurrentThread.CurrentCulture = culture
            Globalization.CultureInfo.DefaultThreadCurrentCulture = culture
        End Set
    End Property

End Module
