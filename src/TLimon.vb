''' <summary>
''' Keeps one Limon stair tower that is created on the first InitModele call and reused afterwards;
''' InitModele attaches it to the given document and loads it from the frmParam fields. SaisieValide
''' checks those fields, and InitFormLimon fills the model, base mesh and deck combos from
''' FrmDefaut. Dessine, Dispose and FinaliseDessin use the tower or CurrentDoc without a null check,
''' so InitModele must run before them.
''' </summary>
Module TLimon

    Dim PosZMax As Double                   'z pour la cabine
    Private oTLIMON As clTLIMON                    'instance tour limon
    Dim CurrentDoc As clDocDessin
    Private NumSortie As Integer = 0                    'variable de gestion de la position de sortie

    Public Sub InitModele(ByRef pDocument As clDocDessin)
        ' The constructor only ever receives the first document passed in; later calls reuse that
        ' instance and only rebind it through SetStructure.
        If IsNothing(oTLIMON) Then
            oTLIMON = New clTLIMON(pDocument)
        End If

        CurrentDoc = pDocument
        CurrentDoc.SetStructure(oTLIMON)
        ' The kept instance takes back the 3D view's context menu, which another tower may have taken over.
        CurrentDoc.myControl.ContextMenuStrip = oTLIMON.ContextMenu

        ' Each "m" becomes the decimal separator, so with SepDec "." the entry "1m05" becomes
        ' "1.05".
        oTLIMON.LargeurPalier = frmParam.CbLPalierLimon.Text.Replace("m", SepDec)
        oTLIMON.LargeurVolee = frmParam.CbLVoleeLimon.Text.Replace("m", SepDec)
        ' CInt rounds rather than truncates, with halves going to the even value, so "12m5" gives
        ' 12 and "13m5" gives 14.
        oTLIMON.HauteurDerPalier = CInt(CDbl(frmParam.TxtHauteurLimon.Text.Replace("m", SepDec)))

        ' The combo position is stored as the tower type, so the combo items must stay in the same
        ' order as the type values.
        oTLIMON.TypeTour = frmParam.CbConfigTourLimon.SelectedIndex

        ' A new model is built on each call; its MultiSYSTEM and 0m70 defaults are replaced just
        ' below by the form choices.
        oTLIMON.myModele = New ClModele(ClModele.eModele.MultiSYSTEM, ClModele.eLargeurBase._0m70)
        With oTLIMON.myModele
            .SetModele(frmParam.cbModeleLIMON.Text)
            .SetTypePlateau(frmParam.cbPlateauxLIMON.Text)
            ' The mesh index is cast straight to eLargeurBase, so the order of the combo items
            ' must match that enumeration.
            .LargeurBase = CType(frmParam.cbMailleBaseLIMON.SelectedIndex, ClModele.eLargeurBase)
        End With

        oTLIMON.DepPot3m = frmParam.chkPot3mLIMON.Checked
    End Sub
    Public Sub Dispose()
        oTLIMON.Dispose()
    End Sub
    Public ReadOnly Property StructureLimon() As clTLIMON
        Get
            StructureLimon = oTLIMON
        End Get
    End Property
    Public Sub CleanDoc()
        If Not IsNothing(oTLIMON) Then
            oTLIMON.myDocument.CleanDoc()
        End If
    End Sub

    ''' <summary>
    ''' The checks run in order and only the first missing choice is reported; that branch then
    ''' falls through to the final Return False.
    ''' </summary>
    Public Function SaisieValide() As Boolean
        If frmParam.cbModeleLIMON.SelectedIndex < 0 Then
            MsgBox("Veuillez choisir le modèle du matériel.", MsgBoxStyle.Exclamation, "Tour Escalier Limon")
        ElseIf frmParam.cbPlateauxLIMON.SelectedIndex < 0 Then
            MsgBox("Veuillez choisir le modèle de plateaux.", MsgBoxStyle.Exclamation, "Tour Escalier Limon")
        ElseIf frmParam.cbMailleBaseLIMON.SelectedIndex < 0 Then
            MsgBox("Veuillez choisir votre maille de base.", MsgBoxStyle.Exclamation, "Tour Escalier Limon")
        ElseIf frmParam.CbConfigTourLimon.SelectedIndex < 0 Then
            MsgBox("Veuillez choisir le type de tour.", MsgBoxStyle.Exclamation, "Tour Escalier Limon")
        ElseIf frmParam.CbLPalierLimon.SelectedIndex < 0 Then
            MsgBox("Veuillez choisir la largeur des paliers de la tour.", MsgBoxStyle.Exclamation, "Tour Escalier Limon")
        ElseIf frmParam.CbLVoleeLimon.SelectedIndex < 0 Then
            MsgBox("Veuillez choisir la largeur des volées de la tour.", MsgBoxStyle.Exclamation, "Tour Escalier Limon")
        ElseIf Not IsNumeric(frmParam.TxtHauteurLimon.Text) Then
            MsgBox("Votre hauteur de tour est incohérente.", MsgBoxStyle.Exclamation, "Tour Escalier Limon")
        Else
            'Maille 1m05 mais pas plateaux NF, on force à plateau NF, puis centrage systématique (dxf et génération),
            'donc pas de test si éloigné
            If frmParam.cbMailleBaseLIMON.SelectedIndex = ClModele.eLargeurBase._0m75 AndAlso frmParam.cbPlateauxLIMON.Text <> "Standards (NF)" Then
                ' A mesh other than NF decks is not rejected; the deck combo is switched to
                ' "Standards (NF)" and validation goes on.
                MsgBox("En maille de 0m75/1m05 seuls les plateaux NF sont possibles.", MsgBoxStyle.Exclamation, "Tour Escalier Limon")
                frmParam.cbPlateauxLIMON.SelectedIndex = frmParam.cbPlateauxLIMON.Items.IndexOf("Standards (NF)")
                ' IndexOf gives -1 when the list has no NF entry, which clears the selection, so
                ' validation fails.
                If frmParam.cbPlateauxLIMON.SelectedIndex < 0 Then
                    Return False
                End If
            End If
            ' Prefixing "0" turns the height text into an integer. For example, with ChoixDepart
            ' checked a height of 7 (7 Mod 3 = 1) is refused, and with it unchecked 8 (8 Mod 3 =
            ' 2) is refused.
            If frmParam.CbConfigTourLimon.SelectedIndex = clTESCALU.eTypeTour.Niveaux_1m_2m Then
                'We must have a complete set of three palier, 3n+2 if start is storys, only 3n+1 with work platfoms
                If (frmParam.ChoixDepart.Checked And CInt("0" & frmParam.TxtHauteurLimon.Text) Mod 3 = 1) _
                    Or (Not frmParam.ChoixDepart.Checked And CInt("0" & frmParam.TxtHauteurLimon.Text) Mod 3 = 2) Then
                    MsgBox("Votre hauteur de tour est incohérente pour le type choisi.", MsgBoxStyle.Exclamation, "Tour Escalier Alu")
                    Return False
                End If
                Return True
            Else
                Return True
            End If
        End If
        ' Reached only when one of the field checks above has failed.
        Return False
    End Function
    '-----------------------------------------------------------------
    'intialisation tour libre
    '-----------------------------------------------------------------
    Public Sub InitFormLimon()
        ' The defaults dialog is used only to get its lists and default values and is disposed at
        ' the end of the block.
        Using dlg As New FrmDefaut
            With frmParam.cbModeleLIMON
                .Items.Clear()
                For Each m As String In dlg.ListeModeles
                    ' Models whose name contains "FACADE" are left out of this tower's list.
                    If (Not m.Contains("FACADE")) Then
                        .Items.Add(m)
                    End If
                Next
                ' After Clear nothing is selected, so a default that is not in the filtered list
                ' leaves the combo empty.
                If .Items.IndexOf(dlg.Modele) >= 0 Then
                    .SelectedIndex = .Items.IndexOf(dlg.Modele)
                End If
            End With
            With frmParam.cbMailleBaseLIMON
                .Items.Clear()
                .Items.AddRange(dlg.ListeMaillesBase)
                If .Items.IndexOf(dlg.MailleBase) >= 0 Then
                    .SelectedIndex = .Items.IndexOf(dlg.MailleBase)
                End If
            End With
            With frmParam.cbPlateauxLIMON
                .Items.Clear()
                For Each p As String In dlg.ListePlateaux

                    ' Deck types containing "Bois" are not offered.
                    If (Not p.Contains("Bois")) Then
                        .Items.Add(p)
                    End If
                Next
                If .Items.IndexOf(dlg.Plateau) >= 0 Then
                    .SelectedIndex = .Items.IndexOf(dlg.Plateau)
                End If
            End With
        End Using
    End Sub

    Public Sub Dessine()
        ' The dimensions checkbox decides whether measurements are drawn.
        oTLIMON.Dessine(frmParam.chkAfficheCotesLIMON.Checked)
    End Sub

    Public Sub FinaliseDessin()
        ' Meant to run after Dessine; it uses the document last bound by InitModele.
        CurrentDoc.AfficheControle()
        CurrentDoc.SetVueInitiale3D()
    End Sub
End Module
