' Lets the user copy back-office codes from text boxes B6–B20 to the clipboard, open related
' forms, and keep the DgvSB5 grid in step with MultiEntryTable1 in a SQLite file next to the
' executable. It can also export the grid's visible columns to an Excel workbook through COM
' interop. Every database method builds the same connection string from Application.StartupPath.
' Clearing the table and saving on close both reload the grid through Load50RowsToGrid afterwards.
' Saving casts DgvSB5.DataSource to a DataTable, so the grid must be bound to one.
' LoadButtonTextFromDatabase captions and shows or hides buttons BO1–BO20 from table BOFSI1.
Imports System.Data.SQLite
Imports Microsoft.Office.Interop

Partial Public Class PBCover
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the trimmed text of B6, confirming with a message. The whitespace check keeps empty
    ''' text away from Clipboard.SetText, which throws on an empty string.
    ''' </summary>
    Private Sub BO6_Click(sender As Object, e As EventArgs) Handles BO6.Click
        If Not String.IsNullOrWhiteSpace(B6.Text) Then
            Clipboard.SetText(B6.Text.Trim())
            MessageBox.Show("Copied to clipboard: " & B6.Text.Trim(), "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("BO new account code for BO6 is empty.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as BO6, pairing button BO7 with text box B7; the pairs continue up to BO20/B20,
    ''' each with its own handler and its own hard-coded warning text.
    ''' </summary>
    Private Sub BO7_Click(sender As Object, e As EventArgs) Handles BO7.Click
        If Not String.IsNullOrWhiteSpace(B7.Text) Then
            Clipboard.SetText(B7.Text.Trim())
            MessageBox.Show("Copied to clipboard: " & B7.Text.Trim(), "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("BO new account code for BO7 is empty.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' The warning names the button by its fixed name BO8, even when LoadButtonTextFromDatabase has
    ''' given the button a different caption.
    ''' </summary>
    Private Sub BO8_Click(sender As Object, e As EventArgs) Handles BO8.Click
        If Not String.IsNullOrWhiteSpace(B8.Text) Then
            Clipboard.SetText(B8.Text.Trim())
            MessageBox.Show("Copied to clipboard: " & B8.Text.Trim(), "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("BO new account code for BO8 is empty.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub BO9_Click(sender As Object, e As EventArgs) Handles BO9.Click
        If Not String.IsNullOrWhiteSpace(B9.Text) Then
            Clipboard.SetText(B9.Text.Trim())
            MessageBox.Show("Copied to clipboard: " & B9.Text.Trim(), "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("BO new account code for BO9 is empty.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub BO10_Click(sender As Object, e As EventArgs) Handles BO10.Click
        If Not String.IsNullOrWhiteSpace(B10.Text) Then
            Clipboard.SetText(B10.Text.Trim())
            MessageBox.Show("Copied to clipboard: " & B10.Text.Trim(), "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("BO new account code for BO10 is empty.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub BO11_Click(sender As Object, e As EventArgs) Handles BO11.Click
        If Not String.IsNullOrWhiteSpace(B11.Text) Then
            Clipboard.SetText(B11.Text.Trim())
            MessageBox.Show("Copied to clipboard: " & B11.Text.Trim(), "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("BO new account code for BO11 is empty.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Same copy-or-warn logic, for B12.
    ''' </summary>
    Private Sub BO12_Click(sender As Object, e As EventArgs) Handles BO12.Click
        If Not String.IsNullOrWhiteSpace(B12.Text) Then
            Clipboard.SetText(B12.Text.Trim())
            MessageBox.Show("Copied to clipboard: " & B12.Text.Trim(), "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("BO new account code for BO12 is empty.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub BO13_Click(sender As Object, e As EventArgs) Handles BO13.Click
        If Not String.IsNullOrWhiteSpace(B13.Text) Then
            Clipboard.SetText(B13.Text.Trim())
            MessageBox.Show("Copied to clipboard: " & B13.Text.Trim(), "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("BO new account code for BO13 is empty.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub BO14_Click(sender As Object, e As EventArgs) Handles BO14.Click
        If Not String.IsNullOrWhiteSpace(B14.Text) Then
            Clipboard.SetText(B14.Text.Trim())
            MessageBox.Show("Copied to clipboard: " & B14.Text.Trim(), "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("BO new account code for BO14 is empty.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub BO15_Click(sender As Object, e As EventArgs) Handles BO15.Click
        If Not String.IsNullOrWhiteSpace(B15.Text) Then
            Clipboard.SetText(B15.Text.Trim())
            MessageBox.Show("Copied to clipboard: " & B15.Text.Trim(), "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("BO new account code for BO15 is empty.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Same copy-or-warn logic, for B16.
    ''' </summary>
    Private Sub BO16_Click(sender As Object, e As EventArgs) Handles BO16.Click
        If Not String.IsNullOrWhiteSpace(B16.Text) Then
            Clipboard.SetText(B16.Text.Trim())
            MessageBox.Show("Copied to clipboard: " & B16.Text.Trim(), "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("BO new account code for BO16 is empty.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub BO17_Click(sender As Object, e As EventArgs) Handles BO17.Click
        If Not String.IsNullOrWhiteSpace(B17.Text) Then
            Clipboard.SetText(B17.Text.Trim())
            MessageBox.Show("Copied to clipboard: " & B17.Text.Trim(), "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("BO new account code for BO17 is empty.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub BO18_Click(sender As Object, e As EventArgs) Handles BO18.Click
        If Not String.IsNullOrWhiteSpace(B18.Text) Then
            Clipboard.SetText(B18.Text.Trim())
            MessageBox.Show("Copied to clipboard: " & B18.Text.Trim(), "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("BO new account code for BO18 is empty.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub BO19_Click(sender As Object, e As EventArgs) Handles BO19.Click
        If Not String.IsNullOrWhiteSpace(B19.Text) Then
            Clipboard.SetText(B19.Text.Trim())
            MessageBox.Show("Copied to clipboard: " & B19.Text.Trim(), "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("BO new account code for BO19 is empty.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Last of the copy handlers; it has no BO1–BO5 counterparts in this file.
    ''' </summary>
    Private Sub BO20_Click(sender As Object, e As EventArgs) Handles BO20.Click
        If Not String.IsNullOrWhiteSpace(B20.Text) Then
            Clipboard.SetText(B20.Text.Trim())
            MessageBox.Show("Copied to clipboard: " & B20.Text.Trim(), "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("BO new account code for BO20 is empty.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Each click creates and shows a new BOFSI form without blocking, so repeated clicks open
    ''' separate instances.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim nextForm As New BOFSI()
        nextForm.Show()
    End Sub

    ''' <summary>
    ''' Empties MultiEntryTable1 only after the user answers Yes. Any failure is reported in a
    ''' message box instead of being thrown.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"
        If MessageBox.Show("Are you sure you want to delete ALL records from the MultiEntryTable1?", "Confirm Clear All", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
            Try
                Using conn As New SQLiteConnection(connectionString)
                    conn.Open()
                    ' Delete all rows
                    Dim deleteAllSql As String = "DELETE FROM MultiEntryTable1"
                    Using cmd As New SQLiteCommand(deleteAllSql, conn)
                        cmd.ExecuteNonQuery()
                    End Using
                    ' Removing the table's row from sqlite_sequence resets its AUTOINCREMENT
                    ' counter, so the next inserted ID starts again at 1. If no such row exists,
                    ' the delete affects nothing.
                    Dim resetSql As String = "DELETE FROM sqlite_sequence WHERE name = 'MultiEntryTable1'"
                    Using resetCmd As New SQLiteCommand(resetSql, conn)
                        resetCmd.ExecuteNonQuery()
                    End Using
                End Using
                ' Runs after the connection is disposed, so the grid shows the now-empty table.
                Load50RowsToGrid()
                MessageBox.Show("All  records have been successfully deleted.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show("Error clearing data: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes a title in row 1, blank row 2, headers in row 3 and data from row 4, using only
    ''' visible grid columns, then lets the user save and open the file.
    ''' </summary>
    Private Sub ExportBOFSIToExcel()
        'Check if DataGridView has any rows
        Dim hasData As Boolean = False
        ' The grid's placeholder row for new entries does not count as data.
        For Each row As DataGridViewRow In DgvSB5.Rows
            If Not row.IsNewRow Then
                hasData = True
                Exit For
            End If
        Next

        If Not hasData Then
            MsgBox("No data available to export.", vbExclamation)
            Exit Sub
        End If

        Try
            ' Create Excel Application
            Dim excelApp As New Excel.Application
            Dim workbook As Excel.Workbook = excelApp.Workbooks.Add
            Dim worksheet As Excel.Worksheet = workbook.Sheets(1)

            ' Add header
            worksheet.Cells(1, 1) = "BOFSI REPORT"

            ' Add column headers (only visible columns)
            Dim visibleColCount As Integer = 0
            ' The visible-column count sets how wide the title merge and the border range are.
            For Each col As DataGridViewColumn In DgvSB5.Columns
                If col.Visible Then visibleColCount += 1
            Next

            ' For example, 7 visible columns give "G", so the title spans A1:G1.
            Dim lastCol As String = GetExcelColumnLetter(visibleColCount)

            ' Merge A1 to last column
            worksheet.Range("A1:" & lastCol & "1").Merge()

            ' Style header
            worksheet.Range("A1").Font.Bold = True
            worksheet.Range("A1").Font.Size = 14
            worksheet.Range("A1").HorizontalAlignment = Excel.Constants.xlCenter

            ' Hidden columns are skipped without advancing excelCol, so visible columns land in
            ' adjacent Excel columns.
            Dim excelCol As Integer = 1
            For Each col As DataGridViewColumn In DgvSB5.Columns
                If col.Visible Then
                    worksheet.Cells(3, excelCol) = col.HeaderText
                    worksheet.Cells(3, excelCol).Font.Bold = True
                    ' VB's RGB packs red + green*256 + blue*65536, the same layout Excel's
                    ' Interior.Color reads, so the value passes straight through.
                    worksheet.Cells(3, excelCol).Interior.Color = RGB(220, 230, 241)
                    excelCol += 1
                End If
            Next

            ' Add data rows
            Dim excelRow As Integer = 4
            ' Walks the same visible columns in the same order as the header loop, so each value
            ' lines up under its header.
            For Each row As DataGridViewRow In DgvSB5.Rows
                If Not row.IsNewRow Then
                    excelCol = 1

                    For Each col As DataGridViewColumn In DgvSB5.Columns
                        If col.Visible Then

                            Dim cellValue As String = ""
                            ' A Nothing cell becomes an empty string; DBNull.Value is not Nothing
                            ' but also converts to an empty string.
                            If row.Cells(col.Index).Value IsNot Nothing Then
                                cellValue = row.Cells(col.Index).Value.ToString()
                            End If

                            ' The Text format is set before the value is written, so strings such
                            ' as account numbers with leading zeros or long digit runs stay as
                            ' typed and are not turned into numbers.
                            worksheet.Cells(excelRow, excelCol).NumberFormat = "@"
                            worksheet.Cells(excelRow, excelCol).Value = cellValue

                            excelCol += 1
                        End If
                    Next
                    ' After the loop excelRow points one past the last data row.
                    excelRow += 1
                End If
            Next

            ' Auto-fit columns
            worksheet.Columns.AutoFit()

            ' Add borders
            worksheet.Range("A3:" & lastCol & (excelRow - 1).ToString).Borders.LineStyle = 1

            ' Save file
            Dim saveFileDialog As New SaveFileDialog()
            saveFileDialog.Filter = "Excel Workbook (*.xlsx)|*.xlsx"
            ' The timestamp in the suggested name keeps repeated exports from proposing the same
            ' file.
            saveFileDialog.FileName = "BOFSI_Report_" & DateTime.Now.ToString("yyyyMMdd_HHmmss") & ".xlsx"
            If saveFileDialog.ShowDialog() = DialogResult.OK Then
                workbook.SaveAs(saveFileDialog.FileName)
                ' The workbook was already saved by SaveAs, so it is closed without saving again
                ' before Excel quits. The COM objects are then released innermost first.
                workbook.Close(False)
                excelApp.Quit()

                ReleaseObject(worksheet)
                ReleaseObject(workbook)
                ReleaseObject(excelApp)

                ' Open the file
                Dim psi As New ProcessStartInfo() With {.FileName = saveFileDialog.FileName, .UseShellExecute = True}
                Process.Start(psi)

                MsgBox("Excel file created successfully.", vbInformation)
            Else
                ' On cancel Excel is shut down the same way, but nothing is written.
                workbook.Close(False)
                excelApp.Quit()
                ReleaseObject(worksheet)
                ReleaseObject(workbook)
                ReleaseObject(excelApp)
            End If

        Catch ex As Exception
            ' Any COM or file error is shown to the user and not rethrown.
            MsgBox(ex.Message, vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Converts a 1-based column number to letters in bijective base 26. Trace for 28: modulo = 27
    ''' Mod 26 = 1 gives "B", then col = (28 - 1 - 1) \ 26 = 1; next modulo = 0 gives "A" and col =
    ''' 0, so the result is "AB". Zero or a negative number returns an empty string.
    ''' </summary>
    Private Function GetExcelColumnLetter(ByVal col As Integer) As String
        ' Convert column number to Excel letter (1 = A, 26 = Z, 27 = AA, ...)
        Dim columnName As String = ""
        While col > 0
            Dim modulo As Integer = (col - 1) Mod 26
            columnName = Chr(65 + modulo) & columnName
            col = (col - modulo - 1) \ 26
        End While
        Return columnName
    End Function

    ''' <summary>
    ''' Export runs only from this button.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ExportBOFSIToExcel()
    End Sub


    ''' <summary>
    ''' Opens one connection and runs one query per number from 1 to 20, captioning the button of
    ''' the same number. A number without a matching button is skipped.
    ''' </summary>
    Private Sub LoadButtonTextFromDatabase()
        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"

        Using conn As New SQLiteConnection(connectionString)
            conn.Open()

            For i As Integer = 1 To 20
                Dim buttonName As String = "BO" & i.ToString()
                ' Searching with True includes nested containers, so buttons inside panels are
                ' found.
                Dim buttons() As Control = Me.Controls.Find(buttonName, True)

                If buttons.Length > 0 Then
                    ' The CAST lets rows whose S.NO is stored as text, for example '7', match the
                    ' integer parameter. If several rows match, ExecuteScalar returns BOname from
                    ' the first.
                    Dim sql As String = "SELECT BOname FROM BOFSI1 WHERE CAST([S.NO] AS INTEGER) = @sno"
                    Using cmd As New SQLiteCommand(sql, conn)
                        cmd.Parameters.AddWithValue("@sno", i)
                        Dim result = cmd.ExecuteScalar()

                        If result IsNot Nothing AndAlso Not IsDBNull(result) Then
                            buttons(0).Text = result.ToString()
                            buttons(0).Visible = True
                        Else
                            ' A missing or null BOname hides the button and restores its default
                            ' caption.
                            buttons(0).Text = "BO" & i.ToString()
                            buttons(0).Visible = False
                        End If
                    End Using
                End If
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Saves grid edits back to MultiEntryTable1 while the form closes. Closing is never cancelled,
    ''' so if saving fails the error is shown and the form still closes.
    ''' </summary>
    Private Sub PBCover_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Commits an in-progress cell edit into the bound DataTable; without it the last typed
        ' value would not be marked as a change.
        DgvSB5.EndEdit()
        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"
        Try
            Using conn As New SQLiteConnection(connectionString)
                conn.Open()
                ' Always load full table structure
                Dim sql As String = "SELECT ID, BO, RefNo, Amount, NomNo, AcctNo, Remarks FROM MultiEntryTable1"
                Using adapter As New SQLiteDataAdapter(sql, conn)
                    ' Create command builder BEFORE modifying data (important!)
                    Using builder As New SQLiteCommandBuilder(adapter)
                        Dim dataTable As DataTable = CType(DgvSB5.DataSource, DataTable)
                        If dataTable IsNot Nothing Then
                            ' Runs backwards because rows are removed inside the loop; a forward
                            ' index would skip the row after each removal.
                            For i As Integer = dataTable.Rows.Count - 1 To 0 Step -1
                                Dim row As DataRow = dataTable.Rows(i)
                                ' Check if this is a newly added or modified row
                                If row.RowState = DataRowState.Added OrElse row.RowState = DataRowState.Modified Then
                                    ' Check if row contains ONLY auto-incremented ID (all other columns empty)
                                    Dim isOnlyID As Boolean = True
                                    For Each col As DataColumn In dataTable.Columns
                                        ' A column counts as filled only if it is not ID, not
                                        ' null, and not blank after trimming.
                                        If col.ColumnName <> "ID" AndAlso Not IsDBNull(row(col)) AndAlso row(col).ToString().Trim() <> "" Then
                                            isOnlyID = False
                                            Exit For
                                        End If
                                    Next

                                    ' Only remove if: row is newly added AND only contains the auto-incremented ID
                                    If isOnlyID AndAlso row.RowState = DataRowState.Added Then
                                        dataTable.Rows.Remove(row)
                                    End If
                                End If
                            Next
                            ' Update the data
                            adapter.Update(dataTable)
                        End If
                    End Using
                End Using
            End Using
            ' Reloading after Update refreshes the grid from the table.
            Load50RowsToGrid()
            MessageBox.Show("Changes saved successfully.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show("Error saving data: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Each click shows a new PBStock form without blocking.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim nextForm As New PBStock()
        nextForm.Show()
    End Sub

    ''' <summary>
    ''' Empty handler; clicking cell content in the grid does nothing extra.
    ''' </summary>
    Private Sub DgvSB5_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvSB5.CellContentClick

    End Sub

    ''' <summary>
    ''' Empty handler; the panel is painted normally.
    ''' </summary>
    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub

    ''' <summary>
    ''' Has no Handles clause, so nothing in this file connects it to an event.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs)

    End Sub

End Class
