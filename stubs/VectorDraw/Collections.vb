' Stand-in for the commercial CAD component: entity lists, named selections and named tables, only what MultiDEC calls.

Namespace VectorDraw.Professional.vdCollections

    ''' <summary>
    ''' The figures of a layout (or of a block). Changes to the model's list are recorded in the
    ''' document's undo history. Enumeration walks a snapshot, so the list may change meanwhile.
    ''' </summary>
    Public Class vdEntities
        Implements IEnumerable
        Private ReadOnly items As New List(Of vdFigure)
        Private ReadOnly Doc As vdDocument
        Private ReadOnly Layout As vdLayout

        Friend Sub New(doc As vdDocument, layout As vdLayout)
            Me.Doc = doc
            Me.Layout = layout
        End Sub

        Private Sub Record(undo As Action, redo As Action)
            If Doc IsNot Nothing AndAlso Layout Is Doc.Model Then Doc.UndoHistory.Record(undo, redo)
        End Sub

        Private Sub InsertFig(index As Integer, fig As vdFigure)
            index = Math.Min(index, items.Count)
            items.Insert(index, fig)
            fig.Owner = Me
            Record(Sub() RemoveItem(fig), Sub() InsertFig(index, fig))
        End Sub

        ''' <summary>Adds a figure at the end; a layer passed here joins the document's layers.</summary>
        Public Sub Add(item As Object)
            If TypeOf item Is vdFigure Then
                AddItem(item)
            ElseIf TypeOf item Is vdLayer AndAlso Doc IsNot Nothing AndAlso Not Doc.Layers.Contains(item) Then
                Doc.Layers.Add(item)
            End If
        End Sub
        Public Sub AddItem(fig As vdFigure)
            InsertFig(items.Count, fig)
        End Sub
        Public Sub InsertAt(index As Integer, fig As vdFigure)
            InsertFig(index, fig)
        End Sub

        Public Sub RemoveItem(fig As vdFigure)
            Dim i = items.IndexOf(fig)
            If i >= 0 Then RemoveAt(i)
        End Sub
        Public Sub RemoveAt(index As Integer)
            Dim fig = items(index)
            items.RemoveAt(index)
            If fig.Owner Is Me Then fig.Owner = Nothing
            Record(Sub() InsertFig(index, fig), Sub() RemoveItem(fig))
        End Sub
        Public Sub RemoveAll()
            Dim old = items.ToList()
            items.Clear()
            For Each f In old
                If f.Owner Is Me Then f.Owner = Nothing
            Next
            Record(Sub() old.ForEach(AddressOf AddItem), AddressOf RemoveAll)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As vdFigure
            Get
                Return items(index)
            End Get
        End Property
        ''' <summary>The most recently appended figure (Nothing when empty).</summary>
        Public ReadOnly Property Last As vdFigure
            Get
                Return items.LastOrDefault()
            End Get
        End Property
        Public Sub Update()
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.ToArray().GetEnumerator()
        End Function
    End Class

    ''' <summary>A named list of references to figures held elsewhere (the model).</summary>
    Public Class vdSelection
        Implements IEnumerable, IDisposable
        Private ReadOnly items As New List(Of vdFigure)
        Public ReadOnly Property Name As String

        Public Sub New(name As String)
            Me.Name = name
        End Sub
        Public Sub SetUnRegisterDocument(doc As vdDocument)
        End Sub

        Public Sub Add(fig As vdFigure)
            AddItem(fig)
        End Sub
        Public Sub AddItem(fig As vdFigure)
            If Not items.Contains(fig) Then items.Add(fig)
        End Sub
        Public Sub RemoveItem(fig As vdFigure)
            items.Remove(fig)
        End Sub
        Public Sub RemoveAt(index As Integer)
            items.RemoveAt(index)
        End Sub
        Public Sub RemoveAll()
            items.Clear()
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As vdFigure
            Get
                Return items(index)
            End Get
        End Property
        Public ReadOnly Property Last As vdFigure
            Get
                Return items.LastOrDefault()
            End Get
        End Property
        ''' <summary>Untyped on purpose (callers late-bind the elements); walks a snapshot and supports Reset.</summary>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.ToArray().GetEnumerator()
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>A document table of named items (blocks, layers, layouts, selections). FindName ignores case.</summary>
    Public Class vdNamedItems(Of T As Class)
        Inherits Collection(Of T)

        Public Function FindName(name As String) As T
            Return Me.FirstOrDefault(Function(it) String.Equals(CObj(it).Name, name, StringComparison.OrdinalIgnoreCase))
        End Function
        Public Overloads Sub RemoveItem(item As T)
            Remove(item)
        End Sub
        Public Sub RemoveAll()
            Clear()
        End Sub
        Public ReadOnly Property Last As T
            Get
                Return Me.LastOrDefault()
            End Get
        End Property
    End Class

End Namespace
