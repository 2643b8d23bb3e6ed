' A stand-in for Xceed DocX (Xceed.Words.NET and Xceed.Document.NET), written for RenveRex.
' Only the types and members the program calls; the .docx is written with DocumentFormat.OpenXml.
' Sizes are in points, as in DocX (Word stores twentieths of a point, font sizes in half points).
Imports System.Collections.Generic
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing

Namespace Xceed.Document.NET
    Public Enum DocumentTypes
        Document
    End Enum

    Public Enum Orientation
        Portrait
        Landscape
    End Enum

    Public Enum Alignment
        left
        center
        right
    End Enum

    Public Enum TableDesign
        None
        TableGrid
    End Enum

    Public Enum AutoFit
        Contents
        ColumnWidth
    End Enum

    Public Class Font
        Public ReadOnly Property Name As String
        Public Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class PageLayout
        Public Property Orientation As Orientation = Orientation.Portrait
    End Class

    ''' <summary>Formatting calls apply to the text last added (InsertParagraph's text or Append's).</summary>
    Public Class Paragraph
        Friend ReadOnly Xml As W.Paragraph

        Friend Sub New(xml As W.Paragraph)
            Me.Xml = xml
        End Sub

        Private Function LastRunProperties() As W.RunProperties
            Dim r = Xml.Elements(Of W.Run)().LastOrDefault()
            If r Is Nothing Then Return New W.RunProperties()
            If r.RunProperties Is Nothing Then r.RunProperties = New W.RunProperties()
            Return r.RunProperties
        End Function

        Public Function Append(text As String) As Paragraph
            Xml.AppendChild(New W.Run(New W.Text(If(text, "")) With {.Space = DocumentFormat.OpenXml.SpaceProcessingModeValues.Preserve}))
            Return Me
        End Function

        Public Function Bold(Optional isBold As Boolean = True) As Paragraph
            LastRunProperties().Bold = If(isBold, New W.Bold(), Nothing)
            Return Me
        End Function

        Public Function FontSize(size As Double) As Paragraph
            ' Sizes that are not whole or half points are rounded silently in this stub (10.3
            ' becomes 21 half points), where DocX throws an ArgumentException for such a size or
            ' one outside its allowed range.
            LastRunProperties().FontSize = New W.FontSize() With {.Val = CInt(Math.Round(size * 2)).ToString()}
            Return Me
        End Function

        Public Function Font(fontFamily As Global.Xceed.Document.NET.Font) As Paragraph
            Dim n = fontFamily.Name
            LastRunProperties().RunFonts = New W.RunFonts() With {.Ascii = n, .HighAnsi = n, .ComplexScript = n}
            Return Me
        End Function

        Public Function SpacingAfter(spacing As Double) As Paragraph
            If Xml.ParagraphProperties Is Nothing Then Xml.ParagraphProperties = New W.ParagraphProperties()
            Xml.ParagraphProperties.SpacingBetweenLines = New W.SpacingBetweenLines() With {.After = CInt(Math.Round(spacing * 20)).ToString()}
            Return Me
        End Function

        Public Sub InsertPageBreakAfterSelf()
            Xml.InsertAfterSelf(New W.Paragraph(New W.Run(New W.Break() With {.Type = W.BreakValues.Page})))
        End Sub
    End Class

    Public Class Cell
        Friend ReadOnly Xml As New W.TableCell(New W.TableCellProperties())
        Public ReadOnly Property Paragraphs As New List(Of Paragraph)

        Friend Sub New()
            Dim p As New W.Paragraph()
            Xml.AppendChild(p)
            Paragraphs.Add(New Paragraph(p))
        End Sub

        Public WriteOnly Property Width As Double
            Set(value As Double)
                Xml.TableCellProperties.TableCellWidth = New W.TableCellWidth() With {.Width = CInt(Math.Round(value * 20)).ToString(), .Type = W.TableWidthUnitValues.Dxa}
            End Set
        End Property
    End Class

    Public Class Row
        Friend ReadOnly Xml As New W.TableRow()
        Public ReadOnly Property Cells As New List(Of Cell)
    End Class

    Public Class Table
        Friend ReadOnly Xml As New W.Table()
        Public ReadOnly Property Rows As New List(Of Row)
        Public Property Alignment As Alignment = Alignment.left
        Public Property Design As TableDesign = TableDesign.TableGrid
        Public Property AutoFit As AutoFit = AutoFit.ColumnWidth

        Friend Sub New(rowCount As Integer, columnCount As Integer)
            For r = 1 To rowCount
                Dim row As New Row()
                For c = 1 To columnCount
                    Dim cell As New Cell()
                    row.Cells.Add(cell)
                    row.Xml.AppendChild(cell.Xml)
                Next
                Rows.Add(row)
                Xml.AppendChild(row.Xml)
            Next
        End Sub

        ' Writes the table-wide settings just before the table goes into the document.
        Friend Sub WriteProperties()
            Dim jc = {W.TableRowAlignmentValues.Left, W.TableRowAlignmentValues.Center, W.TableRowAlignmentValues.Right}(Alignment)
            Dim props As New W.TableProperties() With {
                .TableJustification = New W.TableJustification() With {.Val = jc},
                .TableLayout = New W.TableLayout() With {.Type = If(AutoFit = AutoFit.Contents, W.TableLayoutValues.Autofit, W.TableLayoutValues.Fixed)}}
            If Design = TableDesign.TableGrid Then
                props.TableBorders = New W.TableBorders(
                    New W.TopBorder() With {.Val = W.BorderValues.Single, .Size = 4UI},
                    New W.LeftBorder() With {.Val = W.BorderValues.Single, .Size = 4UI},
                    New W.BottomBorder() With {.Val = W.BorderValues.Single, .Size = 4UI},
                    New W.RightBorder() With {.Val = W.BorderValues.Single, .Size = 4UI},
                    New W.InsideHorizontalBorder() With {.Val = W.BorderValues.Single, .Size = 4UI},
                    New W.InsideVerticalBorder() With {.Val = W.BorderValues.Single, .Size = 4UI})
            End If
            ' The column grid takes the first row's cell widths (an inch where none was set).
            Dim grid As New W.TableGrid()
            For Each c In Rows(0).Cells
                Dim w = c.Xml.TableCellProperties.TableCellWidth
                grid.AppendChild(New W.GridColumn() With {.Width = If(w Is Nothing, "1440", w.Width.Value)})
            Next
            Xml.GetFirstChild(Of W.TableProperties)()?.Remove()
            Xml.GetFirstChild(Of W.TableGrid)()?.Remove()
            Xml.PrependChild(grid)
            Xml.PrependChild(props)
        End Sub
    End Class
End Namespace

Namespace Xceed.Words.NET
    Public Class DocX
        Implements IDisposable

        Private ReadOnly _path As String
        Private ReadOnly _body As New W.Body()
        Public ReadOnly Property PageLayout As New Xceed.Document.NET.PageLayout()
        ' Margins default to one inch, as in a new Word document.
        Public Property MarginTop As Single = 72
        Public Property MarginBottom As Single = 72
        Public Property MarginLeft As Single = 72
        Public Property MarginRight As Single = 72

        Private Sub New(path As String)
            _path = path
        End Sub

        Public Shared Function Create(filename As String, Optional documentType As Xceed.Document.NET.DocumentTypes = Xceed.Document.NET.DocumentTypes.Document) As DocX
            Return New DocX(filename)
        End Function

        Public Function InsertParagraph(Optional text As String = "") As Xceed.Document.NET.Paragraph
            Dim p As New W.Paragraph()
            _body.AppendChild(p)
            Dim para As New Xceed.Document.NET.Paragraph(p)
            If Not String.IsNullOrEmpty(text) Then para.Append(text)
            Return para
        End Function

        Public Function AddTable(rowCount As Integer, columnCount As Integer) As Xceed.Document.NET.Table
            Return New Xceed.Document.NET.Table(rowCount, columnCount)
        End Function

        Public Function InsertTable(t As Xceed.Document.NET.Table) As Xceed.Document.NET.Table
            t.WriteProperties()
            _body.AppendChild(t.Xml)
            ' Word wants a paragraph between two tables and after the last one.
            _body.AppendChild(New W.Paragraph())
            Return t
        End Function

        Public Sub Save()
            ' US Letter, 8.5 x 11 inches, turned for landscape.
            Dim landscape = PageLayout.Orientation = Xceed.Document.NET.Orientation.Landscape
            Dim sect As New W.SectionProperties(
                New W.PageSize() With {.Width = CUInt(If(landscape, 15840, 12240)), .Height = CUInt(If(landscape, 12240, 15840)),
                                       .Orient = If(landscape, W.PageOrientationValues.Landscape, W.PageOrientationValues.Portrait)},
                New W.PageMargin() With {.Top = CInt(MarginTop * 20), .Bottom = CInt(MarginBottom * 20), .Left = CUInt(MarginLeft * 20), .Right = CUInt(MarginRight * 20),
                                         .Header = 720UI, .Footer = 720UI, .Gutter = 0UI})
            Dim body = CType(_body.CloneNode(True), W.Body)
            body.AppendChild(sect)
            Using doc = WordprocessingDocument.Create(_path, DocumentFormat.OpenXml.WordprocessingDocumentType.Document)
                doc.AddMainDocumentPart().Document = New W.Document(body)
            End Using
        End Sub

        ''' <summary>
        ''' Dispose does nothing in this stub, because no package or stream stays open between
        ''' calls: Save creates, fills and closes the file itself. In DocX, Dispose releases the
        ''' in-memory document package.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
