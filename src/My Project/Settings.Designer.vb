Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.System.Configuration.SettingsProviderAttribute(GetType(Global.System.Configuration.LocalFileSettingsProvider))>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>Base address of the update site (version, licence, program and File Converter Lite downloads).</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("https://cyrazo.example/dl/multidec/")>
        Public Property SiteMiseAJour() As String
            Get
                Return CType(Me("SiteMiseAJour"), String)
            End Get
            Set(value As String)
                Me("SiteMiseAJour") = value
            End Set
        End Property

        ''' <summary>Modèle de matériel par défaut (texte de ClModele.SetModele).</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Multi-SYSTEM (Standard)")>
        Public Property DefautModele() As String
            Get
                Return CType(Me("DefautModele"), String)
            End Get
            Set(value As String)
                Me("DefautModele") = value
            End Set
        End Property

        ''' <summary>Type de plateaux par défaut (texte de ClModele.SetTypePlateau).</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Standards (NF)")>
        Public Property DefautPlateau() As String
            Get
                Return CType(Me("DefautPlateau"), String)
            End Get
            Set(value As String)
                Me("DefautPlateau") = value
            End Set
        End Property

        ''' <summary>Maille de base par défaut.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0m70/1m00")>
        Public Property DefautMailleBase() As String
            Get
                Return CType(Me("DefautMailleBase"), String)
            End Get
            Set(value As String)
                Me("DefautMailleBase") = value
            End Set
        End Property

        ''' <summary>Garde-corps extérieur par défaut.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Lisses")>
        Public Property DefautGCExt() As String
            Get
                Return CType(Me("DefautGCExt"), String)
            End Get
            Set(value As String)
                Me("DefautGCExt") = value
            End Set
        End Property

        ''' <summary>Plinthes extérieures par défaut.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Plinthes axées")>
        Public Property DefautPLExt() As String
            Get
                Return CType(Me("DefautPLExt"), String)
            End Get
            Set(value As String)
                Me("DefautPLExt") = value
            End Set
        End Property

        ''' <summary>Garde-corps intérieur par défaut.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Lisses")>
        Public Property DefautGCInt() As String
            Get
                Return CType(Me("DefautGCInt"), String)
            End Get
            Set(value As String)
                Me("DefautGCInt") = value
            End Set
        End Property

        ''' <summary>Plinthes intérieures par défaut.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Plinthes axées")>
        Public Property DefautPLInt() As String
            Get
                Return CType(Me("DefautPLInt"), String)
            End Get
            Set(value As String)
                Me("DefautPLInt") = value
            End Set
        End Property

        ''' <summary>Garde-corps d'about par défaut.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Lisses")>
        Public Property DefautGCAbout() As String
            Get
                Return CType(Me("DefautGCAbout"), String)
            End Get
            Set(value As String)
                Me("DefautGCAbout") = value
            End Set
        End Property

        ''' <summary>Plinthes d'about par défaut.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Plinthes axées")>
        Public Property DefautPLAbout() As String
            Get
                Return CType(Me("DefautPLAbout"), String)
            End Get
            Set(value As String)
                Me("DefautPLAbout") = value
            End Set
        End Property

        ''' <summary>Rang de la largeur de maille par défaut dans la liste de la maille de base (0 = étroite, 1 = large).</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property DefautRangLargeur() As Integer
            Get
                Return CType(Me("DefautRangLargeur"), Integer)
            End Get
            Set(value As Integer)
                Me("DefautRangLargeur") = value
            End Set
        End Property

        ''' <summary>Longueur de maille préférée par défaut.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("3m00")>
        Public Property DefautLongueur() As String
            Get
                Return CType(Me("DefautLongueur"), String)
            End Get
            Set(value As String)
                Me("DefautLongueur") = value
            End Set
        End Property

        ''' <summary>Lisses en pied par défaut.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property DefautLissePied() As Boolean
            Get
                Return CType(Me("DefautLissePied"), Boolean)
            End Get
            Set(value As Boolean)
                Me("DefautLissePied") = value
            End Set
        End Property

        ''' <summary>Diagonales 1 maille sur 2 par défaut.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DefautDIAGOPLUS() As Boolean
            Get
                Return CType(Me("DefautDIAGOPLUS"), Boolean)
            End Get
            Set(value As Boolean)
                Me("DefautDIAGOPLUS") = value
            End Set
        End Property

        ''' <summary>Diagonales première maille par défaut.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property DefautDiagoMaille1() As Boolean
            Get
                Return CType(Me("DefautDiagoMaille1"), Boolean)
            End Get
            Set(value As Boolean)
                Me("DefautDiagoMaille1") = value
            End Set
        End Property

        ''' <summary>Garde-corps 1m50 dernier niveau par défaut.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DefautCouvreur() As Boolean
            Get
                Return CType(Me("DefautCouvreur"), Boolean)
            End Get
            Set(value As Boolean)
                Me("DefautCouvreur") = value
            End Set
        End Property

        ''' <summary>Poteaux de 3m côté rue par défaut.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DefautPot3m() As Boolean
            Get
                Return CType(Me("DefautPot3m"), Boolean)
            End Get
            Set(value As Boolean)
                Me("DefautPot3m") = value
            End Set
        End Property

        ''' <summary>Dossier des devis ; vide = Mes documents\MultiDEC\Devis.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DefautDevisFolder() As String
            Get
                Return CType(Me("DefautDevisFolder"), String)
            End Get
            Set(value As String)
                Me("DefautDevisFolder") = value
            End Set
        End Property

        ''' <summary>Fichier modèle de devis Excel.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property DefautModeleXLS() As String
            Get
                Return CType(Me("DefautModeleXLS"), String)
            End Get
            Set(value As String)
                Me("DefautModeleXLS") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.MultiDEC.My.MySettings
            Get
                Return Global.MultiDEC.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
