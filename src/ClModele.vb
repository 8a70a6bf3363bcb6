''' <summary>
''' Turns a selected model, base width and plank type, plus lengths and widths passed in by the
''' caller, into reference strings made of fixed prefixes, digit groups and suffixes. vModele and
''' vLargeurBase drive most getters, and vTypePlateau drives the plank lookups. Set them first,
''' through the first constructor, the properties, SetModele or SetTypePlateau. Until then they hold
''' their first enum members: MultiRETO, _0m70 and EDAC. The guard-rail and plinth getters take
''' their type as an argument, so callers pass the stored Ext, Int or About selection themselves.
''' CheckConsole reads the model to decide which console references it accepts and what width, Z
''' offset and end accessory go with each.
''' </summary>
Public Class ClModele
    Public Enum eModele
        MultiRETO
        MultiRETO_EMB
        MultiSYSTEM
        MultiFACADE
    End Enum
    ''' <summary>
    ''' Config. structure
    ''' </summary>
    Public Enum eConfigStructure
        Droite
        En_L
        En_U
    End Enum
    Public Enum eTypeGC
        Sans
        Lisses
        MDS1
        MDS2
        About
    End Enum
    Public Enum eTypePlinthe
        AXEE
        DEPORTEE
        BOIS
        SANS
    End Enum
    Public Enum eTypePlateau
        EDAC
        TYPE_F
        TYPE_AC
        OPTISSIMO
        ALUBOIS
    End Enum
    Public Enum eLargeurBase
        _0m70
        _0m75
    End Enum
    ''' <summary>
    ''' Result of GetRefPoteauDep: the references to use at the start, and a length that is 0 when
    ''' no post length applies.
    ''' </summary>
    Structure Depart
        Dim Poteaux() As String
        Dim Longueur As Double
    End Structure
    ''' <summary>
    ''' Filled by CheckConsole. When Valide is False, the other members stay at 0 or an empty
    ''' string.
    ''' </summary>
    Structure sConsole
        Dim RefConsole As String
        Dim DecZ As Double
        Dim AccBout As String
        Dim Largeur As Double
        Dim Valide As Boolean
    End Structure
    Private vModele As eModele
    ''' <summary>
    ''' ••event for DEPART Ext Structure and 3m on GC coter
    ''' </summary>
    Private vDepartExt3m As Boolean = False
    ''' <summary>
    '''  Defines type of 
    '''  GC :vTypeGC
    '''   Ext and Int
    '''   ABOUT
    ''' </summary>
    Private vLargeurBase As eLargeurBase
    ''' <summary>
    ''' Only stored and exposed through properties here. GetRefGC, GetRefGCA, GetRefLisseSecu and
    ''' GetRefPlinthe receive their type as a parameter instead of reading these fields.
    ''' </summary>
    Private vTypeGCExt As eTypeGC
    Private vTypeGCInt As eTypeGC
    Private vTypeAbout As eTypeGC
    Private vTypePllintheExt As eTypePlinthe
    Private vTypePllintheInt As eTypePlinthe
    Private vTypePllintheAbout As eTypePlinthe
    ''' <summary>
    ''' Read by GetRefPlateau and, through it, GetRefPlateauAcces. It stays EDAC until a plank type
    ''' is set.
    ''' </summary>
    Private vTypePlateau As eTypePlateau
    ''' <summary>
    ''' Assigned only by the second constructor and Nothing otherwise.
    ''' </summary>
    Private oUCStructureHM As ucStructureHM = Nothing
    ''' <summary>
    ''' Sets the two values most getters depend on. The GC, plinth and plank selections keep their
    ''' first enum members: Sans, AXEE and EDAC.
    ''' </summary>
    Public Sub New(ByVal pModele As eModele, ByVal pLargeurBase As eLargeurBase
                   )
        vModele = pModele
        vLargeurBase = pLargeurBase
    End Sub
    ''' <summary>
    ''' Only the control reference is kept. Model and base width stay at MultiRETO and _0m70 until
    ''' they are set through the properties.
    ''' </summary>
    Public Sub New(ByRef pUCStructureHM As ucStructureHM)

        oUCStructureHM = pUCStructureHM


    End Sub
    Public Property Modele() As eModele
        Get
            Return vModele
        End Get
        Set(ByVal value As eModele)
            vModele = value
        End Set
    End Property
    Public Property DepartExt3m() As Boolean
        Get
            Return vDepartExt3m
        End Get
        Set(ByVal value As Boolean)
            vDepartExt3m = value
        End Set
    End Property
    Public Property TypeGCEXT As eTypeGC

        Get
            Return vTypeGCExt
        End Get
        Set(ByVal value As eTypeGC)
            vTypeGCExt = value
        End Set

    End Property
    Public Property TypeABOUT As eTypeGC

        Get
            Return vTypeAbout
        End Get
        Set(ByVal value As eTypeGC)
            vTypeAbout = value
        End Set

    End Property
    Public Property TypePlintheExt As eTypePlinthe


        Get
            Return vTypePllintheExt
        End Get
        Set(ByVal value As eTypePlinthe)
            vTypePllintheExt = value
        End Set
    End Property
    Public Property TypePlintheint As eTypePlinthe


        Get
            Return vTypePllintheInt
        End Get
        Set(ByVal value As eTypePlinthe)
            vTypePllintheInt = value
        End Set
    End Property
    Public Property TypePlintheAbout As eTypePlinthe


        Get
            Return vTypePllintheAbout
        End Get
        Set(ByVal value As eTypePlinthe)
            vTypePllintheAbout = value
        End Set
    End Property
    Public Property TypeGCInt As eTypeGC

        Get
            Return vTypeGCInt
        End Get
        Set(ByVal value As eTypeGC)
            vTypeGCInt = value
        End Set

    End Property
    Public Property TypePlateau As eTypePlateau
        Get
            Return vTypePlateau
        End Get
        Set(ByVal value As eTypePlateau)
            vTypePlateau = value
        End Set
    End Property
    Public Property LargeurBase As eLargeurBase
        Get
            Return vLargeurBase
        End Get
        Set(ByVal value As eLargeurBase)
            vLargeurBase = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the base width followed by one wider option. Nothing comes back only for a value
    ''' outside the enum, such as an integer cast to it, so callers indexing the array should allow
    ''' for that.
    ''' </summary>
    Public ReadOnly Property LargeursPossibles() As Double()

        Get
            Select Case vLargeurBase
                Case eLargeurBase._0m70
                    Return {0.7, 1.0}
                Case eLargeurBase._0m75
                    Return {0.75, 1.05}
                Case Else
                    Return Nothing
            End Select
        End Get

    End Property
    ''' <summary>
    ''' The first two entries match LargeursPossibles for the same base. The rest, 1.5 to 3.0 in
    ''' steps of 0.5, are shared by both bases.
    ''' </summary>
    Public ReadOnly Property LongueursPossibles() As Double()

        Get
            Select Case vLargeurBase
                Case eLargeurBase._0m70
                    Return {0.7, 1.0, 1.5, 2.0, 2.5, 3.0}
                Case eLargeurBase._0m75
                    Return {0.75, 1.05, 1.5, 2.0, 2.5, 3.0}
                Case Else
                    Return Nothing
            End Select
        End Get

    End Property
    ''' <summary>
    ''' Matches exact display strings. An unknown text shows a critical message box and falls
    ''' back to MultiSYSTEM.
    ''' </summary>
    Public Sub SetModele(ByVal pModele As String)

        ' Goes through the Modele property, so the effect is the same as setting Modele directly.
        ' The base width is not touched.
        Select Case pModele
            Case "Multi-RETO (1/4 de tour)"
                Modele = eModele.MultiRETO
            Case "Multi-SYSTEM (Standard)"
                Modele = eModele.MultiSYSTEM
            Case "Multi-FACADE (Cadres)"
                Modele = eModele.MultiFACADE
            Case "Multi-RETO à Embase (1/4 de tour + embase)"
                Modele = eModele.MultiRETO_EMB
            Case Else
                MsgBox("Modèle " & pModele & " inconnu !", MsgBoxStyle.Critical, "Set Modele")
                Modele = eModele.MultiSYSTEM
        End Select

    End Sub
    ''' <summary>
    ''' Unlike SetModele, unknown text keeps the previous plank type after the message box, and that
    ''' previous value is what gets returned.
    ''' </summary>
    Public Function SetTypePlateau(ByVal pType As String) As eTypePlateau
        Select Case pType
            Case "Standards (NF)"
                TypePlateau = eTypePlateau.EDAC

            Case "Optissimo"
                TypePlateau = eTypePlateau.OPTISSIMO

            Case "Fermés"
                TypePlateau = eTypePlateau.TYPE_F

            Case "Fermés A/C"
                TypePlateau = eTypePlateau.TYPE_AC

            Case "Alu/Bois"
                TypePlateau = eTypePlateau.ALUBOIS

            Case Else
                MsgBox("Modèle de plateau " & pType & " inconnu !", MsgBoxStyle.Critical, "Set Type Plateau")
        End Select
        Return TypePlateau
    End Function
    ''' <summary>
    ''' Default property, so obj(2.5) calls it. The length is multiplied by 10 and given two digits:
    ''' 2.5 gives "HMPOTST25" for either RETO model, and 0.7 gives "07".
    ''' </summary>
    Default Public ReadOnly Property GetRefPoteau(ByVal pLongueur As Double, _
                                         Optional ByVal pLargeur As Double = 0.7) As String

        Get
            Select Case vModele
                Case eModele.MultiRETO, eModele.MultiRETO_EMB
                    Return "HMPOTST" & Format(pLongueur * 10, "00")
                Case eModele.MultiSYSTEM
                    Return "HMPOT" & Format(pLongueur * 10, "00")
                ' For MultiFACADE only a length of exactly 2.0 switches to the frame reference.
                ' The width then becomes three digits in thousandths, so the default 0.7 gives
                ' "HFCADH700-3". Every other length falls back to the MultiSYSTEM post.
                Case eModele.MultiFACADE
                    If pLongueur = 2.0 Then
                        Return "HFCADH" & Format(pLargeur * 1000, "000") & "-3"
                    Else
                        Return "HMPOT" & Format(pLongueur * 10, "00")
                    End If
                ' Reached only for a model value outside the enum.
                Case Else
                    Return ""
            End Select

        End Get

    End Property
    ''' <summary>
    ''' •ref montant GC
    ''' </summary>
    Public ReadOnly Property GetRefMontGC() As String

        Get
            ' Both RETO variants share one upright reference, and every other model gets the
            ' E-suffixed one.
            Select Case vModele
                Case eModele.MultiRETO, eModele.MultiRETO_EMB
                    Return "HMMONTGC"
                Case Else
                    Return "HMMONTGCE"
            End Select

        End Get

    End Property
    ''' <summary>
    ''' Length in hundredths on three digits, then height with no decimals: 2.5 and 2 give
    ''' "HMDIA2502".
    ''' </summary>
    Public Function GetRefDiagoH(ByVal pLongueur As Double, _
                                 ByVal pHauteur As Double)
        Return "HMDIA" & Format(pLongueur * 100, "000") & Format(pHauteur, "0")


    End Function
    Public Function GetRefLisseSecu(ByVal plongueur As Double, ptypeGC As eTypeGC)

        ' Below 1.5 the GC type is ignored and the traverse reference is used, so 1.05 gives
        ' "HMTRA105". From 1.5 upward only MDS1 gets the HMLISSEC prefix: 2.0 with MDS1 gives
        ' "HMLISSEC200", and any other type gives "HMLIS200".
        If plongueur < 1.5 Then
            Return "HMTRA" & Format(plongueur * 100, "000")
        Else
            Select Case ptypeGC
                Case eTypeGC.MDS1
                    Return "HMLISSEC" & Format(plongueur * 100, "000")
                Case Else
                    Return "HMLIS" & Format(plongueur * 100, "000")
            End Select

        End If
    End Function
    ''' <summary>
    ''' •ref et longeur des poteaux depart (echelles modele MultiSystem)
    ''' </summary>
    Public ReadOnly Property GetRefPoteauDep(ByVal pCoteExt As Boolean, _
                    ByVal p3mCoteGC As Boolean, _
                    Optional ByVal pLongueur As Double = 0) As Depart

        Get
            ' Some branches fill the implicit return variable, named like the property, and fall
            ' through to End Get to return it. Others return a new Depart directly. Both paths
            ' yield the same structure type.
            Select Case vModele
                ' MultiRETO_EMB ignores every argument and always returns two references with
                ' length 1.
                Case eModele.MultiRETO_EMB
                    GetRefPoteauDep.Poteaux = {"HMEMB", "HMPOTDP10E"}
                    GetRefPoteauDep.Longueur = 1
                Case eModele.MultiRETO

                    ' An explicit nonzero pLongueur wins over the flags. Otherwise the length is 3
                    ' when both the exterior side and the 3 m flag are set, and 2 when they are
                    ' not. Inside each initializer .Longueur is assigned before .Poteaux reads it,
                    ' so 2.5 yields {"HMPOTDP25"}. Keep that member order.
                    If pCoteExt And p3mCoteGC And pLongueur = 0 Then
                        Return New Depart With {.Longueur = 3,
                                                .Poteaux = {"HMPOTDP" & Format(.Longueur * 10, "00")}}
                    ElseIf pLongueur <> 0 Then
                        Return New Depart With {.Longueur = pLongueur,
                                              .Poteaux = {"HMPOTDP" & Format(.Longueur * 10, "00")}}
                    Else
                        Return New Depart With {.Longueur = 2,
                                                .Poteaux = {"HMPOTDP" & Format(.Longueur * 10, "00")}}
                    End If

                Case eModele.MultiFACADE
                    GetRefPoteauDep.Poteaux = {"HMEMB"}
                    GetRefPoteauDep.Longueur = 0
                Case eModele.MultiSYSTEM
                    ' For MultiSYSTEM pLongueur is ignored. The 3 m post is added only when both
                    ' flags are True, and otherwise the length is 0 with HMEMB alone.
                    If pCoteExt And p3mCoteGC Then
                        GetRefPoteauDep.Poteaux = {"HMEMB", "HMPOT30"}
                        GetRefPoteauDep.Longueur = 3
                    Else
                        GetRefPoteauDep.Poteaux = {"HMEMB"}
                        GetRefPoteauDep.Longueur = 0
                    End If

                ' Return Nothing on a structure yields its default value, with Poteaux Nothing and
                ' Longueur 0, not a null reference.
                Case Else
                    Return Nothing
            End Select

        End Get

    End Property

    ''' <summary>
    ''' •ref lisses
    ''' </summary>
    Public ReadOnly Property GetRefLisse(ByVal pLongueur As Double, _
                              Optional ByVal pRenforce As Boolean = False) As String

        Get
            ' Up to and including 1.05 the traverse reference is used, and R is appended only
            ' above 0.75 when reinforced: 1.05 gives "HMTRA105R", while 0.7 stays "HMTRA070" even
            ' if reinforced.
            If pLongueur <= 1.05 Then
                GetRefLisse = "HMTRA" & Format(pLongueur * 100, "000")
                If pLongueur > 0.75 And pRenforce Then GetRefLisse &= "R"
                Return GetRefLisse
            Else
                ' For the longer rail the R goes before the digits, not after them: 2.0 reinforced
                ' gives "HMLISR200".
                GetRefLisse = "HMLIS"
                If pRenforce Then GetRefLisse &= "R"
                GetRefLisse &=
                Format(pLongueur * 100, "000")
                Return GetRefLisse
            End If

        End Get

    End Property

    ''' <summary>
    ''' •ref GC
    ''' </summary>
    Public ReadOnly Property GetRefGC(pTypeGC As eTypeGC, pLongueur As Double) As String

        Get
            ' Starts empty, so Sans, Lisses, About and any MDS length under 0.7 all return "".
            ' Example: MDS2 at 2.5 gives "HMGCSE250GT".
            GetRefGC = ""
            Select Case pTypeGC

                Case eTypeGC.MDS1, eTypeGC.MDS2
                    If pLongueur >= 0.7 Then
                        GetRefGC = "HMGCSE" & Format(pLongueur * 100, "000")
                        If pTypeGC = eTypeGC.MDS2 Then GetRefGC &= "GT"
                    End If

            End Select
            Return GetRefGC
        End Get

    End Property

    ''' <summary>
    ''' •ref GC d'ABOUT
    ''' </summary>
    ''' <returns>ref GC d'ABOUT MDS et ref maille (Traverse)</returns>
    Public ReadOnly Property GetRefGCA(pTypeGC As eTypeGC, pLongueur As Double) As String

        Get
            GetRefGCA = ""
            ' Types other than MDS1, MDS2 and About return the initial "".
            Select Case pTypeGC
                Case eTypeGC.MDS1, eTypeGC.MDS2
                    GetRefGCA = GetRefGC(pTypeGC, pLongueur)
                Case eTypeGC.About

                    ' About up to 1.05 gets its own reference, 1.05 giving "HMGCA105". Longer
                    ' lengths are passed to GetRefGC, which returns "" for About because it only
                    ' builds MDS references.
                    If pLongueur <= 1.05 Then
                        GetRefGCA = "HMGCA" & Format(pLongueur * 100, "000")
                    Else
                        GetRefGCA = GetRefGC(pTypeGC, pLongueur)
                    End If
                Case Else

            End Select
            Return GetRefGCA
        End Get

    End Property
    ''' <summary>
    ''' Plinthe d'angle de la porte du dernier palier : elle court du poteau au montant GC, comme
    ''' les deux traverses HMTRA075 posées au-dessus, d'où une plinthe axée de 0m75.
    ''' </summary>
    Public Function GetRefPlc4(pLargeurTour As Double, pLargeur As Double) As String
        ' Both arguments are ignored, so the result is always "HMPLIM075AX".
        Return GetRefPlinthe(eTypePlinthe.AXEE, 0.75)
    End Function
    Public Function GetRefPlinthe(pTypePlinthe As eTypePlinthe, pLongueur As Double)


        ' The length in hundredths goes before the suffix for metal plinths and after the prefix
        ' for wood: DEPORTEE 1.5 gives "HMPLIM150DEP", and BOIS 1.5 gives "HMPLINBO150". SANS
        ' returns "".
        Select Case pTypePlinthe
            Case eTypePlinthe.AXEE
                Return "HMPLIM" & Format(pLongueur * 100, "000") & "AX"

            Case eTypePlinthe.DEPORTEE
                Return "HMPLIM" & Format(pLongueur * 100, "000") & "DEP"
            Case eTypePlinthe.BOIS
                Return "HMPLINBO" & Format(pLongueur * 100, "000")

            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Builds on "HMPLA" according to vTypePlateau and sets LargeurPlateau to the nominal plank
    ''' width. The thresholds 0.298 and 0.198 accept widths just under 0.3 and 0.2. A width below
    ''' 0.198 adds no width code and leaves the caller's LargeurPlateau unchanged.
    ''' </summary>
    Public Function GetRefPlateau(pLongueur As Double, pLargeur As Double, ByRef LargeurPlateau As Double) As String


        GetRefPlateau = "HMPLA"
        Select Case vTypePlateau
            Case eTypePlateau.EDAC
                GetRefPlateau &= Format(pLongueur * 100, "000") 'HMPLA120CL

                ' The 0.3 code depends on the base: with _0m70, 1.2 by 0.3 gives "HMPLA120298CL6"
                ' and width 0.3, while with _0m75 it gives "HMPLA1203CL6" and width 0.305.
                If pLargeur >= 0.298 Then
                    If vLargeurBase = eLargeurBase._0m70 Then
                        GetRefPlateau &= "298CL"
                        LargeurPlateau = 0.3
                    Else
                        GetRefPlateau &= "3CL"
                        LargeurPlateau = 0.305
                    End If
                ElseIf pLargeur >= 0.198 Then
                    GetRefPlateau &= "2CL"
                    LargeurPlateau = 0.2
                End If
                ' This suffix is added for every EDAC width, including ones too narrow for a width
                ' code. Lengths above 2.5 take 5: 3.0 by 0.2 gives "HMPLA3002CL5".
                If pLongueur > 2.5 Then
                    GetRefPlateau &= "5"
                Else
                    GetRefPlateau &= "6"
                End If

            Case eTypePlateau.OPTISSIMO
                GetRefPlateau &= Format(pLongueur * 100, "000") 'HMPLA120E

                ' The wide Optissimo plank ends in E with no length digit, so 1.2 by 0.3 gives
                ' "HMPLA120E". The 0.2 plank follows the EDAC pattern, and a narrower width leaves
                ' only the length.
                If pLargeur >= 0.298 Then
                    GetRefPlateau &= "E"  '''••••ref plateau OPTISSIMO 20mm larg 30m
                    LargeurPlateau = 0.3

                ElseIf pLargeur >= 0.198 Then
                    GetRefPlateau &= "2CL"
                    If pLongueur > 2.5 Then

                        GetRefPlateau &= "5"
                    Else
                        GetRefPlateau &= "6"
                    End If

                    LargeurPlateau = 0.2
                End If

            Case eTypePlateau.TYPE_F, eTypePlateau.TYPE_AC

                ' Both closed types share one pattern, and only TYPE_AC gets "-AC" at the end: 1.2
                ' by 0.3 gives "HMPLAF1203CL6-AC".
                GetRefPlateau &= "F" & Format(pLongueur * 100, "000") '"HMPLAF012"
                If pLargeur >= 0.298 Then
                    GetRefPlateau &= "3CL6"
                    LargeurPlateau = 0.3
                ElseIf pLargeur >= 0.198 Then
                    GetRefPlateau &= "2CL6"
                    LargeurPlateau = 0.2
                End If
                If vTypePlateau = eTypePlateau.TYPE_AC Then GetRefPlateau &= "-AC"

            Case eTypePlateau.ALUBOIS
                ' From 0.6 upward the L plank is used, with width 0.6 on a _0m70 base and 0.65
                ' otherwise. Narrower widths reuse the closed F codes without "-AC". Below 0.198
                ' the result is just "HMPLA".
                If pLargeur >= 0.6 Then
                    GetRefPlateau &= "L" & Format(pLongueur * 100, "000")
                    If (vLargeurBase = eLargeurBase._0m70) Then
                        GetRefPlateau &= "596ST"
                        LargeurPlateau = 0.6
                    Else
                        GetRefPlateau &= "ST"
                        LargeurPlateau = 0.65
                    End If
                ElseIf pLargeur >= 0.298 Then
                    GetRefPlateau &= "F" & Format(pLongueur * 100, "000") '"HMPLAF012"
                    GetRefPlateau &= "3CL6"
                    LargeurPlateau = 0.3
                ElseIf pLargeur >= 0.198 Then
                    GetRefPlateau &= "F" & Format(pLongueur * 100, "000") '"HMPLAF012"
                    GetRefPlateau &= "2CL6"
                    LargeurPlateau = 0.2
                End If


            ' Reached only for a plank type outside the enum.
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' From 0.6 upward this builds an access plank with a trap code. Lengths above 2 add "EC", so
    ''' 2.5 on a _0m75 base gives "HMPLAL250650TREC" with width 0.65.
    ''' </summary>
    Public Function GetRefPlateauAcces(pLongueur As Double, pLargeur As Double, ByRef pLargeurPlateau As Double) As String
        Dim refTrappe As String = ""
        GetRefPlateauAcces = "HMPLAL" & Format(pLongueur * 100, "000") 'HMPLAF012
        If pLargeur >= 0.6 Then
            Select Case vLargeurBase
                Case eLargeurBase._0m70
                    refTrappe = "602TR"
                    pLargeurPlateau = 0.6

                Case eLargeurBase._0m75
                    refTrappe = "650TR"
                    pLargeurPlateau = 0.65
            End Select
            GetRefPlateauAcces &= refTrappe
            If pLongueur > 2 Then GetRefPlateauAcces &= "EC"
            Return GetRefPlateauAcces
        Else
            ' Below 0.6 the HMPLAL start is replaced by the GetRefPlateau result, so the reference
            ' then follows vTypePlateau.
            GetRefPlateauAcces = GetRefPlateau(pLongueur, pLargeur, pLargeurPlateau)

        End If
    End Function
    ''' <summary>
    ''' Valide is raised for each known model group and lowered again by that group's Case Else. It
    ''' is therefore True only when RefConsole appears in the current model's list. A model value
    ''' outside the enum leaves it False.
    ''' </summary>
    Public Function CheckConsole(RefConsole As String) As sConsole
        CheckConsole = New sConsole
        CheckConsole.AccBout = ""
        CheckConsole.DecZ = 0
        CheckConsole.Largeur = 0
        CheckConsole.Valide = False
        Select Case Modele
            ' The RETO lists never set DecZ, so it stays 0. Only the E and EE variants carry an
            ' end accessory, and the MR variants have none.
            Case eModele.MultiRETO, eModele.MultiRETO_EMB
                CheckConsole.Valide = True
                Select Case RefConsole
                    Case "HMTRA030"
                        CheckConsole.Largeur = 0.3
                    Case "HMCON300"
                        CheckConsole.Largeur = 0.4
                    Case "HMCON400E"
                        CheckConsole.Largeur = 0.4
                        CheckConsole.AccBout = "HMROSFRAN"
                    Case "HMCON700E"
                        CheckConsole.Largeur = 0.7
                        CheckConsole.AccBout = "HMROSFRAN"
                    Case "HMCON700EE"
                        CheckConsole.Largeur = 0.7
                        CheckConsole.AccBout = "HMROSFRAN"
                    Case "HMCON700MR2"
                        CheckConsole.Largeur = 0.7
                    Case "HMCON750MR"
                        CheckConsole.Largeur = 0.75

                    Case "HMCON750EE"
                        CheckConsole.Largeur = 0.75
                        CheckConsole.AccBout = "HMROSFRAN"
                    Case "HMCON750MR2"
                        CheckConsole.Largeur = 0.75
                    Case "HMCON1000E"
                        CheckConsole.Largeur = 1
                        CheckConsole.AccBout = "HMROSFRAN"
                    Case "HMCON1000EE"
                        CheckConsole.Largeur = 1
                        CheckConsole.AccBout = "HMROSFRAN"
                    Case "HMCON1050E"
                        CheckConsole.Largeur = 1.05
                        CheckConsole.AccBout = "HMROSFRAN"
                    Case "HMCON1050MR"
                        CheckConsole.Largeur = 1.05

                    Case "HMCON1050EE"
                        CheckConsole.Largeur = 1.05
                        CheckConsole.AccBout = "HMROSFRAN"
                    Case "HMCON1050MR2"
                        CheckConsole.Largeur = 1.05


                    Case Else
                        CheckConsole.Valide = False
                End Select

            ' Every entry here sets DecZ to 0.04 except HMCON300, which keeps 0. Only some entries
            ' add HMEMB as the end accessory.
            Case eModele.MultiSYSTEM, eModele.MultiFACADE
                CheckConsole.Valide = True
                Select Case RefConsole
                    Case "HMTRA030"
                        CheckConsole.AccBout = "HMEMB"
                        CheckConsole.DecZ = 0.04
                        CheckConsole.Largeur = 0.3
                    Case "HMCON300"
                        CheckConsole.Largeur = 0.4
                    Case "HMCON400E"
                        CheckConsole.AccBout = "HMEMB"
                        CheckConsole.DecZ = 0.04
                        CheckConsole.Largeur = 0.4
                    Case "HMCON400E2"
                        CheckConsole.DecZ = 0.04
                        CheckConsole.Largeur = 0.4
                    Case "HMCON500E"
                        CheckConsole.DecZ = 0.04
                        CheckConsole.Largeur = 0.6

                    Case "HMCON700E"
                        CheckConsole.AccBout = "HMEMB"
                        CheckConsole.DecZ = 0.04
                        CheckConsole.Largeur = 0.7
                    Case "HMCON700E2"
                        CheckConsole.DecZ = 0.04
                        CheckConsole.Largeur = 0.7
                    Case "HMCON700EE"
                        CheckConsole.AccBout = "HMEMB"
                        CheckConsole.DecZ = 0.04
                        CheckConsole.Largeur = 0.7
                    Case "HMCON700EE2"
                        CheckConsole.DecZ = 0.04
                        CheckConsole.Largeur = 0.7

                    Case "HMCON750E"
                        CheckConsole.AccBout = "HMEMB"
                        CheckConsole.DecZ = 0.04
                        CheckConsole.Largeur = 0.75
                    Case "HMCON750EE"
                        CheckConsole.AccBout = "HMEMB"
                        CheckConsole.DecZ = 0.04
                        CheckConsole.Largeur = 0.75

                    Case "HMCON1000E"
                        CheckConsole.AccBout = "HMEMB"
                        CheckConsole.DecZ = 0.04
                        CheckConsole.Largeur = 1
                    Case "HMCON1000E2"
                        CheckConsole.DecZ = 0.04
                        CheckConsole.Largeur = 1
                    Case "HMCON1000EE"
                        CheckConsole.AccBout = "HMEMB"
                        CheckConsole.DecZ = 0.04
                        CheckConsole.Largeur = 1

                    Case "HMCON1050E"
                        CheckConsole.AccBout = "HMEMB"
                        CheckConsole.DecZ = 0.04
                        CheckConsole.Largeur = 1.05
                    Case "HMCON1050EE"
                        CheckConsole.DecZ = 0.04
                        CheckConsole.Largeur = 1.05


                    ' An unknown reference keeps the default width, offset and accessory but is
                    ' marked invalid.
                    Case Else
                        CheckConsole.Valide = False
                End Select

        End Select

    End Function

End Class
