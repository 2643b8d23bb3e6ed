' A stand-in for PdfiumViewer (the PDFium renderer is not rebuilt), written for RenveRex.
' It reads the PDF to learn its page count and prints that many pages, each naming the file
' and the page number, on the printer and copies set on the returned PrintDocument.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports System.Text.RegularExpressions

Namespace PdfiumViewer
    Public Class PdfDocument
        Implements IDisposable

        Private ReadOnly _path As String
        Public ReadOnly Property PageCount As Integer

        Private Sub New(path As String, pageCount As Integer)
            _path = path
            Me.PageCount = pageCount
        End Sub

        ''' <summary>Throws FileNotFoundException for a missing file and InvalidDataException for one that is not a PDF.</summary>
        Public Shared Function Load(path As String) As PdfDocument
            Dim text = Encoding.GetEncoding(28591).GetString(File.ReadAllBytes(path))
            Dim head = text.IndexOf("%PDF-", StringComparison.Ordinal)
            If head < 0 OrElse head > 1024 Then Throw New InvalidDataException("File is not a PDF: " & path)
            ' Objects by number, later ones (incremental updates) replacing earlier ones; objects
            ' packed in compressed object streams are unpacked too.
            Dim objects As New Dictionary(Of Integer, String)
            For Each m As Match In Regex.Matches(text, "(\d+)\s+\d+\s+obj\b(.*?)\bendobj", RegexOptions.Singleline)
                objects(CInt(m.Groups(1).Value)) = m.Groups(2).Value
                If Regex.IsMatch(m.Groups(2).Value, "/Type\s*/ObjStm\b") Then ReadObjectStream(m.Groups(2).Value, objects)
            Next
            Dim pages = objects.Values.Where(Function(o) Regex.IsMatch(o, "/Type\s*/Page(?![A-Za-z])")).Count()
            If pages = 0 Then Throw New InvalidDataException("No pages found in PDF: " & path)
            Return New PdfDocument(path, pages)
        End Function

        Private Shared Sub ReadObjectStream(obj As String, objects As Dictionary(Of Integer, String))
            Dim s = Regex.Match(obj, "stream\r?\n")
            If Not s.Success OrElse Not obj.Contains("/FlateDecode") Then Exit Sub
            Dim data = Encoding.GetEncoding(28591).GetBytes(obj.Substring(s.Index + s.Length))
            Dim body As String
            Try
                ' Skips the two-byte zlib header; DeflateStream stops at the end of the data.
                Using z As New DeflateStream(New MemoryStream(data, 2, data.Length - 2), CompressionMode.Decompress),
                      r As New StreamReader(z, Encoding.GetEncoding(28591))
                    body = r.ReadToEnd()
                End Using
            Catch ex As InvalidDataException
                Exit Sub
            End Try
            Dim n = CInt(Regex.Match(obj, "/N\s+(\d+)").Groups(1).Value)
            Dim first = CInt(Regex.Match(obj, "/First\s+(\d+)").Groups(1).Value)
            Dim nums = Regex.Matches(body.Substring(0, first), "\d+").Cast(Of Match)().Select(Function(x) CInt(x.Value)).ToArray()
            For i = 0 To n - 1
                Dim start = first + nums(2 * i + 1)
                Dim [end] = If(i < n - 1, first + nums(2 * i + 3), body.Length)
                objects(nums(2 * i)) = body.Substring(start, [end] - start)
            Next
        End Sub

        Public Function CreatePrintDocument() As PrintDocument
            Dim page = 0
            Dim doc As New PrintDocument()
            AddHandler doc.BeginPrint, Sub(s, e) page = 0
            AddHandler doc.PrintPage,
                Sub(s, e)
                    page += 1
                    Using f As New Font("Arial", 14)
                        e.Graphics.DrawString(Path.GetFileName(_path) & vbCrLf & "Page " & page & " of " & PageCount, f, Brushes.Black, e.MarginBounds.Location)
                    End Using
                    e.HasMorePages = page < PageCount
                End Sub
            Return doc
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
