' Shows an error ledger from the SQLite table SplErrorBook, lets the user edit two of its columns,
' and writes the edited rows back in one transaction. The shared dtErrors table carries data
' between the steps: LoadAllErrorBookData fills it and binds dgvErrors to it, and btnSave_Click
' validates it and saves every row whose RowState is Modified. TabControl1_Selecting blocks
' leaving TabPage4 until every RL number is filled. It can trigger btnSave through PerformClick
' and then reads RowState to see whether the save succeeded. Two handlers export to a new Excel
' workbook through COM interop, one from the database table and one from the visible columns of
' DataGridView1, and both release their COM references in Finally.
Imports System.Data.SQLite
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class SplEB
    Inherits System.Windows.Forms.Form

    ' --- NESTED ENTITY CLASS FOR TRANSACTION-COUNT MAPPING ---
    Public Class AccountTransaction
        ''' <summary>
        ''' Holds values for one account: a transaction count, a latest date and a summed amount. It
        ''' has only auto-properties, so each value keeps its type's default until set.
        ''' </summary>
        Public Property AccountNo As String
        Public Property TransCount As Integer
        Public Property LastDate As Date
        Public Property TotalAmount As Double
    End Class

    ''' <summary>
    ''' Refills dtErrors and reapplies grid settings, and runs again after every successful save.
    ''' Clearing first is needed because Fill appends rows to a table that already has rows, so
    ''' skipping it would duplicate the ledger on each reload.
    ''' </summary>
    Private Sub LoadAllErrorBookData()
        ' 1. Clear the cached table
        dtErrors.Clear()

        ' 2. Pull the account rows out of the SQLite database (the letters' run-date row holds no account)
        Dim query As String = "SELECT BOName, AccountNo, DLT, [Date of Call], [RL NO sent to Depositor], [Date Receipt of PB] FROM SplErrorBook WHERE AccountNo IS NOT NULL"

        ' Each Columns("...") lookup depends on the exact names in the SELECT. A renamed column
        ' throws here and is reported by the catch.
        Try
            Using con As New SQLiteConnection(conStr)
                Using adapter As New SQLiteDataAdapter(query, con)
                    ' Fill opens and closes the connection itself, so no Open call is needed. The
                    ' WHERE clause leaves out rows with a null AccountNo.
                    adapter.Fill(dtErrors)
                End Using
            End Using

            ' Bind the data source to the grid
            dgvErrors.DataSource = dtErrors

            ' 3. Setup Column Permissions & Design Profiles
            ' Fixed fields are read-only
            dgvErrors.Columns("BOName").ReadOnly = True
            ' AccountNo and Date of Call stay read-only because btnSave uses them as the WHERE key
            ' of its UPDATE. Editing either would make the update target a different row or none.
            dgvErrors.Columns("AccountNo").ReadOnly = True
            dgvErrors.Columns("DLT").ReadOnly = True
            dgvErrors.Columns("Date of Call").ReadOnly = True

            ' RL Number and Receipt Date are editable
            dgvErrors.Columns("RL NO sent to Depositor").ReadOnly = False
            dgvErrors.Columns("Date Receipt of PB").ReadOnly = False

            ' Highlight editable columns
            dgvErrors.Columns("RL NO sent to Depositor").DefaultCellStyle.BackColor = Color.LightYellow
            dgvErrors.Columns("Date Receipt of PB").DefaultCellStyle.BackColor = Color.LightCyan

            ' Maintain user-friendly headers mapping
            dgvErrors.Columns("BOName").HeaderText = "Branch Office"
            dgvErrors.Columns("AccountNo").HeaderText = "Account No"
            dgvErrors.Columns("RL NO sent to Depositor").HeaderText = "RL Number"
            dgvErrors.Columns("Date Receipt of PB").HeaderText = "Receipt Date"

            dgvErrors.DataSource = dtErrors

            ' Column widths
            dgvErrors.Columns("BOName").Width = 150
            dgvErrors.Columns("AccountNo").Width = 140
            dgvErrors.Columns("DLT").Width = 130
            dgvErrors.Columns("Date of Call").Width = 130
            dgvErrors.Columns("RL NO sent to Depositor").Width = 150
            ' Fill makes the last column take whatever width the fixed columns leave.
            dgvErrors.Columns("Date Receipt of PB").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Catch ex As Exception
            MsgBox("Error loading Error Book data: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Both checks finish before any database work starts. The first failing row gets focus and the
    ''' method returns, so validation never leaves a partial save.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' EndEdit pushes the cell still being typed into dtErrors. Without it that value would not
        ' be checked, and its row would not be marked Modified.
        dgvErrors.EndEdit()

        ' --- 1. MANDATORY VALIDATION: RL Number Assignment Check ---
        For Each row As DataGridViewRow In dgvErrors.Rows
            ' A DBNull cell converts to empty text, and a value of only spaces is empty after
            ' Trim, so both block the save.
            If String.IsNullOrEmpty(row.Cells("RL NO sent to Depositor").Value.ToString().Trim()) Then
                MsgBox("Save Blocked! Every record in the ledger grid must contain a valid RL Number assignment.", MsgBoxStyle.Critical, "Validation Fail")
                dgvErrors.CurrentCell = row.Cells("RL NO sent to Depositor")
                Exit Sub
            End If
        Next

        ' --- 2. FORMAT CHECK: Date Receipt of PB validation ---
        For Each row As DataGridViewRow In dgvErrors.Rows
            ' An empty receipt date is allowed. Only text that is present must parse as a date.
            Dim receiptStr As String = row.Cells("Date Receipt of PB").Value.ToString().Trim()
            If Not String.IsNullOrEmpty(receiptStr) Then
                Dim parsedDate As DateTime
                ' TryParse follows the current culture's date rules, so whether a day-first value
                ' is accepted depends on the machine's settings. The parsed value is only used for
                ' this check.
                If Not DateTime.TryParse(receiptStr, parsedDate) Then
                    MsgBox($"Invalid date layout detected for account {row.Cells("AccountNo").Value}. Please use DD/MM/YYYY.", MsgBoxStyle.Critical, "Format Failure")
                    dgvErrors.CurrentCell = row.Cells("Date Receipt of PB")
                    Exit Sub
                End If
            End If
        Next

        ' --- 3. COMMITMENT: Execute updates in one transaction ---
        Try
            Using con As New SQLiteConnection(conStr)
                con.Open()
                ' All UPDATEs share one transaction. If any ExecuteNonQuery throws, Commit is
                ' skipped and disposing the transaction rolls everything back, so the table keeps
                ' none of this save.
                Using transaction = con.BeginTransaction()
                    ' Rows are matched on AccountNo together with Date of Call. If several
                    ' database rows share both values, one update changes all of them.
                    Dim updateQuery As String = "UPDATE SplErrorBook SET [RL NO sent to Depositor] = @rl, [Date Receipt of PB] = @receipt WHERE AccountNo = @acc AND [Date of Call] = @callDate"

                    ' One parameterized command is reused, and each modified row only swaps its
                    ' four values.
                    Using cmd As New SQLiteCommand(updateQuery, con, transaction)
                        cmd.Parameters.Add("@rl", DbType.String)
                        cmd.Parameters.Add("@receipt", DbType.String)
                        cmd.Parameters.Add("@acc", DbType.String)
                        cmd.Parameters.Add("@callDate", DbType.String)

                        For Each dRow As DataRow In dtErrors.Rows
                            ' Update only modified rows
                            If dRow.RowState = DataRowState.Modified Then
                                ' Values are sent as trimmed text. The receipt date is stored
                                ' exactly as typed, not as the DateTime parsed above.
                                cmd.Parameters("@rl").Value = dRow("RL NO sent to Depositor").ToString.Trim()
                                cmd.Parameters("@receipt").Value = dRow("Date Receipt of PB").ToString.Trim()
                                cmd.Parameters("@acc").Value = dRow("AccountNo").ToString()
                                cmd.Parameters("@callDate").Value = dRow("Date of Call").ToString()
                                cmd.ExecuteNonQuery()
                            End If
                        Next
                    End Using
                    transaction.Commit()
                End Using
            End Using

            ' AcceptChanges resets every RowState to Unchanged. A failed save never reaches this
            ' line, so its rows stay Modified, and TabControl1_Selecting relies on that.
            dtErrors.AcceptChanges()
            MsgBox("All changes saved successfully!", MsgBoxStyle.Information, "Success")
            ' The reload clears the table and refills it, so the grid shows what the database now
            ' holds.
            LoadAllErrorBookData() ' Reload grid
        Catch ex As Exception
            MsgBox("Database Save Error: " & ex.Message, MsgBoxStyle.Critical, "SQL Error")
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when the selected tab is TabPage4 and the target is another tab. Setting e.Cancel
    ''' keeps the user on TabPage4.
    ''' </summary>
    Private Sub TabControl1_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles TabControl1.Selecting
        If TabControl1.SelectedTab Is TabPage4 AndAlso e.TabPage IsNot TabPage4 Then
            ' With nothing loaded there is nothing to check, so leaving is allowed.
            If dtErrors Is Nothing OrElse dtErrors.Rows.Count = 0 Then Return

            ' Commit pending cell edits into the DataTable before checking
            dgvErrors.EndEdit()
            ' DoEvents lets pending window messages finish so the committed edit is in place
            ' before RowState is read.
            Application.DoEvents()

            ' --- STEP 1: STRICT AUTO-CHECK: Mandatory RL Number Assignment ---
            For Each dtRow As DataRow In dtErrors.Rows
                ' Reading a field of a Deleted row throws, so those rows are skipped.
                If dtRow.RowState = DataRowState.Deleted Then Continue For

                Dim rlStr As String = ""
                ' A DBNull leaves rlStr empty, which counts as a missing RL number.
                If Not IsDBNull(dtRow("RL NO sent to Depositor")) Then rlStr = dtRow("RL NO sent to Depositor").ToString.Trim()

                If rlStr = "" Then
                    MsgBox("Navigation Blocked!" & vbCrLf & vbCrLf & "Fill RL Number for all rows.", MsgBoxStyle.Critical)
                    e.Cancel = True
                    Exit Sub
                End If
            Next

            ' --- STEP 2: If all rows are filled, ask to save modifications ---
            Dim needsSaving As Boolean = False
            ' One Modified row is enough to count as unsaved changes.
            For Each dRowVal As DataRow In dtErrors.Rows
                If dRowVal.RowState = DataRowState.Modified Then
                    needsSaving = True
                    Exit For
                End If
            Next

            If needsSaving Then
                ' Yes saves, No leaves with the changes still pending in dtErrors, and Cancel
                ' stays on the tab.
                Dim response As MsgBoxResult = MsgBox("Save changes before leaving Tab4?", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, Nothing)

                If response = MsgBoxResult.Yes Then
                    ' PerformClick runs btnSave_Click before returning, but that handler reports
                    ' nothing back, so success is judged afterwards from RowState.
                    btnSave.PerformClick() ' Runs the save validation

                    ' Ensure no unsaved changes remain before switching
                    Application.DoEvents()
                    ' A successful save called AcceptChanges and reloaded, so no row is Modified.
                    ' A blocked or failed save leaves rows Modified, and the switch is cancelled.
                    For Each dRowCheck As DataRow In dtErrors.Rows
                        If dRowCheck.RowState = DataRowState.Modified Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    Next
                ElseIf response = MsgBoxResult.Cancel Then
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does nothing on click. The rules for leaving the tab are in TabControl1_Selecting.
    ''' </summary>
    Private Sub TabPage4_Click(sender As Object, e As EventArgs) Handles TabPage4.Click
    End Sub

    ''' <summary>
    ''' Exports straight from the database, not the grid. It takes every row in rowid order except
    ''' the first, and in SQLite LIMIT -1 means no limit. For example, a five-row table gives four
    ''' data rows on sheet rows 2 to 5.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        ' Declare Interop references upfront so they can be released in Finally
        Dim xlApp As Excel.Application = Nothing
        Dim xlWB As Excel.Workbook = Nothing
        Dim xlWS As Excel.Worksheet = Nothing

        Try
            ' Show wait cursor while processing
            Me.Cursor = Cursors.WaitCursor

            ' Temporary table for the export data
            Dim tempDt As New DataTable()

            ' Skip the first (oldest) row via OFFSET
            Dim sqlQuery As String = "SELECT BOName, AccountNo, DLT, [Date of Call], [RL NO sent to Depositor], [SOLLAZA Sign], [Date Receipt of PB], [SOLLAZA_Sign] FROM SplErrorBook ORDER BY rowid ASC LIMIT -1 OFFSET 1"

            Using con As New SQLiteConnection(conStr)
                Using adapter As New SQLiteDataAdapter(sqlQuery, con)
                    adapter.Fill(tempDt)
                End Using
            End Using

            ' With zero or one row in the table there is nothing to export. Exit Sub still runs
            ' Finally, which restores the cursor.
            If tempDt.Rows.Count = 0 Then
                MsgBox("There are no valid records in the database table to export after skipping the first row.", MsgBoxStyle.Exclamation, "Export Aborted")
                Exit Sub
            End If

            ' Step 1: Create the Excel application and workbook
            xlApp = New Excel.Application()
            ' Workbooks.Add opens a new workbook, and Sheets(1) is its first sheet.
            xlWB = xlApp.Workbooks.Add()

            ' Use the first sheet
            xlWS = xlWB.Sheets(1)
            xlWS.Name = "SplErrorBook Data"

            ' Step 2: Write headers
            Dim excelHeaders As String() = {"Branch Office", "Account No", "DLT", "Date of Call", "RL Number", "SOLLAZA Sign 1", "Receipt Date", "SOLLAZA Sign 2"}

            ' The header order must match the SELECT order because data cells are written by
            ' column index.
            For c As Integer = 0 To excelHeaders.Length - 1
                xlWS.Cells(1, c + 1) = excelHeaders(c)
                ' Bold font, light gray fill and borders
                Dim rng As Excel.Range = xlWS.Cells(1, c + 1)
                rng.Font.Bold = True
                rng.Interior.Color = ColorTranslator.ToOle(Color.LightGray)
                rng.Borders.LineStyle = Excel.XlLineStyle.xlContinuous
            Next

            ' Step 3: Write data records to the spreadsheet
            For r As Integer = 0 To tempDt.Rows.Count - 1
                ' Row 1 holds the headers, so DataTable row r goes to sheet row r + 2.
                Dim rowIndex As Integer = r + 2

                For c2 As Integer = 0 To tempDt.Columns.Count - 1
                    ' Leading apostrophe keeps the value as text
                    Dim cellVal As String = tempDt.Rows(r)(c2).ToString()
                    ' The leading apostrophe makes Excel keep the text, so leading zeros and date
                    ' strings are not converted. A DBNull value becomes an empty text cell.
                    xlWS.Cells(rowIndex, c2 + 1) = "'" & cellVal
                    ' Each cell costs separate COM calls for its value and its border, so time
                    ' grows with rows times eight.
                    CType(xlWS.Cells(rowIndex, c2 + 1), Excel.Range).Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                Next
            Next

            ' Step 4: Column widths
            CType(xlWS.Columns(1), Excel.Range).ColumnWidth = 20 ' Branch Office
            CType(xlWS.Columns(2), Excel.Range).ColumnWidth = 18 ' Account No
            CType(xlWS.Columns(3), Excel.Range).ColumnWidth = 10 ' DLT
            CType(xlWS.Columns(4), Excel.Range).ColumnWidth = 15 ' Date of Call
            CType(xlWS.Columns(5), Excel.Range).ColumnWidth = 18 ' RL Number
            CType(xlWS.Columns(6), Excel.Range).ColumnWidth = 15 ' First sign field
            CType(xlWS.Columns(7), Excel.Range).ColumnWidth = 15 ' Receipt Date
            CType(xlWS.Columns(8), Excel.Range).ColumnWidth = 15 ' Secondary sign field

            ' Show Excel
            xlApp.Visible = True
            ' Excel stays open and visible, and the code saves nothing. The workbook is left to
            ' the user.
            MsgBox("SplErrorBook table (All 8 Columns) exported successfully!", MsgBoxStyle.Information, "Export Complete")

        Catch ex As Exception
            ' A hidden instance left over from a failed export is closed without saving.
            If xlApp IsNot Nothing AndAlso Not xlApp.Visible Then
                ' This runs only while Excel is still hidden. Once it has been made visible, the
                ' instance is left open for the user.
                xlApp.DisplayAlerts = False
                xlApp.Quit()
            End If
            MsgBox("Excel Driver Interruption: " & ex.Message, MsgBoxStyle.Critical, "Export Failure")
        Finally
            ' Restore cursor and release COM objects
            Me.Cursor = Cursors.Default
            ' Releasing the wrapper only drops this program's reference and does not close Excel.
            ' Each variable is set to Nothing afterwards.
            If xlWS IsNot Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(xlWS) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlWS) : xlWS = Nothing
            If xlWB IsNot Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(xlWB) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlWB) : xlWB = Nothing
            If xlApp IsNot Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(xlApp) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlApp) : xlApp = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Copies the visible columns of DataGridView1 into a single 2-D array and writes it with one
    ''' Value assignment, instead of cell by cell.
    ''' </summary>
    Private Sub btnExportMaster_Click_1(sender As Object, e As EventArgs) Handles btnExportMaster.Click
        ' 0. Guard against an empty grid
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("There is no data in the grid to export.", MsgBoxStyle.Exclamation, "Export Aborted")
            Exit Sub
        End If

        ' 1. Commit pending edits
        DataGridView1.EndEdit()

        Dim xlApp As Excel.Application = Nothing
        Dim xlWB As Excel.Workbook = Nothing
        Dim xlWS As Excel.Worksheet = Nothing

        Try
            ' 2. Show status
            lblExport.Text = "Status: Initializing Excel Application..."
            lblExport.ForeColor = Color.OrangeRed
            ' DoEvents repaints the status label before starting Excel, which can be slow.
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            ' 3. Collect the visible columns
            Dim visibleColumns As New List(Of DataGridViewColumn)()
            For Each gridCol As DataGridViewColumn In DataGridView1.Columns
                ' Hidden columns are skipped. Order follows the Columns collection, which can
                ' differ from the on-screen DisplayIndex order.
                If gridCol.Visible Then visibleColumns.Add(gridCol)
            Next

            Dim rowCount As Integer = DataGridView1.Rows.Count
            Dim colCount As Integer = visibleColumns.Count

            ' 4. Set up Excel
            xlApp = New Excel.Application()
            xlWB = xlApp.Workbooks.Add()
            xlWS = xlWB.Sheets(1)
            xlWS.Name = "Grid Export"
            ' Redraw is switched back on after the data is written, or in the catch if a step
            ' fails.
            xlApp.ScreenUpdating = False ' Disable screen redraw for speed

            ' 5. Write grid headers
            Dim gridHeaders(colCount - 1) As String
            For c As Integer = 0 To colCount - 1
                gridHeaders(c) = visibleColumns(c).HeaderText
            Next

            ' The header range spans columns 1 to colCount of row 1, and the one-dimensional
            ' string array fills it across.
            Dim headerRange = xlWS.Range(xlWS.Cells(1, 1), xlWS.Cells(1, colCount))
            headerRange.Value = gridHeaders
            headerRange.Font.Bold = True
            headerRange.Interior.Color = ColorTranslator.ToOle(Color.LightGray)
            headerRange.Borders.LineStyle = Excel.XlLineStyle.xlContinuous

            ' 6. Copy the grid into a two-dimensional array
            Dim gridData(rowCount - 1, colCount - 1) As Object

            ' Array row r lands on sheet row r + 2 through the data range's start. For example, 3
            ' rows by 4 columns fill A2:D4.
            For r As Integer = 0 To rowCount - 1
                ' Update the status label
                lblExport.Text = $"Status: Processing Row {r + 1} of {rowCount}..."
                ' DoEvents on every row keeps the label updating, but it also lets other UI events
                ' run during the export.
                Application.DoEvents() ' Prevents the screen from freezing up

                For c2 As Integer = 0 To colCount - 1
                    ' The grid column's Index is used because positions in visibleColumns shift
                    ' past hidden columns. If grid column 1 is hidden, array column 1 holds grid
                    ' column 2.
                    Dim cellVal = DataGridView1.Rows(r).Cells(visibleColumns(c2).Index).Value
                    ' Null values become empty text
                    gridData(r, c2) = If(cellVal IsNot Nothing, cellVal.ToString(), "")
                Next
            Next

            ' Write the whole array in a single transfer
            lblExport.Text = $"Status: Sending all {rowCount} records to Excel layout..."
            Application.DoEvents()

            ' The data range spans rows 2 to rowCount + 1, matching the array's size exactly.
            Dim dataRange = xlWS.Range(xlWS.Cells(2, 1), xlWS.Cells(rowCount + 1, colCount))
            With dataRange
                ' The text format is set before the values so Excel keeps the strings as text.
                .NumberFormat = "@" ' Format cells as text
                .Value = gridData
                .Borders.LineStyle = Excel.XlLineStyle.xlContinuous
            End With

            ' 7. Fit columns and show Excel
            xlWS.UsedRange.Columns.AutoFit()
            xlApp.ScreenUpdating = True
            xlApp.Visible = True

            lblExport.Text = $"Status: Successfully Exported {rowCount} Rows!"
            lblExport.ForeColor = Color.Green

        Catch ex As Exception
            lblExport.Text = "Status: Export Failed!"
            lblExport.ForeColor = Color.Red
            ' Redraw is switched back on even on failure, so a visible instance is not left
            ' frozen.
            If xlApp IsNot Nothing Then xlApp.ScreenUpdating = True
            ' A hidden instance left over from a failed export is closed without saving.
            If xlApp IsNot Nothing AndAlso Not xlApp.Visible Then
                xlApp.DisplayAlerts = False
                xlApp.Quit()
            End If
            MsgBox("Excel Export Error: " & ex.Message, MsgBoxStyle.Critical, "Export Failure")
        Finally
            ' Restore cursor and release COM objects
            Me.Cursor = Cursors.Default
            If xlWS IsNot Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(xlWS) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlWS) : xlWS = Nothing
            If xlWB IsNot Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(xlWB) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlWB) : xlWB = Nothing
            If xlApp IsNot Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(xlApp) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlApp) : xlApp = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Releases one COM reference and then forces a garbage collection, ignoring any error from the
    ''' release. Because obj is ByVal, setting it to Nothing clears only the parameter. Both exports
    ''' release their references inline in Finally.
    ''' </summary>
    Private Sub ReleaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        ' Each click opens a new non-modal SPEB window.
        Dim ghi As New SPEB
        ghi.Show()
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        ' Opens a new non-modal SPEB window, the same as Button8.
        Dim ghi As New SPEB
        ghi.Show()

    End Sub

    Private Sub GroupBox2_Enter(sender As Object, e As EventArgs) Handles GroupBox2.Enter
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        ' Each click opens a new non-modal TempInt window.
        Dim ghi As New TempInt
        ghi.Show()
    End Sub

    Private Sub TabPage2_Click(sender As Object, e As EventArgs) Handles TabPage2.Click
    End Sub

    Private Sub DgvEntries_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvEntries.CellContentClick
    End Sub
End Class
