' Stand-in for the commercial CAD component: figures, blocks, layers and layouts, only what MultiDEC calls.

Namespace VectorDraw.Professional.vdPrimaries

    Public Class vdFigure
        Implements IDisposable

        Public Enum VisibilityEnum
            Visible
            Invisible
        End Enum
        Public Enum TransparencyMethodEnum
            ByLayer
            handleFigureTranspacency
        End Enum

        Friend Doc As vdDocument
        ' The collection the figure was added to (Nothing when it is in none).
        Friend Owner As vdEntities
        Private mDeleted As Boolean

        Public Property visibility As VisibilityEnum = VisibilityEnum.Visible
        Public Property Label As String = ""
        Public Property PenColor As vdColor
        Public Property PenWidth As Double
        Public Property TransparencyMethod As TransparencyMethodEnum

        Friend Sub New()
        End Sub
        Friend Sub New(doc As vdDocument)
            SetUnRegisterDocument(doc)
        End Sub

        Public Sub SetUnRegisterDocument(doc As vdDocument)
            Me.Doc = doc
            setDocumentDefaults()
        End Sub

        ''' <summary>A new figure takes the document's current pen colour.</summary>
        Public Sub setDocumentDefaults()
            If Doc IsNot Nothing AndAlso PenColor Is Nothing Then PenColor = Doc.ActivePenColor
        End Sub

        ''' <summary>An erased figure leaves the collection that holds it (undoable).</summary>
        Public Property Deleted As Boolean
            Get
                Return mDeleted
            End Get
            Set(value As Boolean)
                mDeleted = value
                If value AndAlso Owner IsNot Nothing Then Owner.RemoveItem(Me)
            End Set
        End Property

        ''' <summary>
        ''' This body is empty and recomputes nothing, while VectorDraw's vdFigure.Update
        ''' recalculates the figure's drawing data after its properties change.
        ''' </summary>
        Public Sub Update()
        End Sub

        Public Overridable ReadOnly Property BoundingBox As Box
            Get
                Return Box.Around(Outline())
            End Get
        End Property

        ''' <summary>The figure's own point objects, moved in place by the transforms.</summary>
        Friend Overridable Function LivePoints() As gPoint()
            Return {}
        End Function

        ''' <summary>The points that bound the figure (for extents and the printed sheet).</summary>
        Friend Overridable Function Outline() As IEnumerable(Of gPoint)
            Return LivePoints().Where(Function(p) p IsNot Nothing)
        End Function

        Friend Overridable Sub Transform(x As Xform)
            For Each p In LivePoints()
                x.Apply(p)
            Next
        End Sub

        ''' <summary>A copy outside any collection, with its own points.</summary>
        Friend Overridable Function Copy() As vdFigure
            Dim c = CType(MemberwiseClone(), vdFigure)
            c.Owner = Nothing
            Return c
        End Function

        Friend Shared Function Cp(p As gPoint) As gPoint
            Return If(p Is Nothing, Nothing, p.Copy())
        End Function

        ' Figures stay usable after Dispose: nothing to release.
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class vdBlock
        Public ReadOnly Property Name As String
        Public ReadOnly Property Entities As New vdEntities(Nothing, Nothing)
        ' Extents in block coordinates, when the library gives them.
        Friend Extents As Box
        Friend Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class vdLayer
        Public ReadOnly Property Name As String
        Public Property [On] As Boolean = True
        Public Property PenColor As vdColor
        Public Sub New(doc As vdDocument, name As String, color As vdColor)
            Me.Name = name
            PenColor = color
        End Sub
    End Class

    Public Class vdImageDef
        Public ReadOnly Property Name As String
        Public Property FileName As String = ""
        Public Sub New(doc As vdDocument, name As String)
            Me.Name = name
        End Sub
    End Class

    ''' <summary>A layout: the model ("Model") or a paper sheet. It registers itself in the document.</summary>
    Public Class vdLayout
        Friend ReadOnly Doc As vdDocument
        Private mPrinter As vdPrint
        Public ReadOnly Property Name As String
        Public ReadOnly Property Entities As vdEntities
        Public Property BkColorEx As Color
        Public Property VisibleOnForms As Boolean
        Public Property ViewCenter As New gPoint
        Public Property RenderMode As vdRender.Mode
        Public ReadOnly Property World2ViewMatrix As New Matrix
        Public ReadOnly Property Render As New vdRender
        Public ReadOnly Property ActiveActionRender As New vdRender
        Public ReadOnly Property ActionUtility As New vdActionUtility

        Public Sub New(doc As vdDocument, name As String)
            Me.Doc = doc
            Me.Name = name
            Entities = New vdEntities(doc, Me)
            doc.LayOuts.Add(Me)
        End Sub

        Public ReadOnly Property Printer As vdPrint
            Get
                If mPrinter Is Nothing Then mPrinter = New vdPrint(Me)
                Return mPrinter
            End Get
        End Property

        Public Sub setDocumentDefaults()
        End Sub
        ''' <summary>
        ''' This body is empty and leaves the view as it is, while VectorDraw's vdLayout.ZoomExtents
        ''' zooms the layout's view to fit all its figures.
        ''' </summary>
        Public Sub ZoomExtents()
        End Sub
        Public Sub Update()
        End Sub
        Public Sub Refresh()
        End Sub
    End Class

End Namespace

Namespace VectorDraw.Professional.vdFigures

    Public Class vdInsert
        Inherits vdPrimaries.vdFigure
        Private mIns As New gPoint
        ' Orientation of the block (3x3, rows); its third column is the extrusion vector.
        Friend Orient As Double() = {1, 0, 0, 0, 1, 0, 0, 0, 1}

        Public Property Block As vdPrimaries.vdBlock

        Public Sub New()
        End Sub

        Public Property InsertionPoint As gPoint
            Get
                Return mIns
            End Get
            Set(value As gPoint)
                mIns = Cp(value)
            End Set
        End Property

        ''' <summary>Setting it orients the block with its Z axis along the (normalised) vector; a zero vector keeps world axes.</summary>
        Public Property ExtrusionVector As Vector
            Get
                Return New Vector(Orient(2), Orient(5), Orient(8))
            End Get
            Set(v As Vector)
                Dim l = Math.Sqrt(v.x * v.x + v.y * v.y + v.z * v.z)
                If l = 0 Then
                    Orient = {1, 0, 0, 0, 1, 0, 0, 0, 1}
                    Return
                End If
                Dim nx = v.x / l, ny = v.y / l, nz = v.z / l
                ' X axis: world Y (near-vertical normals) or world Z crossed with the normal.
                Dim ax, ay, az As Double
                If Math.Abs(nx) < 1 / 64 AndAlso Math.Abs(ny) < 1 / 64 Then
                    ax = nz : ay = 0 : az = -nx
                Else
                    ax = -ny : ay = nx : az = 0
                End If
                Dim la = Math.Sqrt(ax * ax + ay * ay + az * az)
                ax /= la : ay /= la : az /= la
                Dim bx = ny * az - nz * ay, by = nz * ax - nx * az, bz = nx * ay - ny * ax
                Orient = {ax, bx, nx, ay, by, ny, az, bz, nz}.Select(Function(d) Xform.R(d)).ToArray()
            End Set
        End Property

        ''' <summary>
        ''' This body is empty and creates no attributes, while VectorDraw's CreateDefaultAttributes
        ''' builds the insert's attributes from the attribute definitions of its block.
        ''' </summary>
        Public Sub CreateDefaultAttributes()
        End Sub

        ''' <summary>The block's extents placed by the insert; a point box when the library gives no extents.</summary>
        Public Overrides ReadOnly Property BoundingBox As Box
            Get
                If Block Is Nothing OrElse Block.Extents Is Nothing Then Return MyBase.BoundingBox
                Dim e = Block.Extents, m = Orient
                Dim corners As New List(Of gPoint)
                For i = 0 To 7
                    Dim bx = If((i And 1) = 0, e.Min.x, e.Max.x), by = If((i And 2) = 0, e.Min.y, e.Max.y), bz = If((i And 4) = 0, e.Min.z, e.Max.z)
                    corners.Add(New gPoint(Xform.R(mIns.x + m(0) * bx + m(1) * by + m(2) * bz),
                                           Xform.R(mIns.y + m(3) * bx + m(4) * by + m(5) * bz),
                                           Xform.R(mIns.z + m(6) * bx + m(7) * by + m(8) * bz)))
                Next
                Return Box.Around(corners)
            End Get
        End Property

        Friend Overrides Function LivePoints() As gPoint()
            Return {mIns}
        End Function
        Friend Overrides Sub Transform(x As Xform)
            MyBase.Transform(x)
            Orient = x.ApplyOrientation(Orient)
        End Sub
        Friend Overrides Function Copy() As vdPrimaries.vdFigure
            Dim c = CType(MyBase.Copy(), vdInsert)
            c.mIns = Cp(mIns)
            c.Orient = CType(Orient.Clone(), Double())
            Return c
        End Function
    End Class

    Public Class vdPoint
        Inherits vdPrimaries.vdFigure
        Private mIns As gPoint
        Public Sub New(doc As vdDocument, pt As gPoint)
            MyBase.New(doc)
            mIns = Cp(pt)
        End Sub
        Public Property InsertionPoint As gPoint
            Get
                Return mIns
            End Get
            Set(value As gPoint)
                mIns = Cp(value)
            End Set
        End Property
        Friend Overrides Function LivePoints() As gPoint()
            Return {mIns}
        End Function
        Friend Overrides Function Copy() As vdPrimaries.vdFigure
            Dim c = CType(MyBase.Copy(), vdPoint)
            c.mIns = Cp(mIns)
            Return c
        End Function
    End Class

    Public Class vdDimension
        Inherits vdPrimaries.vdFigure
        Private mP1, mP2, mLine As gPoint
        Private mExtr As New Vector(0, 0, 1)
        Public Property dimType As Constants.VdConstDimType
        Public Property TextHeight As Double
        Public Property ArrowSize As Double

        Public Sub New(doc As vdDocument)
            MyBase.New(doc)
        End Sub
        Public Property DefPoint1 As gPoint
            Get
                Return mP1
            End Get
            Set(value As gPoint)
                mP1 = Cp(value)
            End Set
        End Property
        Public Property DefPoint2 As gPoint
            Get
                Return mP2
            End Get
            Set(value As gPoint)
                mP2 = Cp(value)
            End Set
        End Property
        Public Property LinePosition As gPoint
            Get
                Return mLine
            End Get
            Set(value As gPoint)
                mLine = Cp(value)
            End Set
        End Property
        Public Property ExtrusionVector As Vector
            Get
                Return mExtr
            End Get
            Set(value As Vector)
                mExtr = New Vector(value.x, value.y, value.z)
            End Set
        End Property

        Friend Overrides Function LivePoints() As gPoint()
            Return {mP1, mP2, mLine}
        End Function
        Friend Overrides Sub Transform(x As Xform)
            MyBase.Transform(x)
            x.ApplyDirection(mExtr)
        End Sub
        Friend Overrides Function Copy() As vdPrimaries.vdFigure
            Dim c = CType(MyBase.Copy(), vdDimension)
            c.mP1 = Cp(mP1) : c.mP2 = Cp(mP2) : c.mLine = Cp(mLine)
            c.mExtr = New Vector(mExtr.x, mExtr.y, mExtr.z)
            Return c
        End Function
    End Class

    Public Class vdLine
        Inherits vdPrimaries.vdFigure
        Friend P1, P2 As gPoint
        Public Sub New(doc As vdDocument, p1 As gPoint, p2 As gPoint)
            MyBase.New(doc)
            Me.P1 = Cp(p1) : Me.P2 = Cp(p2)
        End Sub
        Friend Overrides Function LivePoints() As gPoint()
            Return {P1, P2}
        End Function
    End Class

    Public Class vdRect
        Inherits vdPrimaries.vdFigure
        Friend Corner As gPoint
        Friend W, H, Rotation As Double
        Public Property LineTypeScale As Double = 1
        Public Property LineWeight As Constants.VdConstLineWeight

        Public Sub New(doc As vdDocument, corner As gPoint, width As Double, height As Double, Optional rotation As Double = 0)
            MyBase.New(doc)
            Me.Corner = Cp(corner) : W = width : H = height : Me.Rotation = rotation
        End Sub
        Friend Overrides Function LivePoints() As gPoint()
            Return {Corner}
        End Function
        ''' <summary>The four corners, counter-clockwise from the insertion corner.</summary>
        Friend Overrides Function Outline() As IEnumerable(Of gPoint)
            Dim c = Math.Cos(Rotation), s = Math.Sin(Rotation)
            Return {New gPoint(0, 0), New gPoint(W, 0), New gPoint(W, H), New gPoint(0, H)}.
                Select(Function(p) New gPoint(Corner.x + p.x * c - p.y * s, Corner.y + p.x * s + p.y * c, Corner.z)).ToList()
        End Function
    End Class

    Public Class vdMText
        Inherits vdPrimaries.vdFigure
        Private mIns As New gPoint
        Public Property Height As Double = 1
        Public Property BoxWidth As Double
        Public Property TextString As String = ""
        Public Sub New(doc As vdDocument)
            MyBase.New(doc)
        End Sub
        ''' <summary>The top-left corner of the text box.</summary>
        Public Property InsertionPoint As gPoint
            Get
                Return mIns
            End Get
            Set(value As gPoint)
                mIns = Cp(value)
            End Set
        End Property
        Friend Overrides Function LivePoints() As gPoint()
            Return {mIns}
        End Function
    End Class

    Public Class vdImage
        Inherits vdPrimaries.vdFigure
        Friend Def As vdPrimaries.vdImageDef
        Friend Ins As gPoint
        Friend Scale, Rotation As Double
        Public Sub New(doc As vdDocument, def As vdPrimaries.vdImageDef, insPt As gPoint, Optional scale As Double = 1, Optional rotation As Double = 0)
            MyBase.New(doc)
            Me.Def = def : Ins = Cp(insPt) : Me.Scale = scale : Me.Rotation = rotation
        End Sub
        Friend Overrides Function LivePoints() As gPoint()
            Return {Ins}
        End Function
    End Class

    ''' <summary>A window on the model placed on a sheet; printed as its frame and label.</summary>
    Public Class vdViewport
        Inherits vdPrimaries.vdFigure
        Private mMatrix As New Matrix
        Private mCenter As New gPoint
        Public Property Width As Double
        Public Property Height As Double
        Public Property RenderMode As vdRender.Mode
        Public Property BkColorEx As Color
        Public Property ViewSize As Double
        Public Property ViewCenter As New gPoint
        Public ReadOnly Property Render As New vdRender

        Public Sub New(doc As vdDocument)
            MyBase.New(doc)
        End Sub
        Public Property Center As gPoint
            Get
                Return mCenter
            End Get
            Set(value As gPoint)
                mCenter = Cp(value)
            End Set
        End Property
        ''' <summary>The setter keeps a copy: callers re-orient one matrix for several viewports.</summary>
        Public Property World2ViewMatrix As Matrix
            Get
                Return mMatrix
            End Get
            Set(value As Matrix)
                mMatrix = New Matrix(value)
            End Set
        End Property
        ''' <summary>
        ''' This body is empty and the view size and center stay as set, while VectorDraw's
        ''' vdViewport.ZoomExtents fits the viewport's view to the model's figures.
        ''' </summary>
        Public Sub ZoomExtents()
        End Sub
        Public Sub Refresh()
        End Sub
        Friend Overrides Function LivePoints() As gPoint()
            Return {mCenter}
        End Function
        Friend Overrides Function Outline() As IEnumerable(Of gPoint)
            Return {New gPoint(mCenter.x - Width / 2, mCenter.y - Height / 2), New gPoint(mCenter.x + Width / 2, mCenter.y - Height / 2),
                    New gPoint(mCenter.x + Width / 2, mCenter.y + Height / 2), New gPoint(mCenter.x - Width / 2, mCenter.y + Height / 2)}
        End Function
    End Class

End Namespace
