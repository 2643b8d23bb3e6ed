' Loads five SQLite register tables (SilentAcc, DPB, Freeze, Transfer and NameChange) into
' editable DataGridViews and exports the same tables to Excel workbooks. Each loader runs a SELECT
' that includes rowid and has the adapter build its insert, update and delete commands. It then
' fills a DataTable keyed on rowid, binds it to the grid, stores the adapter in the form's
' adapters map under that grid, reattaches the shared cell-change and row-delete handlers, and
' scrolls to the last row. The SilentAcc, DPB and Freeze loaders also count pending rows for a
' label. Export runs the same column list without rowid through ExportTableToExcel, which needs at
' least one row and a configured office name before it starts Excel.
Imports System.Data.SQLite
Imports PdfiumViewer
Imports System.Drawing.Imaging
Imports Xceed.Words.NET
Imports Xceed.Document.NET
Imports System.Drawing.Printing
Imports System.Drawing
Partial Public Class SBLOD
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the SilentAcc register into dgv and leaves it editable through an adapter kept for
    ''' that grid; the pending count is computed from the filled table by UpdateSilentPendingCount.
    ''' </summary>
    Sub LoadSilentAccGrid1(dgv As DataGridView, lblPending As Label)


        ' A null grid makes the whole load a silent no-op: no query runs and no message is shown.
        If dgv IsNot Nothing Then
            ' Query ordered by SlNo primarily, rowid as secondary so rows
            ' appear in insertion / new-record order when SlNo resets to 1.
            Dim sqlSelect As String = "SELECT rowid, [SlNo], [Entry Date], [Name of Office from which application is received], [Date of receipt of Application], [Account No], [Date in which application sent to HO], [Date of receipt from HO after revival], [Date of return of PB to BO], [Signature of SOLLAZA] FROM [SilentAcc] ORDER BY CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER) ASC, rowid ASC;"
            ' Any failure while opening the database, filling, or generating commands lands in the
            ' Catch. The Catch shows a message box and leaves the grid bound to whatever it had
            ' before.
            Try
                Using conection As New SQLiteConnection(conStr)
                    conection.Open()


                    ' The command is not disposed here because the adapter keeps it as its
                    ' SelectCommand for later use.
                    Dim cmdSelect As New SQLiteCommand(sqlSelect, conection)

                    Dim adapter As New SQLiteDataAdapter(cmdSelect)

                    ' Fetching all three generated commands now means a SELECT the builder cannot
                    ' turn into INSERT, UPDATE or DELETE fails here, inside this Try, rather than
                    ' later when changes are saved.
                    Dim cmdBuilder As New SQLiteCommandBuilder(adapter)
                    adapter.InsertCommand = cmdBuilder.GetInsertCommand()
                    adapter.UpdateCommand = cmdBuilder.GetUpdateCommand()
                    adapter.DeleteCommand = cmdBuilder.GetDeleteCommand()

                    Dim dtSilentRegister As New DataTable()
                    adapter.Fill(dtSilentRegister)

                    ' Keying the DataTable on rowid lets rows be located with Rows.Find and
                    ' rejects a second row with the same rowid; the Contains check guards a result
                    ' that has no rowid column.
                    If dtSilentRegister.Columns.Contains("rowid") Then
                        dtSilentRegister.PrimaryKey = New DataColumn() {dtSilentRegister.Columns("rowid")}
                    End If

                    ' adapters holds one adapter per grid, so loading the same grid again replaces
                    ' its earlier adapter instead of adding a second entry.
                    If adapters.ContainsKey(dgv) Then
                        adapters(dgv) = adapter
                    Else
                        adapters.Add(dgv, adapter)
                    End If

                    dgv.DataSource = dtSilentRegister

                    ' Hide the rowid column — visible in DataSource, invisible on grid
                    If dgv.Columns.Contains("rowid") Then
                        dgv.Columns("rowid").Visible = False
                    End If

                    ' Sizing runs after binding so widths reflect the loaded cell contents, not
                    ' just the headers.
                    dgv.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

                    ' Removing before adding keeps exactly one subscription to each handler
                    ' however many times the grid is reloaded; RemoveHandler on a handler that is
                    ' not attached does nothing, and without it every reload would add another
                    ' call per event.
                    RemoveHandler dgv.CellValueChanged, AddressOf Grid_CellValueChanged
                    RemoveHandler dgv.UserDeletedRow, AddressOf Grid_UserDeletedRow
                    AddHandler dgv.CellValueChanged, AddressOf Grid_CellValueChanged
                    AddHandler dgv.UserDeletedRow, AddressOf Grid_UserDeletedRow

                    ' The count is taken from the DataTable, not from grid rows, so the grid's
                    ' blank new-entry row is never counted.
                    UpdateSilentPendingCount(dtSilentRegister)

                    ' If the grid allows adding rows, Rows.Count includes the blank new row, so
                    ' lastRowIndex points at it: five records give Count 6 and index 5.
                    If dgv.Rows.Count > 0 Then
                        Dim lastRowIndex As Int32 = dgv.Rows.Count - 1
                        dgv.ClearSelection()
                        ' Setting the first displayed row to the last index scrolls the grid to
                        ' its end so the newest entries are visible.
                        dgv.FirstDisplayedScrollingRowIndex = lastRowIndex
                        dgv.Rows(lastRowIndex).Selected = True
                        ' Cell 1 is chosen because column 0 is the hidden rowid, and a hidden cell
                        ' cannot become CurrentCell; the column check avoids an out-of-range index
                        ' on a grid with a single column.
                        If dgv.Columns.Count > 1 Then
                            dgv.CurrentCell = dgv.Rows(lastRowIndex).Cells(1)
                        End If
                    End If
                End Using
            Catch ex As Exception
                MsgBox("Error loading SilentAcc grid: " & ex.Message, vbCritical, "Database Load Error")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Counts DPB rows still pending: a row is pending when either the HO receipt date or the
    ''' return-to-BO date is blank. For example, rows with both dates, with only the receipt date,
    ''' and with neither give 2, shown on Labdpb as "No of Pending Records - 2".
    ''' </summary>
    Private Sub UpdateDPBPendingCount(dt As DataTable)
        Dim pendingCount As Integer = 0
        For Each dr As DataRow In dt.Rows
            ' Deleted rows are skipped because reading current values from a row in Deleted state
            ' throws.
            If dr.RowState <> DataRowState.Deleted Then
                ' DBNull becomes an empty string, and IsNullOrWhiteSpace below treats
                ' whitespace-only text as blank too, so a cell holding only spaces still counts as
                ' missing.
                Dim receiptHo As String = If(dr("Date of receipt of DPB from HO") IsNot DBNull.Value, dr("Date of receipt of DPB from HO").ToString().Trim(), "")
                Dim returnBo As String = If(dr("Date of return of Passbook to BO") IsNot DBNull.Value, dr("Date of return of Passbook to BO").ToString().Trim(), "")

                If String.IsNullOrWhiteSpace(receiptHo) OrElse String.IsNullOrWhiteSpace(returnBo) Then
                    pendingCount += 1
                End If
            End If
        Next

        ' The label is written only if it exists; if it is Nothing, the count is computed and
        ' discarded without error.
        If Labdpb IsNot Nothing Then
            Labdpb.Text = "No of Pending Records - " & pendingCount.ToString()
        End If
    End Sub

    ''' <summary>
    ''' Same load sequence as LoadSilentAccGrid1 applied to the DPB table; only the query, the error
    ''' caption and the pending counter differ.
    ''' </summary>
    Sub LoadDPBGrid1(dgv As DataGridView, lblPending As Label)
        If dgv IsNot Nothing Then
            ' The sort casts SlNo to an integer so that '2' comes before '10', which plain text
            ' ordering would reverse. Blank or whitespace-only SlNo becomes NULL, which SQLite
            ' places first in ascending order, and text that does not start with digits casts to
            ' 0. Rows with equal SlNo fall back to rowid order.
            Dim sqlSelect As String = "SELECT rowid, [SlNo], [Entry Date], [Name of office from which application is received], [Date of receipt of Application], [Name of the Depositor], [Account No], [Account Type], [Date in which application sent to HO], [Fee details], [Date of receipt of DPB from HO], [Date of return of Passbook to BO], [Signature of SOLLAZA] FROM [DPB] ORDER BY CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER) ASC, rowid ASC;"
            Try
                Using conection As New SQLiteConnection(conStr)
                    conection.Open()


                    Dim cmdSelect As New SQLiteCommand(sqlSelect, conection)

                    Dim adapter As New SQLiteDataAdapter(cmdSelect)

                    Dim cmdBuilder As New SQLiteCommandBuilder(adapter)
                    adapter.InsertCommand = cmdBuilder.GetInsertCommand()
                    adapter.UpdateCommand = cmdBuilder.GetUpdateCommand()
                    adapter.DeleteCommand = cmdBuilder.GetDeleteCommand()

                    Dim dtDPBRegister As New DataTable()
                    adapter.Fill(dtDPBRegister)

                    If dtDPBRegister.Columns.Contains("rowid") Then
                        dtDPBRegister.PrimaryKey = New DataColumn() {dtDPBRegister.Columns("rowid")}
                    End If

                    ' Keyed by the grid object, so the DPB grid and the SilentAcc grid each keep
                    ' their own adapter side by side.
                    If adapters.ContainsKey(dgv) Then
                        adapters(dgv) = adapter
                    Else
                        adapters.Add(dgv, adapter)
                    End If

                    dgv.DataSource = dtDPBRegister
                    If dgv.Columns.Contains("rowid") Then
                        dgv.Columns("rowid").Visible = False
                    End If
                    dgv.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

                    RemoveHandler dgv.CellValueChanged, AddressOf Grid_CellValueChanged
                    RemoveHandler dgv.UserDeletedRow, AddressOf Grid_UserDeletedRow
                    AddHandler dgv.CellValueChanged, AddressOf Grid_CellValueChanged
                    AddHandler dgv.UserDeletedRow, AddressOf Grid_UserDeletedRow

                    ' Update Pending logic for DPB mapping to UI
                    UpdateDPBPendingCount(dtDPBRegister)

                    ' The last-row selection works as in the SilentAcc loader; it is skipped for
                    ' an empty grid, where index -1 would throw.
                    If dgv.Rows.Count > 0 Then
                        Dim lastRowIndex As Int32 = dgv.Rows.Count - 1
                        dgv.ClearSelection()
                        dgv.FirstDisplayedScrollingRowIndex = lastRowIndex
                        dgv.Rows(lastRowIndex).Selected = True
                        If dgv.Columns.Count > 1 Then
                            dgv.CurrentCell = dgv.Rows(lastRowIndex).Cells(1)
                        End If
                    End If
                End Using
            Catch ex As Exception
                MsgBox("Error loading DPB grid: " & ex.Message, vbCritical, "Database Load Error")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' A Freeze row is pending only while its HO receipt date is blank; the Sent to HO date plays
    ''' no part, so a row already sent but not yet received back still counts.
    ''' </summary>
    Private Sub UpdateFreezePendingCount(dt As DataTable)
        Dim pendingCount As Integer = 0
        For Each dr As DataRow In dt.Rows
            If dr.RowState <> DataRowState.Deleted Then
                Dim receiptHo As String = If(dr("Date of receipt of Application From HO") IsNot DBNull.Value, dr("Date of receipt of Application From HO").ToString().Trim(), "")

                ' Both DBNull and whitespace-only text count as blank here, matching the DPB rule.
                If String.IsNullOrWhiteSpace(receiptHo) Then
                    pendingCount += 1
                End If
            End If
        Next

        ' The count is written only when Labfreeze exists; otherwise the result is dropped.
        If Labfreeze IsNot Nothing Then
            Labfreeze.Text = "No of Pending Records - " & pendingCount.ToString()
        End If
    End Sub

    ''' <summary>
    ''' Same load sequence for the Freeze table, with UpdateFreezePendingCount supplying the label
    ''' text.
    ''' </summary>
    Sub LoadFreezeGrid1(dgv As DataGridView, lblPending As Label)
        If dgv IsNot Nothing Then
            Dim sqlSelect As String = "SELECT rowid, [SlNo], [Entry Date], [Name of Office], [Date of receipt of Application], [Account No], [Account Type], [Freeze or Unfreeze Type], [Remarks], [Sent to HO on], [Date of receipt of Application From HO], [Signature of SOLLAZA] FROM [Freeze] ORDER BY CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER) ASC, rowid ASC;"
            Try
                Using conection As New SQLiteConnection(conStr)
                    conection.Open()


                    Dim cmdSelect As New SQLiteCommand(sqlSelect, conection)

                    Dim adapter As New SQLiteDataAdapter(cmdSelect)

                    Dim cmdBuilder As New SQLiteCommandBuilder(adapter)
                    adapter.InsertCommand = cmdBuilder.GetInsertCommand()
                    adapter.UpdateCommand = cmdBuilder.GetUpdateCommand()
                    adapter.DeleteCommand = cmdBuilder.GetDeleteCommand()

                    Dim dtFreezeRegister As New DataTable()
                    adapter.Fill(dtFreezeRegister)

                    If dtFreezeRegister.Columns.Contains("rowid") Then
                        dtFreezeRegister.PrimaryKey = New DataColumn() {dtFreezeRegister.Columns("rowid")}
                    End If

                    If adapters.ContainsKey(dgv) Then
                        adapters(dgv) = adapter
                    Else
                        adapters.Add(dgv, adapter)
                    End If

                    dgv.DataSource = dtFreezeRegister
                    If dgv.Columns.Contains("rowid") Then
                        dgv.Columns("rowid").Visible = False
                    End If
                    dgv.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

                    RemoveHandler dgv.CellValueChanged, AddressOf Grid_CellValueChanged
                    RemoveHandler dgv.UserDeletedRow, AddressOf Grid_UserDeletedRow
                    AddHandler dgv.CellValueChanged, AddressOf Grid_CellValueChanged
                    AddHandler dgv.UserDeletedRow, AddressOf Grid_UserDeletedRow

                    UpdateFreezePendingCount(dtFreezeRegister)

                    If dgv.Rows.Count > 0 Then
                        Dim lastRowIndex As Int32 = dgv.Rows.Count - 1
                        dgv.ClearSelection()
                        dgv.FirstDisplayedScrollingRowIndex = lastRowIndex
                        dgv.Rows(lastRowIndex).Selected = True
                        If dgv.Columns.Count > 1 Then
                            dgv.CurrentCell = dgv.Rows(lastRowIndex).Cells(1)
                        End If
                    End If
                End Using
            Catch ex As Exception
                MsgBox("Error loading Freeze grid: " & ex.Message, vbCritical, "Database Load Error")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Transfer loader: the same binding, adapter and handler steps, but there is no pending count,
    ''' so no label is updated.
    ''' </summary>
    Public Sub LoadTransferGrid1(dgv As DataGridView)
        If dgv IsNot Nothing Then
            ' Selects fifteen columns including rowid, among them two separate initials columns,
            ' so the grid shows fourteen visible columns after rowid is hidden.
            Dim sqlSelect As String = "SELECT rowid, [SlNo], [Entry Date], [Name of the Depositor], [Account number], [Scheme], [Source SOL ID], [Target SOL ID], [Type of Request Transfer Inward/Outward], [Sent to HO on for Outward or Received from HO on for Inward], [Transfer Fee details], [Initials of SOLLAZA], [Date of transfer], [Date of receipt of Application from HO], [Initials of SOLLAZA 2] FROM [Transfer] ORDER BY CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER) ASC, rowid ASC;"
            Try
                Using conection As New SQLiteConnection(conStr)
                    conection.Open()


                    Dim cmdSelect As New SQLiteCommand(sqlSelect, conection)

                    Dim adapter As New SQLiteDataAdapter(cmdSelect)

                    Dim cmdBuilder As New SQLiteCommandBuilder(adapter)
                    adapter.InsertCommand = cmdBuilder.GetInsertCommand()
                    adapter.UpdateCommand = cmdBuilder.GetUpdateCommand()
                    adapter.DeleteCommand = cmdBuilder.GetDeleteCommand()

                    Dim dtTransferRegister As New DataTable()
                    adapter.Fill(dtTransferRegister)

                    If dtTransferRegister.Columns.Contains("rowid") Then
                        dtTransferRegister.PrimaryKey = New DataColumn() {dtTransferRegister.Columns("rowid")}
                    End If

                    ' Replaces any adapter stored for this grid by an earlier load, so only the
                    ' newest adapter is kept for it.
                    If adapters.ContainsKey(dgv) Then
                        adapters(dgv) = adapter
                    Else
                        adapters.Add(dgv, adapter)
                    End If

                    dgv.DataSource = dtTransferRegister
                    If dgv.Columns.Contains("rowid") Then
                        dgv.Columns("rowid").Visible = False
                    End If
                    dgv.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

                    RemoveHandler dgv.CellValueChanged, AddressOf Grid_CellValueChanged
                    RemoveHandler dgv.UserDeletedRow, AddressOf Grid_UserDeletedRow
                    AddHandler dgv.CellValueChanged, AddressOf Grid_CellValueChanged
                    AddHandler dgv.UserDeletedRow, AddressOf Grid_UserDeletedRow

                    ' Scrolls to and selects the last row, and puts the current cell in column 1
                    ' past the hidden rowid.
                    If dgv.Rows.Count > 0 Then
                        Dim lastRowIndex As Int32 = dgv.Rows.Count - 1
                        dgv.ClearSelection()
                        dgv.FirstDisplayedScrollingRowIndex = lastRowIndex
                        dgv.Rows(lastRowIndex).Selected = True
                        If dgv.Columns.Count > 1 Then
                            dgv.CurrentCell = dgv.Rows(lastRowIndex).Cells(1)
                        End If
                    End If
                End Using
            Catch ex As Exception
                MsgBox("Error loading Transfer grid: " & ex.Message, vbCritical, "Database Load Error")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' NameChange loader: the same sequence as the Transfer loader, also without a pending count;
    ''' this table uses a [Date] column where the others use [Entry Date].
    ''' </summary>
    Public Sub LoadNameChangeGrid1(dgv As DataGridView)
        If dgv IsNot Nothing Then
            ' Uses the same numeric SlNo ordering with rowid as tiebreaker as the other registers,
            ' so grid order and export order agree.
            Dim sqlSelect As String = "SELECT rowid, [SlNo], [Date], [Name of the Office], [Account number], [Scheme], [Old Name], [New Name], [Date of receipt of Application], [Sent to HO on], [Initials of SOLLAZA] FROM [NameChange] ORDER BY CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER) ASC, rowid ASC;"
            Try
                Using conection As New SQLiteConnection(conStr)
                    conection.Open()


                    Dim cmdSelect As New SQLiteCommand(sqlSelect, conection)

                    Dim adapter As New SQLiteDataAdapter(cmdSelect)

                    Dim cmdBuilder As New SQLiteCommandBuilder(adapter)
                    adapter.InsertCommand = cmdBuilder.GetInsertCommand()
                    adapter.UpdateCommand = cmdBuilder.GetUpdateCommand()
                    adapter.DeleteCommand = cmdBuilder.GetDeleteCommand()

                    Dim dtNamechange As New DataTable()
                    adapter.Fill(dtNamechange)

                    If dtNamechange.Columns.Contains("rowid") Then
                        dtNamechange.PrimaryKey = New DataColumn() {dtNamechange.Columns("rowid")}
                    End If

                    ' Reloading this grid replaces its stored adapter rather than adding another
                    ' entry.
                    If adapters.ContainsKey(dgv) Then
                        adapters(dgv) = adapter
                    Else
                        adapters.Add(dgv, adapter)
                    End If

                    dgv.DataSource = dtNamechange
                    If dgv.Columns.Contains("rowid") Then
                        dgv.Columns("rowid").Visible = False
                    End If
                    dgv.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

                    RemoveHandler dgv.CellValueChanged, AddressOf Grid_CellValueChanged
                    RemoveHandler dgv.UserDeletedRow, AddressOf Grid_UserDeletedRow
                    AddHandler dgv.CellValueChanged, AddressOf Grid_CellValueChanged
                    AddHandler dgv.UserDeletedRow, AddressOf Grid_UserDeletedRow

                    ' Leaves the newest row selected and in view after every reload.
                    If dgv.Rows.Count > 0 Then
                        Dim lastRowIndex As Int32 = dgv.Rows.Count - 1
                        dgv.ClearSelection()
                        dgv.FirstDisplayedScrollingRowIndex = lastRowIndex
                        dgv.Rows(lastRowIndex).Selected = True
                        If dgv.Columns.Count > 1 Then
                            dgv.CurrentCell = dgv.Rows(lastRowIndex).Cells(1)
                        End If
                    End If
                End Using
            Catch ex As Exception
                MsgBox("Error loading NameChange grid: " & ex.Message, vbCritical, "Database Load Error")
            End Try
        End If
    End Sub

#Region "Export to Excel"

    ' Reusable export to Excel function
    Public Sub ExportTableToExcel(ByVal tableName As String, ByVal selectSql As String, _
                                  ByVal registerTitle As String, ByVal defaultFileNamePrefix As String)
        ' Runs selectSql and writes the result to a new Excel workbook saved where the user
        ' chooses. tableName appears only in messages, registerTitle and the configured office
        ' name form the sheet title, and defaultFileNamePrefix starts the suggested file name.
        Dim officeName As String = ""
        ' This local conStr hides the form's field, so export always reads SOLLAZA.db in the
        ' application's startup folder, whatever the grids were loaded from.
        Dim conStr As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
        ' Declared before the Try so the Catch can quit and release an Excel instance that was
        ' started before the failure.
        Dim excelApp As Microsoft.Office.Interop.Excel.Application = Nothing

        Try
            Using conn As New SQLiteConnection(conStr)
                conn.Open()

                ' Get office name from SystemConfig
                Using cfgCmd As New SQLiteCommand("SELECT [Value] FROM [SystemConfig] WHERE [Key] = 'From2';", conn)
                    ' ExecuteScalar returns Nothing when no From2 row exists and DBNull when its
                    ' Value is NULL; both leave officeName empty, which stops the export below.
                    Dim cfgVal = cfgCmd.ExecuteScalar()
                    If cfgVal IsNot Nothing AndAlso Not IsDBNull(cfgVal) Then
                        officeName = cfgVal.ToString.Trim
                    End If
                End Using

                ' Get data from table
                Dim dt As New DataTable
                Using cmd As New SQLiteCommand(selectSql, conn)
                    Using da As New SQLiteDataAdapter(cmd)
                        da.Fill(dt)
                    End Using
                End Using
                ' The connection is closed as soon as the data is in memory; nothing after this
                ' point reads the database, and the Using still disposes it.
                conn.Close()

                ' Both checks run before Excel is started, so neither early Return leaves an Excel
                ' process behind. The empty-table check comes first, so an empty table reports "No
                ' data" even when the office name is also missing.
                If dt.Rows.Count = 0 Then
                    MsgBox("No data available to export in " & tableName & " table.", vbExclamation, "No Data")
                    Return
                End If

                If String.IsNullOrWhiteSpace(officeName) Then
                    MsgBox("Your office name is not available. Go to Office Configuration module and update your office name.", vbCritical, "Configuration Missing")
                    Return
                End If

                ' For example, registerTitle "DPB Register" with office name X gives the title
                ' "DPB Register of X".
                Dim headerName As String = String.Format("{0} of {1}", registerTitle, officeName)

                ' Export to Excel
                excelApp = New Microsoft.Office.Interop.Excel.Application
                Dim excelBook As Microsoft.Office.Interop.Excel.Workbook = excelApp.Workbooks.Add
                Dim excelWorksheet As Microsoft.Office.Interop.Excel.Worksheet = excelBook.Sheets(1)

                ' Sheet layout: the title is in row 1, row 2 stays empty, column headers are in
                ' row 3, and data starts in row 4.
                excelWorksheet.Cells(1, 1) = headerName
                Dim totalColumns As Integer = dt.Columns.Count
                ' The title cell is merged from column A across to the letter returned for the
                ' column count, so it spans exactly the exported columns.
                Dim lastColLetter As String = GetExcelColumnLetter(totalColumns)
                excelWorksheet.Range("A1:" & lastColLetter & "1").Merge()
                excelWorksheet.Range("A1").Font.Bold = True
                excelWorksheet.Range("A1").Font.Size = 13
                excelWorksheet.Range("A1").HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter

                ' Header text is each result column's name, i.e. the bracketed names in selectSql,
                ' with 1-based Excel column numbers offset from the 0-based table index.
                For i As Integer = 0 To dt.Columns.Count - 1
                    excelWorksheet.Cells(3, i + 1) = dt.Columns(i).ColumnName
                    excelWorksheet.Cells(3, i + 1).Font.Bold = True
                    excelWorksheet.Cells(3, i + 1).Interior.Color = RGB(220, 230, 241)
                Next
                For i As Integer = 0 To dt.Rows.Count - 1
                    For j As Integer = 0 To dt.Columns.Count - 1
                        ' ToString turns DBNull into empty text, so NULL cells export as blank
                        ' cells.
                        Dim val As String = dt.Rows(i)(j).ToString
                        ' Setting the text format before assigning the value keeps entries such as
                        ' account numbers and dates exactly as stored; without it Excel converts
                        ' them to numbers or dates and drops leading zeros.
                        excelWorksheet.Cells(i + 4, j + 1).NumberFormat = "@"
                        excelWorksheet.Cells(i + 4, j + 1).Value = val
                    Next
                Next
                excelWorksheet.Columns.AutoFit()
                ' Borders cover the header row through the last data row: five data rows give rows
                ' 3 to 8.
                excelWorksheet.Range("A3:" & lastColLetter & (dt.Rows.Count + 3).ToString).Borders.LineStyle = 1

                ' Save
                Dim saveDialog As New SaveFileDialog()
                saveDialog.Filter = "Excel Workbook (*.xlsx)|*.xlsx"
                ' The suggested name is the prefix plus a yyyyMMdd_HHmmss timestamp, for example
                ' DPB_Report_ followed by that stamp, and the filter restricts the dialog to
                ' .xlsx.
                saveDialog.FileName = defaultFileNamePrefix & "_" & DateTime.Now.ToString("yyyyMMdd_HHmmss") & ".xlsx"
                ' Both branches close the workbook without saving changes to it, quit Excel, and
                ' release the worksheet, workbook and application in that order. Setting excelApp
                ' to Nothing afterwards stops the Catch from quitting the same instance a second
                ' time.
                If saveDialog.ShowDialog() = DialogResult.OK Then
                    excelBook.SaveAs(saveDialog.FileName)
                    excelBook.Close(False)
                    excelApp.Quit()
                    ReleaseObject(excelWorksheet)
                    ReleaseObject(excelBook)
                    ReleaseObject(excelApp)
                    excelApp = Nothing

                    ' UseShellExecute opens the saved workbook in whatever program is associated
                    ' with .xlsx files instead of trying to run it as an executable.
                    Dim startInfo As New ProcessStartInfo(saveDialog.FileName)
                    startInfo.UseShellExecute = True
                    Process.Start(startInfo)
                    MsgBox(tableName & " exported successfully to Excel.", vbInformation, "Export Complete")
                Else
                    ' On cancel, no file is written; Excel is shut down the same way as after a
                    ' save.
                    excelBook.Close(False)
                    excelApp.Quit()
                    ReleaseObject(excelWorksheet)
                    ReleaseObject(excelBook)
                    ReleaseObject(excelApp)
                    excelApp = Nothing
                End If
            End Using
        Catch ex As Exception
            ' DisplayAlerts is turned off so Quit does not stop on an unsaved-workbook prompt.
            ' Errors from Quit are swallowed so the release still runs and the user sees the
            ' original error message.
            If excelApp IsNot Nothing Then
                Try
                    excelApp.DisplayAlerts = False
                    excelApp.Quit()
                Catch
                End Try
                ReleaseObject(excelApp)
                excelApp = Nothing
            End If
            MsgBox("Error exporting " & tableName & " to Excel: " & ex.Message, vbCritical, "Export Error")
        End Try
    End Sub
    ''' <summary>
    ''' Each register export passes the grid's query minus rowid, so the exported columns and row
    ''' order match what the grid shows.
    ''' </summary>
    Sub ExportSilentAccToExcel()

        Dim selectSql As String = "SELECT [SlNo], [Entry Date], [Name of Office from which application is received], [Date of receipt of Application], [Account No], [Date in which application sent to HO], [Date of receipt from HO after revival], [Date of return of PB to BO], [Signature of SOLLAZA] FROM [SilentAcc] ORDER BY CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER) ASC, rowid ASC;"
        ExportTableToExcel("SilentAcc", selectSql, "Silent Account Register", "SilentAcc_Report")
    End Sub
    ''' <summary>
    ''' Exports the DPB table under the title "DPB Register of" plus the office name, with files
    ''' suggested as DPB_Report_ followed by a timestamp.
    ''' </summary>
    Public Sub ExportDPBToExcel()
        Dim selectSql As String = "SELECT [SlNo], [Entry Date], [Name of office from which application is received], [Date of receipt of Application], [Name of the Depositor], [Account No], [Account Type], [Date in which application sent to HO], [Fee details], [Date of receipt of DPB from HO], [Date of return of Passbook to BO], [Signature of SOLLAZA] FROM [DPB] ORDER BY CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER) ASC, rowid ASC;"
        ExportTableToExcel("DPB", selectSql, "DPB Register", "DPB_Report")
    End Sub
    ''' <summary>
    ''' The NameChange export keeps the table's [Date] column name as its header.
    ''' </summary>
    Sub ExportNameChangeToExcel()
        Dim selectSql As String = "SELECT [SlNo], [Date], [Name of the Office], [Account number], [Scheme], [Old Name], [New Name], [Date of receipt of Application], [Sent to HO on], [Initials of SOLLAZA] FROM [NameChange] ORDER BY CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER) ASC, rowid ASC;"
        ExportTableToExcel("NameChange", selectSql, "Name Change Register", "NameChange_Report")
    End Sub

    Sub ExportTransferToExcel()
        ' Same as the grid's Transfer query minus rowid. [Initials of SOLLAZA 2] is exported under
        ' that literal header.
        Dim selectSql As String = "SELECT [SlNo], [Entry Date], [Name of the Depositor], [Account number], [Scheme], [Source SOL ID], [Target SOL ID], [Type of Request Transfer Inward/Outward], [Sent to HO on for Outward or Received from HO on for Inward], [Transfer Fee details], [Initials of SOLLAZA], [Date of transfer], [Date of receipt of Application from HO], [Initials of SOLLAZA 2] FROM [Transfer] ORDER BY CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER) ASC, rowid ASC;"
        ExportTableToExcel("Transfer", selectSql, "Transfer Register", "Transfer_Report")
    End Sub

    ''' <summary>
    ''' Exports the Freeze table with a title that covers both freeze and unfreeze entries.
    ''' </summary>
    Sub ExportFreezeToExcel()
        Dim selectSql As String = "SELECT [SlNo], [Entry Date], [Name of Office], [Date of receipt of Application], [Account No], [Account Type], [Freeze or Unfreeze Type], [Remarks], [Sent to HO on], [Date of receipt of Application From HO], [Signature of SOLLAZA] FROM [Freeze] ORDER BY CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER) ASC, rowid ASC;"
        ExportTableToExcel("Freeze", selectSql, "Freeze/Unfreeze Register", "Freeze_Report")
    End Sub

#End Region

    ''' <summary>
    ''' Button23 exports the Silent Account register; the Excel work runs on the UI thread, so the
    ''' form stays unresponsive until the save dialog appears.
    ''' </summary>
    Private Sub Button23_Click(sender As Object, e As EventArgs) Handles Button23.Click
        ExportSilentAccToExcel()
    End Sub

    ''' <summary>
    ''' Button21 exports the DPB register.
    ''' </summary>
    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click
        ExportDPBToExcel()

    End Sub

    ''' <summary>
    ''' Button22 exports the Name Change register.
    ''' </summary>
    Private Sub Button22_Click(sender As Object, e As EventArgs) Handles Button22.Click
        ExportNameChangeToExcel()
    End Sub


End Class
