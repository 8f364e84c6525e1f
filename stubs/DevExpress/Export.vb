' Part of the DevExpress stand-in (see Utils.vb): the files GridControl.ExportTo* write, each in the
' plainest valid form of its format: tab-separated text, an HTML table, SpreadsheetML 2003 (.xls),
' a minimal OpenXML workbook (.xlsx, inline strings), an RTF table, and a PDF of Courier text pages.

Imports System.Globalization
Imports System.IO.Compression

Namespace DevExpress.Stub.Internal

    ''' <summary>Writes a table (first row: the headers) to a file in an export format.</summary>
    Friend Module GridExport
        Friend Sub Write(path As String, format As String, cells As List(Of String()))
            Select Case format
                Case "text"
                    IO.File.WriteAllLines(path, cells.Select(Function(r) String.Join(vbTab, r)))
                Case "html"
                    Dim sb As New Text.StringBuilder("<html><head><meta charset=""utf-8""></head><body><table border=""1"">" & vbCrLf)
                    For i As Integer = 0 To cells.Count - 1
                        Dim tag = If(i = 0, "th", "td")
                        sb.Append("<tr>").Append(String.Concat(cells(i).Select(Function(s) "<" & tag & ">" & Net.WebUtility.HtmlEncode(s) & "</" & tag & ">"))).Append("</tr>" & vbCrLf)
                    Next
                    IO.File.WriteAllText(path, sb.Append("</table></body></html>").ToString())
                Case "xls" : WriteXls(path, cells)
                Case "xlsx" : WriteXlsx(path, cells)
                Case "rtf" : WriteRtf(path, cells)
                Case "pdf" : WritePdf(path, cells)
            End Select
        End Sub

        ''' <summary>Text for XML: escaped, without the control characters XML forbids.</summary>
        Private Function Xml(s As String) As String
            Return Security.SecurityElement.Escape(Text.RegularExpressions.Regex.Replace(s, "[\x00-\x08\x0B\x0C\x0E-\x1F]", ""))
        End Function

        ''' <summary>True for text that is a plain decimal number (no leading zeros, no exponent), written as a number.</summary>
        Private Function IsNumber(s As String) As Boolean
            ' The cell type is decided from the text alone: "42" and "-3.5" are written as
            ' numbers, while "007", "1e5", "+4" and any integer of 16 or more digits stay text.
            ' DevExpress instead takes the type of an exported cell from the column's value.
            Return Text.RegularExpressions.Regex.IsMatch(s, "^-?(0|[1-9][0-9]{0,14})(\.[0-9]+)?$")
        End Function

        ''' <summary>
        ''' Writes SpreadsheetML 2003 XML under the .xls name, whereas DevExpress ExportToXls writes
        ''' the binary Excel 97-2003 workbook format, so a reader that checks the content against
        ''' the extension may warn before opening this file.
        ''' </summary>
        Private Sub WriteXls(path As String, cells As List(Of String()))
            Dim sb As New Text.StringBuilder("<?xml version=""1.0"" encoding=""utf-8""?>" & vbCrLf & "<?mso-application progid=""Excel.Sheet""?>" & vbCrLf &
                "<Workbook xmlns=""urn:schemas-microsoft-com:office:spreadsheet"" xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet"">" &
                "<Worksheet ss:Name=""Sheet1""><Table>" & vbCrLf)
            For Each r In cells
                sb.Append("<Row>")
                For Each s In r
                    sb.Append("<Cell><Data ss:Type=""").Append(If(IsNumber(s), "Number", "String")).Append(""">").Append(Xml(s)).Append("</Data></Cell>")
                Next
                sb.Append("</Row>" & vbCrLf)
            Next
            IO.File.WriteAllText(path, sb.Append("</Table></Worksheet></Workbook>").ToString())
        End Sub

        Private Function ColumnName(i As Integer) As String
            Return If(i >= 26, ColumnName(i \ 26 - 1), "") & ChrW(AscW("A"c) + i Mod 26)
        End Function

        Private Sub WriteXlsx(path As String, cells As List(Of String()))
            Const Main = "http://schemas.openxmlformats.org/spreadsheetml/2006/main"
            Const Rels = "http://schemas.openxmlformats.org/package/2006/relationships"
            Const Office = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"
            Dim sheet As New Text.StringBuilder("<worksheet xmlns=""" & Main & """><sheetData>")
            For i As Integer = 0 To cells.Count - 1
                sheet.Append("<row r=""").Append(i + 1).Append(""">")
                For j As Integer = 0 To cells(i).Length - 1
                    Dim s = cells(i)(j), ref = ColumnName(j) & (i + 1)
                    If IsNumber(s) Then
                        sheet.Append("<c r=""").Append(ref).Append("""><v>").Append(s).Append("</v></c>")
                    Else
                        sheet.Append("<c r=""").Append(ref).Append(""" t=""inlineStr""><is><t xml:space=""preserve"">").Append(Xml(s)).Append("</t></is></c>")
                    End If
                Next
                sheet.Append("</row>")
            Next
            Dim parts As New Dictionary(Of String, String) From {
                {"[Content_Types].xml", "<Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types"">" &
                    "<Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/>" &
                    "<Default Extension=""xml"" ContentType=""application/xml""/>" &
                    "<Override PartName=""/xl/workbook.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml""/>" &
                    "<Override PartName=""/xl/worksheets/sheet1.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml""/></Types>"},
                {"_rels/.rels", "<Relationships xmlns=""" & Rels & """><Relationship Id=""rId1"" Type=""" & Office & "/officeDocument"" Target=""xl/workbook.xml""/></Relationships>"},
                {"xl/workbook.xml", "<workbook xmlns=""" & Main & """ xmlns:r=""" & Office & """><sheets><sheet name=""Sheet1"" sheetId=""1"" r:id=""rId1""/></sheets></workbook>"},
                {"xl/_rels/workbook.xml.rels", "<Relationships xmlns=""" & Rels & """><Relationship Id=""rId1"" Type=""" & Office & "/worksheet"" Target=""worksheets/sheet1.xml""/></Relationships>"},
                {"xl/worksheets/sheet1.xml", sheet.Append("</sheetData></worksheet>").ToString()}}
            Using fs = IO.File.Create(path), zip As New ZipArchive(fs, ZipArchiveMode.Create)
                For Each p In parts
                    Using w As New IO.StreamWriter(zip.CreateEntry(p.Key).Open(), New Text.UTF8Encoding(False))
                        w.Write("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>" & vbCrLf & p.Value)
                    End Using
                Next
            End Using
        End Sub

        ''' <summary>Width of each column in characters: its longest text, at most limit.</summary>
        Private Function Widths(cells As List(Of String()), limit As Integer) As Integer()
            Return Enumerable.Range(0, cells(0).Length).Select(Function(j) Math.Max(1, Math.Min(limit, cells.Max(Function(r) r(j).Length)))).ToArray()
        End Function

        Private Sub WriteRtf(path As String, cells As List(Of String()))
            Dim w = Widths(cells, 40)
            Dim sb As New Text.StringBuilder("{\rtf1\ansi\deff0{\fonttbl{\f0 Arial;}}\fs18" & vbCrLf)
            For i As Integer = 0 To cells.Count - 1
                sb.Append("\trowd\trgaph60")
                Dim x = 0
                For j As Integer = 0 To w.Length - 1
                    x += 150 * w(j) + 200
                    sb.Append("\clbrdrt\brdrs\clbrdrl\brdrs\clbrdrb\brdrs\clbrdrr\brdrs\cellx").Append(x)
                Next
                sb.Append(vbCrLf)
                For Each s In cells(i)
                    sb.Append("\pard\intbl").Append(If(i = 0, "\b ", " ")).Append(RtfText(s)).Append(If(i = 0, "\b0", "")).Append("\cell")
                Next
                sb.Append("\row" & vbCrLf)
            Next
            IO.File.WriteAllText(path, sb.Append("}").ToString(), Text.Encoding.ASCII)
        End Sub

        Private Function RtfText(s As String) As String
            Dim sb As New Text.StringBuilder
            For Each ch In s
                Select Case ch
                    Case "\"c, "{"c, "}"c : sb.Append("\"c).Append(ch)
                    Case vbCr(0) : 
                    Case vbLf(0) : sb.Append("\line ")
                    Case Else
                        If AscW(ch) < 128 Then sb.Append(ch) Else sb.Append("\u").Append(CShort(AscW(ch) - If(AscW(ch) > 32767, 65536, 0))).Append("?")
                End Select
            Next
            Return sb.ToString()
        End Function

        ''' <summary>A4 landscape pages of Courier text, the column heads repeated at the top of each page.</summary>
        Private Sub WritePdf(path As String, cells As List(Of String()))
            Const PageW = 842, PageH = 595, Margin = 36
            Dim w = Widths(cells, 30)
            Dim chars = Math.Max(1, w.Sum() + 2 * (w.Length - 1))
            Dim size = Math.Max(4.0, Math.Min(10.0, (PageW - 2 * Margin) / (0.6 * chars)))
            Dim lead = size * 1.2
            Dim perPage = Math.Max(1, CInt(Math.Floor((PageH - 2 * Margin) / lead)) - 2)
            Dim line = Function(r As String()) String.Join("  ", Enumerable.Range(0, w.Length).Select(Function(j) Left(r(j).Replace(vbCr, " ").Replace(vbLf, " "), w(j)).PadRight(w(j)))).TrimEnd()
            Dim head = line(cells(0))
            Dim pages As New List(Of String)
            For first As Integer = 1 To Math.Max(1, cells.Count - 1) Step perPage
                Dim sb As New Text.StringBuilder
                sb.AppendFormat(CultureInfo.InvariantCulture, "BT /F1 {0:0.##} Tf {1:0.##} TL {2} {3:0.##} Td ({4}) Tj T* ({5}) '", size, lead, Margin, PageH - Margin - size, PdfText(head), PdfText(New String("-"c, head.Length)))
                For i As Integer = first To Math.Min(first + perPage - 1, cells.Count - 1)
                    sb.Append(" (").Append(PdfText(line(cells(i)))).Append(") '")
                Next
                pages.Add(sb.Append(" ET").ToString())
            Next
            Dim objs As New List(Of String) From {"<< /Type /Catalog /Pages 2 0 R >>", "", "<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>"}
            Dim kids As New List(Of String)
            For Each p In pages
                objs.Add("<< /Length " & p.Length & " >>" & vbLf & "stream" & vbLf & p & vbLf & "endstream")
                objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 " & PageW & " " & PageH & "] /Resources << /Font << /F1 3 0 R >> >> /Contents " & objs.Count & " 0 R >>")
                kids.Add(objs.Count & " 0 R")
            Next
            objs(1) = "<< /Type /Pages /Kids [" & String.Join(" ", kids) & "] /Count " & kids.Count & " >>"
            Dim latin1 = Text.Encoding.GetEncoding(28591)
            Using ms As New IO.MemoryStream
                Dim put = Sub(s As String)
                              Dim b = latin1.GetBytes(s)
                              ms.Write(b, 0, b.Length)
                          End Sub
                put("%PDF-1.4" & vbLf)
                Dim offsets As New List(Of Long)
                For i As Integer = 0 To objs.Count - 1
                    offsets.Add(ms.Position)
                    put((i + 1) & " 0 obj" & vbLf & objs(i) & vbLf & "endobj" & vbLf)
                Next
                Dim xref = ms.Position
                put("xref" & vbLf & "0 " & (objs.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
                For Each o In offsets
                    put(o.ToString("0000000000") & " 00000 n " & vbLf)
                Next
                put("trailer" & vbLf & "<< /Size " & (objs.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
                IO.File.WriteAllBytes(path, ms.ToArray())
            End Using
        End Sub

        ''' <summary>Text for a PDF string in WinAnsi: ( ) \ escaped, characters outside Latin-1 as "?".</summary>
        Private Function PdfText(s As String) As String
            Dim sb As New Text.StringBuilder
            For Each ch In s
                If ch = "("c OrElse ch = ")"c OrElse ch = "\"c Then sb.Append("\"c)
                sb.Append(If(AscW(ch) > 255 OrElse AscW(ch) < 32, "?"c, ch))
            Next
            Return sb.ToString()
        End Function
    End Module

End Namespace
