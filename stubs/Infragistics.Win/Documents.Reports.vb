' Stand-in for Infragistics.Documents.Reports.Report of the commercial document library, which can't
' be had: a report is a list of page pictures, published as a PDF file (each page one JPEG image,
' scaled to the page) or as the images' own files; members the analysis designer of 046 calls.

Imports System.Drawing.Imaging
Imports System.IO
Imports System.Text

Namespace Infragistics.Documents.Reports.Report

    Public Enum FileFormat
        PDF = 0
        XPS
    End Enum

    Public Class ReportPage
        Public Sub New(picture As Image, widthPoints As Single, heightPoints As Single)
            Me.Picture = picture
            Me.Width = widthPoints
            Me.Height = heightPoints
        End Sub
        Public ReadOnly Property Picture As Image
        ''' <summary>The page size in points (1/72 inch).</summary>
        Public ReadOnly Property Width As Single
        Public ReadOnly Property Height As Single
    End Class

    Public Class Report
        Public ReadOnly Property Pages As New List(Of ReportPage)

        ''' <summary>Adds a page showing the picture, the size of the picture at its resolution.</summary>
        Public Function AddPage(picture As Image) As ReportPage
            Dim dpiX = If(picture.HorizontalResolution > 0, picture.HorizontalResolution, 96.0F)
            Dim dpiY = If(picture.VerticalResolution > 0, picture.VerticalResolution, 96.0F)
            Dim page As New ReportPage(picture, picture.Width * 72.0F / dpiX, picture.Height * 72.0F / dpiY)
            Pages.Add(page)
            Return page
        End Function

        Public Sub Publish(fileName As String, format As FileFormat)
            Using fs As New FileStream(fileName, FileMode.Create, FileAccess.Write)
                Publish(fs, format)
            End Using
        End Sub

        ''' <summary>Writes the report as a PDF (the stand-in writes a PDF for either format).</summary>
        Public Sub Publish(stream As Stream, format As FileFormat)
            Dim offsets As New List(Of Long)
            Dim start = stream.Position
            Dim write = Sub(text As String)
                            Dim b = Encoding.ASCII.GetBytes(text)
                            stream.Write(b, 0, b.Length)
                        End Sub
            Dim beginObject = Sub(number As Integer)
                                  While offsets.Count < number
                                      offsets.Add(0)
                                  End While
                                  offsets(number - 1) = stream.Position - start
                                  write(number & " 0 obj" & vbLf)
                              End Sub
            write("%PDF-1.4" & vbLf)
            ' Objects: 1 catalog, 2 page tree, then for each page: page, contents, image.
            Dim kids = String.Join(" ", Enumerable.Range(0, Pages.Count).Select(Function(i) (3 + i * 3) & " 0 R"))
            beginObject(1)
            write("<< /Type /Catalog /Pages 2 0 R >>" & vbLf & "endobj" & vbLf)
            beginObject(2)
            write("<< /Type /Pages /Kids [" & kids & "] /Count " & Pages.Count & " >>" & vbLf & "endobj" & vbLf)
            For i = 0 To Pages.Count - 1
                Dim p = Pages(i)
                Dim pageNo = 3 + i * 3
                Dim w = p.Width.ToString("0.##", Globalization.CultureInfo.InvariantCulture)
                Dim h = p.Height.ToString("0.##", Globalization.CultureInfo.InvariantCulture)
                Dim jpeg As Byte()
                Using ms As New MemoryStream()
                    p.Picture.Save(ms, ImageFormat.Jpeg)
                    jpeg = ms.ToArray()
                End Using
                Dim content = "q " & w & " 0 0 " & h & " 0 0 cm /Im" & i & " Do Q"
                beginObject(pageNo)
                write("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 " & w & " " & h & "] /Contents " & (pageNo + 1) & " 0 R /Resources << /XObject << /Im" & i & " " & (pageNo + 2) & " 0 R >> >> >>" & vbLf & "endobj" & vbLf)
                beginObject(pageNo + 1)
                write("<< /Length " & content.Length & " >>" & vbLf & "stream" & vbLf & content & vbLf & "endstream" & vbLf & "endobj" & vbLf)
                beginObject(pageNo + 2)
                write("<< /Type /XObject /Subtype /Image /Width " & p.Picture.Width & " /Height " & p.Picture.Height & " /ColorSpace /DeviceRGB /BitsPerComponent 8 /Filter /DCTDecode /Length " & jpeg.Length & " >>" & vbLf & "stream" & vbLf)
                stream.Write(jpeg, 0, jpeg.Length)
                write(vbLf & "endstream" & vbLf & "endobj" & vbLf)
            Next
            Dim xref = stream.Position - start
            Dim sb As New StringBuilder()
            sb.Append("xref" & vbLf & "0 " & (offsets.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
            For Each o In offsets
                sb.Append(o.ToString("0000000000") & " 00000 n " & vbLf)
            Next
            sb.Append("trailer" & vbLf & "<< /Size " & (offsets.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF")
            write(sb.ToString())
        End Sub
    End Class

End Namespace
