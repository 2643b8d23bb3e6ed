' Builds Excel lists of accounts, titled as PBs received or not received, for one financial year
' and one or all offices, based on that year's column in MasterTable. GenerateReport opens Excel
' through late-bound COM and fetches each office's rows with GetDataForBO. It hands those rows to
' ExportDataToSheet, which writes them onto one shared sheet and advances a row counter passed by
' reference. ApplyFinalFormatting then uses that final counter to set the print area.
' ProcessSingleBOReport is a separate path that runs a similar query and passes its results to
' ExportToMultiColumnExcel instead.
Imports System.Data.SQLite

Partial Public Class SplEB
    Inherits System.Windows.Forms.Form

#Region "Interest Check Tab Code"
#Region "Report Generation"

    ''' <summary>
    ''' If the user declines, the text reverts to txtWorkingFY.Text, so a different year is used
    ''' only once confirmed; the reverted text matches the working year, so it never prompts a
    ''' second time.
    ''' </summary>
    Private Sub cbReportFY_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbReportFY.SelectedIndexChanged
        If cbReportFY.Text <> txtWorkingFY.Text Then
            If MsgBox("You are selecting a different Financial Year than the current working session (" & txtWorkingFY.Text & "). Do you want to proceed with this report?", vbQuestion + vbYesNo, "Change Report Year") = vbNo Then
                cbReportFY.Text = txtWorkingFY.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' isReceived is passed unchanged to both the query and the sheet writer, so the titles and the
    ''' third column always match the rows fetched.
    ''' </summary>
    Private Sub GenerateReport(isReceived As Boolean)
        lblStatus2.Visible = True

        Dim selectedFY As String = cbReportFY.Text
        Dim selectedBO As String = cbReportBO.Text

        ' 1. Initialize Excel
        Dim xlApp As Object = CreateObject("Excel.Application")
        ' Only the first sheet of a new workbook is used; each office is appended below the
        ' previous one on it.
        Dim xlWS As Object = xlApp.Workbooks.Add().Sheets(1)
        ' r is passed ByRef to ExportDataToSheet, so after each office it points two rows below
        ' that office's last strip, where the next title goes.
        Dim r As Integer = 1 ' Start from row 1 for Merge
        Try
            xlApp.ScreenUpdating = False
            ' Text format on A:O makes Excel keep account numbers and dates exactly as the strings
            ' written, instead of converting them to numbers.
            xlWS.Columns("A:O").NumberFormat = "@"

            ' 2. Loop through BOs
            If selectedBO = "ALL" Then
                ' Starts at index 1, so the item at index 0 is never queried; an office with no
                ' matching rows adds nothing to the sheet.
                For i As Integer = 1 To cbReportBO.Items.Count - 1
                    Dim currentBO As String = cbReportBO.Items(i).ToString()
                    lblStatus.Text = "Adding BO: " & currentBO

                    lblStatus2.Visible = True
                    ' DoEvents lets the status labels repaint, since this COM loop runs on the UI
                    ' thread.
                    Application.DoEvents()

                    Dim dtBO As DataTable = GetDataForBO(currentBO, selectedFY, isReceived)
                    If dtBO.Rows.Count > 0 Then
                        ' Pass the worksheet and the incrementing row index
                        ExportDataToSheet(xlWS, dtBO, currentBO, isReceived, r)
                    End If
                Next
            Else
                Dim dtSingle As DataTable = GetDataForBO(selectedBO, selectedFY, isReceived)
                If dtSingle.Rows.Count > 0 Then
                    ExportDataToSheet(xlWS, dtSingle, selectedBO, isReceived, r)
                End If
            End If

            ' 3. Apply "Print-Ready" Formatting to the finished sheet
            ApplyFinalFormatting(xlWS, r)

            ' Screen updating is restored and Excel shown only after all writing and formatting
            ' are done.
            MsgBox("Single report file generated successfully!", vbInformation)
            xlApp.ScreenUpdating = True
            xlApp.Visible = True

            lblStatus.Text = ""
            lblStatus2.Visible = False

        Catch ex As Exception
            ' On failure Excel is still made visible, leaving the partly filled workbook for the
            ' user.
            xlApp.Visible = True
            MsgBox("Error: " & ex.Message)
        End Try
    End Sub

    Private Sub ProcessSingleBOReport(boName As String, fy As String, isReceived As Boolean)
        ' The year text becomes a column name, e.g. 2023-24 gives FY_2023_24; any ] is doubled
        ' because the name sits inside square brackets, where a parameter cannot be used.
        Dim fyColumn As String = "FY_" & fy.Replace("-", "_").Replace("]", "]]")
        Dim query As String = ""

        If isReceived Then
            query = "SELECT AccountNo, [" & fyColumn & "] as Val, Scheme FROM MasterTable " & "WHERE [" & fyColumn & "] IS NOT NULL AND [" & fyColumn & "] <> '' AND BOName = @bo"
        Else
            ' Not-received rows return an empty Val, so only account and scheme carry data.
            query = "SELECT AccountNo, '' as Val, Scheme FROM MasterTable " & "WHERE ([" & fyColumn & "] IS NULL OR [" & fyColumn & "] = '') AND BOName = @bo"
        End If

        ' Sorting by scheme, then account, keeps each scheme's accounts together in the output.
        query &= " ORDER BY Scheme ASC, AccountNo ASC"

        Try
            Dim dt As New DataTable()
            Using cmd As New SQLiteCommand(query, conn)
                cmd.Parameters.AddWithValue("@bo", boName)
                Using da As New SQLiteDataAdapter(cmd)
                    da.Fill(dt)
                End Using
            End Using

            If dt.Rows.Count > 0 Then
                ExportToMultiColumnExcel(dt, boName, fy, isReceived)
            End If
        Catch ex As Exception
            ' Errors are shown per office and swallowed, so the method returns normally after one
            ' message.
            MsgBox("Error processing " & boName & ": " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes dt in strips of up to four side-by-side blocks of up to 50 rows, so a strip holds at
    ''' most 200 records; e.g. 230 rows give a full first strip and a second strip with 30 rows in
    ''' its first block, numbered from 201 because serial numbers continue across strips.
    ''' </summary>
    Private Sub ExportDataToSheet(xlWS As Object, dt As DataTable, boName As String, isReceived As Boolean, ByRef currentSheetRow As Integer)
        Dim maxRows As Integer = 50
        Dim totalRows As Integer = dt.Rows.Count
        Dim currentProcessingIndex As Integer = 0

        ' Loop as long as we have data rows left
        While currentProcessingIndex < totalRows
            ' 1. Add BO Title
            With xlWS
                ' The title spans columns 1 to 15 (A to O), the full width of four blocks.
                With .Range(.Cells(currentSheetRow, 1), .Cells(currentSheetRow, 15))
                    .Merge()
                    .Value = "List of PBs " & If(isReceived, "", "not ") & "received for interest posting from " & boName & " BO"
                    .Font.Bold = True
                    .HorizontalAlignment = -4108 ' Center
                End With
            End With
            currentSheetRow += 1
            lblStatus2.Visible = True

            ' 2. Add up to 4 horizontal blocks, each with its headings and data
            ' We also keep track of the 'lastSheetRow' used in this horizontal strip
            Dim firstHeaderRow As Integer = currentSheetRow
            ' lastSheetRow tracks the deepest data row in the strip; blocks fill left to right, so
            ' the first block is the deepest.
            Dim lastSheetRow As Integer = firstHeaderRow

            For blockIdx As Integer = 0 To 3
                If currentProcessingIndex >= totalRows Then Exit For

                ' Each block takes four columns, three used and one gap, so blocks start at
                ' columns 1, 5, 9 and 13 (A, E, I, M).
                Dim colStart As Integer = (blockIdx * 4) + 1

                ' Headings
                xlWS.Cells(firstHeaderRow, colStart).Value = "S.No"
                xlWS.Cells(firstHeaderRow, colStart + 1).Value = "Account No"
                xlWS.Cells(firstHeaderRow, colStart + 2).Value = If(isReceived, "Date", "Scheme")
                xlWS.Range(xlWS.Cells(firstHeaderRow, colStart), xlWS.Cells(firstHeaderRow, colStart + 2)).Font.Bold = True

                ' 3. Add up to 50 rows of Data in this block
                For i As Integer = 1 To maxRows
                    If currentProcessingIndex >= totalRows Then Exit For

                    ' With the title at row 1, the headings are at row 2 and data fills rows 3 to
                    ' 52.
                    Dim rowInBlock As Integer = firstHeaderRow + i
                    If rowInBlock > lastSheetRow Then lastSheetRow = rowInBlock

                    ' S.No
                    xlWS.Cells(rowInBlock, colStart).Value = (currentProcessingIndex + 1).ToString()

                    ' Account No
                    Dim accValStr As String = SafeExcelText(dt.Rows(currentProcessingIndex)("AccountNo").ToString)
                    xlWS.Cells(rowInBlock, colStart + 1).Value = accValStr

                    ' Date/Scheme
                    Dim otherValStr As String
                    ' The third column holds the year's value for received rows and the scheme
                    ' otherwise, matching the heading chosen above.
                    If isReceived Then
                        otherValStr = dt.Rows(currentProcessingIndex)("Val").ToString()
                    Else
                        otherValStr = dt.Rows(currentProcessingIndex)("Scheme").ToString()
                    End If
                    xlWS.Cells(rowInBlock, colStart + 2).Value = SafeExcelText(otherValStr)

                    ' Borders
                    xlWS.Range(xlWS.Cells(rowInBlock, colStart), xlWS.Cells(rowInBlock, colStart + 2)).Borders.LineStyle = 1

                    ' The shared index carries across blocks and strips, so the next block resumes
                    ' where this one stopped.
                    currentProcessingIndex += 1
                Next
            Next

            ' Update the main sheet row counter to be below the deepest row in this strip
            currentSheetRow = lastSheetRow + 2  ' +2 to leave a blank row before the next heading

            ' Set Page Break AFTER the gap so the break lands at the start of the new heading
            xlWS.HPageBreaks.Add(Before:=xlWS.Cells(currentSheetRow, 1))
        End While
        ' On return currentSheetRow is two rows below the last data row, e.g. 54 after one full
        ' strip begun at row 1; the caller uses it for the next office or for the print area.
        lblStatus2.Visible = False
    End Sub

    Private Function GetDataForBO(ByVal boName As String, ByVal fy As String, ByVal isReceived As Boolean) As DataTable
        ' Uses the same column naming and bracket escaping as ProcessSingleBOReport.
        Dim fyColumn As String = "FY_" & fy.Replace("-", "_").Replace("]", "]]")
        Dim query As String = "SELECT AccountNo, [" & fyColumn & "] as Val, Scheme FROM MasterTable " & "WHERE BOName = @bo "

        If isReceived Then
            ' Received rows also exclude the value CLD/TFD, which is neither null nor empty, so
            ' such accounts appear in neither list.
            query &= "AND ([" & fyColumn & "] IS NOT NULL AND [" & fyColumn & "] <> '' AND [" & fyColumn & "] <> 'CLD/TFD')"
        Else
            query &= "AND ([" & fyColumn & "] IS NULL OR [" & fyColumn & "] = '')"
        End If

        query &= " ORDER BY Scheme ASC, AccountNo ASC"

        Dim dt As New DataTable()
        Using cmd As New SQLiteCommand(query, conn)
            cmd.Parameters.AddWithValue("@bo", boName)
            Dim da As New SQLiteDataAdapter(cmd)
            da.Fill(dt)
        End Using
        ' An office with no matching rows gives an empty table, which both callers check before
        ' exporting.
        Return dt
    End Function

    Private Sub ApplyFinalFormatting(xlWS As Object, lastRow As Integer)
        ' 1. Page Setup
        With xlWS.PageSetup
            ' PageSetup margins are in points; 7.2 points is a tenth of an inch.
            .LeftMargin = 7.2
            .RightMargin = 0
            .TopMargin = 7.2
            .BottomMargin = 7.2
            .Zoom = 100
            ' lastRow is the caller's next free row, two below the last data row, so ending the
            ' area at lastRow - 1 includes one trailing blank row.
            .PrintArea = "$A$1:$O$" & (lastRow - 1)
        End With

        ' 2. Auto-fit columns (to fill up remaining space)
        xlWS.Columns("A:O").EntireColumn.AutoFit()

        ' Columns D, H, L are just gaps, so shrink them to save space
        xlWS.Columns("D:D").ColumnWidth = 0
        xlWS.Columns("H:H").ColumnWidth = 0
        xlWS.Columns("L:L").ColumnWidth = 0
        ' AutoFit has already run, so these fixed widths override it for the third column of each
        ' block (C, G, K, O), which holds the date or scheme.
        xlWS.Columns("C:C").ColumnWidth = 5.7
        xlWS.Columns("G:G").ColumnWidth = 5.7
        xlWS.Columns("K:K").ColumnWidth = 5.7
        xlWS.Columns("O:O").ColumnWidth = 5.7
    End Sub
#End Region
#End Region

End Class
