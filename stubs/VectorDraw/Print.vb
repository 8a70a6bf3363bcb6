' Stand-in for the commercial CAD component: a layout's printer, which prints to a PDF file.
'
' PrintOut writes one PDF page (PDF 1.4, uncompressed, standard font Helvetica in WinAnsi
' encoding) to the file named by PrinterName. The page has the paper's size (A4 or A3, turned
' for LandScape); the content stream first sets a transform from layout units (millimetres at
' PrintScale 1:1) to points, then draws each visible figure of the layout in layout coordinates:
' lines and rectangles as paths, points as small squares, texts as "(text) Tj" at their
' position (the insertion point is the top-left corner), and each viewport as its frame with its
' label. Characters outside WinAnsi print as "?".

Namespace VectorDraw.Professional.vdObjects

    Public Class vdPrintScale
        Public Property Numerator As Double = 1
        Public Property Denumerator As Double = 1
    End Class

    Public Class vdPrint
        Private ReadOnly Layout As vdLayout
        Private paper As String = "A4"
        Private centred As Boolean

        Public Property PrinterName As String = ""
        Public Property DocumentName As String = ""
        Public Property LandScape As Boolean
        Public Property Resolution As Integer
        Public Property PrintWindow As New Box(New gPoint(0, 0), New gPoint(210, 297))
        Public ReadOnly Property PrintScale As New vdPrintScale

        Friend Sub New(layout As vdLayout)
            Me.Layout = layout
        End Sub

        Public Function GetPapers() As String()
            Return {"A4", "A3"}
        End Function
        Public Sub SelectPaper(name As String)
            paper = name
        End Sub

        ''' <summary>The print window becomes the extents of the layout's figures.</summary>
        Public Sub PrintExtents()
            Dim b = Box.Around(Layout.Entities.Cast(Of vdFigure).SelectMany(Function(f) f.Outline()))
            If b IsNot Nothing Then PrintWindow = b
        End Sub
        ''' <summary>The print window is printed in the middle of the paper (else from its lower-left corner).</summary>
        Public Sub CenterDrawingToPaper()
            centred = True
        End Sub

        ' The printer stays usable after Dispose: the layout hands it out again.
        Public Sub Dispose()
        End Sub

        Public Sub PrintOut()
            Const k = 72 / 25.4
            Dim pw = If(paper.ToUpperInvariant().Contains("A3"), 297.0, 210.0), ph = If(paper.ToUpperInvariant().Contains("A3"), 420.0, 297.0)
            If LandScape Then
                Dim t = pw : pw = ph : ph = t
            End If
            Dim sc = PrintScale.Numerator / PrintScale.Denumerator
            Dim w = PrintWindow
            Dim ox = If(centred, pw / 2 - sc * (w.Min.x + w.Max.x) / 2, -sc * w.Min.x)
            Dim oy = If(centred, ph / 2 - sc * (w.Min.y + w.Max.y) / 2, -sc * w.Min.y)

            Dim c As New StringBuilder()
            c.AppendLine($"{N(sc * k)} 0 0 {N(sc * k)} {N(ox * k)} {N(oy * k)} cm 0.2 w 1 J 1 j")
            For Each f As vdFigure In Layout.Entities
                If f.visibility <> vdFigure.VisibilityEnum.Visible Then Continue For
                Dim col = If(f.PenColor Is Nothing OrElse f.PenColor.SystemColor.A = 0, Color.Black, f.PenColor.SystemColor)
                c.AppendLine($"{N(col.R / 255)} {N(col.G / 255)} {N(col.B / 255)} RG {N(col.R / 255)} {N(col.G / 255)} {N(col.B / 255)} rg")
                Select Case True
                    Case TypeOf f Is vdLine, TypeOf f Is vdRect, TypeOf f Is vdViewport
                        Dim pts = f.Outline().ToList()
                        c.Append($"{N(pts(0).x)} {N(pts(0).y)} m")
                        For Each p In pts.Skip(1)
                            c.Append($" {N(p.x)} {N(p.y)} l")
                        Next
                        c.AppendLine(If(TypeOf f Is vdLine, " S", " h S"))
                        If TypeOf f Is vdViewport Then Text(c, f.Label, 3, pts(3).x + 1, pts(3).y - 1)
                    Case TypeOf f Is vdPoint
                        Dim p = CType(f, vdPoint).InsertionPoint
                        c.AppendLine($"{N(p.x - 0.25)} {N(p.y - 0.25)} 0.5 0.5 re f")
                    Case TypeOf f Is vdMText
                        Dim t As vdMText = f
                        Text(c, t.TextString, t.Height, t.InsertionPoint.x, t.InsertionPoint.y)
                End Select
            Next

            Dim author = Layout.Doc.FileProperties.Author
            Dim objs = {
                "<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
                $"<< /Type /Page /Parent 2 0 R /MediaBox [0 0 {N(pw * k)} {N(ph * k)}] /Resources << /Font << /F1 4 0 R >> >> /Contents 5 0 R >>",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>",
                $"<< /Length {c.Length} >>" & vbLf & "stream" & vbLf & c.ToString() & "endstream",
                $"<< /Author ({Esc(author)}) /Title ({Esc(DocumentName)}) >>"}
            Dim pdf As New StringBuilder("%PDF-1.4" & vbLf)
            Dim offsets As New List(Of Integer)
            For i = 0 To objs.Length - 1
                offsets.Add(pdf.Length)
                pdf.Append($"{i + 1} 0 obj" & vbLf & objs(i) & vbLf & "endobj" & vbLf)
            Next
            Dim xref = pdf.Length
            pdf.Append($"xref" & vbLf & $"0 {objs.Length + 1}" & vbLf & "0000000000 65535 f " & vbLf)
            For Each o In offsets
                pdf.Append(o.ToString("0000000000") & " 00000 n " & vbLf)
            Next
            pdf.Append($"trailer" & vbLf & $"<< /Size {objs.Length + 1} /Root 1 0 R /Info 6 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            ' Every character is one byte (Esc keeps text to single-byte WinAnsi codes).
            File.WriteAllBytes(PrinterName, pdf.ToString().Select(Function(ch) CByte(AscW(ch))).ToArray())
        End Sub

        Private Shared Function N(v As Double) As String
            Return Math.Round(v, 4).ToString("0.####", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>A text, one line under the other, its top at (x, y), characters h high.</summary>
        Private Shared Sub Text(c As StringBuilder, s As String, h As Double, x As Double, y As Double)
            If String.IsNullOrEmpty(s) Then Return
            Dim lines = s.Split({vbCrLf, vbLf, vbCr}, StringSplitOptions.None)
            For i = 0 To lines.Length - 1
                c.AppendLine($"BT /F1 {N(h)} Tf 1 0 0 1 {N(x)} {N(y - h * (1 + 1.2 * i))} Tm ({Esc(lines(i))}) Tj ET")
            Next
        End Sub

        ''' <summary>A PDF literal string body: WinAnsi codes (Latin-1 range, "?" elsewhere), with \ ( ) escaped.</summary>
        Private Shared Function Esc(s As String) As String
            Dim b As New StringBuilder()
            For Each ch In If(s, "")
                Dim code = AscW(ch)
                If code < 32 OrElse code > 255 OrElse (code >= &H7F AndAlso code < &HA0) Then ch = "?"c
                If ch = "\"c OrElse ch = "("c OrElse ch = ")"c Then b.Append("\"c)
                b.Append(ch)
            Next
            Return b.ToString()
        End Function
    End Class

End Namespace
