' Stand-in for the FastReport exports: HTML, PDF, Excel 2007 (XLSX) and Word 2007 (DOCX) files
' written from the prepared pages of a report.
Imports System.IO
Imports System.Text
Imports FastReport.Preview

Namespace FastReport.Export.Html
    ''' <summary>A web page with one table per prepared page.</summary>
    Public Class HTMLExport
        Inherits FastReport.Export.ExportBase

        Friend Overrides Sub Write(ByVal pages As List(Of PreparedPage), ByVal fileName As String, ByVal title As String)
            Dim sb As New StringBuilder
            sb.AppendLine("<!DOCTYPE html>")
            sb.AppendLine("<html><head><meta charset=""utf-8""><title>" & Enc(title) & "</title></head><body>")
            For Each p As PreparedPage In pages
                sb.AppendLine("<table border=""1"" cellspacing=""0"" style=""border-collapse:collapse;page-break-after:always"">")
                For Each l As PreparedLine In p.Lines
                    sb.Append("<tr>")
                    For Each c As String In l.Cells
                        sb.Append(If(l.Bold, "<th>", "<td>") & Enc(c) & If(l.Bold, "</th>", "</td>"))
                    Next
                    sb.AppendLine("</tr>")
                Next
                sb.AppendLine("</table>")
            Next
            sb.AppendLine("</body></html>")
            File.WriteAllText(fileName, sb.ToString(), New UTF8Encoding(False))
        End Sub

        Private Shared Function Enc(ByVal s As String) As String
            Return System.Net.WebUtility.HtmlEncode(s)
        End Function
    End Class
End Namespace

Namespace FastReport.Export.Pdf
    ''' <summary>A PDF file, one PDF page per prepared page, text in Helvetica. Polish letters are
    ''' given their glyph names through the font's encoding.</summary>
    Public Class PDFExport
        Inherits FastReport.Export.ExportBase

        ' Polish letters are coded at their Windows-1250 positions, renamed by /Differences.
        Private Shared ReadOnly Polish As String = "ĄąĆćĘęŁłŃńŚśŹźŻż"
        Private Shared ReadOnly PolishCodes() As Integer = {&HA5, &HB9, &HC6, &HE6, &HCA, &HEA, &HA3, &HB3, &HD1, &HF1, &H8C, &H9C, &H8F, &H9F, &HAF, &HBF}
        Private Shared ReadOnly PolishNames() As String = {"Aogonek", "aogonek", "Cacute", "cacute", "Eogonek", "eogonek", "Lslash", "lslash", "Nacute", "nacute", "Sacute", "sacute", "Zacute", "zacute", "Zdotaccent", "zdotaccent"}

        ''' <summary>
        ''' Text is set in the standard Helvetica faces, which are not embedded in the file.
        ''' FastReport's PDF export embeds the report's own fonts by default, so its output keeps
        ''' the report's typefaces.
        ''' </summary>
        Friend Overrides Sub Write(ByVal pages As List(Of PreparedPage), ByVal fileName As String, ByVal title As String)
            Const pt As Single = 72.0F / 25.4F
            Dim objects As New List(Of Byte())
            ' Objects 1 catalog, 2 page tree, 3 regular font, 4 bold font, then page and content
            ' pairs.
            Dim diffs As New StringBuilder
            For i As Integer = 0 To PolishCodes.Length - 1
                diffs.Append(" " & PolishCodes(i) & " /" & PolishNames(i))
            Next
            Dim kids As New StringBuilder
            For i As Integer = 0 To pages.Count - 1
                kids.Append((5 + 2 * i) & " 0 R ")
            Next
            objects.Add(Latin("<< /Type /Catalog /Pages 2 0 R >>"))
            objects.Add(Latin("<< /Type /Pages /Kids [" & kids.ToString() & "] /Count " & pages.Count & " >>"))
            For Each face As String In {"Helvetica", "Helvetica-Bold"}
                objects.Add(Latin("<< /Type /Font /Subtype /Type1 /BaseFont /" & face & " /Encoding << /Type /Encoding /BaseEncoding /WinAnsiEncoding /Differences [" & diffs.ToString() & " ] >> >>"))
            Next
            For i As Integer = 0 To pages.Count - 1
                Dim p As PreparedPage = pages(i)
                objects.Add(Latin(String.Format(Globalization.CultureInfo.InvariantCulture,
                    "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 {0:0.##} {1:0.##}] /Resources << /Font << /F1 3 0 R /F2 4 0 R >> >> /Contents {2} 0 R >>",
                    p.Width * pt, p.Height * pt, 6 + 2 * i)))
                Dim content As New MemoryStream
                Dim y As Single = p.TopMargin
                For Each l As PreparedLine In p.Lines
                    Dim edges() As Single = l.Edges
                    For c As Integer = 0 To l.Cells.Length - 1
                        If l.Cells(c) = "" Then Continue For
                        Dim x As Single = edges(c) * pt
                        Dim top As Single = (p.Height - y) * pt
                        Dim ops As String = String.Format(Globalization.CultureInfo.InvariantCulture,
                            "BT /{1} {2:0.##} Tf {0:0.##} {3:0.##} Td (",
                            x, If(l.Bold, "F2", "F1"), PreparedPage.FontSize * pt, top - PreparedPage.FontSize * pt)
                        Dim bytes() As Byte = Latin(ops)
                        content.Write(bytes, 0, bytes.Length)
                        bytes = TextBytes(l.Cells(c))
                        content.Write(bytes, 0, bytes.Length)
                        bytes = Latin(") Tj ET" & vbLf)
                        content.Write(bytes, 0, bytes.Length)
                    Next
                    y += PreparedPage.LineHeight
                Next
                Dim head() As Byte = Latin("<< /Length " & content.Length & " >>" & vbLf & "stream" & vbLf)
                Dim tail() As Byte = Latin(vbLf & "endstream")
                Dim all As New MemoryStream
                all.Write(head, 0, head.Length)
                content.WriteTo(all)
                all.Write(tail, 0, tail.Length)
                objects.Add(all.ToArray())
            Next

            Using fs As New FileStream(fileName, FileMode.Create, FileAccess.Write)
                Dim offsets As New List(Of Long)
                Dim w As Action(Of Byte()) = Sub(b) fs.Write(b, 0, b.Length)
                w(Latin("%PDF-1.4" & vbLf))
                For i As Integer = 0 To objects.Count - 1
                    offsets.Add(fs.Position)
                    w(Latin((i + 1) & " 0 obj" & vbLf))
                    w(objects(i))
                    w(Latin(vbLf & "endobj" & vbLf))
                Next
                Dim xref As Long = fs.Position
                Dim sb As New StringBuilder
                sb.Append("xref" & vbLf & "0 " & (objects.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
                For Each o As Long In offsets
                    sb.Append(o.ToString("0000000000") & " 00000 n " & vbLf)
                Next
                sb.Append("trailer" & vbLf & "<< /Size " & (objects.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
                w(Latin(sb.ToString()))
            End Using
        End Sub

        Private Shared Function Latin(ByVal s As String) As Byte()
            Dim b(s.Length - 1) As Byte
            For i As Integer = 0 To s.Length - 1
                b(i) = CByte(AscW(s(i)) And &HFF)
            Next
            Return b
        End Function

        ''' <summary>A string's bytes for a PDF literal string: ASCII and Latin-1 as they are,
        ''' Polish letters at their coded positions, anything else as '?'; ( ) \ escaped.</summary>
        Private Shared Function TextBytes(ByVal s As String) As Byte()
            Dim b As New List(Of Byte)
            For Each ch As Char In s
                Dim code As Integer = AscW(ch)
                Dim k As Integer = Polish.IndexOf(ch)
                If k >= 0 Then
                    code = PolishCodes(k)
                ElseIf code = 9 Then
                    code = 32
                ElseIf code < 32 OrElse (code > 126 AndAlso code < 160) OrElse code > 255 OrElse Array.IndexOf(PolishCodes, code) >= 0 Then
                    code = AscW("?"c)
                End If
                If code = AscW("("c) OrElse code = AscW(")"c) OrElse code = AscW("\"c) Then b.Add(CByte(AscW("\"c)))
                b.Add(CByte(code))
            Next
            Return b.ToArray()
        End Function
    End Class
End Namespace

Namespace FastReport.Export.OoXML
    ''' <summary>An Excel 2007 workbook: one sheet, a row for every line of every page.</summary>
    Public Class Excel2007Export
        Inherits FastReport.Export.ExportBase

        Friend Overrides Sub Write(ByVal pages As List(Of PreparedPage), ByVal fileName As String, ByVal title As String)
            Dim rows As New StringBuilder
            Dim r As Integer = 0
            ' Each column as wide as its widest cell of a table line (in characters of 10 point
            ' Arial, about 1.5 mm of the prepared 3 mm text); a line of one cell runs on over the
            ' empty cells beside it.
            Dim widths As New List(Of Single)
            For Each p As PreparedPage In pages
                For Each l As PreparedLine In p.Lines
                    r += 1
                    rows.Append("<row r=""" & r & """>")
                    For c As Integer = 0 To l.Cells.Length - 1
                        rows.Append("<c r=""" & ColumnName(c) & r & """ t=""inlineStr""" & If(l.Bold, " s=""1""", "") & "><is><t xml:space=""preserve"">" & Xml(l.Cells(c)) & "</t></is></c>")
                        If c = widths.Count Then widths.Add(0)
                        If l.Cells.Length > 1 Then widths(c) = Math.Max(widths(c), l.Edges(c + 1) - l.Edges(c))
                    Next
                    rows.Append("</row>")
                Next
            Next
            Dim cols As New StringBuilder
            For c As Integer = 0 To widths.Count - 1
                If widths(c) > 0 Then cols.Append("<col min=""" & (c + 1) & """ max=""" & (c + 1) & """ width=""" & CInt(Math.Ceiling(widths(c) / 1.5)) & """ customWidth=""1""/>")
            Next
            Dim zip As New ZipWriter
            zip.Add("[Content_Types].xml", "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/><Override PartName=""/xl/workbook.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml""/><Override PartName=""/xl/worksheets/sheet1.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml""/><Override PartName=""/xl/styles.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.styles+xml""/></Types>")
            zip.Add("_rels/.rels", "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"" Target=""xl/workbook.xml""/></Relationships>")
            zip.Add("xl/workbook.xml", "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><workbook xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main"" xmlns:r=""http://schemas.openxmlformats.org/officeDocument/2006/relationships""><sheets><sheet name=""Page1"" sheetId=""1"" r:id=""rId1""/></sheets></workbook>")
            zip.Add("xl/_rels/workbook.xml.rels", "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/worksheet"" Target=""worksheets/sheet1.xml""/><Relationship Id=""rId2"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/styles"" Target=""styles.xml""/></Relationships>")
            zip.Add("xl/styles.xml", "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><styleSheet xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main""><fonts count=""2""><font><sz val=""10""/><name val=""Arial""/></font><font><b/><sz val=""10""/><name val=""Arial""/></font></fonts><fills count=""2""><fill><patternFill patternType=""none""/></fill><fill><patternFill patternType=""gray125""/></fill></fills><borders count=""1""><border><left/><right/><top/><bottom/><diagonal/></border></borders><cellStyleXfs count=""1""><xf numFmtId=""0"" fontId=""0"" fillId=""0"" borderId=""0""/></cellStyleXfs><cellXfs count=""2""><xf numFmtId=""0"" fontId=""0"" fillId=""0"" borderId=""0"" xfId=""0""/><xf numFmtId=""0"" fontId=""1"" fillId=""0"" borderId=""0"" xfId=""0"" applyFont=""1""/></cellXfs><cellStyles count=""1""><cellStyle name=""Normal"" xfId=""0"" builtinId=""0""/></cellStyles></styleSheet>")
            zip.Add("xl/worksheets/sheet1.xml", "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><worksheet xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main"">" & If(cols.Length > 0, "<cols>" & cols.ToString() & "</cols>", "") & "<sheetData>" & rows.ToString() & "</sheetData></worksheet>")
            zip.Save(fileName)
        End Sub

        ''' <summary>A, B, ... Z, AA, AB, ... for a column index from 0.</summary>
        Private Shared Function ColumnName(ByVal index As Integer) As String
            Dim s As String = ""
            index += 1
            While index > 0
                s = ChrW(AscW("A"c) + (index - 1) Mod 26) & s
                index = (index - 1) \ 26
            End While
            Return s
        End Function
    End Class

    ''' <summary>A Word 2007 document: one table per prepared page, each page in a section of its
    ''' own paper size and margins.</summary>
    Public Class Word2007Export
        Inherits FastReport.Export.ExportBase

        Friend Overrides Sub Write(ByVal pages As List(Of PreparedPage), ByVal fileName As String, ByVal title As String)
            Const twip As Single = 1440.0F / 25.4F
            Dim body As New StringBuilder
            For i As Integer = 0 To pages.Count - 1
                Dim p As PreparedPage = pages(i)
                ' A line of one cell becomes a paragraph; a run of lines with the same cell edges
                ' becomes a table with those columns.
                Dim k As Integer = 0
                While k < p.Lines.Count
                    Dim l As PreparedLine = p.Lines(k)
                    If l.Cells.Length <= 1 Then
                        body.Append("<w:p>" & Run(If(l.Cells.Length = 1, l.Cells(0), ""), l.Bold) & "</w:p>")
                        k += 1
                        Continue While
                    End If
                    body.Append("<w:tbl><w:tblPr><w:tblW w:w=""0"" w:type=""auto""/><w:tblBorders><w:top w:val=""single"" w:sz=""4""/><w:left w:val=""single"" w:sz=""4""/><w:bottom w:val=""single"" w:sz=""4""/><w:right w:val=""single"" w:sz=""4""/><w:insideH w:val=""single"" w:sz=""4""/><w:insideV w:val=""single"" w:sz=""4""/></w:tblBorders><w:tblCellMar><w:left w:w=""57"" w:type=""dxa""/><w:right w:w=""57"" w:type=""dxa""/></w:tblCellMar></w:tblPr><w:tblGrid>")
                    For c As Integer = 0 To l.Cells.Length - 1
                        body.Append("<w:gridCol w:w=""" & CInt((l.Edges(c + 1) - l.Edges(c)) * twip) & """/>")
                    Next
                    body.Append("</w:tblGrid>")
                    While k < p.Lines.Count AndAlso p.Lines(k).Edges.SequenceEqual(l.Edges)
                        body.Append("<w:tr>")
                        For c As Integer = 0 To l.Cells.Length - 1
                            body.Append("<w:tc><w:tcPr><w:tcW w:w=""" & CInt((l.Edges(c + 1) - l.Edges(c)) * twip) & """ w:type=""dxa""/></w:tcPr><w:p>" & Run(p.Lines(k).Cells(c), p.Lines(k).Bold) & "</w:p></w:tc>")
                        Next
                        body.Append("</w:tr>")
                        k += 1
                    End While
                    body.Append("</w:tbl>")
                End While
                Dim sect As String = "<w:sectPr><w:pgSz w:w=""" & CInt(p.Width * twip) & """ w:h=""" & CInt(p.Height * twip) & """" & If(p.Width > p.Height, " w:orient=""landscape""", "") & "/><w:pgMar w:top=""" & CInt(p.TopMargin * twip) & """ w:right=""" & CInt(p.RightMargin * twip) & """ w:bottom=""" & CInt(p.BottomMargin * twip) & """ w:left=""" & CInt(p.LeftMargin * twip) & """ w:header=""0"" w:footer=""0"" w:gutter=""0""/></w:sectPr>"
                ' Every page but the last ends its section in a paragraph; the last section's
                ' properties close the body.
                If i < pages.Count - 1 Then body.Append("<w:p><w:pPr>" & sect & "</w:pPr></w:p>") Else body.Append("<w:p/>" & sect)
            Next
            Dim zip As New ZipWriter
            zip.Add("[Content_Types].xml", "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/><Override PartName=""/word/document.xml"" ContentType=""application/vnd.openxmlformats-officedocument.wordprocessingml.document.main+xml""/></Types>")
            zip.Add("_rels/.rels", "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"" Target=""word/document.xml""/></Relationships>")
            zip.Add("word/document.xml", "<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><w:document xmlns:w=""http://schemas.openxmlformats.org/wordprocessingml/2006/main""><w:body>" & body.ToString() & "</w:body></w:document>")
            zip.Save(fileName)
        End Sub

        ''' <summary>A run in the font the pages were laid out in (Arial, 3 mm: 8.5 points), which
        ''' fits its column.</summary>
        Private Shared Function Run(ByVal text As String, ByVal bold As Boolean) As String
            ' Every cell gets Arial at 8.5 points here, with only bold carried over from the line.
            ' FastReport's Word export takes each text object's own font.
            Return "<w:r><w:rPr><w:rFonts w:ascii=""Arial"" w:hAnsi=""Arial"" w:cs=""Arial""/>" & If(bold, "<w:b/>", "") & "<w:sz w:val=""17""/></w:rPr><w:t xml:space=""preserve"">" & Xml(text) & "</w:t></w:r>"
        End Function
    End Class

    Module XmlText
        Friend Function Xml(ByVal s As String) As String
            Dim sb As New StringBuilder
            For Each ch As Char In s
                Select Case ch
                    Case "&"c : sb.Append("&amp;")
                    Case "<"c : sb.Append("&lt;")
                    Case ">"c : sb.Append("&gt;")
                    Case """"c : sb.Append("&quot;")
                    Case Else
                        ' XML 1.0 allows no control characters but tab, line feed and return.
                        If AscW(ch) >= 32 OrElse ch = vbTab OrElse ch = vbLf OrElse ch = vbCr Then sb.Append(ch)
                End Select
            Next
            Return sb.ToString()
        End Function
    End Module

    ''' <summary>A ZIP file of stored (uncompressed) entries, as the OOXML formats take.</summary>
    Friend Class ZipWriter
        Private ReadOnly _names As New List(Of String)
        Private ReadOnly _data As New List(Of Byte())

        Public Sub Add(ByVal name As String, ByVal text As String)
            _names.Add(name)
            _data.Add(New UTF8Encoding(False).GetBytes(text))
        End Sub

        Public Sub Save(ByVal fileName As String)
            Using fs As New FileStream(fileName, FileMode.Create, FileAccess.Write), w As New BinaryWriter(fs)
                Dim offsets As New List(Of UInteger)
                Dim crcs As New List(Of UInteger)
                For i As Integer = 0 To _names.Count - 1
                    Dim name() As Byte = Encoding.ASCII.GetBytes(_names(i))
                    Dim crc As UInteger = Crc32(_data(i))
                    offsets.Add(CUInt(fs.Position))
                    crcs.Add(crc)
                    w.Write(&H4034B50UI) : w.Write(CUShort(20)) : w.Write(CUShort(0)) : w.Write(CUShort(0))
                    w.Write(CUShort(0)) : w.Write(CUShort(&H21))
                    w.Write(crc) : w.Write(CUInt(_data(i).Length)) : w.Write(CUInt(_data(i).Length))
                    w.Write(CUShort(name.Length)) : w.Write(CUShort(0))
                    w.Write(name) : w.Write(_data(i))
                Next
                Dim dirStart As UInteger = CUInt(fs.Position)
                For i As Integer = 0 To _names.Count - 1
                    Dim name() As Byte = Encoding.ASCII.GetBytes(_names(i))
                    w.Write(&H2014B50UI) : w.Write(CUShort(20)) : w.Write(CUShort(20)) : w.Write(CUShort(0)) : w.Write(CUShort(0))
                    w.Write(CUShort(0)) : w.Write(CUShort(&H21))
                    w.Write(crcs(i)) : w.Write(CUInt(_data(i).Length)) : w.Write(CUInt(_data(i).Length))
                    w.Write(CUShort(name.Length)) : w.Write(CUShort(0)) : w.Write(CUShort(0))
                    w.Write(CUShort(0)) : w.Write(CUShort(0)) : w.Write(0UI) : w.Write(offsets(i))
                    w.Write(name)
                Next
                Dim dirSize As UInteger = CUInt(fs.Position) - dirStart
                w.Write(&H6054B50UI) : w.Write(CUShort(0)) : w.Write(CUShort(0))
                w.Write(CUShort(_names.Count)) : w.Write(CUShort(_names.Count))
                w.Write(dirSize) : w.Write(dirStart) : w.Write(CUShort(0))
            End Using
        End Sub

        Private Shared Function Crc32(ByVal data() As Byte) As UInteger
            Dim crc As UInteger = &HFFFFFFFFUI
            For Each b As Byte In data
                crc = crc Xor b
                For k As Integer = 0 To 7
                    crc = If((crc And 1UI) <> 0, (crc >> 1) Xor &HEDB88320UI, crc >> 1)
                Next
            Next
            Return Not crc
        End Function
    End Class
End Namespace
