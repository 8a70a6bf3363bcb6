' Stand-in for the commercial CAD component: geometry types, only what MultiDEC calls.
Namespace VectorDraw.Geometry

    Public Class gPoint
        Implements IDisposable
        Public x, y, z As Double

        Public Sub New()
        End Sub
        Public Sub New(x As Double, y As Double, Optional z As Double = 0)
            Me.x = x : Me.y = y : Me.z = z
        End Sub
        Friend Function Copy() As gPoint
            Return New gPoint(x, y, z)
        End Function
        ' Points are kept after being disposed: nothing to release.
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class Vector
        Public x, y, z As Double
        Public Sub New()
        End Sub
        Public Sub New(x As Double, y As Double, z As Double)
            Me.x = x : Me.y = y : Me.z = z
        End Sub
    End Class

    ''' <summary>A view orientation, kept as its three view angles (radians).</summary>
    Public Class Matrix
        Friend ax, ay, az As Double
        Friend Sub New()
        End Sub
        Public Sub New(m As Matrix)
            ax = m.ax : ay = m.ay : az = m.az
        End Sub
        Public Sub SetToViewAngles(rx As Double, ry As Double, rz As Double)
            ax = rx : ay = ry : az = rz
        End Sub
        Public Sub GetWorldToViewProperties(ByRef v As Vector, ByRef rx As Double, ByRef ry As Double, ByRef rz As Double)
            v = New Vector(0, 0, 1)
            rx = ax : ry = ay : rz = az
        End Sub
    End Class

    Public Class Box
        Implements IDisposable
        Public ReadOnly Property Min As gPoint
        Public ReadOnly Property Max As gPoint
        Public Sub New(min As gPoint, max As gPoint)
            Me.Min = min.Copy() : Me.Max = max.Copy()
        End Sub
        Public ReadOnly Property Width As Double
            Get
                Return Max.x - Min.x
            End Get
        End Property
        Public ReadOnly Property Height As Double
            Get
                Return Max.y - Min.y
            End Get
        End Property
        ''' <summary>The smallest box holding all the points (Nothing when there are none).</summary>
        Friend Shared Function Around(pts As IEnumerable(Of gPoint)) As Box
            Dim lo As gPoint = Nothing, hi As gPoint = Nothing
            For Each p In pts
                If lo Is Nothing Then
                    lo = p.Copy() : hi = p.Copy()
                Else
                    lo = New gPoint(Math.Min(lo.x, p.x), Math.Min(lo.y, p.y), Math.Min(lo.z, p.z))
                    hi = New gPoint(Math.Max(hi.x, p.x), Math.Max(hi.y, p.y), Math.Max(hi.z, p.z))
                End If
            Next
            If lo Is Nothing Then Return Nothing
            Return New Box(lo, hi)
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class Globals
        Public Shared Function DegreesToRadians(degrees As Double) As Double
            Return degrees * Math.PI / 180.0
        End Function
    End Class

    ''' <summary>
    ''' A rigid transform p' = L (p - C) + C + T, L a 3x3 matrix (rows). Every result is rounded to
    ''' 1e-9 so that exact coordinates (heights, 90° turns) stay exact.
    ''' </summary>
    Friend Class Xform
        Friend L As Double() = {1, 0, 0, 0, 1, 0, 0, 0, 1}
        Friend C As New gPoint
        Friend T As New gPoint

        Friend Shared Function R(v As Double) As Double
            Return Math.Round(v, 9)
        End Function

        Friend Shared Function Move(fromPt As gPoint, toPt As gPoint) As Xform
            Return New Xform With {.T = New gPoint(toPt.x - fromPt.x, toPt.y - fromPt.y, toPt.z - fromPt.z)}
        End Function

        ''' <summary>Rotation by an angle (radians) about the line through center parallel to world axis X, Y or Z.</summary>
        Friend Shared Function Rotation(axis As String, center As gPoint, angle As Double) As Xform
            Dim c = Math.Cos(angle), s = Math.Sin(angle)
            Dim x As New Xform With {.C = center.Copy()}
            Select Case axis.ToUpperInvariant()
                Case "X" : x.L = {1, 0, 0, 0, c, -s, 0, s, c}
                Case "Y" : x.L = {c, 0, s, 0, 1, 0, -s, 0, c}
                Case "Z" : x.L = {c, -s, 0, s, c, 0, 0, 0, 1}
                Case Else : Throw New ArgumentException("Axe de rotation inconnu : " & axis)
            End Select
            Return x
        End Function

        ''' <summary>
        ''' Mirror about the vertical plane holding the line p1-p2 (z kept). A vertical line gives a
        ''' half turn about it; a zero-length line gives Nothing (no transform).
        ''' </summary>
        Friend Shared Function Mirror(p1 As gPoint, p2 As gPoint) As Xform
            Dim dx = p2.x - p1.x, dy = p2.y - p1.y
            Dim len = Math.Sqrt(dx * dx + dy * dy)
            If len = 0 Then
                If p2.z = p1.z Then Return Nothing
                Return Rotation("Z", p1, Math.PI)
            End If
            Dim nx = -dy / len, ny = dx / len
            Return New Xform With {.C = p1.Copy(), .L = {1 - 2 * nx * nx, -2 * nx * ny, 0, -2 * nx * ny, 1 - 2 * ny * ny, 0, 0, 0, 1}}
        End Function

        Friend Function Inverse() As Xform
            Return New Xform With {.L = {L(0), L(3), L(6), L(1), L(4), L(7), L(2), L(5), L(8)},
                .C = New gPoint(C.x + T.x, C.y + T.y, C.z + T.z), .T = New gPoint(-T.x, -T.y, -T.z)}
        End Function

        Friend Sub Apply(p As gPoint)
            If p Is Nothing Then Return
            Dim dx = p.x - C.x, dy = p.y - C.y, dz = p.z - C.z
            p.x = R(L(0) * dx + L(1) * dy + L(2) * dz + C.x + T.x)
            p.y = R(L(3) * dx + L(4) * dy + L(5) * dz + C.y + T.y)
            p.z = R(L(6) * dx + L(7) * dy + L(8) * dz + C.z + T.z)
        End Sub

        Friend Sub ApplyDirection(v As Vector)
            If v Is Nothing Then Return
            Dim vx = v.x, vy = v.y, vz = v.z
            v.x = R(L(0) * vx + L(1) * vy + L(2) * vz)
            v.y = R(L(3) * vx + L(4) * vy + L(5) * vz)
            v.z = R(L(6) * vx + L(7) * vy + L(8) * vz)
        End Sub

        ''' <summary>Turns an orientation (3x3, rows) by L.</summary>
        Friend Function ApplyOrientation(m As Double()) As Double()
            Dim res(8) As Double
            For i = 0 To 2
                For j = 0 To 2
                    res(3 * i + j) = R(L(3 * i) * m(j) + L(3 * i + 1) * m(3 + j) + L(3 * i + 2) * m(6 + j))
                Next
            Next
            Return res
        End Function
    End Class

End Namespace
