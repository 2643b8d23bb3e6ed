' Builds a paged Excel index register of BOPR receipts and deletes the newest receipt shown in
' each of three grids. GenerateBOPRReport_Fast starts Excel through late-bound COM and fetches a
' table for SB26, SB28 and MS87, in that order, through GetBOPRData. It passes each non-empty
' table to ExportBOPR_Fast, which writes 50-row pages and advances one row counter shared by
' reference. The three delete handlers follow one pattern: take the last grid row with a non-blank
' book number, confirm, run a parameterized DELETE on BOPR over the shared Conn, then reload that
' grid.
Imports System.Data.SQLite

Partial Public Class BOPRR
    Inherits Form

#Region "Export to Excel - FAST"
    ''' <summary>
    ''' Writes dt in blocks of up to 50 rows, each with its own title, header row, data and page
    ''' break. currentRow is ByRef, so the caller's counter ends just past this type's last block
    ''' and the next type continues below it. For example, 120 rows give blocks of 50, 50 and 20.
    ''' </summary>
    Private Sub ExportBOPR_Fast(xlWS As Object, dt As DataTable, boType As String, ByRef currentRow As Integer)
        ' Process 50 rows at a time
        Const ROWS_PER_PAGE As Integer = 50
        Dim totalRows As Integer = dt.Rows.Count
        Dim processedRows As Integer = 0
        Dim officeName As String = CBOffice11.Text.Trim()

        While processedRows < totalRows
            ' --- 1. TITLE (Merged across A:H) ---
            Dim titleRange As Object = xlWS.Range(xlWS.Cells(currentRow, 1), xlWS.Cells(currentRow, 8))
            ' The title is merged across eight columns, while the headers and data use seven.
            titleRange.Merge()
            titleRange.Value = $"{boType} Index Register of {officeName}"
            With titleRange
                .Font.Bold = True
                .Font.Size = 14
                ' -4108 is Excel's xlCenter constant; it is passed as a number because the
                ' worksheet is late-bound.
                .HorizontalAlignment = -4108
                .VerticalAlignment = -4108
            End With
            currentRow += 1

            ' --- 2. HEADERS ---
            Dim headerRow As Integer = currentRow
            xlWS.Cells(headerRow, 1).Value = "S.No"
            xlWS.Cells(headerRow, 2).Value = "PRType"
            xlWS.Cells(headerRow, 3).Value = "Date"
            xlWS.Cells(headerRow, 4).Value = "PRNo"
            xlWS.Cells(headerRow, 5).Value = "BookNo"
            xlWS.Cells(headerRow, 6).Value = "Status"
            xlWS.Cells(headerRow, 7).Value = "Remarks"

            xlWS.Range(xlWS.Cells(headerRow, 1), xlWS.Cells(headerRow, 7)).Font.Bold = True
            xlWS.Range(xlWS.Cells(headerRow, 1), xlWS.Cells(headerRow, 7)).HorizontalAlignment = -4108
            currentRow += 1

            ' Sets the size of this block as the smaller of 50 and the rows still unwritten. With
            ' 120 rows, the third pass gets 120 - 100 = 20.
            Dim dataTableRowCount As Integer = Math.Min(ROWS_PER_PAGE, totalRows - processedRows)

            ' Prepare 2D Array 
            Dim arr(dataTableRowCount - 1, 6) As Object

            ' processedRows serves as both the source index and the serial number, so S.No runs on
            ' across pages (the second page starts at 51) instead of restarting.
            For i As Integer = 0 To dataTableRowCount - 1
                Dim dr As DataRow = dt.Rows(processedRows)
                arr(i, 0) = processedRows + 1                       ' S.No
                arr(i, 1) = dr("PRType").ToString()                 ' PRType
                ' The leading apostrophe makes Excel store the date as text, keeping the string
                ' exactly as ToString produced it rather than letting Excel reparse it.
                arr(i, 2) = "'" & dr("Date").ToString()             ' Date
                arr(i, 3) = dr("PRNo").ToString()                   ' PRNo
                arr(i, 4) = dr("BookNo").ToString()                 ' BookNo
                arr(i, 5) = dr("Remarks").ToString()                ' Status
                arr(i, 6) = ""
                processedRows += 1
            Next

            ' Write array instantly
            Dim startCell As Object = xlWS.Cells(currentRow, 1)
            Dim endCell As Object = xlWS.Cells(currentRow + dataTableRowCount - 1, 7)
            ' Assigning a 2D array to a range of the same shape (rows by 7) writes every cell in
            ' one COM call instead of one call per cell.
            xlWS.Range(startCell, endCell).Value = arr

            currentRow += dataTableRowCount

            ' ONE blank row between Pages
            currentRow += 1
            ' Worked example for the first block: the title is on row 1, headers on row 2 and data
            ' on rows 3 to 52. currentRow becomes 54, the break goes before row 54, and the next
            ' title lands on row 55. This leaves row 53 blank at the end of page 1 and row 54
            ' blank at the top of page 2.
            xlWS.HPageBreaks.Add(Before:=xlWS.Cells(currentRow, 1))

            currentRow += 1
            ' Pumps pending window messages between blocks so the form stays responsive and
            ' repaints during long exports. It also lets other UI events run in the middle of the
            ' export.
            Application.DoEvents()
        End While
    End Sub

    ''' <summary>
    ''' Builds the whole workbook for the given date range and office, then leaves it open and
    ''' visible for the user. The code never saves it.
    ''' </summary>
    Private Sub GenerateBOPRReport_Fast(ByVal fromDate As Date, ByVal toDate As Date)
        lblstatusreport.Text = "Exporting Data to Excel"
        Dim officeName As String = CBOffice11.Text
        Dim boTypes As String() = {"SB26", "SB28", "MS87"}

        ' CreateObject needs Excel installed, and it sits outside the Try, so a failure here is
        ' not caught by this method.
        Dim xlApp As Object = CreateObject("Excel.Application")
        Dim xlWB As Object = xlApp.Workbooks.Add()
        Dim xlWS As Object = xlWB.Sheets(1)

        Dim currentRow As Integer = 1 ' Start directly at the very top of Page 1

        Try
            ' Turning off screen updating, events and alerts speeds up the many cell writes and
            ' suppresses prompts while the sheet is built.
            xlApp.ScreenUpdating = False
            xlApp.EnableEvents = False
            xlApp.DisplayAlerts = False

            ' --- LOOP THROUGH EACH BOTYPE ---
            For Each boType As String In boTypes
                Dim dt As DataTable = GetBOPRData(boType, officeName, fromDate, toDate)

                ' Skipping empty tables means a type with no receipts gets no title, header or
                ' page break.
                If dt.Rows.Count > 0 Then
                    ExportBOPR_Fast(xlWS, dt, boType, currentRow)
                End If
            Next

            ' --- AUTOFIT ---
            xlWS.Columns.AutoFit()
            ' Fixes column C (Date) at width 12 after AutoFit, overriding the width AutoFit chose.
            xlWS.Columns("C").ColumnWidth = 12

            xlApp.ScreenUpdating = True
            ' -4137 is Excel's xlMaximized constant.
            xlApp.WindowState = -4137
            xlApp.Visible = True
        Catch ex As Exception
            ' On failure the workbook is closed unsaved and Excel is quit. xlApp is set to Nothing
            ' so the Finally block does not touch the released application.
            MsgBox("Error: " & ex.Message)
            xlWB.Close(False)
            xlApp.Quit()
            xlApp = Nothing
        Finally
            ' Screen updating is restored whenever Excel is still running.
            If xlApp IsNot Nothing Then xlApp.ScreenUpdating = True
        End Try
    End Sub

#End Region
    Private Sub GroupBox5_Enter(sender As Object, e As EventArgs) Handles GroupBox5.Enter

    End Sub

    ''' <summary>
    ''' Deletes the last SB26 record listed in Dgv26 after the user confirms.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        If Dgv26.Rows.Count = 0 Then
            MessageBox.Show("No records to delete.")
            Exit Sub
        End If

        ' The final grid row may be the blank new-row placeholder. If its book-number cell is
        ' empty, the code steps back exactly one row.
        Dim lastIndex As Integer = Dgv26.Rows.Count - 1
        If Dgv26.Rows(lastIndex).Cells(1).Value Is Nothing OrElse String.IsNullOrWhiteSpace(Dgv26.Rows(lastIndex).Cells(1).Value.ToString()) Then
            lastIndex -= 1
        End If

        ' This is reached when the grid holds only that blank row, which sets lastIndex to -1.
        If lastIndex < 0 Then
            MessageBox.Show("No valid records found to delete.")
            Exit Sub
        End If

        Dim selectedRow As DataGridViewRow = Dgv26.Rows(lastIndex)
        Dim bNo As String = selectedRow.Cells(1).Value.ToString().Trim()
        Dim rNo As String = selectedRow.Cells(2).Value.ToString().Trim()

        If MessageBox.Show("Are you sure you want to delete SB26 record:" & vbCrLf &
                       "Book No: " & bNo & vbCrLf &
                       "Receipt No: " & rNo & "?",
                       "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
            Try
                ' Conn is shared. It is opened here if closed and left open afterwards.
                If Conn.State = ConnectionState.Closed Then Conn.Open()
                ' The CASTs compare stored values as text, so a BookNo stored as the integer 12
                ' matches the parameter "12". TRIM on both sides ignores padding around the stored
                ' PRType.
                Dim delSql As String =
                    "DELETE FROM BOPR" & vbCrLf &
                    " WHERE TRIM(PRType)=TRIM(@PRType)" & vbCrLf &
                    " AND CAST(BookNo AS TEXT)=@bNo" & vbCrLf &
                    " AND CAST(PRNo AS TEXT)=@rNo"
                Using deleteCmd As New SQLiteCommand(delSql, Conn)
                    deleteCmd.Parameters.AddWithValue("@PRType", "SB26")
                    deleteCmd.Parameters.AddWithValue("@bNo", bNo.Trim())
                    deleteCmd.Parameters.AddWithValue("@rNo", rNo.Trim())
                    ' ExecuteNonQuery returns the affected row count. Every row sharing this type,
                    ' book number and receipt number is removed, so n can exceed 1.
                    Dim n As Integer = deleteCmd.ExecuteNonQuery()
                    If n > 0 Then
                        MessageBox.Show("Deleted successfully")
                        ' Reloads the grid so it shows the table after the delete.
                        LoadDgv26()
                    Else
                        MessageBox.Show("No matching record found in DB. Delete failed.")
                    End If
                End Using
            Catch ex As Exception
                MessageBox.Show("Error deleting record: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Same steps as Button8_Click, applied to SB28 records in Dgv28 and reloaded with LoadDgv28.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs)

        If Dgv28.Rows.Count = 0 Then
            MessageBox.Show("No records to delete.")
            Exit Sub
        End If

        Dim lastIndex As Integer = Dgv28.Rows.Count - 1
        If Dgv28.Rows(lastIndex).Cells(1).Value Is Nothing OrElse String.IsNullOrWhiteSpace(Dgv28.Rows(lastIndex).Cells(1).Value.ToString()) Then
            lastIndex -= 1
        End If

        If lastIndex < 0 Then
            MessageBox.Show("No valid records found to delete.")
            Exit Sub
        End If

        Dim selectedRow As DataGridViewRow = Dgv28.Rows(lastIndex)
        Dim bNo As String = selectedRow.Cells(1).Value.ToString().Trim()
        Dim rNo As String = selectedRow.Cells(2).Value.ToString().Trim()

        If MessageBox.Show("Are you sure you want to delete SB28 record:" & vbCrLf &
                       "Book No: " & bNo & vbCrLf &
                       "Receipt No: " & rNo & "?",
                       "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
            Try
                If Conn.State = ConnectionState.Closed Then Conn.Open()
                Dim delSql As String =
                    "DELETE FROM BOPR" & vbCrLf &
                    " WHERE TRIM(PRType)=TRIM(@PRType)" & vbCrLf &
                    " AND CAST(BookNo AS TEXT)=@bNo" & vbCrLf &
                    " AND CAST(PRNo AS TEXT)=@rNo"
                Using deleteCmd As New SQLiteCommand(delSql, Conn)
                    deleteCmd.Parameters.AddWithValue("@PRType", "SB28")
                    deleteCmd.Parameters.AddWithValue("@bNo", bNo.Trim())
                    deleteCmd.Parameters.AddWithValue("@rNo", rNo.Trim())
                    Dim n As Integer = deleteCmd.ExecuteNonQuery()
                    If n > 0 Then
                        MessageBox.Show("Deleted successfully")
                        LoadDgv28()
                    Else
                        MessageBox.Show("No matching record found in DB. Delete failed.")
                    End If
                End Using
            Catch ex As Exception
                MessageBox.Show("Error deleting record: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Same steps as Button8_Click, applied to MS87 records in Dgv87 and reloaded with LoadDgv87.
    ''' </summary>
    Private Sub Button10_Click_1(sender As Object, e As EventArgs)
        If Dgv87.Rows.Count = 0 Then
            MessageBox.Show("No records to delete.")
            Exit Sub
        End If

        Dim lastIndex As Integer = Dgv87.Rows.Count - 1
        If Dgv87.Rows(lastIndex).Cells(1).Value Is Nothing OrElse String.IsNullOrWhiteSpace(Dgv87.Rows(lastIndex).Cells(1).Value.ToString()) Then
            lastIndex -= 1
        End If

        If lastIndex < 0 Then
            MessageBox.Show("No valid records found to delete.")
            Exit Sub
        End If

        Dim selectedRow As DataGridViewRow = Dgv87.Rows(lastIndex)
        Dim bNo As String = selectedRow.Cells(1).Value.ToString().Trim()
        Dim rNo As String = selectedRow.Cells(2).Value.ToString().Trim()

        If MessageBox.Show("Are you sure you want to delete MS87 record:" & vbCrLf &
                       "Book No: " & bNo & vbCrLf &
                       "Receipt No: " & rNo & "?",
                       "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
            Try
                If Conn.State = ConnectionState.Closed Then Conn.Open()
                Dim delSql As String =
                    "DELETE FROM BOPR" & vbCrLf &
                    " WHERE TRIM(PRType)=TRIM(@PRType)" & vbCrLf &
                    " AND CAST(BookNo AS TEXT)=@bNo" & vbCrLf &
                    " AND CAST(PRNo AS TEXT)=@rNo"
                Using deleteCmd As New SQLiteCommand(delSql, Conn)
                    deleteCmd.Parameters.AddWithValue("@PRType", "MS87")
                    deleteCmd.Parameters.AddWithValue("@bNo", bNo.Trim())
                    deleteCmd.Parameters.AddWithValue("@rNo", rNo.Trim())
                    Dim n As Integer = deleteCmd.ExecuteNonQuery()
                    If n > 0 Then
                        MessageBox.Show("Deleted successfully")
                        LoadDgv87()
                    Else
                        MessageBox.Show("No matching record found in DB. Delete failed.")
                    End If
                End Using
            Catch ex As Exception
                MessageBox.Show("Error deleting record: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

    End Sub
End Class
