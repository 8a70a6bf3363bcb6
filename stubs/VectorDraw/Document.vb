' Stand-in for the commercial CAD component: the document, its commands and undo history, only what MultiDEC calls.

Namespace VectorDraw.Professional.vdObjects

    Partial Public Class vdDocument
        Private ReadOnly grip As New vdSelection("")

        Public ReadOnly Property LayOuts As New vdNamedItems(Of vdLayout)
        Public ReadOnly Property Blocks As New vdNamedItems(Of vdBlock)
        Public ReadOnly Property Layers As New vdNamedItems(Of vdLayer)
        Public ReadOnly Property Selections As New vdNamedItems(Of vdSelection)
        Public ReadOnly Property UndoHistory As New vdUndoHistory
        Public ReadOnly Property FileProperties As New vdFileProperties
        Public ReadOnly Property CommandAction As vdCommandAction
        Public ReadOnly Property Model As vdLayout
        Public ReadOnly Property ActiveLayer As vdLayer
        Public Property ActiveLayOut As vdLayout
        Public Property ActivePenColor As New vdColor(Color.Black)
        Public Property ActivePenWidth As Double
        Public Property RenderMode As vdRender.Mode
        Public Property RenderingQuality As vdRender.RenderingQualityMode
        Public ReadOnly Property FileName As String = ""

        Friend Sub New()
            ActiveLayer = New vdLayer(Me, "0", New vdColor(Color.Black))
            Layers.Add(ActiveLayer)
            Model = New vdLayout(Me, "Model")
            ActiveLayOut = Model
            CommandAction = New vdCommandAction(Me)
        End Sub

        ''' <summary>The layout new figures go to: the active one.</summary>
        Public ReadOnly Property ActionLayout As vdLayout
            Get
                Return ActiveLayOut
            End Get
        End Property

        ''' <summary>The view of the active layout: the getter hands out its live matrix; the setter copies the angles into it.</summary>
        Public Property World2ViewMatrix As Matrix
            Get
                Return ActiveLayOut.World2ViewMatrix
            End Get
            Set(value As Matrix)
                ActiveLayOut.World2ViewMatrix.SetToViewAngles(value.ax, value.ay, value.az)
            End Set
        End Property

        ''' <summary>The figures the user picked on screen (this plain surface picks none).</summary>
        Public Function GetGripSelection() As vdSelection
            Return grip
        End Function

        Public Sub ClearLayoutEntities(layout As vdLayout)
            layout.Entities.RemoveAll()
        End Sub

        ''' <summary>Asks for a file name to save under; "" when cancelled. folder receives the chosen folder.</summary>
        Public Function GetSaveFileNameDlg(defaultName As String, ByRef folder As String) As String
            Using dlg As New SaveFileDialog With {.FileName = defaultName, .OverwritePrompt = True}
                If dlg.ShowDialog() <> DialogResult.OK Then Return ""
                folder = IO.Path.GetDirectoryName(dlg.FileName)
                Return dlg.FileName
            End Using
        End Function

        ' Display only: this stand-in draws nothing on screen.
        Public Sub Redraw(Optional regen As Boolean = False)
        End Sub
        Public Sub Update()
        End Sub
        Public Sub ZoomExtents()
        End Sub
        Public Sub ActionDrawFigure(fig As vdFigure)
        End Sub
        Public Sub GarbageCollector()
        End Sub
        ' Erased figures leave their list at once (vdFigure.Deleted): nothing is left to clear.
        Public Sub ClearEraseItems()
        End Sub
    End Class

    Public Class vdColor
        Public ReadOnly Property SystemColor As Color
        Public Sub New(color As Color)
            SystemColor = color
        End Sub
    End Class

    Public Class vdFileProperties
        Public Enum Compression
            TIFF_CCITT_Group4
        End Enum
        Public Property Author As String = ""
        Public Property CompressionMethod As Compression
        Public Property PDFExportProperties As Integer
    End Class

    Public Class vdActionUtility
        ' Interactive orbit: nothing to do on this plain surface.
        Public Sub getUserDynamicRotEx(continuous As Boolean)
        End Sub
        Public Sub Dispose()
        End Sub
    End Class

    ''' <summary>Steps that can be undone and redone: changes to the model's figures and the commands below.</summary>
    Public Class vdUndoHistory
        Private ReadOnly done As New Stack(Of Action())
        Private ReadOnly undone As New Stack(Of Action())
        Private quiet As Integer

        Friend Sub Record(undo As Action, redo As Action)
            If quiet > 0 Then Return
            done.Push({undo, redo})
            undone.Clear()
        End Sub
        ''' <summary>Runs work without recording it.</summary>
        Friend Sub Quietly(work As Action)
            quiet += 1
            Try
                work()
            Finally
                quiet -= 1
            End Try
        End Sub
        Public Sub Undo()
            If done.Count = 0 Then Return
            Dim s = done.Pop()
            Quietly(s(0))
            undone.Push(s)
        End Sub
        Public Sub Redo()
            If undone.Count = 0 Then Return
            Dim s = undone.Pop()
            Quietly(s(1))
            done.Push(s)
        End Sub
        Public Sub Clear()
            done.Clear()
            undone.Clear()
        End Sub
    End Class

    ''' <summary>
    ''' Moves, turns and mirrors one figure or every figure of a selection, in place. Each command is
    ''' one undo step.
    ''' </summary>
    Public Class vdCommandAction
        Private ReadOnly Doc As vdDocument
        Friend Sub New(doc As vdDocument)
            Me.Doc = doc
        End Sub

        Public Function CmdMove(items As Object, fromPt As gPoint, toPt As gPoint) As Boolean
            Return Run(items, Xform.Move(fromPt, toPt), False)
        End Function

        ''' <summary>Angle in degrees, about the line through center parallel to axis "X", "Y" or "Z" (either case).</summary>
        Public Function CmdRotate3d(axis As String, items As Object, center As gPoint, angle As Double) As Boolean
            Return Run(items, Xform.Rotation(axis, center, VectorDraw.Geometry.Globals.DegreesToRadians(angle)), False)
        End Function

        ''' <summary>Angle in radians, about the vertical line through center.</summary>
        Public Function CmdRotate(items As Object, center As gPoint, angle As Double) As Boolean
            Return Run(items, Xform.Rotation("Z", center, angle), False)
        End Function

        ''' <summary>
        ''' Mirror about the vertical plane through p1-p2. keep "yes" leaves the originals and appends
        ''' the mirrored copies to the end of their list; "no" mirrors in place. A zero-length line does nothing.
        ''' </summary>
        Public Function CmdMirror(items As Object, p1 As gPoint, p2 As gPoint, keep As String) As Boolean
            Dim x = Xform.Mirror(p1, p2)
            If x Is Nothing Then Return False
            Return Run(items, x, String.Equals(keep, "yes", StringComparison.OrdinalIgnoreCase))
        End Function

        Private Function Run(items As Object, x As Xform, copy As Boolean) As Boolean
            Dim figs As List(Of vdFigure)
            If TypeOf items Is vdFigure Then
                figs = New List(Of vdFigure) From {items}
            ElseIf TypeOf items Is vdSelection Then
                figs = CType(items, vdSelection).Cast(Of vdFigure)().Distinct().ToList()
            Else
                Return False
            End If
            If copy Then
                Dim copies = figs.Select(Function(f) (Fig:=f.Copy(), Target:=If(f.Owner, Doc.Model.Entities))).ToList()
                copies.ForEach(Sub(c) c.Fig.Transform(x))
                Dim add As Action = Sub() copies.ForEach(Sub(c) c.Target.AddItem(c.Fig))
                Doc.UndoHistory.Quietly(add)
                Doc.UndoHistory.Record(Sub() copies.ForEach(Sub(c) c.Target.RemoveItem(c.Fig)), add)
            Else
                Dim inv = x.Inverse()
                figs.ForEach(Sub(f) f.Transform(x))
                Doc.UndoHistory.Record(Sub() figs.ForEach(Sub(f) f.Transform(inv)), Sub() figs.ForEach(Sub(f) f.Transform(x)))
            End If
            Return True
        End Function
    End Class

End Namespace
