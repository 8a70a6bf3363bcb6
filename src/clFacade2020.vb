' Builds the scaffolding model of one facade from two grids on its ucStructFacade control.
' ComposeMailles and ComposeNiveaux fill the bay and level grids, and InsertMaille and
' DeleteMaille edit bays and recompute their positions. Dessine turns the bays and levels into
' modules, junctions and consoles. For L and U layouts, Dessine also reads the sibling facades S1,
' S2 and S3 through the owning structure, so a facade has to be drawn after the facade it joins.
' Selectionne gathers the figures of the created objects into one vdSelection that is registered
' on the document at construction, and Dispose releases them and removes that selection.
Imports System.ComponentModel
Imports MultiDEC.ClModele
Imports VectorDraw.Geometry
Imports VectorDraw.Professional.Actions
Imports VectorDraw.Professional.vdCollections
Imports VectorDraw.Professional.vdFigures
Imports VectorDraw.Professional.vdObjects
Imports VectorDraw.Professional.vdPrimaries
Imports VectorDraw.Serialize

Imports VectorDraw.Geometry.CoordSystem
Imports VectorDraw.Geometry.GeometryTools
Imports VectorDraw.Professional.ConstValues
Imports VectorDraw.Professional.Utilities
Imports VectorDraw.Render

Public Class clFacade2020
	''' <summary>
	''' Rebuilt by Dessine with one module per bay and level pair. GetModuleMaille searches it by
	''' bay index and level index.
	''' </summary>
	Private ModulesMailles As New List(Of clModuleMaille)
	Public Jonctions As New List(Of clJonction), Consoles As New List(Of clConsole)
	''' <summary>
	''' Step between diagonal bays. Zero means not yet chosen, and ComposeMailles replaces it with 5
	''' before Diagonalise divides by it.
	''' </summary>
	Private vPasDiagos As Integer
	''' <summary>
	''' Holds the figures of this facade's modules, junctions and consoles. It is refilled by
	''' Selectionne and emptied from the model by Dispose.
	''' </summary>
	Public Selection As vdSelection = Nothing
	Private myStructureFacade As ucStructFacade = Nothing
	Public vFlagNewCompoMailles As Boolean = True, vFlagNewCompoNiveaux As Boolean = True
	''' <summary>
	''' Recomputed by Dessine, and raised when any level has PareGravois. It is only checked inside
	''' the bay loop, so with no bays it stays False.
	''' </summary>
	Public ContainsPareGravois As Boolean = False

	Public Sub New(ByRef pStructureFacade As ucStructFacade)
		MyBase.New()
		Initialize(pStructureFacade)
	End Sub

	''' <summary>
	''' Disposes the grid rows, modules, junctions and consoles. The three lists are left as
	''' Nothing, and Dessine recreates them. The selection's figures are removed from the model
	''' entities before the selection is taken off the document.
	''' </summary>
	Public Sub Dispose()
		If Not IsNothing(Mailles) Then
			For Each oMaille As clMaille In Mailles
				oMaille.Dispose()
			Next
			Mailles.Clear()
		End If
		If Not IsNothing(Niveaux) Then
			For Each oNiveau As clNiveau In Niveaux
				oNiveau.Dispose()
			Next
			Niveaux.Clear()
		End If
		If Not IsNothing(ModulesMailles) Then
			For Each oMod As clModuleMaille In ModulesMailles
				oMod.Dispose()
			Next
			ModulesMailles.Clear()
			ModulesMailles = Nothing
		End If
		If Not IsNothing(Jonctions) Then
			For Each oJonction As clJonction In Jonctions
				oJonction.Dispose()
			Next
			Jonctions.Clear()
			Jonctions = Nothing
		End If
		If Not IsNothing(Consoles) Then
			For Each oConsole As clConsole In Consoles
				oConsole.Dispose()
			Next
			Consoles.Clear()
			Consoles = Nothing
		End If
		If Not IsNothing(Selection) Then
			For Each fig As vdFigure In Selection
				myStructureFacade.myStructure.CurrentDocument.myDoc.Model.Entities.RemoveItem(fig)
			Next
			If Not IsNothing(myStructureFacade.myStructure.CurrentDocument.myDoc) Then myStructureFacade.myStructure.CurrentDocument.myDoc.Selections.RemoveItem(Selection)
			Selection = Nothing
		End If
		GC.SuppressFinalize(Me)
		Console.WriteLine("Object " & CStr(Me.GetHashCode) & " disposed.")
	End Sub

	''' <summary>
	''' Live rows of the bay grid, so clearing or adding here edits the grid directly. Each row is
	''' used as a clMaille.
	''' </summary>
	Public ReadOnly Property Mailles As DataGridViewRowCollection
		Get
			Return myStructureFacade.GridLongMailles.Rows
		End Get
	End Property

	Public Function GetMaille(pIndex) As clMaille
		Return myStructureFacade.GridLongMailles.Rows(pIndex)
	End Function

	''' <summary>
	''' Live rows of the level grid, each used as a clNiveau.
	''' </summary>
	Public ReadOnly Property Niveaux As DataGridViewRowCollection
		Get
			Return myStructureFacade.GridPlanchers.Rows
		End Get
	End Property

	Public Function GetNiveau(pIndex) As clNiveau
		Return myStructureFacade.GridPlanchers.Rows(pIndex)
	End Function

	''' <summary>
	''' Creates the selection named after the facade and adds it to the current document's
	''' selections. This must run before Selectionne or Dispose use Selection.
	''' </summary>
	Public Sub Initialize(ByRef pStructureFacade As ucStructFacade)
		myStructureFacade = pStructureFacade
		Selection = New vdSelection(GetStructureFacade.Nom)
		Selection.SetUnRegisterDocument(GetStructureFacade.myStructure.CurrentDocument.myDoc)
		GetStructureFacade.myStructure.CurrentDocument.myDoc.Selections.Add(Selection)
	End Sub

	''' <summary>
	''' Linear search matching both indexes. It returns Nothing when no module exists for that bay
	''' and level, for example for the bay before index 0.
	''' </summary>
	Private Function GetModuleMaille(pIndexMaille As Integer, pIndexNiveau As Integer) As clModuleMaille
		For Each oModule As clModuleMaille In ModulesMailles
			If oModule.Niveau.Index = pIndexNiveau And oModule.Maille.Index = pIndexMaille Then
				Return oModule
			End If
		Next
		Return Nothing
	End Function

	''' <summary>
	''' Returns Nothing when the bay grid is empty. Dessine on S2 or S3 calls it on the previous
	''' facade.
	''' </summary>
	Public ReadOnly Property LastMaille As clMaille
		Get
			If Mailles.Count > 0 Then
				Return Mailles(Mailles.Count - 1)
			Else : Return Nothing
			End If
		End Get
	End Property

	''' <summary>
	''' Empties the selection first so repeated calls do not accumulate figures, then lets each
	''' created object add its own figures.
	''' </summary>
	Public Sub Selectionne()
		Selection.RemoveAll()
		For Each oModule In ModulesMailles
			oModule.Selectionne(Selection)
		Next

		For Each oJonction As clJonction In Jonctions
			oJonction.Selectionne(Selection)
		Next

		For Each oConsole As clConsole In Consoles
			oConsole.Selectionne(Selection)
		Next
	End Sub

	Public Function GetStructureFacade() As ucStructFacade
		Return myStructureFacade
	End Function

	''' <summary>
	''' Builds the junctions and modules in bay order, because a bay flagged as a junction looks up
	''' the module already created for the previous bay at the same level.
	''' </summary>
	Public Sub Dessine()
		ContainsPareGravois = False

		If IsNothing(ModulesMailles) Then ModulesMailles = New List(Of clModuleMaille)
		ModulesMailles.Clear()

		If IsNothing(Jonctions) Then Jonctions = New List(Of clJonction)
		Jonctions.Clear()

		' FlagJonctionFace is declared outside both loops and is not reset, so once it is raised
		' no further modules are added for the remaining levels and bays.
		Dim oPrevMaille As clMaille = Nothing, oCurrentMaille As clMaille = Nothing, FlagJonctionFace As Boolean = False

		For Each maille As clMaille In Mailles
			If maille.Index = 0 Then
				oPrevMaille = Nothing
				oCurrentMaille = Mailles(maille.Index)
			ElseIf maille.Index > 0 And maille.Index < Mailles.Count Then
				oPrevMaille = Mailles(maille.Index - 1)
				oCurrentMaille = Mailles(maille.Index)
			End If

			' One junction is placed at the left edge of each bay, between the previous bay and
			' this one. The flag is True only at position 0.
			Jonctions.Add(New clJonction(Me, "JONCTION" & Format(Jonctions.Count, "000"), maille.PosX, maille.PosX = 0, oPrevMaille, oCurrentMaille))

			Dim FirstMaille As Boolean = False, LastMaille As Boolean = False

			For Each niveau As clNiveau In Niveaux
				If niveau.PareGravois = True Then ContainsPareGravois = True

				' A bay is first when it starts at 0. In L and U layouts, a later facade only
				' counts its start bay as first above the previous facade's floor height, where it
				' no longer meets that facade.
				Select Case GetStructureFacade.myStructure.ConfigStructure
					Case eConfigStructure.Droite
						FirstMaille = (maille.PosX = 0)
						LastMaille = (maille.Index = Mailles.Count - 1)
					Case eConfigStructure.En_L
						If GetStructureFacade.Nom = "S1" Then
							FirstMaille = (maille.PosX = 0)
							LastMaille = (maille.Index = Mailles.Count - 1)
						Else
							FirstMaille = (maille.PosX = 0 And niveau.PosZ > GetStructureFacade.myStructure.S1.HauteurPlancher)
							LastMaille = (maille.Index = Mailles.Count - 1)
						End If
					Case eConfigStructure.En_U
						If GetStructureFacade.Nom = "S1" Then
							FirstMaille = (maille.PosX = 0)
							LastMaille = (maille.Index = Mailles.Count - 1)
						ElseIf GetStructureFacade.Nom = "S2" Then
							FirstMaille = (maille.PosX = 0 And niveau.PosZ > GetStructureFacade.myStructure.S1.HauteurPlancher)
							LastMaille = (maille.Index = Mailles.Count - 1)
						Else
							FirstMaille = (maille.PosX = 0 And niveau.PosZ > GetStructureFacade.myStructure.S2.HauteurPlancher)
							LastMaille = (maille.Index = Mailles.Count - 1)
						End If
				End Select

				' In L and U layouts, a junction bay of S1 above S2's floor height stops module
				' creation. It also adds an abutment to the module of the previous bay at this
				' level.
				If GetStructureFacade.myStructure.ConfigStructure <> eConfigStructure.Droite Then
					Dim FlagPlanchers As Boolean = False
					If GetStructureFacade.Nom = "S1" And myStructureFacade.HauteurPlancher > GetStructureFacade.myStructure.S2.HauteurPlancher Then FlagPlanchers = True
					If maille.FlagJonction = True And GetStructureFacade.Nom = "S1" _
						And niveau.PosZ > GetStructureFacade.myStructure.S2.HauteurPlancher Then
						FlagJonctionFace = True

						Dim oAbout As clModuleMaille = GetModuleMaille(maille.Index - 1, niveau.Index)
						If Not IsNothing(oAbout) Then
							oAbout.AjouteAbout(False, True)
						End If
					End If
				End If

				' Same rule for S2 against S3, in U layouts only.
				If GetStructureFacade.myStructure.ConfigStructure = eConfigStructure.En_U Then
					Dim FlagPlanchers As Boolean = False
					If GetStructureFacade.Nom = "S2" And myStructureFacade.HauteurPlancher > GetStructureFacade.myStructure.S3.HauteurPlancher Then FlagPlanchers = True
					If maille.FlagJonction = True And GetStructureFacade.Nom = "S2" _
							 And niveau.PosZ > GetStructureFacade.myStructure.S3.HauteurPlancher Then
						FlagJonctionFace = True
						Dim oAbout As clModuleMaille = GetModuleMaille(maille.Index - 1, niveau.Index)
						If Not IsNothing(oAbout) Then
							oAbout.AjouteAbout(False, True)
						End If
					End If
				End If

				If Not FlagJonctionFace Then
					ModulesMailles.Add(New clModuleMaille(Me, "MODF" & Format(maille.Index, "000") & Format(niveau.IndexNiveau, "000"), 0, maille, niveau, FirstMaille, LastMaille))
				End If
			Next
		Next

		' Closes the facade with a final junction at the obtained length. Its left side is the
		' last bay and its right side is Nothing.
		oPrevMaille = oCurrentMaille
		oCurrentMaille = Nothing

		If FlagJonctionFace = True And GetStructureFacade.Nom = "S1" Then
			Jonctions.Add(New clJonction(Me, "JONCTION" & Format(Jonctions.Count, "000"), myStructureFacade.LongueurObtenue, True, oPrevMaille, oCurrentMaille))
		ElseIf FlagJonctionFace = True And GetStructureFacade.Nom = "S2" Then
			Jonctions.Add(New clJonction(Me, "JONCTION" & Format(Jonctions.Count, "000"), myStructureFacade.LongueurObtenue, True, oPrevMaille, oCurrentMaille))
		Else
			Jonctions.Add(New clJonction(Me, "JONCTION" & Format(Jonctions.Count, "000"), myStructureFacade.LongueurObtenue, True, oPrevMaille, oCurrentMaille))
		End If

		' When S2 is lower than S1, the first junction's posts are raised to S1's total height.
		' Both posts are raised only when S1's last bay length differs from this facade's Largeur.
		' When S2 is higher than S3, the closing junction is raised to S3's height and then
		' cleaned.
		If GetStructureFacade.Nom = "S2" Then

			If GetStructureFacade.HauteurPlancher < GetStructureFacade.myStructure.S1.HauteurPlancher Then
				If GetStructureFacade.myStructure.S1.myFacade.LastMaille.Longueur <> GetStructureFacade.Largeur Then
					Jonctions(0).files(0).MajHauteurFile(GetStructureFacade.myStructure.S1.HauteurTotale)
					Jonctions(0).files(1).MajHauteurFile(GetStructureFacade.myStructure.S1.HauteurTotale)
				Else
					Jonctions(0).files(0).MajHauteurFile(GetStructureFacade.myStructure.S1.HauteurTotale)
				End If
			End If
			If Not IsNothing(GetStructureFacade.myStructure.S3) Then
				If GetStructureFacade.HauteurPlancher > GetStructureFacade.myStructure.S3.HauteurPlancher Then
					Jonctions(Jonctions.Count - 1).files(0).MajHauteurFile(GetStructureFacade.myStructure.S3.HauteurTotale)
					Jonctions(Jonctions.Count - 1).files(1).MajHauteurFile(GetStructureFacade.myStructure.S3.HauteurTotale)
					Jonctions(Jonctions.Count - 1).CleanJonction(GetStructureFacade.myStructure.S3.HauteurTotale)
				End If
			End If
		ElseIf GetStructureFacade.Nom = "S3" Then
			If GetStructureFacade.HauteurPlancher < GetStructureFacade.myStructure.S2.HauteurPlancher Then
				If GetStructureFacade.myStructure.S2.myFacade.LastMaille.Longueur <> GetStructureFacade.Largeur Then
					Jonctions(0).files(0).MajHauteurFile(GetStructureFacade.myStructure.S2.HauteurTotale)
					Jonctions(0).files(1).MajHauteurFile(GetStructureFacade.myStructure.S2.HauteurTotale)
				Else
					Jonctions(0).files(0).MajHauteurFile(GetStructureFacade.myStructure.S2.HauteurTotale)
				End If
			End If
		End If

		' Compares the first junction with the previous facade's last two junctions. That facade
		' must already have been drawn with at least one bay, which gives it at least two
		' junctions.
		If GetStructureFacade.myStructure.ConfigStructure <> eConfigStructure.Droite Then
			If Nom = "S2" Then
				With GetStructureFacade.myStructure.S1.myFacade
					Jonctions(0).CheckDoublonFile(.Jonctions(.Jonctions.Count - 1))
					Jonctions(0).CheckDoublonFile(.Jonctions(.Jonctions.Count - 2))
				End With
			ElseIf Nom = "S3" Then
				With GetStructureFacade.myStructure.S2.myFacade
					Jonctions(0).CheckDoublonFile(.Jonctions(.Jonctions.Count - 1))
					Jonctions(0).CheckDoublonFile(.Jonctions(.Jonctions.Count - 2))
				End With
			End If
		End If

		' A new list is built each time, with one console per level whose RefConsole is not empty,
		' placed at that level's PosZ.
		Consoles = New List(Of clConsole)
		For Each oNiv As clNiveau In Niveaux
			If oNiv.RefConsole <> "" Then Consoles.Add(New clConsole(Me, "CONSOLE", 0, 0, oNiv.PosZ, oNiv))
		Next
	End Sub

	Public Sub MajFiles()
		For Each jonction As clJonction In Jonctions
			jonction.MajFiles()
		Next
	End Sub

	''' <summary>
	''' Counts whole preferred-length bays, allows one access per five, and returns at least 1. For
	''' example, a length of 30 with a preferred length of 2.5 gives 12 bays and 2 accesses. A
	''' length of 10 gives 4 bays, which becomes 0 and is then raised to 1.
	''' </summary>
	Public Function CalculNbAcces() As Integer
		With myStructureFacade
			If .LongueurPref > 0 Then
				CalculNbAcces = CLng(Int(.Longueur / .LongueurPref)) \ 5
			Else : CalculNbAcces = 0
			End If
		End With
		If CalculNbAcces = 0 Then CalculNbAcces = 1
	End Function

	''' <summary>
	''' Fills the grid with whole preferred-length bays, then adds one filler of 2.5, 2, 1.5 or 1
	''' for the remainder. For example, a length of 14.2 with a preferred length of 2.5 gives 5 bays
	''' plus a 1.5 filler, so LongueurObtenue is 14. A remainder under 1 is dropped, so
	''' LongueurObtenue can be shorter than Longueur.
	''' </summary>
	Public Sub ComposeMailles()
		Mailles.Clear()
		Dim PosX As Double = 0

		'construit module 2.50, puis 2, puis 1.5 et puis 1
		With myStructureFacade
			If .LongueurPref <> 0 Then
				Dim tot As Integer = (.Longueur - .Longueur Mod .LongueurPref) / .LongueurPref

				For i As Integer = 1 To tot
					Mailles.Add(New clMaille(Me, Mailles.Count, clMaille.eTypeMaille.Travail, myStructureFacade.LongueurPref, PosX, False))
					PosX += .LongueurPref
				Next

				Dim Rst As Double = .Longueur - PosX
				If Rst >= 2.5 Then
					Mailles.Add(New clMaille(Me, Mailles.Count, clMaille.eTypeMaille.Travail, 2.5, PosX, False))
					PosX += 2.5
				ElseIf Rst >= 2 Then
					Mailles.Add(New clMaille(Me, Mailles.Count, clMaille.eTypeMaille.Travail, 2, PosX, False))
					PosX += 2
				ElseIf Rst >= 1.5 Then
					Mailles.Add(New clMaille(Me, Mailles.Count, clMaille.eTypeMaille.Travail, 1.5, PosX, False))
					PosX += 1.5
				ElseIf Rst >= 1 Then
					Mailles.Add(New clMaille(Me, Mailles.Count, clMaille.eTypeMaille.Travail, 1, PosX, False))
					PosX += 1
				End If
			End If

			myStructureFacade.LongueurObtenue = PosX
			' NbAcces is only computed while it is zero, so a value already set is kept.
			If .NbAcces = 0 Then .NbAcces = CalculNbAcces()

			Dim nbAcces As Integer = .NbAcces, IdxAcces As Integer = 0

			' Spaces the accesses evenly. For example, 12 bays with 2 accesses gives (12-2)/(2+1),
			' which is stored as 3, so the loop marks bays 3 and 7 and stops when nbAcces runs
			' out. Under 3 bays, or when the spacing is 0, only bay 0 becomes an access.
			IdxAcces = (Mailles.Count - .NbAcces) / (.NbAcces + 1)

			If Mailles.Count > 0 And (Mailles.Count < 3 Or IdxAcces = 0) Then
				GetMaille(0).TypeMaille = clMaille.eTypeMaille.Accès
			ElseIf Mailles.Count > 0 Then
				For i As Integer = IdxAcces To Mailles.Count - 1 Step IdxAcces + 1
					If nbAcces = 0 Then Exit For
					GetMaille(i).TypeMaille = clMaille.eTypeMaille.Accès
					nbAcces -= 1
				Next
			End If

			' Setting PasDiago also runs Diagonalise through its setter, so both branches end with
			' the diagonals applied.
			If vPasDiagos = 0 Then
				PasDiago = 5
			Else
				Diagonalise()
			End If

			FlagNewCompoMailles = True
		End With
	End Sub

	''' <summary>
	''' An index past the end appends the bay. Afterwards every bay's PosX and LongueurObtenue are
	''' recomputed from the lengths.
	''' </summary>
	Public Sub InsertMaille(pMaille As clMaille, pIdx As Integer)
		If pIdx > Mailles.Count Then
			Mailles.Add(pMaille)
		Else
			Mailles.Insert(pIdx, pMaille)
		End If

		ReIndexeMailles()
	End Sub

	Public Sub DeleteMaille(pMaille As clMaille)
		Mailles.Remove(pMaille)
		ReIndexeMailles()
	End Sub

	''' <summary>
	''' Lays the bays end to end from 0. LongueurObtenue ends as the sum of their lengths, the same
	''' value CalculeLongueurObtenue returns.
	''' </summary>
	Private Sub ReIndexeMailles()
		With myStructureFacade
			Dim PosX As Double = 0
			For imaille As Integer = 0 To Mailles.Count - 1
				GetMaille(imaille).PosX = PosX
				PosX += GetMaille(imaille).Longueur
			Next
			.LongueurObtenue = PosX
		End With
	End Sub

	Public Property FlagNewCompoMailles As Boolean
		Get
			Return vFlagNewCompoMailles
		End Get
		Set(value As Boolean)
			vFlagNewCompoMailles = value
		End Set
	End Property

	Public Property FlagNewCompoNiveaux As Boolean
		Get
			Return vFlagNewCompoNiveaux
		End Get
		Set(value As Boolean)
			vFlagNewCompoNiveaux = value
		End Set
	End Property

	Public Function CalculeLongueurObtenue() As Double
		CalculeLongueurObtenue = 0
		For Each oMaille As clMaille In Mailles
			CalculeLongueurObtenue += oMaille.Longueur
		Next
	End Function

	''' <summary>
	''' Builds 2-unit levels from height 0 up to HauteurPlancher. The remainder shortens the bottom
	''' level to 1.5, 1 or 0.5 and adds one more level. For example, a height of 7 gives nb 3 and
	''' remainder 1, so the bottom level is 1 high and levels follow at 1, 3, 5 and 7. With a
	''' remainder under 0.5, the bottom level keeps the height given to its constructor.
	''' </summary>
	Public Sub ComposeNiveaux()
		Niveaux.Clear()

		Dim nb As Integer = Int(myStructureFacade.HauteurPlancher / 2)
		Dim TotalHauteur As Double = 2 * nb
		Dim PosZ As Double = 0

		Dim oNiveau As New clNiveau(myStructureFacade, 0, clNiveau.eTypeNiveau.Acces_Seul, 0, 2, "")
		Dim Rst As Double = myStructureFacade.HauteurPlancher - (2 * nb)
		If Rst >= 1.5 Then
			oNiveau.Hauteur = 1.5
			TotalHauteur += 1.5
			nb += 1
		ElseIf Rst >= 1 Then
			oNiveau.Hauteur = 1
			TotalHauteur += 1
			nb += 1
		ElseIf Rst >= 0.5 Then
			oNiveau.Hauteur = 0.5
			TotalHauteur += 0.5
			nb += 1
		End If

		Niveaux.Add(oNiveau)
		PosZ = oNiveau.Hauteur

		For inv As Integer = 1 To nb
			Niveaux.Add(New clNiveau(myStructureFacade, Niveaux.Count, clNiveau.eTypeNiveau.Complet, PosZ, 2, ""))
			PosZ += 2
		Next
		vFlagNewCompoNiveaux = True
	End Sub

	''' <summary>
	''' The setter reapplies the diagonals immediately, so setting 0 would make Diagonalise divide
	''' by zero.
	''' </summary>
	Public Property PasDiago As Integer
		Get
			Return vPasDiagos
		End Get
		Set(value As Integer)
			vPasDiagos = value
			Diagonalise()
		End Set
	End Property

	''' <summary>
	''' Puts a diagonal on each bay whose index is a multiple of the step, alternating its
	''' direction. For example, with a step of 5, bays 0, 5 and 10 get DiagoSens2 False, True and
	''' False.
	''' </summary>
	Public Sub Diagonalise()
		If Not IsNothing(Mailles) Then
			Dim FlagDiago As Boolean = False
			For Each oMaille As clMaille In Mailles
				If oMaille.IndexMaille Mod vPasDiagos = 0 Then
					oMaille.Diago = True
					oMaille.DiagoSens2 = FlagDiago
					FlagDiago = Not FlagDiago
				Else
					oMaille.Diago = False
				End If
			Next
		End If
	End Sub

	''' <summary>
	''' The facade name (S1, S2 or S3) decides which sibling rules Dessine applies.
	''' </summary>
	Public ReadOnly Property Nom As String
		Get
			Return myStructureFacade.Nom
		End Get
	End Property

End Class
