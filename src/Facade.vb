''' <summary>
''' Module-level study settings, so one set of values is shared across the application.
''' </summary>
Module Facade
    ''' <summary>
    ''' Quality of the root rebar table
    ''' </summary>
    Public QualitePlateau As Integer = 1

    ''' <summary>
    ''' Type of rebar of root table
    ''' </summary>
    Public typePlateauxAcier As String

    Private NomClient As String = ""

    ''' <summary>
    ''' Etude/Dossier number. In general, this number is equal to the date/time.
    ''' Generated automatically by <see cref="NumEtudeAuto"/>. User view
    ''' </summary>
    Private NumEtude As String = ""

    Private NomChantier As String = ""

    ''' <summary>
    ''' Date of Etude/Dossier
    ''' </summary>
    Private DateEtude As Date

    ''' <summary>
    ''' Current model of data building. Developpement.
    ''' </summary>
    Public Modele As String = ""

    ''' <summary>
    ''' Indicates if the site constains embrasures. Developpement.
    ''' </summary>
    Public MREmb As Boolean = False


    ''' <summary>
    ''' Automatically write of the document number.
    ''' </summary>
    Sub NumEtudeAuto()
        ' Créeer un numéro de dossier automatiquement.
        NumEtude = DateTime.Now.ToString("yyyyMMddHHmm")
        ' The reference field shows the same 12-digit time string kept in NumEtude. It only goes
        ' down to the minute, so two studies started in the same minute get the same number.
        frmParam.txtRefDecompte.Text = NumEtude
    End Sub

End Module
