' Stand-in for O2S PDFView4NET: page text, letters and search, handed to PdfPig.
Imports UglyToad.PdfPig

Namespace O2S.Components.PDFView4NET

    Friend Module PdfText

        ' One letter in page space: baseline start (X, Y), box (Left, Bottom, Right, Top), point size.
        Friend Class Glyph
            Public Text As String
            Public X, Y, Left, Bottom, Right, Top, Size As Double
        End Class

        Friend Function ReadLetters(page As PDFPage) As List(Of Glyph)
            Dim list As New List(Of Glyph)
            If page.Document Is Nothing OrElse page.Document.Bytes Is Nothing Then Return list
            Try
                ' PdfPig gives positions in the rotated view of the page; they are turned back here.
                Dim pp = page.Document.Pig().GetPage(page.Index + 1)
                Dim rot As Integer = ((pp.Rotation.Value Mod 360) + 360) Mod 360
                Dim w As Double = page.Width, h As Double = page.Height
                Dim back = Function(x As Double, y As Double) As Double()
                               Select Case rot
                                   Case 90 : Return {w - y, x}
                                   Case 180 : Return {w - x, h - y}
                                   Case 270 : Return {y, h - x}
                                   Case Else : Return {x, y}
                               End Select
                           End Function
                For Each l In pp.Letters
                    If String.IsNullOrWhiteSpace(l.Value) Then Continue For
                    Dim b = l.BoundingBox
                    Dim o = back(l.StartBaseLine.X, l.StartBaseLine.Y), c1 = back(b.Left, b.Bottom), c2 = back(b.Right, b.Top)
                    list.Add(New Glyph With {.Text = l.Value, .X = o(0), .Y = o(1),
                             .Left = Math.Min(c1(0), c2(0)), .Bottom = Math.Min(c1(1), c2(1)), .Right = Math.Max(c1(0), c2(0)), .Top = Math.Max(c1(1), c2(1)),
                             .Size = If(l.PointSize > 0, l.PointSize, Math.Max(1, b.Height))})
                Next
            Catch
            End Try
            Return list
        End Function

        ' Letters joined in reading order; a new line starts where the baseline moves.
        Friend Function PageText(page As PDFPage) As String
            Return Join(page.Letters, Nothing)
        End Function

        Friend Function Join(letters As IEnumerable(Of Glyph), starts As List(Of Integer)) As String
            Dim sb As New System.Text.StringBuilder()
            Dim prev As Glyph = Nothing
            For Each g In letters
                If prev IsNot Nothing Then
                    If Math.Abs(g.Y - prev.Y) > Math.Max(2, prev.Size / 2) Then
                        sb.Append(vbCrLf)
                    ElseIf g.Left - prev.Right > prev.Size * 0.2 Then
                        sb.Append(" ")
                    End If
                End If
                If starts IsNot Nothing Then starts.Add(sb.Length)
                sb.Append(g.Text)
                prev = g
            Next
            Return sb.ToString()
        End Function

        ' Bounds of a run of letters, one text run per line.
        Friend Function Runs(letters As List(Of Glyph), first As Integer, last As Integer) As PDFTextRunCollection
            Dim c As New PDFTextRunCollection
            Dim run As PDFTextRun = Nothing
            Dim prev As Glyph = Nothing
            For i As Integer = first To last
                Dim g = letters(i)
                If run Is Nothing OrElse Math.Abs(g.Y - prev.Y) > Math.Max(2, prev.Size / 2) Then
                    run = New PDFTextRun With {.Text = "", .Bounds = New PDFRectangle(g.Left, g.Bottom, g.Right, g.Top)}
                    c.Add(run)
                End If
                run.Text &= g.Text
                Dim b = run.Bounds
                run.Bounds = New PDFRectangle(Math.Min(b.LLX, g.Left), Math.Min(b.LLY, g.Bottom), Math.Max(b.URX, g.Right), Math.Max(b.URY, g.Top))
                prev = g
            Next
            Return c
        End Function

        Friend Function Search(page As PDFPage, text As String) As PDFSearchTextResultCollection
            Dim res As New PDFSearchTextResultCollection
            If String.IsNullOrEmpty(text) Then Return res
            Dim letters = page.Letters
            Dim starts As New List(Of Integer)
            Dim s As String = Join(letters, starts)
            Dim pos As Integer = s.IndexOf(text, StringComparison.CurrentCultureIgnoreCase)
            While pos >= 0
                Dim f As Integer = starts.FindIndex(Function(x) x >= pos)
                Dim l As Integer = starts.FindLastIndex(Function(x) x < pos + text.Length)
                If f >= 0 AndAlso l >= f Then res.Add(New PDFSearchTextResult With {.Text = s.Substring(pos, text.Length), .TextRuns = Runs(letters, f, l)})
                pos = s.IndexOf(text, pos + Math.Max(1, text.Length), StringComparison.CurrentCultureIgnoreCase)
            End While
            Return res
        End Function

    End Module

End Namespace
