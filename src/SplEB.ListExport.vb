' Exports a DataTable of passbook records to a new Excel workbook through late-bound COM
' automation, and fills the report filter combo boxes. ExportToMultiColumnExcel lays the records
' out in repeated blocks, and each block holds four side-by-side column groups of 50 rows. It
' reads AccountNo plus either Val or Scheme from each row and updates lblStatus after each block.
' LoadReportFilters fills the FY list and opens its own SQLite connection for BO names.
' LoadBONames runs the same query on the form-level conn, which must already be open. Both put
' "ALL" first and select it.
Imports System.Data.SQLite

Partial Public Class SplEB
    Inherits System.Windows.Forms.Form

#Region "EXPORT"
    ''' <summary>
    ''' Records are numbered consecutively across groups and blocks, so S.No reflects the DataTable
    ''' row order.
    ''' </summary>
    Private Sub ExportToMultiColumnExcel(dt As DataTable, boName As String, fy As String, isReceived As Boolean)
        ' Late binding needs Excel installed and Option Strict Off for the member calls on Object.
        Dim xlApp As Object = CreateObject("Excel.Application")
        Dim xlWb = xlApp.Workbooks.Add()
        Dim xlSheet = xlWb.Sheets(1)

        Try
            xlApp.ScreenUpdating = False

            ' Force Account No and Date/Scheme columns to behave as Text
            xlSheet.Columns("A:O").NumberFormat = "@"

            ' With four groups per block, each block holds up to 200 records. For example, 450
            ' records give three blocks of 200, 200 and 50.
            Dim entriesPerBlock As Integer = 50      ' Fixed: Entries for EACH column pair

            Dim r As Integer
            Dim dataRow As Integer
            Dim sRow As Integer
            Dim el As Integer
            Dim srIdx As Integer = 0
            Dim totalRecords As Integer = dt.Rows.Count
            Dim currentRow As Integer = 1

            ' Each pass writes one block: a merged title row, one header row, then 50 data rows.
            While srIdx < totalRecords
                ' --- Pair 1: Columns A-D (1-4) ---
                ' --- Pair 2: Columns E-H (5-8) ---
                ' --- Pair 3: Columns I-L (9-12) ---
                ' --- Pair 4: Columns M-O (13-15) ---

                ' Header
                Dim rngHeader = xlSheet.Range(xlSheet.Cells(currentRow, 1), xlSheet.Cells(currentRow, 15))
                rngHeader.Merge()
                rngHeader.Value = If(isReceived, "List of PBs received for interest posting from ", "List of PBs not recceived for interest posting from ") & boName & " BO"
                ' This is Excel's xlCenter constant, which centers the merged title.
                rngHeader.HorizontalAlignment = -4108
                rngHeader.Font.Bold = True
                rngHeader.Font.Size = 11

                currentRow += 1

                ' Column Headers
                r = currentRow
                For sRow = 0 To 3
                    ' sRow 0 to 3 gives start columns 1, 5, 9 and 13. Each group fills three
                    ' columns, leaving D, H and L as spacers.
                    el = sRow * 4 + 1 ' Start columns 1, 5, 9, 13
                    xlSheet.Cells(r, el).Value = "S.No"
                    xlSheet.Cells(r, el + 1).Value = "Account No"
                    xlSheet.Cells(r, el + 2).Value = If(isReceived, "Date", "Scheme")
                    With xlSheet.Range(xlSheet.Cells(r, el), xlSheet.Cells(r, el + 2))
                        .Font.Bold = True
                        .Borders.LineStyle = 1
                        .Interior.Color = If(isReceived, RGB(216, 216, 216), RGB(255, 204, 204))
                    End With

                    ' Process data rows
                    For rCount = 1 To entriesPerBlock
                        ' Once records run out, the remaining groups of the last block still get
                        ' headers but no data.
                        If srIdx < totalRecords Then
                            ' Data starts on the row directly under the header row r.
                            dataRow = r + rCount

                            ' Serial No
                            xlSheet.Cells(dataRow, el).Value = (srIdx + 1).ToString()

                            ' Account No
                            xlSheet.Cells(dataRow, el + 1).Value = dt.Rows(srIdx)("AccountNo").ToString()

                            ' Date or Scheme
                            If isReceived Then
                                xlSheet.Cells(dataRow, el + 2).Value = dt.Rows(srIdx)("Val").ToString()
                            Else
                                xlSheet.Cells(dataRow, el + 2).Value = dt.Rows(srIdx)("Scheme").ToString()
                            End If

                            ' Borders for the data row
                            xlSheet.Range(xlSheet.Cells(dataRow, el), xlSheet.Cells(dataRow, el + 2)).Borders.LineStyle = 1

                            srIdx += 1
                        End If
                    Next
                Next

                ' This skips the header row and 50 data rows, so with the earlier += 1 each block
                ' spans 52 rows. Block one uses rows 1 to 52, and the next title lands on row 53.
                currentRow += entriesPerBlock + 1 ' Move to next report block
                ' Starts each block on a new printed page. A break is also added after the final
                ' block.
                xlSheet.HPageBreaks.Add(Before:=xlSheet.Cells(currentRow, 1))

                lblStatus.Text = "Processing: " & srIdx & " / " & totalRecords
                ' Lets the form repaint the status label while the loop keeps the UI thread busy.
                Application.DoEvents()
            End While

            ' Apply final layout settings
            With xlSheet.PageSetup
                .LeftMargin = xlApp.InchesToPoints(0.1)
                .RightMargin = xlApp.InchesToPoints(0)
                .TopMargin = xlApp.InchesToPoints(0.1)
                .BottomMargin = xlApp.InchesToPoints(0.1)
                .HeaderMargin = xlApp.InchesToPoints(0.1)
                .FooterMargin = xlApp.InchesToPoints(0.1)
                .Zoom = 100
                ' The subtraction binds tighter than &, so this is the last row of the final
                ' block, for example 52 for one block.
                .PrintArea = "$A$1:$O$" & currentRow - 1
            End With

            xlSheet.Columns("A:O").EntireColumn.AutoFit()

            ' Force-set narrow columns after AutoFit
            xlSheet.Columns("D:D").ColumnWidth = 0
            xlSheet.Columns("H:H").ColumnWidth = 0
            xlSheet.Columns("L:L").ColumnWidth = 0

            ' The third column of each group (Date or Scheme) gets a fixed width.
            xlSheet.Columns("C:C").ColumnWidth = 5.7
            xlSheet.Columns("G:G").ColumnWidth = 5.7
            xlSheet.Columns("K:K").ColumnWidth = 5.7
            xlSheet.Columns("O:O").ColumnWidth = 5.7

            xlApp.ScreenUpdating = True
            xlApp.Visible = True

        Catch ex As Exception
            MsgBox("Export Error: " & ex.Message, vbCritical)
        Finally
            lblStatus.Text = ""
            ' Only the reference is dropped. On success Excel has already been made visible and
            ' stays open for the user.
            xlApp = Nothing
        End Try
    End Sub
#End Region

#Region "Loading Data"
    Private Sub LoadReportFilters()
        cbReportFY.Items.Clear()
        ' The start year is fixed, so the list runs from 2025-2026 to 2034-2035.
        Dim cYear = 2025
        For i = 0 To 9
            cbReportFY.Items.Add(String.Format("{0}-{1}", cYear + i, cYear + i + 1))
        Next
        cbReportFY.Text = txtWorkingFY.Text

        ' REPORT FILTERS - BO LIST-
        cbReportBO.Items.Clear()
        cbReportBO.Items.Add("ALL")

        ' The database file is expected beside the executable.
        Dim connStr As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
        Try
            Using conn As New SQLiteConnection(connStr)
                conn.Open()
                Dim sql = "SELECT DISTINCT BOName FROM MasterTable WHERE BOName IS NOT NULL AND BOName <> '' ORDER BY BOName ASC"
                Using cmd As New SQLiteCommand(sql, conn)
                    Using reader = cmd.ExecuteReader()
                        While reader.Read()
                            ' Names are trimmed here, unlike in LoadBONames.
                            cbReportBO.Items.Add(reader("BOName").ToString.Trim)
                        End While
                    End Using
                End Using
                conn.Close()
            End Using
            ' This is reached only if the query succeeds, and it selects "ALL".
            cbReportBO.SelectedIndex = 0
        Catch ex As Exception
            MsgBox("Error loading Offices: " & ex.Message, vbCritical)
        End Try

    End Sub

    Private Sub LoadBONames()
        cbReportBO.Items.Clear()
        cbReportBO.Items.Add("ALL")
        Try
            ' Use DISTINCT to filter duplicates and ensure BOName isn't empty
            Dim queryStr As String = "SELECT DISTINCT BOName FROM MasterTable WHERE BOName IS NOT NULL AND BOName <> '' ORDER BY BOName ASC"
            ' This relies on the form's shared conn already being open; this method neither opens
            ' nor closes it.
            Using cmd As New SQLiteCommand(queryStr, conn)
                Using reader As SQLiteDataReader = cmd.ExecuteReader()
                    While reader.Read()
                        cbReportBO.Items.Add(reader("BOName").ToString())
                    End While
                End Using
            End Using
            cbReportBO.SelectedIndex = 0
        Catch ex As Exception
            MsgBox("Error loading Office names: " & ex.Message, vbCritical)
        End Try
    End Sub

#End Region

End Class
