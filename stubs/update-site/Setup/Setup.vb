' Stand-in for the vendor's download site: the installer setup.exe that fc_lite.zip and MultiDEC.zip carry.
' It records that it ran (one line, its own path, in setup-ran.txt of the temp folder), then
' installs what its archive carries in the folder "install" into the user's application data folder
' (fc_lite.zip carries "install/File Converter Lite/", where CheckFCLite looks; MultiDEC.zip carries none).
Module Setup

    Sub Main()
        ' MultiDEC names it with backslashes ("MajMultiDec\setup.exe"): read them as separators here too.
        Dim moi As String = Reflection.Assembly.GetEntryAssembly().Location.Replace("\"c, Path.DirectorySeparatorChar)
        Dim dossier As String = Path.GetDirectoryName(moi)
        File.AppendAllText(Path.Combine(Path.GetTempPath(), "setup-ran.txt"), moi & Environment.NewLine)

        Dim source As String = Path.Combine(dossier, "install")
        If Directory.Exists(source) Then
            Dim cible As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            For Each f As String In Directory.GetFiles(source, "*", SearchOption.AllDirectories)
                Dim dest As String = Path.Combine(cible, f.Substring(source.Length).TrimStart(Path.DirectorySeparatorChar))
                Directory.CreateDirectory(Path.GetDirectoryName(dest))
                File.Copy(f, dest, True)
            Next
        End If
    End Sub

End Module
