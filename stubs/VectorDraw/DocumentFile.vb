' Stand-in for the commercial CAD component: reading and writing its drawing files.
'
' The stand-in's drawing file (whatever its extension, e.g. Bibli3D.dwg or modele.dwg) is plain
' UTF-8 text, one record per line, fields separated by single spaces, numbers in invariant
' culture ("." as decimal separator). Empty lines and lines starting with "#" are skipped.
'   BLOCK <name> [<minx> <miny> <minz> <maxx> <maxy> <maxz>]
'         a block definition; the six optional numbers are its extents in block coordinates.
'   LAYER <name>
'   INSERT <block> <visible 1|0> <x> <y> <z> <m11> <m12> <m13> <m21> <m22> <m23> <m31> <m32> <m33> [<label>]
'         an insert of a block: insertion point, orientation (3x3 by rows; its third column is the
'         extrusion vector); the label is the rest of the line. An undefined block is defined.
'   POINT <visible 1|0> <x> <y> <z> [<label>]
'   DIMENSION <visible 1|0> <x1> <y1> <z1> <x2> <y2> <z2> <lx> <ly> <lz> <ex> <ey> <ez> <text height> [<label>]
'         definition points 1 and 2, line position, extrusion vector.
' A block library is a file of BLOCK lines, e.g. "BLOCK HMCADS100".

Namespace VectorDraw.Professional.vdObjects

    Partial Public Class vdDocument

        ''' <summary>Replaces the blocks, layers and model figures by those of the file; drops sheets, selections and undo steps.</summary>
        Public Sub Open(path As String)
            Dim lines = File.ReadAllLines(path)
            Model.Entities.RemoveAll()
            For Each l In LayOuts.ToList()
                If l IsNot Model Then LayOuts.Remove(l)
            Next
            Blocks.Clear()
            Layers.Clear()
            Layers.Add(ActiveLayer)
            Selections.Clear()
            grip.RemoveAll()
            ActiveLayOut = Model
            UndoHistory.Quietly(Sub() ReadRecords(lines))
            UndoHistory.Clear()
            _FileName = path
        End Sub

        Private Sub ReadRecords(lines As String())
            For n = 0 To lines.Length - 1
                Dim line = lines(n).TrimStart()
                If line.Trim() = "" OrElse line.StartsWith("#") Then Continue For
                Dim kind = line.Split(" "c)(0)
                Try
                    Select Case kind
                        Case "BLOCK"
                            Dim f = line.Split(" "c)
                            Dim b As New vdBlock(f(1))
                            If f.Length >= 8 Then b.Extents = New Box(Pt(f, 2), Pt(f, 5))
                            Blocks.Add(b)
                        Case "LAYER"
                            Dim name = line.Substring(6)
                            If Layers.FindName(name) Is Nothing Then Layers.Add(New vdLayer(Me, name, New vdColor(Color.Black)))
                        Case "INSERT"
                            Dim f = line.Split({" "c}, 17)
                            Dim ins As New vdInsert()
                            ins.SetUnRegisterDocument(Me)
                            ins.Block = Blocks.FindName(f(1))
                            If ins.Block Is Nothing Then
                                ins.Block = New vdBlock(f(1))
                                Blocks.Add(ins.Block)
                            End If
                            ins.visibility = Vis(f(2))
                            ins.InsertionPoint = Pt(f, 3)
                            ins.Orient = Enumerable.Range(6, 9).Select(Function(i) Num(f(i))).ToArray()
                            ins.Label = Rest(f, 15)
                            Model.Entities.AddItem(ins)
                        Case "POINT"
                            Dim f = line.Split({" "c}, 7)
                            Dim p As New vdPoint(Me, Pt(f, 2)) With {.visibility = Vis(f(1)), .Label = Rest(f, 5)}
                            Model.Entities.AddItem(p)
                        Case "DIMENSION"
                            Dim f = line.Split({" "c}, 17)
                            Dim d As New vdDimension(Me) With {.visibility = Vis(f(1)), .DefPoint1 = Pt(f, 2), .DefPoint2 = Pt(f, 5),
                                .LinePosition = Pt(f, 8), .ExtrusionVector = New Vector(Num(f(11)), Num(f(12)), Num(f(13))), .TextHeight = Num(f(14)), .Label = Rest(f, 15)}
                            Model.Entities.AddItem(d)
                        Case Else
                            Throw New InvalidDataException("unknown record")
                    End Select
                Catch ex As Exception When TypeOf ex Is IndexOutOfRangeException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidDataException
                    Throw New InvalidDataException($"Drawing file, line {n + 1}: {ex.Message}")
                End Try
            Next
        End Sub

        Private Shared Function Num(s As String) As Double
            Return Double.Parse(s, CultureInfo.InvariantCulture)
        End Function
        Private Shared Function Pt(f As String(), i As Integer) As gPoint
            Return New gPoint(Num(f(i)), Num(f(i + 1)), Num(f(i + 2)))
        End Function
        Private Shared Function Vis(s As String) As vdFigure.VisibilityEnum
            Return If(s = "1", vdFigure.VisibilityEnum.Visible, vdFigure.VisibilityEnum.Invisible)
        End Function
        Private Shared Function Rest(f As String(), i As Integer) As String
            Return If(f.Length > i, f(i), "")
        End Function

        ''' <summary>Writes the blocks, layers and model figures (inserts, points, dimensions) in the format above.</summary>
        Public Sub ExportToFile(path As String)
            Dim w As New List(Of String)
            Dim p = Function(g As gPoint) s(g.x, g.y, g.z)
            Dim v = Function(f As vdFigure) If(f.visibility = vdFigure.VisibilityEnum.Visible, "1", "0")
            For Each b In Blocks
                w.Add(If(b.Extents Is Nothing, s("BLOCK", b.Name), s("BLOCK", b.Name, p(b.Extents.Min), p(b.Extents.Max))))
            Next
            For Each l In Layers
                If l IsNot ActiveLayer Then w.Add(s("LAYER", l.Name))
            Next
            For Each f As vdFigure In Model.Entities
                If TypeOf f Is vdInsert AndAlso CType(f, vdInsert).Block IsNot Nothing Then
                    Dim i As vdInsert = f
                    w.Add(s("INSERT", i.Block.Name, v(i), p(i.InsertionPoint), s(i.Orient.Cast(Of Object).ToArray()), i.Label))
                ElseIf TypeOf f Is vdPoint Then
                    w.Add(s("POINT", v(f), p(CType(f, vdPoint).InsertionPoint), f.Label))
                ElseIf TypeOf f Is vdDimension Then
                    Dim d As vdDimension = f
                    w.Add(s("DIMENSION", v(d), p(If(d.DefPoint1, New gPoint)), p(If(d.DefPoint2, New gPoint)), p(If(d.LinePosition, New gPoint)),
                            s(d.ExtrusionVector.x, d.ExtrusionVector.y, d.ExtrusionVector.z), d.TextHeight, d.Label))
                End If
            Next
            File.WriteAllLines(path, w)
        End Sub

        Private Shared Function s(ParamArray v As Object()) As String
            Return String.Join(" ", v.Select(Function(o) If(TypeOf o Is Double, CDbl(o).ToString("R", CultureInfo.InvariantCulture), CStr(o))))
        End Function

        Public Sub SaveAs(path As String)
            ExportToFile(path)
            _FileName = path
        End Sub

    End Class

End Namespace
