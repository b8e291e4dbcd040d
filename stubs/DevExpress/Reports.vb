' Stand-in for DevExpress, written for this project: reports. A report's content is its
' parameters (name: value) and its DataSource rows (each public property as name=value);
' ExportToPdf writes that text as a small PDF 1.4 file in a standard font, and ReportPrintTool.Print hands
' the same text to a printer stand-in that writes it to standard output.
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports DevExpress.Utils
Imports DevExpress.XtraReports.Parameters

Namespace DevExpress.XtraPrinting

  Public Enum PdfJpegImageQuality : Lowest : Low : Medium : High : Highest : End Enum

  Public Class PdfDocumentOptions
    Public Property Application As String = ""
    Public Property Author As String = ""
    Public Property Keywords As String = ""
    Public Property Subject As String = ""
    Public Property Title As String = ""
  End Class

  ''' <summary>Kept for the caller; the stand-in writes uncompressed text and embeds no fonts or images.</summary>
  Public Class PdfExportOptions
    Public Property Compressed As Boolean
    Public Property ImageQuality As PdfJpegImageQuality = PdfJpegImageQuality.Highest
    Public Property NeverEmbeddedFonts As String = ""
    Public ReadOnly Property DocumentOptions As New PdfDocumentOptions()
  End Class

  Public Class ExportOptions
    Public ReadOnly Property Pdf As New PdfExportOptions()
  End Class

End Namespace

Namespace DevExpress.XtraReports.Parameters

  Public Class Parameter
    Public Property Name As String = ""
    Public Property Description As String = ""
    Public Property Type As Type = GetType(String)
    Public Property Value As Object
    Public Property Visible As Boolean = True
  End Class

End Namespace

Namespace DevExpress.XtraReports.UI

  Public Class XtraReport
    Inherits Component

    Public ReadOnly Property Parameters As New NotifyingCollection(Of Parameter)()
    Public ReadOnly Property ExportOptions As New XtraPrinting.ExportOptions()
    ''' <summary>
    ''' Here this is only read as a list of rows whose public properties are printed. The library
    ''' instead binds it to the report's bands and the expressions of their controls.
    ''' </summary>
    Public Property DataSource As Object

    Public Sub ExportToPdf(path As String)
      PdfWriter.Write(path, ContentLines(), ExportOptions.Pdf.DocumentOptions)
    End Sub

    ''' <summary>The report as lines of text: title, parameters, then one block per data row.</summary>
    Friend Function ContentLines() As List(Of String)
      Dim lines As New List(Of String)
      Dim title As String = ExportOptions.Pdf.DocumentOptions.Title
      lines.Add(If(String.IsNullOrEmpty(title), [GetType]().Name, title))
      lines.Add("")
      For Each p As Parameter In Parameters
        AddWrapped(lines, p.Name & ": ", ToText(p.Value))
      Next
      Dim src As Object = DataSource
      If TypeOf src Is IListSource Then src = DirectCast(src, IListSource).GetList()
      If TypeOf src Is IEnumerable AndAlso Not TypeOf src Is String Then
        Dim n As Integer = 0
        For Each row As Object In DirectCast(src, IEnumerable)
          n += 1
          lines.Add("")
          lines.Add("Row " & n.ToString(CultureInfo.InvariantCulture))
          If row Is Nothing Then Continue For
          For Each prop As PropertyDescriptor In TypeDescriptor.GetProperties(row)
            Dim v As Object
            Try
              v = prop.GetValue(row)
            Catch ex As Exception
              v = Nothing
            End Try
            AddWrapped(lines, "  " & prop.Name & "=", ToText(v))
          Next
        Next
      End If
      Return lines
    End Function

    Private Shared Function ToText(v As Object) As String
      If v Is Nothing OrElse TypeOf v Is DBNull Then Return ""
      Return Convert.ToString(v, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Adds "head" + value; extra value lines and long lines continue indented.</summary>
    Private Shared Sub AddWrapped(lines As List(Of String), head As String, value As String)
      Const Width As Integer = 95
      Dim first As Boolean = True
      For Each part As String In value.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(ChrW(10))
        Dim line As String = If(first, head, New String(" "c, 4)) & part
        first = False
        Do
          lines.Add(line.Substring(0, Math.Min(Width, line.Length)))
          line = If(line.Length > Width, "    " & line.Substring(Width), Nothing)
        Loop While line IsNot Nothing
      Next
    End Sub
  End Class

  Public Class ReportPrintTool
    Private ReadOnly _report As XtraReport

    Public Sub New(report As XtraReport)
      _report = report
    End Sub

    ''' <summary>Prints on the printer stand-in: the report's text to standard output.</summary>
    Public Sub Print()
      Dim lines As List(Of String) = _report.ContentLines()
      Console.Out.WriteLine("----- printing " & lines(0) & " -----")
      For Each l As String In lines
        Console.Out.WriteLine(l)
      Next
      Console.Out.WriteLine("----- end of print -----")
      Console.Out.Flush()
    End Sub
  End Class

  ''' <summary>Writes lines of text as PDF 1.4 pages in a 10 pt standard font, with a correct xref table.</summary>
  Friend Module PdfWriter
    Private Const LinesPerPage As Integer = 52

    Friend Sub Write(path As String, lines As List(Of String), info As XtraPrinting.PdfDocumentOptions)
      Dim pages As New List(Of List(Of String))
      For i As Integer = 0 To Math.Max(0, lines.Count - 1) Step LinesPerPage
        pages.Add(lines.Skip(i).Take(LinesPerPage).ToList())
      Next
      Dim objects As New List(Of String) From {
        "<< /Type /Catalog /Pages 2 0 R >>",
        "<< /Type /Pages /Kids [" & String.Join(" ", pages.Select(Function(p, i) (5 + 2 * i).ToString() & " 0 R")) &
          "] /Count " & pages.Count & " >>",
        "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>",
        "<< " & String.Join(" ", {"Title", info.Title, "Author", info.Author, "Subject", info.Subject,
                     "Keywords", info.Keywords, "Creator", info.Application}.
                     Select(Function(s, i) If(i Mod 2 = 0, "/" & s, "(" & Escape(s) & ")"))) & " >>"}
      For i As Integer = 0 To pages.Count - 1
        Dim sb As New StringBuilder("BT /F1 10 Tf 13 TL 50 750 Td" & vbLf)
        For Each l As String In pages(i)
          sb.Append("(").Append(Escape(l)).Append(") Tj T*").Append(vbLf)
        Next
        sb.Append("ET")
        objects.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 792] /Resources << /Font << /F1 3 0 R >> >> /Contents " &
              (6 + 2 * i).ToString() & " 0 R >>")
        objects.Add("<< /Length " & sb.Length & " >>" & vbLf & "stream" & vbLf & sb.ToString() & vbLf & "endstream")
      Next
      Using ms As New MemoryStream()
        Dim put = Sub(s As String)
               Dim b As Byte() = s.Select(Function(c) CByte(If(AscW(c) < 256, AscW(c), 63))).ToArray()
               ms.Write(b, 0, b.Length)
             End Sub
        put("%PDF-1.4" & vbLf & "%" & ChrW(226) & ChrW(227) & ChrW(207) & ChrW(211) & vbLf)
        Dim offsets As New List(Of Long)
        For i As Integer = 0 To objects.Count - 1
          offsets.Add(ms.Position)
          put((i + 1).ToString() & " 0 obj" & vbLf & objects(i) & vbLf & "endobj" & vbLf)
        Next
        Dim xref As Long = ms.Position
        put("xref" & vbLf & "0 " & (objects.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
        For Each o As Long In offsets
          put(o.ToString("D10", CultureInfo.InvariantCulture) & " 00000 n " & vbLf)
        Next
        put("trailer" & vbLf & "<< /Size " & (objects.Count + 1) & " /Root 1 0 R /Info 4 0 R >>" & vbLf &
          "startxref" & vbLf & xref.ToString(CultureInfo.InvariantCulture) & vbLf & "%%EOF" & vbLf)
        File.WriteAllBytes(path, ms.ToArray())
      End Using
    End Sub

    ''' <summary>A PDF literal string body in one-byte characters: \ ( ) escaped, others outside Latin-1 as ?.</summary>
    Private Function Escape(s As String) As String
      Dim sb As New StringBuilder()
      For Each c As Char In If(s, "")
        If c = "\"c OrElse c = "("c OrElse c = ")"c Then
          sb.Append("\"c).Append(c)
        ElseIf AscW(c) < 32 Then
          sb.Append(" "c)
        Else
          sb.Append(If(AscW(c) < 256, c, "?"c))
        End If
      Next
      Return sb.ToString()
    End Function
  End Module

End Namespace
