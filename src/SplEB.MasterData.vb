Imports System.IO
Imports System.Data.SQLite


Partial Public Class SplEB
    Inherits System.Windows.Forms.Form

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            ' --- SECURITY AUTHORIZATION CHECK ---
            Dim adminPassword As String = "<ADMIN_PASSWORD>"
            Dim userInput As String = InputBox("Enter the Admin Password to authorize clearing all Master Data from DB:", "Database Security Authorization")

            ' If password does not match, show error and exit immediately
            If userInput <> adminPassword Then
                ' InputBox returns an empty string on Cancel, so cancelling also ends up here and
                ' nothing is deleted.
                MsgBox("Authorization Failed: Incorrect password entered. Data deletion canceled.", MsgBoxStyle.Information, "Access Denied")
                Return
            End If

            ' --- FINAL COMPREHENSIVE CONFIRMATION ---
            Dim res = MsgBox("CRITICAL WARNING! You are about to completely wipe out all tables (Master, Staging, Error Book, and Config data)." & vbCrLf & vbCrLf & "Do you want to permanently delete everything?", vbYesNo + vbInformation, "Final Confirmation")

            If res = vbYes Then
                lblExport.Text = "Wiping all database tables cleanly..."
                ' Lets the label repaint before the deletes block the UI thread.
                Application.DoEvents()

                ' ---- CONCURRENCY-SAFE CONNECTION STRING ----
                Dim connStr As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;Journal Mode=WAL;"

                Using conn As New SQLiteConnection(connStr)
                    conn.Open()

                    ' Run deletion inside a safe transaction block
                    Using tr As SQLiteTransaction = conn.BeginTransaction()
                        ' All five deletes share one transaction, so a failure in any of them
                        ' rolls back every table and none is left half-cleared.
                        Try
                            ' Truncate main tables (Preserves table structure)
                            Using cmd1 As New SQLiteCommand("DELETE FROM MasterTable", conn, tr)
                                cmd1.ExecuteNonQuery()
                            End Using

                            Using cmd2 As New SQLiteCommand("DELETE FROM TempTrans", conn, tr)
                                cmd2.ExecuteNonQuery()
                            End Using

                            Using cmd3 As New SQLiteCommand("DELETE FROM SplErrorBook", conn, tr)
                                cmd3.ExecuteNonQuery()
                            End Using

                            ' Clearing SystemConfig also removes the WorkingFY key, so
                            ' GetWorkingFY returns an empty string afterwards.
                            Using cmd4 As New SQLiteCommand("DELETE FROM SystemConfig", conn, tr)
                                cmd4.ExecuteNonQuery()
                            End Using

                            Using cmd5 As New SQLiteCommand("DELETE FROM TempAccounts", conn, tr)
                                cmd5.ExecuteNonQuery()
                            End Using

                            ' Commit changes to the database
                            tr.Commit()

                            ' Clear the interface grid so data doesn't look stale
                            DataGridView1.DataSource = Nothing
                            lblExport.Text = "Database reset complete."

                            MsgBox("Success! All target tables have been permanently cleared and reset.", MsgBoxStyle.Information, "Database Reset Successfully")

                        Catch exInner As Exception
                            ' Rolls back, then rethrows so the outer handler shows the message and
                            ' sets the status label.
                            tr.Rollback()
                            Throw New Exception("Database Transaction failed: " & exInner.Message)
                        End Try
                    End Using

                    conn.Close()
                End Using
            End If

        Catch ex As Exception
            lblExport.Text = "Error"
            MsgBox("Deletion Error: " & ex.Message, MsgBoxStyle.Critical, "System Exception")
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            lblStatus.Text = "Loading MasterTable..."
            Application.DoEvents()

            ' ---- SAFE CONNECTION STRING ----
            Dim connStr = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"

            ' ---- NEW DATATABLE TO STORE DATA ----
            Dim dtMaster As New DataTable

            Using conn As New SQLiteConnection(connStr)

                conn.Open()

                Dim query = "SELECT * FROM MasterTable"

                Using da As New SQLiteDataAdapter(query, conn)
                    da.Fill(dtMaster)
                End Using

                conn.Close()

            End Using

            ' ---- ADD SL.NO COLUMN ----
            Dim colSl As New DataColumn("S.No", GetType(Integer))
            dtMaster.Columns.Add(colSl)
            colSl.SetOrdinal(0) ' Move to first column

            ' ---- POPULATE SL.NO ----
            For i As Integer = 0 To dtMaster.Rows.Count - 1
                ' Numbering starts at 1 and follows the order in which the rows were read.
                dtMaster.Rows(i)("S.No") = i + 1
            Next

            ' ---- BIND TO GRID ----
            DataGridView1.DataSource = dtMaster

            ' ---- UI FORMAT ----
            DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
            DataGridView1.DefaultCellStyle.Font = New Font("Segoe UI", 10)
            DataGridView1.ColumnHeadersDefaultCellStyle.Font = New Font("Segoe UI", 10, FontStyle.Bold)

            If DataGridView1.Columns.Contains("S.No") Then
                DataGridView1.Columns("S.No").ReadOnly = True
            End If

            ' ---- SHOW STATUS ----
            lblStatus.Text = dtMaster.Rows.Count & " records loaded."
            MsgBox(dtMaster.Rows.Count & " records loaded successfully.")

            ' --- 1. LIVE ACCOUNTS COUNT (Status = 'ACTIVE') ---
            Dim liveCount As Integer = dtMaster.AsEnumerable() _
                .Count(Function(r) r("Status").ToString().Trim().ToUpper() = "ACTIVE")
            lblLiveAccounts.Text = "Total Live Accounts : " & liveCount.ToString()

            ' --- 2. YEARLY PB RECEIVED COUNT ---
            ' Get current working FY (e.g., "2026-2027") and map to the database column label
            Dim rawFY As String = txtWorkingFY.Text
            ' For example, "(FY 2026-2027)" becomes "2026-2027".
            rawFY = rawFY.Replace("(", "").Replace(")", "").Replace("FY", "").Trim() ' "2026-2027"
            Dim targetCol As String = "FY_" & rawFY.Replace("-", "_") ' "FY_2026_2027"

            ' To count non-blank records in that year's cell: three conditions
            Dim pbReceivedCount As Integer = 0
            ' If the year column does not exist, the count stays 0 and no error is raised.
            If dtMaster.Columns.Contains(targetCol) Then
                ' An account counts as received only if its cell is not null, not blank, and not
                ' the CLD/TFD closing marker.
                pbReceivedCount = dtMaster.AsEnumerable() _
                    .Count(Function(r) Not IsDBNull(r(targetCol)) AndAlso r(targetCol).ToString().Trim() <> "" AndAlso r(targetCol).ToString().Trim().ToUpper() <> "CLD/TFD")
            End If
            lblPBReceived.Text = "Total No. of PBs received for interest posting - " & pbReceivedCount.ToString() & " (FY " & txtWorkingFY.Text.Replace("(", "").Replace(")", "").Trim() & ")"


        Catch ex As Exception

            lblStatus.Text = "Error"

            MsgBox(ex.Message)

        End Try
    End Sub


    ''' <summary>
    ''' A leading apostrophe makes Excel keep the value as text. For example, "0123" keeps its zero,
    ''' and "-5" or "=A1" is not evaluated. Null or empty input gives "". The value is trimmed
    ''' before the check, so " =x" is prefixed as well.
    ''' </summary>
    Private Function SafeExcelText(ByVal value As String) As String
        ' Prefix values that Excel would read as formulas or numbers
        If String.IsNullOrEmpty(value) Then
            Return ""
        End If

        value = value.Trim()

        If value.StartsWith("=") OrElse value.StartsWith("+") OrElse value.StartsWith("-") OrElse value.StartsWith("0") OrElse value.StartsWith("@") Then
            Return "'" & value
        End If

        Return value
    End Function


    ''' <summary>
    ''' Expects TempAccounts to be filled with the imported scheme's accounts. Accounts of other
    ''' schemes are never closed by this sync.
    ''' </summary>
    Private Sub ProcessMasterSync(ByVal importedScheme As String)
        Dim activeYear As String = WorkingFY ' e.g., "2025-2026"
        Dim activeYearCol As String = GetFYColumn(activeYear) ' FY_2025_2026

        lb1stat.Text = "Syncing with Master Table..."
        Application.DoEvents()

        Try
            Dim dbPath As String = IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
            Dim connStr As String = "Data Source=" & dbPath & ";Version=3;Journal Mode=WAL;"

            ' Lists to track our column structure layout
            Dim activeColumns As New List(Of String)
            Dim pastYearsBefore As New List(Of String) ' Years before the active year
            Dim pastYearsAfter As New List(Of String) ' Transitions to CLD/TFD '

            Using conn As New SQLiteConnection(connStr)
                conn.Open()

                ' A. Read existing columns from MasterTable to split them based on activeYear
                Using cmd As New SQLiteCommand("PRAGMA table_info(MasterTable)", conn)
                    Using reader As SQLiteDataReader = cmd.ExecuteReader()
                        ' Counts every column. The first three are skipped, and only the next ten
                        ' names are collected. The active year column must fall inside that
                        ' window, or the sync stops below.
                        Dim colIndex As Integer = 0
                        While reader.Read()
                            Dim colName As String = reader("name").ToString()
                            ' Ignore core account columns (0 to 2)
                            If colIndex >= 3 Then
                                ' Stop scanning new db columns if we exceed limits
                                If activeColumns.Count < 10 Then
                                    activeColumns.Add(colName)
                                End If
                            End If
                            colIndex += 1
                        End While
                    End Using
                End Using

                ' Split the array based on the index of the active year
                Dim splitIndex As Integer = activeColumns.IndexOf(activeYearCol)

                ' SAFETY CHECK: If active year doesn't exist in MasterTable, show error
                If splitIndex = -1 Then
                    ' Returns before any transaction is opened, so MasterTable is unchanged.
                    MsgBox(String.Format("System Error: The active year '{0}' does not exist as a column in MasterTable.", activeYearCol), MsgBoxStyle.Critical)
                    Return
                End If

                ' All columns before the active year
                pastYearsBefore = activeColumns.Take(splitIndex).ToList()
                ' All columns from the active year on get pushed to CLD/TFD on closing '
                pastYearsAfter = activeColumns.Skip(splitIndex).ToList()

                ' --- 2. MAINTAIN DATABASE SYNCHRONIZER WITH ATOMIC TRANSACTION ---
                Using tr As SQLiteTransaction = conn.BeginTransaction()

                    ' ---  1. BUILD INSERT STATEMENT DYNAMICALLY ---
                    Dim insertCols As String = "AccountNo, Scheme, BOName, Name, Address, BAT, MDLT, Status, [" & activeYearCol & "]"
                    ' New accounts start ACTIVE with the active year cell NULL, which means their
                    ' passbook is still pending.
                    Dim insertVals As String = "T.AccountNo, T.Scheme, T.BOName, T.Name, T.Address, T.BAT, T.MDLT, 'ACTIVE', NULL"

                    ' Past year columns of new accounts get the 'NewAcc_' marker
                    For Each pyCol In pastYearsBefore
                        insertCols &= ", [" & pyCol & "]"
                        ' For example, the active year "2025-2026" gives 'NewAcc_2025_2026'.
                        ' Quotes are doubled so the SQL literal stays intact.
                        insertVals &= ", 'NewAcc_" & activeYear.Replace("-", "_").Replace("'", "''") & "'"
                    Next

                    ' Runs before the update. Accounts already in MasterTable are skipped here, so
                    ' no duplicates are inserted.
                    Dim sqlInsert As String = String.Format("INSERT INTO MasterTable ({0}) ", insertCols) & _
                                              String.Format("SELECT {0} FROM TempAccounts T ", insertVals) & _
                                              "WHERE T.AccountNo NOT IN (SELECT AccountNo FROM MasterTable)"

                    Dim insertCount As Integer = 0
                    Using cmdInsert As New SQLiteCommand(sqlInsert, conn, tr)
                        insertCount = cmdInsert.ExecuteNonQuery()  ' Returns count of newly added rows
                    End Using

                    ' ---  UPDATE STATEMENT TEMPLATE RULES ---
                    ' Core fields refresh + Current year open
                    Dim sqlUpdate As String = "UPDATE MasterTable SET " & _
                                              String.Format("(BOName, Scheme, Name, Address, BAT, MDLT, Status, [{0}]) = ", activeYearCol) & _
                                              "(SELECT T.BOName, T.Scheme, T.Name, T.Address, T.BAT, T.MDLT, 'ACTIVE', NULL " & _
                                              " FROM TempAccounts T WHERE T.AccountNo = MasterTable.AccountNo) " & _
                                              "WHERE AccountNo IN (SELECT AccountNo FROM TempAccounts)"

                    ' The WHERE clause matches every staged account, so rows inserted just above
                    ' are subtracted from the count.
                    Dim updateCount As Integer = 0
                    Using cmdUpdate As New SQLiteCommand(sqlUpdate, conn, tr)
                        updateCount = cmdUpdate.ExecuteNonQuery() - insertCount  ' Returns count of refreshed existing accounts

                    End Using

                    ' --- 3. CLOSING POLICY ATOMIC CLEANUP BLOCKS ---
                    ' Columns before the active year are left unchanged
                    ' Columns from the active year on are set to 'CLD/TFD'

                    Dim sqlCloseBody As String = "UPDATE MasterTable SET Status = 'CLOSED', " & _
                                             String.Join(", ", pastYearsAfter.Select(Function(c) String.Format("[{0}] = 'CLD/TFD'", c)).ToList()) & " " & _
                                             "WHERE Scheme = @sch AND AccountNo NOT IN (SELECT AccountNo FROM TempAccounts)"
                    Dim closedCount As Integer = 0
                    Using cmdClose As New SQLiteCommand(sqlCloseBody, conn, tr)
                        cmdClose.Parameters.AddWithValue("@sch", importedScheme)
                        closedCount = cmdClose.ExecuteNonQuery()
                    End Using

                    ' Commit changes to disk permanently
                    tr.Commit()
                    ProgressBar1.Visible = False

                    lb1stat.Text = "Import Completed"

                    MsgBox("Full Dynamic Sync Complete!" & vbCrLf & _
                           "----------------------" & vbCrLf & _
                           String.Format("New Records Added: {0}", insertCount) & vbCrLf & _
                           String.Format("Existing Records Updated: {0}", updateCount) & vbCrLf & _
                           String.Format("Closed (Missing in {0}): {1}", importedScheme, closedCount), MsgBoxStyle.Information, "Sync Complete")

                    lb1stat.Text = ""


                End Using
            End Using
        Catch ex As Exception
            MsgBox("Sync Error: " & ex.Message, MsgBoxStyle.Critical, "Dynamic Database Exception")
            lb1stat.Text = ""

        End Try
    End Sub


    ''' <summary>
    ''' Returns "" when the key is missing, when its value is NULL, or on any error, including a
    ''' missing database or table. Callers cannot tell these cases apart.
    ''' </summary>
    Public Function GetWorkingFY() As String
        Dim fyResult As String = ""
        Dim dbPath As String = IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")

        ' ----  SAFE CONNECTION STRING ----
        Dim connStr As String = "Data Source=" & dbPath & ";Version=3;Journal Mode=WAL;"

        Try
            Using conn As New SQLiteConnection(connStr)
                conn.Open()

                ' Static query: SystemConfig table with Key/Value columns
                Dim query As String = "SELECT Value FROM SystemConfig WHERE [Key] = 'WorkingFY' LIMIT 1"

                Using cmd As New SQLiteCommand(query, conn)
                    Dim dbValue As Object = cmd.ExecuteScalar()
                    If dbValue IsNot Nothing AndAlso Not IsDBNull(dbValue) Then
                        fyResult = dbValue.ToString().Trim()
                    End If
                End Using
            End Using
        Catch ex As Exception
            ' If anything fails, return empty string
            fyResult = ""
        End Try

        Return fyResult
    End Function


    Private Sub CBFY_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBFY.SelectedIndexChanged

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        CBFY.Visible = True
        btnSaveFY.Visible = True
        TextBox1.Text = ""
        MsgBox("Select Previous Financial Year. Must!" & vbCrLf & vbCrLf & _
              "If today is 20.04.2026, then Previous financial year is 2025-2026." & vbCrLf & vbCrLf & _
              "If today is 20.04.2027, then Previous financial year is 2026-2027", MsgBoxStyle.Information)

        ' Import stays hidden until a year has been chosen through CBFY and btnSaveFY.
        Button4.Visible = False
        btnImport.Visible = False

    End Sub

    Private Sub SplEB_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Errors are swallowed so a failed close never blocks the form from closing.
        Try
            ' --- Ensure the shared SQLite connection is properly closed before exit ---
            If conn IsNot Nothing Then
                If conn.State = ConnectionState.Open Then
                    conn.Close()
                End If
                conn.Dispose()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TBaccno_KeyDown(sender As Object, e As KeyEventArgs) Handles TBaccno.KeyDown
        ' Only Enter with a non-blank account number triggers a save.
        If e.KeyCode = Keys.Enter AndAlso Not String.IsNullOrWhiteSpace(TBaccno.Text) Then
            Dim accNo As String = TBaccno.Text.Trim()
            Dim rdate As String = TBdate.Text.Trim()

            ' --- 1. GET WORKING FY TEXT AND CONVERT TO COLUMN HEADER LAYOUT ---
            ' Converts input format "2025-2026" -> Column name "FY_2025_2026"
            Dim rawFY As String = txtWorkingFY.Text.Trim()
            ' For example, "2025-2026" becomes "FY_2025_2026".
            Dim targetColumn As String = "FY_" & rawFY.Replace("-", "_")
            ' Doubling "]" keeps the name inside its [ ] quoting.
            Dim safeColumn As String = targetColumn.Replace("]", "]]")

            '-----------------------------------------------------------------------
            ' 2. VALIDATION 1: Check if account exists in MasterTable
            If Not activeAccounts.Contains(accNo) Then
                MsgBox("Invalid Account!", MsgBoxStyle.Critical)
                TBaccno.SelectAll()
                Return
            End If

            Try
                ' --- 3. VALIDATION 2: SQL EXECUTION CHECK FOR EXISTING VALUE IN DB's TARGETED COLUMN ---
                ' Query real-time cell value to see if it has already been marked for this working year
                Dim sqlCheck As String = String.Format("SELECT [{0}] FROM MasterTable WHERE AccountNo = @acc", safeColumn)
                Dim existingVal As Object

                Using cmdCheck As New SQLiteCommand(sqlCheck, conn)
                    cmdCheck.Parameters.AddWithValue("@acc", accNo)
                    existingVal = cmdCheck.ExecuteScalar()
                End Using

                ' If the cell already holds a date value, block duplicate overwrites entirely
                If Not IsDBNull(existingVal) AndAlso Not String.IsNullOrEmpty(existingVal.ToString()) Then
                    MsgBox("Already Received on: " & existingVal.ToString(), MsgBoxStyle.Exclamation)
                    TBaccno.Clear()
                    Return
                End If

                ' --- 4. UPDATE THE TARGETED YEAR COLUMN IN THE DATABASE ---
                Dim sqlUpdate As String = String.Format("UPDATE MasterTable SET [{0}] = @dt WHERE AccountNo = @acc", safeColumn)

                Using cmdUpdate As New SQLiteCommand(sqlUpdate, conn)
                    ' The date is stored as text exactly as typed. The history sort reads day,
                    ' month and year by character position, so the format must stay DD?MM?YYYY.
                    cmdUpdate.Parameters.AddWithValue("@dt", rdate)
                    cmdUpdate.Parameters.AddWithValue("@acc", accNo)
                    cmdUpdate.ExecuteNonQuery()
                End Using

                ' --- 5. UPDATE VISUAL GRID UI ---
                Dim row As DataRow = dtEntries.NewRow
                ' Continues the numbering from the rows already shown in the grid.
                row("S.No") = dtEntries.Rows.Count + 1
                row("Account No") = accNo
                row("Date of Receipt") = rdate
                dtEntries.Rows.Add(row)
                dgvEntries.FirstDisplayedScrollingRowIndex = dgvEntries.RowCount - 1

                TBaccno.Clear()
                TBaccno.Focus()

                MsgBox("Account No: " & accNo & " saved successfully!", MsgBoxStyle.Information, "Save Confirmed")

            Catch ex As Exception
                MsgBox("Database Save Error: " & ex.Message)
            End Try

            e.SuppressKeyPress = True
        End If
    End Sub


    ''' <summary>
    ''' The grid is cleared first, so an empty working year leaves it empty.
    ''' </summary>
    Private Sub LoadPreviousEntries()
        ' 1. Clear the interface grid dataset
        dtEntries.Rows.Clear()

        ' 2. Build target column name layout dynamically from working FY text box
        Dim rawFY As String = txtWorkingFY.Text.Trim()
        If String.IsNullOrEmpty(rawFY) Then Return

        Dim targetColumn As String = "FY_" & rawFY.Replace("-", "_")
        Dim safeColumn As String = targetColumn.Replace("]", "]]")

        Try
            ' 3. Query only accounts where the targeted column is filled with data (ignoring nulls, blanks and CLD/TFD flags)
            Dim sql As String = String.Format("SELECT AccountNo, [{0}] FROM MasterTable ", safeColumn) & _
                                 String.Format("WHERE [{0}] IS NOT NULL ", safeColumn) & _
                                 String.Format("AND [{0}] <> '' ", safeColumn) & _
                                 String.Format("AND [{0}] <> 'CLD/TFD' ", safeColumn) & _
                                 "ORDER BY " & String.Format("substr([{0}],7,4) || '-' || ", safeColumn) & _
                                 String.Format("substr([{0}],4,2) || '-' || ", safeColumn) & _
                                 String.Format("substr([{0}],1,2) ASC", safeColumn)

            Using cmd As New SQLiteCommand(sql, conn)
                Using reader As SQLiteDataReader = cmd.ExecuteReader()
                    Dim sl As Integer = 1
                    While reader.Read()
                        Dim row As DataRow = dtEntries.NewRow
                        row("S.No") = sl
                        row("Account No") = reader("AccountNo").ToString()
                        ' The unescaped name is used because the result column takes the bare
                        ' column name.
                        row("Date of Receipt") = reader(targetColumn).ToString()

                        dtEntries.Rows.Add(row)
                        sl += 1
                    End While
                End Using
            End Using

            ' 4. Auto-scroll down to bottom to focus on newest entries
            If dgvEntries.RowCount > 0 Then
                dgvEntries.FirstDisplayedScrollingRowIndex = dgvEntries.RowCount - 1
            End If

        Catch ex As Exception
            MsgBox("Error loading previous entries: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs)
        GroupBox1.Show()
    End Sub

    Private Sub SetupReportInterface()
        ' 1. Clear existing items
        cbReportBO.Items.Clear()

        ' 2. Add the "ALL" option
        cbReportBO.Items.Add("ALL")

        ' 3. Query MasterTable for unique BO Names
        Try
            ' Blank and NULL branch names are left out, and the list is sorted so "ALL" always
            ' stays at index 0.
            Dim sql As String = "SELECT DISTINCT BOName FROM MasterTable WHERE BOName Is Not NULL And BOName <> '' ORDER BY BOName"

            Using cmd As New SQLiteCommand(sql, conn)
                Using reader As SQLiteDataReader = cmd.ExecuteReader()
                    While reader.Read()
                        cbReportBO.Items.Add(reader("BOName").ToString())
                    End While
                End Using
            End Using
        Catch ex As Exception
            MsgBox("Error loading BO names: " & ex.Message)
        End Try

        ' 4. Set the default FY and select "ALL" automatically
        cbReportFY.Text = txtWorkingFY.Text
        ' Index 0 is the "ALL" entry added above.
        cbReportBO.SelectedIndex = 0
    End Sub


    Private Sub btnExportReceived_Click(sender As Object, e As EventArgs) Handles btnExportReceived.Click
        lblStatus2.Visible = True
        GenerateReport(True)
        lblStatus2.Visible = True

    End Sub


    Private Sub btnExportPending_Click(sender As Object, e As EventArgs) Handles btnExportPending.Click
        MsgBox("Important: Close all  Excel files , close and restart this tool before generating the report. Otherwise, formula errors may occur during Excel report generation.", MsgBoxStyle.Information, "Report Generation")
        GenerateReport(False)
    End Sub


End Class
