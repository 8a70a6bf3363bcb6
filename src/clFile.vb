' Builds one vertical column of posts. It places a block 0.33 below the base, then the base, then
' a departure set chosen by the model, then standard sections stacked until less than 0.5 of the
' requested height is left. Every element goes into the module's Selection behind the origin
' point, which Position reads back as item 0. MajHauteurFile rebuilds the whole column when the
' height changes.
Imports VectorDraw.Geometry
Imports VectorDraw.Professional.vdFigures
Imports MultiDEC.ClModele

Public Class clFile
    Inherits clModuleHM
    'Propriétés de base de la file
    Private vDecZ As Double = 0
    Private vHauteurFile As Double = 0
    Private vRefSocle As String = ""
    Private vDepart As Depart = Nothing

    Public Sub New(pFacade As clFacade2020, pNomModule As String, pPosX As Double, pPosY As Double, pPosZ As Double, pHauteur As Double, pAbout As Boolean)
        MyBase.Initialize(pFacade, pNomModule, pPosX, pPosY, pPosZ)
        vHauteurFile = pHauteur
        CreateFile(vHauteurFile)
    End Sub

    Private Function Position() As gPoint
        ' Relies on the origin point being the first entity of Selection; any other first item
        ' makes the cast fail.
        Return CType(Selection(0), vdPoint).InsertionPoint
    End Function

    Public Sub MajHauteurFile(pNewHauteur As Double)

        Dim pPosition As gPoint = Position()
        ' An unchanged height returns before anything is cleared. Otherwise the origin point is
        ' re-added right after ClearItem, so it is item 0 again before the rebuild.
        If pNewHauteur = vHauteurFile Then Exit Sub

        ClearItem()
        AjoutePointOrigine()
        vHauteurFile = pNewHauteur
        CreateFile(vHauteurFile)
    End Sub


    Public Sub CreateFile(pHauteurFile As Double)
        Dim CurrentHeight As Double = 0
        vDecZ = 0
        'Création du socle si pas déja créé
        vRefSocle = "HMSOCREG"
        ' The departure flag below is true off the front line (PosY ≠ 0), at either end of the
        ' front line (X = 0 or X = façade length), or when an interior safety type is set.
        InsertElement("HMCALEBOIS", PosX, PosY, CurrentHeight - 0.33, 0, -1, 0, NomModule)
        InsertElement(vRefSocle, PosX, PosY, CurrentHeight, 0, -1, 0, NomModule)

        'Création du départ
        vDepart = myModele.GetRefPoteauDep(PosY <> 0 Or (PosY = 0 And PosX = 0) Or (PosY = 0 And PosX = Facade.GetStructureFacade.Longueur) Or
                                           Facade.GetStructureFacade.myStructure.GetTypeSecuInt <> ClModele.eTypeGC.Sans, Facade.GetStructureFacade.chkPot3m.Checked, 0)


        ' After "HMEMB", vDecZ becomes 0.035 and lifts every later element. CreateFile resets it,
        ' so a rebuild places "HMEMB" on the base again.
        For Each RefPot As String In vDepart.Poteaux
            ' Every departure element other than "HMEMB" gets a coupling at the same height.
            InsertElement(RefPot, PosX, PosY, CurrentHeight + vDecZ, 0, -1, 0, NomModule)
            If RefPot = "HMEMB" Then
                vDecZ = 0.035
            Else
                InsertElement("OECGOUP8S", PosX, PosY, CurrentHeight + vDecZ, 0, -1, 0, NomModule)
            End If
        Next

        CurrentHeight = vDepart.Longueur
        'Remplissage avec les poteaux normaux
        If myModele.Modele = eModele.MultiFACADE And Facade.GetNiveau(1).PosZ = 2 Then 'Cas d'un départ à 2m50 et d'un poteau 3m, uniquement en multifacade
            InsertElement(myModele(1, 0.7), PosX, PosY, CurrentHeight + vDecZ, 0, -1, 0, NomModule)
            CurrentHeight += 1
        End If

        Do
            ' Greedy fill with 2, 1, then 0.5 sections; the model's first argument matches the
            ' step added. E.g. height 6 with a 1.5 departure gives 2, 2, 0.5, then 0 is left and
            ' the Sub exits.
            Dim HauteurReste As Double = pHauteurFile - CurrentHeight
            If HauteurReste >= 2 Then
                ' In MultiFACADE, columns off the front line skip the 2-high insert but still
                ' advance 2. Front-line columns are rotated 270° about Z and get two couplings.
                If myModele.Modele <> eModele.MultiFACADE Or (myModele.Modele = eModele.MultiFACADE And PosY = 0) Then
                    InsertElement(myModele(2, Facade.GetStructureFacade.Largeur), PosX, PosY, CurrentHeight + vDecZ, 0, -1, 0, NomModule)
                    If myModele.Modele = eModele.MultiFACADE And PosY = 0 Then
                        myDoc.RotateLastElement(PosX, PosY, CurrentHeight + vDecZ, "Z", 270)
                        InsertElement("OECGOUP8S", PosX, PosY, CurrentHeight + vDecZ, 0, -1, 0, NomModule)
                    End If
                    InsertElement("OECGOUP8S", PosX, PosY, CurrentHeight + vDecZ, 0, -1, 0, NomModule)
                End If
                CurrentHeight += 2
            ElseIf HauteurReste >= 1 Then
                InsertElement(myModele(1, 0.7), PosX, PosY, CurrentHeight + vDecZ, 0, -1, 0, NomModule)
                InsertElement("OECGOUP8S", PosX, PosY, CurrentHeight + vDecZ, 0, -1, 0, NomModule)
                CurrentHeight += 1
            ElseIf HauteurReste >= 0.5 Then
                InsertElement(myModele(0.5, 0.7), PosX, PosY, CurrentHeight + vDecZ, 0, -1, 0, NomModule)
                InsertElement("OECGOUP8S", PosX, PosY, CurrentHeight + vDecZ, 0, -1, 0, NomModule)
                CurrentHeight += 0.5
            Else
                Exit Sub 'Plus de place pour 0.5m
            End If
        Loop
    End Sub

    Public ReadOnly Property HauteurFile As Double
        Get
            Return vHauteurFile
        End Get
    End Property

    Public ReadOnly Property DecZ As Double
        Get
            Return vDecZ
        End Get
    End Property

    Public Overrides Function Nomenclature() As List(Of clItemDecompte)
        Throw New NotImplementedException()
    End Function
End Class
