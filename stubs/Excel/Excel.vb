' Stand-in for Microsoft Excel's interop assembly (Microsoft.Office.Interop.Excel), written for RenveRex.
' It holds only the types and members the program calls, typed or late bound through
' CreateObject("Excel.Application"); the workbooks themselves are read and written by ClosedXML.
' A workbook handed to the user (Application.Visible = True, where Excel would show it) is written as
' an .xlsx file into the folder "ExcelOutput" under the user's Documents folder
' (Environment.SpecialFolder.MyDocuments), named from the workbook and sheet name plus a timestamp.
' Formatting members the program only sets (fonts, fills, borders, alignment, widths, page setup) are
' write-only here. Screen, alert, event and window settings have no effect on a file and are only kept.
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlHAlign
        xlHAlignCenter = -4108
        xlHAlignLeft = -4131
    End Enum

    Public Enum Constants
        xlCenter = -4108
    End Enum

    Public Enum XlLineStyle
        xlContinuous = 1
    End Enum

    Public Enum XlDirection
        xlUp = -4162
    End Enum

    Public Enum XlCellType
        xlCellTypeLastCell = 11
    End Enum

    Public Enum XlWindowState
        xlMaximized = -4137
    End Enum

    Public Enum XlPageOrientation
        xlPortrait = 1
    End Enum

    Public Enum XlPaperSize
        xlPaperA4 = 9
    End Enum

    <ComVisible(True), ProgId("Excel.Application")>
    Public Class Application
        Private _visible As Boolean
        Private _screenUpdating As Boolean = True

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub

        Public ReadOnly Property Workbooks As Workbooks
        Public Property DisplayAlerts As Boolean = True
        Public Property EnableEvents As Boolean = True
        Public Property WindowState As XlWindowState

        ''' <summary>Showing Excel hands every open workbook to the user: each is written to ExcelOutput.</summary>
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If value Then Workbooks.ShowAll()
            End Set
        End Property

        ''' <summary>Turning updates back on while shown brings the shown files up to date.</summary>
        Public Property ScreenUpdating As Boolean
            Get
                Return _screenUpdating
            End Get
            Set(value As Boolean)
                _screenUpdating = value
                If value AndAlso _visible Then Workbooks.ShowAll()
            End Set
        End Property

        Public Function InchesToPoints(Inches As Double) As Double
            Return Inches * 72
        End Function

        ''' <summary>Closes every workbook without saving, as Excel does with alerts off.</summary>
        Public Sub Quit()
            For Each book In Workbooks.Books.ToArray()
                book.Close(False)
            Next
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly _app As Application
        Private _added As Integer
        Friend ReadOnly Books As New List(Of Workbook)

        Friend Sub New(app As Application)
            _app = app
        End Sub

        ''' <summary>A new workbook with one empty sheet, named Book1, Book2... like Excel's.</summary>
        Public Function Add() As Workbook
            _added += 1
            Dim book As New XLWorkbook()
            book.AddWorksheet("Sheet1")
            Return Track(New Workbook(_app, book, "Book" & _added, Nothing))
        End Function

        ''' <summary>Reads the workbook (.xlsx content, whatever the extension) into memory.</summary>
        Public Function Open(Filename As String) As Workbook
            Dim fullName As String = Path.GetFullPath(Filename)
            Dim bytes() As Byte = File.ReadAllBytes(fullName)
            ' .xlsx content is a zip archive, starting "PK"; ClosedXML cannot read Excel 97-2003 .xls files.
            If bytes.Length < 2 OrElse bytes(0) <> &H50 OrElse bytes(1) <> &H4B Then Throw New IOException(fullName & " is not an .xlsx workbook (Excel 97-2003 .xls files cannot be read).")
            ' ClosedXML goes back to the stream it loaded from when it saves, so that stays open.
            Return Track(New Workbook(_app, New XLWorkbook(New MemoryStream(bytes)), Path.GetFileName(fullName), fullName))
        End Function

        Private Function Track(book As Workbook) As Workbook
            Books.Add(book)
            Return book
        End Function

        Friend Sub ShowAll()
            For Each book In Books
                book.Show()
            Next
        End Sub
    End Class

    Public Class Workbook
        Private ReadOnly _app As Application
        Private _name As String
        Private _fullName As String
        Private _shownAt As String
        Friend ReadOnly Book As XLWorkbook

        Friend Sub New(app As Application, book As XLWorkbook, name As String, fullName As String)
            _app = app
            Me.Book = book
            _name = name
            _fullName = fullName
            Sheets = New Sheets(Me)
        End Sub

        Public ReadOnly Property Sheets As Sheets

        ''' <summary>ClosedXML writes only .xlsx content, so that is what lands in the file whatever the
        ''' extension or FileFormat asked for (56, the Excel 97-2003 .xls format, included).</summary>
        Public Sub SaveAs(Filename As Object, Optional FileFormat As Object = Nothing)
            _fullName = Path.GetFullPath(CStr(Filename))
            _name = Path.GetFileName(_fullName)
            WriteTo(_fullName)
        End Sub

        ''' <summary>Saves only when told to and a file is known; Excel would ask the user instead.</summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing)
            If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) AndAlso _fullName IsNot Nothing Then WriteTo(_fullName)
            _app.Workbooks.Books.Remove(Me)
            Book.Dispose()
        End Sub

        Public Sub Activate()
            If _app.Visible Then Show()
        End Sub

        ''' <summary>Writes the workbook where the user can open it: ExcelOutput under Documents, one
        ''' file per workbook, rewritten when shown again.</summary>
        Friend Sub Show()
            If _shownAt Is Nothing Then
                Dim folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "ExcelOutput")
                Directory.CreateDirectory(folder)
                Dim title As String = Path.GetFileNameWithoutExtension(_name) & "_" & Book.Worksheet(1).Name
                For Each c In Path.GetInvalidFileNameChars()
                    title = title.Replace(c, "_"c)
                Next
                _shownAt = Path.Combine(folder, title & "_" & DateTime.Now.ToString("yyyyMMdd_HHmmss_fff") & ".xlsx")
            End If
            WriteTo(_shownAt)
        End Sub

        ''' <summary>ClosedXML goes back to the stream it last saved to when it saves again, so that is
        ''' a memory stream left open; the file gets a copy of it.</summary>
        Private Sub WriteTo(fileName As String)
            Dim stream As New MemoryStream()
            Book.SaveAs(stream)
            File.WriteAllBytes(fileName, stream.ToArray())
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly _book As Workbook

        Friend Sub New(book As Workbook)
            _book = book
        End Sub

        ''' <summary>A sheet by 1-based position or by name.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                If TypeOf Index Is String Then Return New Worksheet(_book.Book.Worksheet(CStr(Index)))
                Return New Worksheet(_book.Book.Worksheet(CInt(Index)))
            End Get
        End Property
    End Class

    Public Class Worksheet
        Friend ReadOnly Sheet As IXLWorksheet

        Friend Sub New(sheet As IXLWorksheet)
            Me.Sheet = sheet
        End Sub

        Public Property Name As String
            Get
                Return Sheet.Name
            End Get
            Set(value As String)
                Sheet.Name = value
            End Set
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return Cells.Rows
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return Cells.Columns
            End Get
        End Property

        ''' <summary>Range("A1"), Range("A1:H1"), Range("A:O"), Range("A1", "I1") or Range(cell, cell).</summary>
        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                Dim a As Range = Area(Cell1)
                If Cell2 Is Nothing Then Return a
                Dim b As Range = Area(Cell2)
                Return New Range(Me, Math.Min(a.Row1, b.Row1), Math.Min(a.Col1, b.Col1), Math.Max(a.Row2, b.Row2), Math.Max(a.Col2, b.Col2))
            End Get
        End Property

        ''' <summary>From A1 to the last cell holding a value or a format, as Excel's.</summary>
        Public ReadOnly Property UsedRange As Range
            Get
                Dim used As IXLRange = Sheet.RangeUsed(XLCellsUsedOptions.All)
                If used Is Nothing Then Return Range("A1")
                Return New Range(Me, used.RangeAddress.FirstAddress.RowNumber, used.RangeAddress.FirstAddress.ColumnNumber,
                                 used.RangeAddress.LastAddress.RowNumber, used.RangeAddress.LastAddress.ColumnNumber)
            End Get
        End Property

        Public ReadOnly Property HPageBreaks As HPageBreaks
            Get
                Return New HPageBreaks(Sheet)
            End Get
        End Property

        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return New PageSetup(Sheet.PageSetup)
            End Get
        End Property

        Private Function Area(cell As Object) As Range
            If TypeOf cell Is Range Then Return DirectCast(cell, Range)
            Dim address As IXLRangeAddress = Sheet.Range(CStr(cell)).RangeAddress
            Return New Range(Me, address.FirstAddress.RowNumber, address.FirstAddress.ColumnNumber,
                             address.LastAddress.RowNumber, address.LastAddress.ColumnNumber)
        End Function
    End Class

    Friend Enum RangeKind
        Cells
        Rows
        Columns
    End Enum

    ''' <summary>A rectangle of cells on a sheet. Seen through Rows or Columns it counts and indexes
    ''' whole rows or columns, as Excel's does.</summary>
    Public Class Range
        Friend ReadOnly Owner As Worksheet
        Friend ReadOnly Row1, Col1, Row2, Col2 As Integer
        Friend ReadOnly Kind As RangeKind

        Friend Sub New(owner As Worksheet, row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer, Optional kind As RangeKind = RangeKind.Cells)
            Me.Owner = owner
            Me.Row1 = row1
            Me.Col1 = col1
            Me.Row2 = row2
            Me.Col2 = col2
            Me.Kind = kind
        End Sub

        Private ReadOnly Property Sheet As IXLWorksheet
            Get
                Return Owner.Sheet
            End Get
        End Property

        ''' <summary>Cells(row, column) with the column as a number or letters; Columns(n), Columns("C"),
        ''' Columns("A:O"); Rows(n). Assigning to it sets the value, as Excel's default member does.</summary>
        Default Public Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                If ColumnIndex IsNot Nothing Then
                    Dim r As Integer = Row1 + CInt(RowIndex) - 1, c As Integer = Col1 + ColumnNumber(ColumnIndex) - 1
                    Return New Range(Owner, r, c, r, c)
                End If
                Select Case Kind
                    Case RangeKind.Columns
                        Dim parts() As String = CStr(RowIndex).Split(":"c)
                        Dim first As Integer = If(TypeOf RowIndex Is String, ColumnNumber(parts(0)), Col1 + CInt(RowIndex) - 1)
                        Dim last As Integer = If(TypeOf RowIndex Is String, ColumnNumber(parts(parts.Length - 1)), first)
                        Return New Range(Owner, Row1, first, Row2, last, RangeKind.Columns)
                    Case RangeKind.Rows
                        Dim r As Integer = Row1 + CInt(RowIndex) - 1
                        Return New Range(Owner, r, Col1, r, Col2, RangeKind.Rows)
                    Case Else
                        Dim n As Integer = CInt(RowIndex) - 1, width As Integer = Col2 - Col1 + 1
                        Return New Range(Owner, Row1 + n \ width, Col1 + n Mod width, Row1 + n \ width, Col1 + n Mod width)
                End Select
            End Get
            Set(value As Object)
                DirectCast(Item(RowIndex, ColumnIndex), Range).Value = value
            End Set
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Owner, Row1, Col1, Row2, Col2, RangeKind.Rows)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Owner, Row1, Col1, Row2, Col2, RangeKind.Columns)
            End Get
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(Owner, 1, Col1, XLHelper.MaxRowNumber, Col2, RangeKind.Columns)
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return Row1
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return Col1
            End Get
        End Property

        ''' <summary>Cells, or rows or columns when seen through Rows or Columns. Like Excel's, it
        ''' overflows for the cells of a whole sheet.</summary>
        Public ReadOnly Property Count As Integer
            Get
                If Kind = RangeKind.Rows Then Return Row2 - Row1 + 1
                If Kind = RangeKind.Columns Then Return Col2 - Col1 + 1
                Return CInt(CLng(Row2 - Row1 + 1) * (Col2 - Col1 + 1))
            End Get
        End Property

        ''' <summary>One cell gives its value; more give a 1-based 2-D array. Values come back as Excel
        ''' gives them: Date for dates, Double for numbers, String for text, Nothing for empty. Writing
        ''' takes one value for every cell (the top-left one of a merged area), or a 1-D array (a row)
        ''' or 2-D array; text is read as typed into Excel (numbers and dates become such) unless it
        ''' starts with an apostrophe or the cell is formatted as text ("@").</summary>
        Public Property Value As Object
            Get
                If Row1 = Row2 AndAlso Col1 = Col2 Then Return Read(Sheet.Cell(Row1, Col1))
                Dim values As Array = Array.CreateInstance(GetType(Object), {Row2 - Row1 + 1, Col2 - Col1 + 1}, {1, 1})
                For r As Integer = Row1 To Row2
                    For c As Integer = Col1 To Col2
                        values.SetValue(Read(Sheet.Cell(r, c)), r - Row1 + 1, c - Col1 + 1)
                    Next
                Next
                Return values
            End Get
            Set(value As Object)
                Dim values As Array = TryCast(value, Array)
                For r As Integer = Row1 To Row2
                    For c As Integer = Col1 To Col2
                        Dim cell As IXLCell = Sheet.Cell(r, c)
                        If values Is Nothing Then
                            If Not cell.IsMerged() OrElse cell.MergedRange().FirstCell().Address.Equals(cell.Address) Then Write(cell, value)
                        ElseIf values.Rank = 1 Then
                            Dim i As Integer = values.GetLowerBound(0) + c - Col1
                            If i <= values.GetUpperBound(0) Then Write(cell, values.GetValue(i)) Else cell.Value = XLError.NoValueAvailable
                        Else
                            Dim i As Integer = values.GetLowerBound(0) + r - Row1, j As Integer = values.GetLowerBound(1) + c - Col1
                            If i <= values.GetUpperBound(0) AndAlso j <= values.GetUpperBound(1) Then Write(cell, values.GetValue(i, j)) Else cell.Value = XLError.NoValueAvailable
                        End If
                    Next
                Next
            End Set
        End Property

        ''' <summary>The top-left cell as shown, through its number format (format 14 being the
        ''' system's short date, as in Excel).</summary>
        Public ReadOnly Property Text As Object
            Get
                Dim cell As IXLCell = Sheet.Cell(Row1, Col1)
                If cell.DataType = XLDataType.DateTime AndAlso cell.Style.NumberFormat.NumberFormatId = 14 Then Return cell.GetDateTime().ToString("d", CultureInfo.CurrentCulture)
                Return cell.GetFormattedString(CultureInfo.CurrentCulture)
            End Get
        End Property

        ''' <summary>Ctrl+arrow from the top-left cell: to the end of the filled block, or to the next
        ''' filled cell, or to the sheet's edge.</summary>
        Public ReadOnly Property [End](Direction As XlDirection) As Range
            Get
                Dim vertical As Boolean = (Direction = XlDirection.xlUp OrElse CInt(Direction) = -4121)
                Dim stepBy As Integer = If(Direction = XlDirection.xlUp OrElse CInt(Direction) = -4159, -1, 1)
                Dim line As IEnumerable(Of IXLCell) = If(vertical, Sheet.Column(Col1).CellsUsed(XLCellsUsedOptions.Contents), Sheet.Row(Row1).CellsUsed(XLCellsUsedOptions.Contents))
                Dim filled As New HashSet(Of Integer)(line.Select(Function(x) If(vertical, x.Address.RowNumber, x.Address.ColumnNumber)))
                Dim edge As Integer = If(stepBy < 0, 1, If(vertical, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber))
                Dim p As Integer = If(vertical, Row1, Col1)
                If filled.Contains(p) AndAlso filled.Contains(p + stepBy) Then
                    While p <> edge AndAlso filled.Contains(p + stepBy)
                        p += stepBy
                    End While
                Else
                    Dim ahead = filled.Where(Function(x) (x - p) * stepBy > 0)
                    p = If(Not ahead.Any(), edge, If(stepBy < 0, ahead.Max(), ahead.Min()))
                End If
                Return If(vertical, New Range(Owner, p, Col1, p, Col1), New Range(Owner, Row1, p, Row1, p))
            End Get
        End Property

        ''' <summary>xlCellTypeLastCell: the last used row and column of the sheet.</summary>
        Public Function SpecialCells(Type As XlCellType) As Range
            Dim lastRow As IXLRow = Sheet.LastRowUsed(XLCellsUsedOptions.All)
            Dim lastColumn As IXLColumn = Sheet.LastColumnUsed(XLCellsUsedOptions.All)
            Dim r As Integer = If(lastRow Is Nothing, 1, lastRow.RowNumber())
            Dim c As Integer = If(lastColumn Is Nothing, 1, lastColumn.ColumnNumber())
            Return New Range(Owner, r, c, r, c)
        End Function

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Target().Font)
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Target().Fill)
            End Get
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(Target().Border)
            End Get
        End Property

        Public WriteOnly Property NumberFormat As Object
            Set(value As Object)
                Target().NumberFormat.Format = CStr(value)
            End Set
        End Property

        ''' <summary>Takes XlHAlign and Constants values as Excel does (center, left, right).</summary>
        Public WriteOnly Property HorizontalAlignment As Object
            Set(value As Object)
                Select Case CInt(value)
                    Case -4108 : Target().Alignment.Horizontal = XLAlignmentHorizontalValues.Center
                    Case -4131 : Target().Alignment.Horizontal = XLAlignmentHorizontalValues.Left
                    Case -4152 : Target().Alignment.Horizontal = XLAlignmentHorizontalValues.Right
                    Case Else : Target().Alignment.Horizontal = XLAlignmentHorizontalValues.General
                End Select
            End Set
        End Property

        ''' <summary>Center (-4108), top (-4160) or bottom (anything else).</summary>
        Public WriteOnly Property VerticalAlignment As Object
            Set(value As Object)
                Select Case CInt(value)
                    Case -4108 : Target().Alignment.Vertical = XLAlignmentVerticalValues.Center
                    Case -4160 : Target().Alignment.Vertical = XLAlignmentVerticalValues.Top
                    Case Else : Target().Alignment.Vertical = XLAlignmentVerticalValues.Bottom
                End Select
            End Set
        End Property

        Public WriteOnly Property WrapText As Object
            Set(value As Object)
                Target().Alignment.WrapText = CBool(value)
            End Set
        End Property

        ''' <summary>A width of 0 hides the columns, as in Excel.</summary>
        Public WriteOnly Property ColumnWidth As Object
            Set(value As Object)
                For c As Integer = Col1 To Col2
                    If CDbl(value) = 0 Then Sheet.Column(c).Hide() Else Sheet.Column(c).Width = CDbl(value)
                Next
            End Set
        End Property

        Public Sub Merge()
            Sheet.Range(Row1, Col1, Row2, Col2).Merge()
        End Sub

        ''' <summary>Fits column widths (a range of columns) or row heights (a range of rows) to the
        ''' contents, as far as the sheet is used.</summary>
        Public Sub AutoFit()
            Dim lastRow As IXLRow = Sheet.LastRowUsed(), lastColumn As IXLColumn = Sheet.LastColumnUsed()
            If lastRow Is Nothing Then Return
            Dim r2 As Integer = Math.Min(Row2, lastRow.RowNumber()), c2 As Integer = Math.Min(Col2, lastColumn.ColumnNumber())
            If Kind = RangeKind.Rows OrElse (Kind = RangeKind.Cells AndAlso Col1 = 1 AndAlso Col2 = XLHelper.MaxColumnNumber) Then
                If Row1 <= r2 Then Sheet.Rows(Row1, r2).AdjustToContents()
            ElseIf Col1 <= c2 AndAlso Row1 <= r2 Then
                Sheet.Columns(Col1, c2).AdjustToContents(Row1, r2)
            End If
        End Sub

        ''' <summary>Copies values, formats and merged areas to the destination's top-left cell.</summary>
        Public Sub Copy(Destination As Object)
            Dim target As Range = DirectCast(Destination, Range)
            Sheet.Cell(target.Row1, target.Col1).CopyFrom(Sheet.Range(Row1, Col1, Row2, Col2))
        End Sub

        ''' <summary>The style of whole columns, whole rows or the cells, whichever this range is.</summary>
        Private Function Target() As IXLStyle
            Dim allRows As Boolean = Row1 = 1 AndAlso Row2 = XLHelper.MaxRowNumber
            Dim allColumns As Boolean = Col1 = 1 AndAlso Col2 = XLHelper.MaxColumnNumber
            If allRows AndAlso allColumns Then Return Sheet.Style
            If allRows Then Return Sheet.Columns(Col1, Col2).Style
            If allColumns Then Return Sheet.Rows(Row1, Row2).Style
            Return Sheet.Range(Row1, Col1, Row2, Col2).Style
        End Function

        Private Shared Function ColumnNumber(index As Object) As Integer
            If TypeOf index Is String Then Return XLHelper.GetColumnNumberFromLetter(CStr(index).Trim().Trim("$"c))
            Return CInt(index)
        End Function

        Private Shared Function Read(cell As IXLCell) As Object
            Dim v As XLCellValue = cell.Value
            Select Case v.Type
                Case XLDataType.Blank : Return Nothing
                Case XLDataType.Boolean : Return v.GetBoolean()
                Case XLDataType.Number : Return v.GetNumber()
                Case XLDataType.Text : Return v.GetText()
                Case XLDataType.DateTime : Return v.GetDateTime()
                Case XLDataType.TimeSpan : Return v.GetUnifiedNumber()
                Case Else : Return v.ToString() ' an error, such as #N/A, as its text
            End Select
        End Function

        ''' <summary>Text as Excel takes it when typed in under the current culture: a number, TRUE or
        ''' FALSE, a date or a time become such; anything else stays text.</summary>
        Private Shared Function Typed(s As String) As XLCellValue
            Dim number As Double, moment As DateTime
            If Double.TryParse(s, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture, number) AndAlso Not Double.IsNaN(number) AndAlso Not Double.IsInfinity(number) Then Return number
            If s.Trim().Equals("TRUE", StringComparison.OrdinalIgnoreCase) Then Return True
            If s.Trim().Equals("FALSE", StringComparison.OrdinalIgnoreCase) Then Return False
            If DateTime.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.NoCurrentDateDefault, moment) Then
                If moment.Date = DateTime.MinValue Then Return moment.TimeOfDay
                Return moment
            End If
            Return s
        End Function

        Private Shared Sub Write(cell As IXLCell, value As Object)
            If value Is Nothing OrElse TypeOf value Is DBNull OrElse (TypeOf value Is String AndAlso CStr(value) = "") Then
                cell.Value = Blank.Value
            ElseIf TypeOf value Is String Then
                Dim s As String = CStr(value)
                If s.StartsWith("'") Then
                    cell.Value = s.Substring(1)
                    cell.Style.IncludeQuotePrefix = True
                ElseIf cell.Style.NumberFormat.Format = "@" OrElse cell.Style.NumberFormat.NumberFormatId = 49 Then
                    cell.Value = s
                Else
                    cell.Value = Typed(s)
                End If
            ElseIf TypeOf value Is Date Then
                cell.Value = CDate(value)
            ElseIf TypeOf value Is Boolean Then
                cell.Value = CBool(value)
            ElseIf IsNumeric(value) Then
                cell.Value = CDbl(value)
            Else
                cell.Value = value.ToString()
            End If
        End Sub
    End Class

    Public Class Font
        Private ReadOnly _style As IXLFont

        Friend Sub New(style As IXLFont)
            _style = style
        End Sub

        Public WriteOnly Property Bold As Object
            Set(value As Object)
                _style.Bold = CBool(value)
            End Set
        End Property

        Public WriteOnly Property Size As Object
            Set(value As Object)
                _style.FontSize = CDbl(value)
            End Set
        End Property
    End Class

    Public Class Interior
        Private ReadOnly _style As IXLFill

        Friend Sub New(style As IXLFill)
            _style = style
        End Sub

        ''' <summary>Excel's colour number: red in the low byte, then green, then blue (as VB's RGB).</summary>
        Public WriteOnly Property Color As Object
            Set(value As Object)
                Dim bgr As Integer = CInt(value)
                _style.BackgroundColor = XLColor.FromArgb(bgr And &HFF, (bgr >> 8) And &HFF, (bgr >> 16) And &HFF)
            End Set
        End Property
    End Class

    Public Class Borders
        Private ReadOnly _style As IXLBorder

        Friend Sub New(style As IXLBorder)
            _style = style
        End Sub

        ''' <summary>Every edge of every cell: thin for xlContinuous (1), none for anything else.</summary>
        Public WriteOnly Property LineStyle As Object
            Set(value As Object)
                Dim line As XLBorderStyleValues = If(CInt(value) = XlLineStyle.xlContinuous, XLBorderStyleValues.Thin, XLBorderStyleValues.None)
                _style.OutsideBorder = line
                _style.InsideBorder = line
            End Set
        End Property
    End Class

    Public Class HPageBreaks
        Private ReadOnly _sheet As IXLWorksheet

        Friend Sub New(sheet As IXLWorksheet)
            _sheet = sheet
        End Sub

        ''' <summary>A page break above the row of Before.</summary>
        Public Sub Add(Before As Object)
            _sheet.PageSetup.AddHorizontalPageBreak(DirectCast(Before, Range).Row1 - 1)
        End Sub
    End Class

    ''' <summary>Margins are in points, as in Excel (ClosedXML keeps inches).</summary>
    Public Class PageSetup
        Private ReadOnly _setup As IXLPageSetup

        Friend Sub New(setup As IXLPageSetup)
            _setup = setup
        End Sub

        Public WriteOnly Property Orientation As XlPageOrientation
            Set(value As XlPageOrientation)
                _setup.PageOrientation = If(value = XlPageOrientation.xlPortrait, Global.ClosedXML.Excel.XLPageOrientation.Portrait, Global.ClosedXML.Excel.XLPageOrientation.Landscape)
            End Set
        End Property

        Public WriteOnly Property PaperSize As XlPaperSize
            Set(value As XlPaperSize)
                _setup.PaperSize = CType(CInt(value), Global.ClosedXML.Excel.XLPaperSize)
            End Set
        End Property

        ''' <summary>A percentage, or False to print by FitToPagesWide and FitToPagesTall.</summary>
        Public WriteOnly Property Zoom As Object
            Set(value As Object)
                If Not TypeOf value Is Boolean Then _setup.AdjustTo(CInt(value))
            End Set
        End Property

        ''' <summary>False leaves the count to the printer (0 in the file).</summary>
        Public WriteOnly Property FitToPagesWide As Object
            Set(value As Object)
                _setup.PagesWide = If(TypeOf value Is Boolean, 0, CInt(value))
            End Set
        End Property

        Public WriteOnly Property FitToPagesTall As Object
            Set(value As Object)
                _setup.PagesTall = If(TypeOf value Is Boolean, 0, CInt(value))
            End Set
        End Property

        Public WriteOnly Property LeftMargin As Double
            Set(value As Double)
                _setup.Margins.Left = value / 72
            End Set
        End Property

        Public WriteOnly Property RightMargin As Double
            Set(value As Double)
                _setup.Margins.Right = value / 72
            End Set
        End Property

        Public WriteOnly Property TopMargin As Double
            Set(value As Double)
                _setup.Margins.Top = value / 72
            End Set
        End Property

        Public WriteOnly Property BottomMargin As Double
            Set(value As Double)
                _setup.Margins.Bottom = value / 72
            End Set
        End Property

        Public WriteOnly Property HeaderMargin As Double
            Set(value As Double)
                _setup.Margins.Header = value / 72
            End Set
        End Property

        Public WriteOnly Property FooterMargin As Double
            Set(value As Double)
                _setup.Margins.Footer = value / 72
            End Set
        End Property

        Public WriteOnly Property CenterHorizontally As Boolean
            Set(value As Boolean)
                _setup.CenterHorizontally = value
            End Set
        End Property

        Public WriteOnly Property PrintArea As String
            Set(value As String)
                _setup.PrintAreas.Clear()
                _setup.PrintAreas.Add(value)
            End Set
        End Property
    End Class

End Namespace
