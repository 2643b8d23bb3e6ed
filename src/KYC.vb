Imports System.Data.SQLite
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.IO

Public Class kyc
    ' Database Connection Variables
    Private dbConnection As SQLiteConnection
    ''' <summary>
    ''' Every method opens its own short-lived connection to SOLLAZA.db in the application's startup
    ''' folder. Renaming or moving the file means changing each place that builds this path.
    ''' </summary>
    Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
    Dim conString As String = "Data Source=" & dbPath & ";Version=3;"
    ' Draw the tab headers with custom colors
    Private Sub TabControl1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles TabControl1.DrawItem
        ' Define colors for selected and unselected tabs
        Dim selectedTabColor As Color = Color.LightGreen
        Dim unselectedTabColor As Color = Color.LightGray

        ' Get the tab rectangle
        Dim g As Graphics = e.Graphics
        ' The designer sets DrawMode to OwnerDrawFixed, so this handler paints every tab header,
        ' selected or not.
        Dim tabRect As Rectangle = TabControl1.GetTabRect(e.Index)

        ' Fill the background with appropriate color
        Dim isSelected As Boolean = (e.State And DrawItemState.Selected) = DrawItemState.Selected
        ' New brushes and a StringFormat are made on every paint and disposed at the end of this
        ' handler.
        Dim tabColor As SolidBrush = New SolidBrush(If(isSelected, selectedTabColor, unselectedTabColor))
        g.FillRectangle(tabColor, tabRect)

        ' Draw the tab text in the center
        Dim tabText As String = TabControl1.TabPages(e.Index).Text
        Dim textBrush As SolidBrush = New SolidBrush(Color.Black)
        Dim textFormat As New StringFormat()
        textFormat.Alignment = StringAlignment.Center
        textFormat.LineAlignment = StringAlignment.Center

        ' Draw the text centered in the tab rectangle
        g.DrawString(tabText, e.Font, textBrush, tabRect, textFormat)

        ' Clean up resources
        tabColor.Dispose()
        textBrush.Dispose()
        textFormat.Dispose()
    End Sub

    ''' <summary>
    ''' CreateKYCTable must run before LoadKYCDataGrid; the grid query fails if the kyc table does
    ''' not exist.
    ''' </summary>
    Private Sub kyc_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Ensure the database table exists
        CreateKYCTable()

        ' Set default date values
        TBB1.Text = DateTime.Now.ToString("dd-MM-yyyy")
        ' All four date boxes default to today in dd-MM-yyyy, the only form the parsers on this
        ' form accept.
        TBDatefrom.Text = DateTime.Now.ToString("dd-MM-yyyy")
        TBDateto.Text = DateTime.Now.ToString("dd-MM-yyyy")
        TBDateho.Text = DateTime.Now.ToString("dd-MM-yyyy")
        ' Load pending records into the DataGridView
        LoadKYCDataGrid()
        lblstatusreport.Visible = False
        ' LoadSystemConfig runs last because it may show a message box and move focus to TBHO or
        ' TBCPC.
        LoadSystemConfig()

        ' Set KeyPreview to True so the Form can intercept Enter key
        Me.KeyPreview = True

    End Sub
    ' Load the HO and CPC values from SystemConfig
    Private Sub LoadSystemConfig()
        ' Define the database path and connection string locally
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim conString As String = "Data Source=" & dbPath & ";Version=3;"

        Dim hoName As String = String.Empty
        Dim cpcAddress As String = String.Empty

        ' This form creates only the kyc table. If SystemConfig does not exist, this query throws
        ' and the catch shows the error.
        Dim selectQuery As String = "SELECT Key, Value FROM SystemConfig WHERE Key IN ('HO', 'CPC');"

        Try
            ' Use the locally defined connection string
            Using conn As New SQLiteConnection(conString)
                conn.Open()
                Using cmd As New SQLiteCommand(selectQuery, conn)
                    Using reader As SQLiteDataReader = cmd.ExecuteReader()
                        While reader.Read()
                            ' If more than one HO or CPC row exists, the last one read wins.
                            Dim key As String = reader("Key").ToString()
                            Dim value As String = reader("Value").ToString()

                            If key.Equals("HO", StringComparison.OrdinalIgnoreCase) Then
                                hoName = value
                            ElseIf key.Equals("CPC", StringComparison.OrdinalIgnoreCase) Then
                                cpcAddress = value
                            End If
                        End While
                    End Using
                End Using
            End Using

            ' Populate the UI controls
            TBHO.Text = hoName
            TBCPC.Text = cpcAddress

            ' --- Validation Logic ---
            Dim missingItems As New List(Of String)

            ' Check if HO Name is empty
            If String.IsNullOrWhiteSpace(hoName) Then
                missingItems.Add("HO Name")
            End If

            ' Check if CPC Address is empty
            If String.IsNullOrWhiteSpace(cpcAddress) Then
                missingItems.Add("CPC Address")
            End If

            ' If there are any missing items, show a message and set focus
            If missingItems.Count > 0 Then
                ' Both items missing gives "HO Name and CPC Address".
                Dim missingList As String = String.Join(" and ", missingItems)
                MessageBox.Show($"Please update the missing details ({missingList}) in the configuration.", "Configuration Required", MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' Set focus to the first empty control for user convenience
                If String.IsNullOrWhiteSpace(hoName) Then
                    ' Focus goes to the first empty box, HO before CPC.
                    TBHO.Focus()
                Else
                    TBCPC.Focus()
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("An error occurred while loading system configuration: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' Create the kyc table if it does not exist
    Private Sub CreateKYCTable()
        ' The kyc table keeps two copies of the entry date. [Entry Date] holds the text as typed
        ' (dd-MM-yyyy) for display, and Date1 holds yyyy-MM-dd for ordering and range filters.
        ' SQLite compares TEXT character by character, so only the ISO form sorts by date:
        ' "15-01-2024" sorts after "01-02-2024", while "2024-01-15" sorts before "2024-02-01". ID
        ' is AUTOINCREMENT, so IDs are never reused and the highest ID is the latest entry. The
        ' "latest record" lookups rely on that. An empty [Sent to HO on] marks a record as still
        ' pending.
        Dim dbPath = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString = "Data Source=" & dbPath & ";Version=3;"

        Try
            Using conn As New SQLiteConnection(connectionString)
                conn.Open()

                ' Create kyc table
                Dim createTableQuery As String = "CREATE TABLE IF NOT EXISTS kyc " &
                "(ID INTEGER PRIMARY KEY AUTOINCREMENT, " &
                "[Entry Date] TEXT, " &
                "[Date1] TEXT, " &
                "CIFID TEXT, " &
                "[Account Number] TEXT, " &
                "[Sent to HO on] TEXT, " &
                "Remarks TEXT);"

                Using cmd As New SQLiteCommand(createTableQuery, conn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show("Error creating 'kyc' table: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ' Save Button Click Event
    Private Sub BtnSaveKYC_Click(sender As Object, e As EventArgs) Handles BtnSaveKYC.Click
        ExecuteKYCSave()
    End Sub

    ' Main save logic, called by both the Save button and the key handlers
    Private Sub ExecuteKYCSave()
        ' --- Date Validation & Conversion to YYYY-MM-DD ---
        Dim dateStr As String = TBB1.Text.Trim()
        ' The entry date is parsed strictly as dd-MM-yyyy with the invariant culture, so the
        ' machine's regional settings do not change what is accepted. Unlike the report dates, a
        ' future entry date is allowed here.
        Dim parsedDate As DateTime

        ' TBB1 is expected in DD-MM-YYYY format
        If Not DateTime.TryParseExact(dateStr, "dd-MM-yyyy", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, parsedDate) Then
            MessageBox.Show("Please enter a valid Date in DD-MM-YYYY format.", "Validation Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TBB1.Focus()
            Exit Sub
        End If

        ' Prepare the ISO date for SQLite comparison
        Dim sqlDate As String = parsedDate.ToString("yyyy-MM-dd")

        ' --- CIF ID Validation ---
        Dim cifId As String = TBB2.Text.Trim()
        If cifId.Length <> 9 OrElse cifId.Any(Function(c) c < "0"c OrElse c > "9"c) Then
            MessageBox.Show("CIF ID must be exactly 9 digits and contain numbers only.", "Validation Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TBB2.Focus()
            Exit Sub
        End If

        ' --- Account Number Validation ---
        Dim accNum As String = TBB3.Text.Trim()
        If (accNum.Length <> 10 AndAlso accNum.Length <> 12) OrElse Not IsNumeric(accNum) Then
            MessageBox.Show("Account Number must be either 10 or 12 digits and contain numbers only.", "Validation Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TBB3.Focus()
            Exit Sub
        End If
        ' One connection is used for the duplicate check, the lookup and the insert.
        Dim dbPath1 = Application.StartupPath & "\SOLLAZA.db"
        Dim connString As String = "Data Source=" + dbPath1 + ";Version=3;"

        Try
            Using conn = New SQLiteConnection(connString)
                conn.Open()

                ' --- Database Check for Existing CIF ID ---
                Dim existingCount As Integer = 0
                ' Duplicates are detected by CIF ID only. The same account number under a new CIF
                ' ID is not flagged.
                Dim checkQuery As String = "SELECT COUNT(*) FROM kyc WHERE CIFID = @CIFID"
                Using checkCmd As New SQLiteCommand(checkQuery, conn)
                    checkCmd.Parameters.AddWithValue("@CIFID", cifId)
                    existingCount = Convert.ToInt32(checkCmd.ExecuteScalar())
                End Using

                ' If count is greater than 0, ask user if they'd like to save it again
                If existingCount > 0 Then
                    ' Fetch the latest record details to display in the warning
                    Dim lastEntryDateStr As String = "N/A"
                    Dim lastSentToHoStr As String = "not yet sent"

                    ' The highest ID is the most recent entry for this CIF ID.
                    Dim fetchLatestQuery As String = "SELECT [Entry Date], [Sent to HO on] FROM kyc WHERE CIFID = @CIFID ORDER BY ID DESC LIMIT 1"
                    Using fetchCmd As New SQLiteCommand(fetchLatestQuery, conn)
                        fetchCmd.Parameters.AddWithValue("@CIFID", cifId)
                        Using reader As SQLiteDataReader = fetchCmd.ExecuteReader()
                            If reader.Read() Then
                                If reader("Entry Date") IsNot Nothing AndAlso Not IsDBNull(reader("Entry Date")) Then
                                    lastEntryDateStr = reader("Entry Date").ToString()
                                End If
                                ' New rows store "" rather than NULL, so an empty string also
                                ' counts as not yet sent.
                                If reader("Sent to HO on") IsNot Nothing AndAlso Not IsDBNull(reader("Sent to HO on")) AndAlso reader("Sent to HO on").ToString() <> "" Then
                                    lastSentToHoStr = reader("Sent to HO on").ToString()
                                End If
                            End If
                        End Using
                    End Using

                    Dim previousEntriesMessage As String = $"CIF ID {cifId} is already available in DB ({existingCount} time(s))." & vbCrLf &
                                                           $"• Last Date Entered On: {lastEntryDateStr}" & vbCrLf &
                                                           $"• Sent to HO On: {lastSentToHoStr}" & vbCrLf & vbCrLf &
                                                           "Do you want to save again?"

                    Dim ynResult As DialogResult = MessageBox.Show(previousEntriesMessage, "Duplicate Record Found", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

                    ' Only No stops the save; Yes falls through to the insert.
                    If ynResult = DialogResult.No Then
                        TBB2.Focus()
                        Exit Sub
                    End If
                End If

                ' If we reach here, it's either a new CIF ID OR the user answered "Yes" to save duplicate
                Dim query As String = "INSERT INTO kyc ([Entry Date], [Date1], CIFID, [Account Number], [Sent to HO on], Remarks) " &
                                      "VALUES (@Date, @Date1, @CIFID, @AccountNum, @SentDate, @Remarks)"

                Using insertCmd As New SQLiteCommand(query, conn)
                    ' @Date keeps the text as typed for display, and @Date1 the ISO form used by
                    ' every ORDER BY and BETWEEN.
                    insertCmd.Parameters.AddWithValue("@Date", dateStr)
                    insertCmd.Parameters.AddWithValue("@Date1", sqlDate)
                    insertCmd.Parameters.AddWithValue("@CIFID", cifId)
                    insertCmd.Parameters.AddWithValue("@AccountNum", accNum)
                    ' "" marks the record as pending, which keeps it in LoadKYCDataGrid until a
                    ' report stamps a date.
                    insertCmd.Parameters.AddWithValue("@SentDate", "")
                    insertCmd.Parameters.AddWithValue("@Remarks", "")

                    insertCmd.ExecuteNonQuery()
                End Using
            End Using

            ' LoadKYCDataGrid catches its own errors, so a reload failure does not turn this
            ' success into a save error.
            MessageBox.Show("KYC record saved successfully!", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Reload the grid to show the new record.
            LoadKYCDataGrid()

            ' Clear the inputs (keep the date format as it is)
            TBB2.Clear()
            ' TBB1 is left as is, so a run of entries can share one entry date.
            TBB3.Clear()
            TBB2.Focus()
        Catch ex As Exception
            MessageBox.Show("Error saving KYC data: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' Handle Enter/Tab for TBB2
    Private Sub TBB2_KeyDown(sender As Object, e As KeyEventArgs) Handles TBB2.KeyDown
        ' TBB2_Validating applies the same 9-digit rule when focus leaves the box; this handler
        ' repeats it for the key press.
        If e.KeyCode = Keys.Tab OrElse e.KeyCode = Keys.Enter Then
            ' Perform manual validation
            Dim cifId As String = TBB2.Text.Trim()
            If cifId.Length <> 9 OrElse Not IsNumeric(cifId) Then
                e.SuppressKeyPress = True
                MessageBox.Show("CIF ID must be exactly 9 digits and contain numbers only.", "Validation Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                ' Focus and select all to highlight the invalid text
                TBB2.Focus()
                TBB2.SelectAll()
            End If

            ' If valid, standard navigation moves to TBB3 (Account Number)
        End If
    End Sub
    ' Handle Enter/Tab for TBB3
    Private Sub TBB3_KeyDown(sender As Object, e As KeyEventArgs) Handles TBB3.KeyDown
        ' ExecuteKYCSave validates all three fields again, so this check only gives the message
        ' earlier.
        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Tab Then
            Dim accNum As String = TBB3.Text.Trim()

            If (accNum.Length <> 10 AndAlso accNum.Length <> 12) OrElse Not IsNumeric(accNum) Then
                ' Show validation if the value isn't 10 or 12 numbers
                MessageBox.Show("Account Number must be either 10 or 12 digits and contain numbers only.", "Validation Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TBB3.Focus()
                TBB3.SelectAll()
                e.SuppressKeyPress = True
                e.Handled = True
            Else
                ' Valid length... proceed to save
                e.SuppressKeyPress = True
                e.Handled = True

                ' Trigger the save
                ExecuteKYCSave()
            End If
        End If
    End Sub

    ' --- Universal Form-Level Return Key Handler ---
    ' It intercepts Enter and shifts focus to the next logical form field.
    Private Sub KYC_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' KeyPreview is set in kyc_Load, so this runs for Enter from any control except TBB3,
        ' whose own handler saves on Enter, and moves focus
        ' in TabIndex order. The arguments are forward, tab stops only, nested controls included,
        ' and wrap around. Moving focus raises Validating, which can keep focus on TBB2.
        If e.KeyCode = Keys.Enter AndAlso Not TBB3.Focused Then
            e.SuppressKeyPress = True
            e.Handled = True

            ' Shift focus to the next control in the "TabIndex" order
            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        End If
    End Sub




    Private Sub LoadKYCDataGrid()
        Dim dbPath = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString = "Data Source=" & dbPath & ";Version=3;"
        Try
            Using conn As New SQLiteConnection(connectionString)
                conn.Open()

                ' Only load records where 'Sent to HO on' is empty or null
                Dim selectQuery As String = "SELECT ID, [Entry Date], Date1, CIFID, [Account Number], [Sent to HO on], Remarks " &
                                            "FROM kyc WHERE [Sent to HO on] IS NULL OR TRIM([Sent to HO on]) = '' " &
                                            "ORDER BY Date1 ASC, ID ASC"

                ' Pending means [Sent to HO on] is NULL or blank; ExecuteKYCSave inserts "" for
                ' new rows. Rows are ordered by Date1 and then ID, so entries made on the same day
                ' keep their entry order.
                Dim dt As New DataTable()
                Using adapter As New SQLiteDataAdapter(selectQuery, conn)
                    adapter.Fill(dt)
                End Using

                ' Add S.No column if it doesn't exist
                If Not dt.Columns.Contains("S.No") Then
                    ' S.No is added as the last DataTable column; DisplayIndex below moves it to
                    ' the front. The numbers are positions in this result, not stored values, and
                    ' they shift after a delete.
                    dt.Columns.Add("S.No", GetType(Integer))
                End If

                ' Populate S.No for each row
                For i As Integer = 0 To dt.Rows.Count - 1
                    dt.Rows(i)("S.No") = i + 1
                Next

                ' Set DataGridView properties
                DgvKYC.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                DgvKYC.DataSource = dt

                ' Set display order (move S.No to first column)
                If DgvKYC.Columns("S.No") IsNot Nothing Then
                    DgvKYC.Columns("S.No").DisplayIndex = 0
                End If

                ' Hide ID column but keep it in the data source
                If DgvKYC.Columns("ID") IsNot Nothing Then
                    ' ID stays in the bound table because BtnDeleteKYC_Click reads it from the
                    ' hidden cell.
                    DgvKYC.Columns("ID").Visible = False
                End If

                ' Hide Date1 column but keep it in the data source
                If DgvKYC.Columns("Date1") IsNot Nothing Then
                    DgvKYC.Columns("Date1").Visible = False
                End If

                ' Auto-size columns for better display
                DgvKYC.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

                ' Auto-scroll to the last row and select it
                If DgvKYC.Rows.Count > 0 Then
                    ' The last row is selected after every load. A Delete click right after saving
                    ' therefore targets the newest pending row unless the user picks another.
                    Dim lastRowIndex As Integer = DgvKYC.Rows.Count - 1
                    DgvKYC.ClearSelection()
                    DgvKYC.Rows(lastRowIndex).Selected = True
                    DgvKYC.FirstDisplayedScrollingRowIndex = lastRowIndex
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show("Error loading KYC data: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' CIF ID Validation - Won't allow progression until validated
    Private Sub TBB2_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TBB2.Validating
        ' An empty box is let through so the user can leave the field. ExecuteKYCSave still
        ' rejects the empty value when saving. e.Cancel keeps focus here until the value is fixed.
        Dim cifId As String = TBB2.Text.Trim()

        ' Only validate if text is entered
        If cifId.Length > 0 Then
            If cifId.Length <> 9 OrElse Not IsNumeric(cifId) Then

                MessageBox.Show("CIF ID must be exactly 9 digits and contain numbers only.", "Validation Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                ' Prevent focus from leaving the textbox until input is corrected
                e.Cancel = True

                ' Highlight the invalid text
                TBB2.SelectAll()
            End If
        End If
    End Sub

    ' Allow Save Button to be triggered with Enter key
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As System.Windows.Forms.Keys) As Boolean
        ' ProcessCmdKey sees Enter before the KeyDown handlers. Returning True clicks Save once
        ' and stops KYC_KeyDown from also moving focus away from the button.
        If keyData = Keys.Enter AndAlso Me.ActiveControl Is BtnSaveKYC Then
            BtnSaveKYC.PerformClick()
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ' Handle deletion of KYC record
    Private Sub BtnDeleteKYC_Click(sender As Object, e As EventArgs) Handles BtnDeleteKYC.Click
        ' Check if any row is selected
        If DgvKYC.SelectedRows.Count = 0 AndAlso DgvKYC.SelectedCells.Count = 0 Then
            MessageBox.Show("Please select an entry to delete.", "Selection Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim selectedIndex As Integer
        If DgvKYC.SelectedRows.Count > 0 Then
            ' Only the first selected row is used, so one click deletes one record even with
            ' several rows selected.
            selectedIndex = DgvKYC.SelectedRows(0).Index
        Else
            selectedIndex = DgvKYC.SelectedCells(0).RowIndex
        End If

        ' The empty new-record row holds no data
        If DgvKYC.Rows(selectedIndex).IsNewRow Then
            MessageBox.Show("Please select an entry to delete.", "Selection Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Get the selected record's ID and details for confirmation message
        Dim recordId As Integer = Convert.ToInt32(DgvKYC.Rows(selectedIndex).Cells("ID").Value)
        Dim entryDate As String = DgvKYC.Rows(selectedIndex).Cells("Entry Date").Value.ToString()
        Dim cifId As String = DgvKYC.Rows(selectedIndex).Cells("CIFID").Value.ToString()

        ' Confirm deletion with user
        Dim result As DialogResult = MessageBox.Show($"Are you sure you want to delete the KYC entry for CIF ID: {cifId} (Entered on {entryDate})?", "Confirm Deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        ' Only No aborts the delete.
        If result = DialogResult.No Then
            Exit Sub
        End If

        ' Delete from database
        Dim dbPath = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString = "Data Source=" & dbPath & ";Version=3;"
        Try
            Using conn As New SQLiteConnection(connectionString)
                conn.Open()
                Dim deleteQuery As String = "DELETE FROM kyc WHERE ID = @ID"

                Using cmd As New SQLiteCommand(deleteQuery, conn)
                    cmd.Parameters.AddWithValue("@ID", recordId)
                    cmd.ExecuteNonQuery()
                End Using
            End Using

            MessageBox.Show("KYC record deleted successfully!", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Reload data grid
            LoadKYCDataGrid()
        Catch ex As Exception
            MessageBox.Show("Error deleting KYC record: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        LoadKYCReportData()
    End Sub
    ' Load KYC report data based on date range
    Private Sub LoadKYCReportData()
        ' --- Date Validation (TBDatefrom) ---
        Dim fromDateStr As String = TBDatefrom.Text.Trim()
        Dim fromDate As DateTime
        Dim fromSqlDate As String

        If Not DateTime.TryParseExact(fromDateStr, "dd-MM-yyyy", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, fromDate) Then
            MessageBox.Show("Please enter a valid 'From Date' in DD-MM-YYYY format.", "Validation Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TBDatefrom.Focus()
            Exit Sub
        ElseIf DateTime.Compare(fromDate.Date, DateTime.Today) > 0 Then
            MessageBox.Show("Future dates are not allowed for 'From Date'.", "Validation Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TBDatefrom.Focus()
            TBDatefrom.SelectAll()
            Exit Sub
        End If
        fromSqlDate = fromDate.ToString("yyyy-MM-dd")

        ' --- Date Validation (TBDateto) ---
        Dim toDateStr As String = TBDateto.Text.Trim()
        Dim toDate As DateTime
        Dim toSqlDate As String

        If Not DateTime.TryParseExact(toDateStr, "dd-MM-yyyy", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, toDate) Then
            MessageBox.Show("Please enter a valid 'To Date' in DD-MM-YYYY format.", "Validation Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TBDateto.Focus()
            Exit Sub
        ElseIf DateTime.Compare(toDate.Date, DateTime.Today) > 0 Then
            MessageBox.Show("Future dates are not allowed for 'To Date'.", "Validation Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TBDateto.Focus()
            TBDateto.SelectAll()
            Exit Sub
        End If
        toSqlDate = toDate.ToString("yyyy-MM-dd")

        ' --- Date Logical Validation (From <= To) ---
        If DateTime.Compare(fromDate, toDate) > 0 Then
            MessageBox.Show("'From Date' cannot be later than 'To Date'.", "Validation Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TBDatefrom.Focus()
            Exit Sub
        End If

        Dim dbPath = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString = "Data Source=" & dbPath & ";Version=3;"

        Try
            Using conn As New SQLiteConnection(connectionString)
                conn.Open()

                ' Query to select KYC records within the date range (using the parsed ISO Date1)
                Dim selectQuery As String = "SELECT ID, [Entry Date], Date1, CIFID, [Account Number], [Sent to HO on], Remarks " &
                                            "FROM kyc WHERE Date1 BETWEEN @DateFrom AND @DateTo " &
                                            "ORDER BY Date1 ASC, ID ASC"

                ' BETWEEN is inclusive at both ends, and Date1 has no time part. From 01-03-2024
                ' to 31-03-2024 therefore matches Date1 values '2024-03-01' through '2024-03-31'.
                ' The filter is on entry date only, so rows already sent are included too.
                ' Exporting from this view keeps their earlier [Sent to HO on] date.
                Dim dt As New DataTable()
                Using adapter As New SQLiteDataAdapter(selectQuery, conn)
                    adapter.SelectCommand.Parameters.AddWithValue("@DateFrom", fromSqlDate)
                    adapter.SelectCommand.Parameters.AddWithValue("@DateTo", toSqlDate)
                    adapter.Fill(dt)
                End Using

                ' Clearing DataSource here is what stops an export of the previous range's rows.
                If dt.Rows.Count = 0 Then
                    MessageBox.Show("No KYC records found for the selected date range.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    DgvKYC1.DataSource = Nothing
                    Exit Sub
                End If

                ' Add S.No column if it doesn't exist
                If Not dt.Columns.Contains("S.No") Then
                    dt.Columns.Add("S.No", GetType(Integer))
                End If

                ' Populate S.No for each row
                For i As Integer = 0 To dt.Rows.Count - 1
                    dt.Rows(i)("S.No") = i + 1
                Next

                ' Set DataGridView properties
                DgvKYC1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                DgvKYC1.DataSource = dt

                ' Set display order (move S.No to first column)
                If DgvKYC1.Columns("S.No") IsNot Nothing Then
                    DgvKYC1.Columns("S.No").DisplayIndex = 0
                End If

                ' Hide ID column but keep it in the data source
                If DgvKYC1.Columns("ID") IsNot Nothing Then
                    DgvKYC1.Columns("ID").Visible = False
                End If

                ' Hide Date1 column but keep it in the data source
                If DgvKYC1.Columns("Date1") IsNot Nothing Then
                    DgvKYC1.Columns("Date1").Visible = False
                End If

                ' Auto-size columns for better display
                DgvKYC1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

                ' Auto-scroll to the last row and select it
                If DgvKYC1.Rows.Count > 0 Then
                    Dim lastRowIndex As Integer = DgvKYC1.Rows.Count - 1
                    DgvKYC1.ClearSelection()
                    DgvKYC1.Rows(lastRowIndex).Selected = True
                    DgvKYC1.FirstDisplayedScrollingRowIndex = lastRowIndex
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show("Error loading report data: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ExportKYCReportAndSaveDate()
        ' --- Date Validation ---
        Dim dateStr As String = TBDateho.Text.Trim()
        Dim parsedDate As DateTime

        If Not DateTime.TryParseExact(dateStr, "dd-MM-yyyy", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, parsedDate) Then
            MessageBox.Show("Please enter a valid 'Sent to HO on' date in DD-MM-YYYY format.", "Validation Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TBDateho.Focus()
            Exit Sub
        ElseIf DateTime.Compare(parsedDate.Date, DateTime.Today) > 0 Then
            MessageBox.Show("Future dates are not allowed for 'Sent to HO on' date.", "Validation Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TBDateho.Focus()
            TBDateho.SelectAll()
            Exit Sub
        End If

        ' --- Get Header Info from Textboxes ---
        Dim hoName As String = TBHO.Text.Trim()
        Dim cpcAddress As String = TBCPC.Text.Trim()

        If String.IsNullOrWhiteSpace(hoName) OrElse String.IsNullOrWhiteSpace(cpcAddress) Then
            MessageBox.Show("Please ensure both HO Name (TBHO) and CPC Address (TBCPC) are populated before exporting.", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' --- Validate Report Data ---
        If DgvKYC1.Rows.Count = 0 OrElse DgvKYC1.DataSource Is Nothing Then
            MessageBox.Show("No records available in DgvKYC1 to update or export.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim dbPath = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString = "Data Source=" & dbPath & ";Version=3;"

        lblstatusreport.Visible = True

        ' --- UPDATE DB "Sent to HO on" COLUMN BEFORE EXPORTING ---
        Dim SoName As String = ""
        ' The database is marked before the workbook is built. Cancelling the save dialog later,
        ' or an Excel failure, leaves these rows marked as sent, and LoadKYCDataGrid no longer
        ' lists them as pending.
        Try
            Using conn As New SQLiteConnection(connectionString)
                conn.Open()

                ' Fetch the SO Name from SystemConfig before exporting
                Dim SystemConfignameQuery As String = "SELECT Key, Value FROM SystemConfig WHERE Key IN ('From2', 'From3');"
                Dim Soname1 As String = ""
                Dim Soname2 As String = ""

                Using name1 As New SQLiteCommand(SystemConfignameQuery, conn)
                    Using reader As SQLiteDataReader = name1.ExecuteReader()
                        While reader.Read()
                            Dim key As String = reader("Key").ToString()
                            Dim value As String = reader("Value").ToString()

                            If key.Equals("From2", StringComparison.OrdinalIgnoreCase) Then
                                Soname1 = value
                            ElseIf key.Equals("From3", StringComparison.OrdinalIgnoreCase) Then
                                Soname2 = value
                            End If
                        End While
                    End Using
                End Using

                SoName = $"{Soname1} {Soname2}".Trim()

                ' Iterate through the records in DgvKYC1 (report data view) and update to database
                For Each row As DataGridViewRow In DgvKYC1.Rows
                    ' A row sent earlier keeps its [Sent to HO on] date, so its batch stays whole.
                    If Not row.IsNewRow AndAlso String.IsNullOrWhiteSpace(Convert.ToString(row.Cells("Sent to HO on").Value)) Then
                        ' Get the ID of the record to update
                        Dim recordId As Integer = Convert.ToInt32(row.Cells("ID").Value)

                        ' Update the record with the new 'Sent to HO on' date
                        Dim updateQuery As String = "UPDATE kyc SET [Sent to HO on] = @HoDate WHERE ID = @ID"
                        Using cmd As New SQLiteCommand(updateQuery, conn)
                            ' ExportKYCReportBySentDate finds a batch by exact text equality on
                            ' this column. The value must therefore stay in the same dd-MM-yyyy
                            ' form the user types in tbsenton, or that batch will not be found.
                            cmd.Parameters.AddWithValue("@HoDate", dateStr) ' Saves as DD-MM-YYYY
                            cmd.Parameters.AddWithValue("@ID", recordId)
                            cmd.ExecuteNonQuery()
                        End Using

                        ' Update the DataGridView directly
                        row.Cells("Sent to HO on").Value = dateStr
                    End If
                Next
            End Using
        Catch ex As Exception
            lblstatusreport.Visible = False
            MessageBox.Show("Error updating database: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        ' --- END DB UPDATE ---

        ' Get data from DgvKYC1 (report data view)
        Dim dt As DataTable = CType(DgvKYC1.DataSource, DataTable)
        ' Each export starts its own Excel process through COM, so Excel must be installed. Quit
        ' and the ReleaseObject calls below are what let that process end.
        Dim excelApp As Excel.Application = New Excel.Application()
        Dim workbook As Excel.Workbook = excelApp.Workbooks.Add()
        Dim worksheet As Excel.Worksheet = workbook.Sheets(1)

        ' Build a list of columns to export (exclude unwanted columns)
        Dim exportColumns As New List(Of DataColumn)

        ' Include S.No column if it exists
        If dt.Columns.Contains("S.No") Then
            exportColumns.Add(dt.Columns("S.No"))
        End If

        ' Include all other columns except excluded ones
        For Each col As DataColumn In dt.Columns
            Dim colName As String = col.ColumnName
            If colName <> "ID" AndAlso colName <> "Date1" AndAlso colName <> "Entry Date" AndAlso colName <> "Sent to HO on" AndAlso colName <> "Remarks" AndAlso colName <> "S.No" Then
                exportColumns.Add(col)
            End If
        Next

        ' Calculate the last column letter
        Dim lastColumnLetter As String = Chr(64 + Math.Max(exportColumns.Count, 8)) ' Ensure minimum 8 columns width

        ' Add custom lines to Excel
        worksheet.Cells(1, 1) = $"Department of Posts, India"
        worksheet.Range("A1:H1").Merge() ' Columns A to H
        worksheet.Range("A1").Font.Bold = True
        worksheet.Range("A1").Font.Size = 14
        worksheet.Range("A1").HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter

        worksheet.Cells(3, 1) = $"Name of the SO- {SoName}"
        worksheet.Range("A3:H3").Merge()
        worksheet.Range("A3").Font.Bold = True
        worksheet.Range("A3").Font.Size = 12
        worksheet.Range("A3").HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft

        worksheet.Cells(4, 1) = $"Name of the HO - {hoName}"
        worksheet.Range("A4:H4").Merge()
        worksheet.Range("A4").Font.Bold = True
        worksheet.Range("A4").Font.Size = 12
        worksheet.Range("A4").HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft

        worksheet.Cells(5, 1) = $"To: The In-Charge, CBS-CPC, {cpcAddress}"
        worksheet.Range("A5:H5").Merge()
        worksheet.Range("A5").Font.Bold = True
        worksheet.Range("A5").Font.Size = 12
        worksheet.Range("A5").HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft

        worksheet.Cells(7, 1) = $"List of KYC Documents Sent to CPC dated {dateStr}"
        worksheet.Range("A7:H7").Merge()
        worksheet.Range("A7").Font.Bold = True
        worksheet.Range("A7").Font.Size = 14
        worksheet.Range("A7").HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter

        ' Add headers in row 8
        For i = 0 To exportColumns.Count - 1
            ' Sheet layout: title lines in rows 1, 3, 4, 5 and 7; column headers in row 8; data
            ' from row 9. The title rows are merged across A:H whatever the data width.
            worksheet.Cells(8, i + 1) = exportColumns(i).ColumnName
            worksheet.Cells(8, i + 1).Font.Bold = True
            ' VB's RGB packs red into the low byte, which is the layout Excel's Color property
            ' reads. (220, 230, 241) is the light header fill used in every export.
            worksheet.Cells(8, i + 1).Interior.Color = RGB(220, 230, 241)
        Next

        ' Add data starting from row 9
        Dim recordRowIndex As Integer = 9
        For Each row As DataRow In dt.Rows
            ' A row removed from the report grid with the Delete key is left out.
            If row.RowState = DataRowState.Deleted Then Continue For
            For i = 0 To exportColumns.Count - 1
                Dim columnName As String = exportColumns(i).ColumnName
                Dim cellValue As String = row(columnName).ToString()

                ' Store "Account Number" and "CIFID" values as text
                If columnName = "Account Number" OrElse columnName = "CIFID" OrElse columnName = "CIF ID" Then
                    worksheet.Cells(recordRowIndex, i + 1).NumberFormat = "@"
                    worksheet.Cells(recordRowIndex, i + 1).Value = cellValue
                Else
                    worksheet.Cells(recordRowIndex, i + 1).Value = cellValue
                End If
            Next
            recordRowIndex = recordRowIndex + 1
        Next

        worksheet.Columns.AutoFit()

        ' Add borders to the table
        worksheet.Range("A8:" & Chr(64 + exportColumns.Count) & (recordRowIndex - 1).ToString()).Borders.LineStyle = 1

        ' Save and open dialog box
        Dim saveDialog As New SaveFileDialog()
        saveDialog.Filter = "Excel Workbook (*.xlsx)|*.xlsx"
        saveDialog.FileName = $"KYC_Report to HO {dateStr}.xlsx" ' Uses DD-MM-YYYY for filename

        If saveDialog.ShowDialog() = DialogResult.OK Then
            ' The workbook is closed and Excel quit before the COM references are released.
            ' Releasing them first would leave the workbook open with nothing able to close it.
            Try
                workbook.SaveAs(saveDialog.FileName)
            Catch ex As Exception
                QuitExcelUnsaved(excelApp, workbook, worksheet)
                lblstatusreport.Visible = False
                MessageBox.Show("Error saving Excel file: " & ex.Message, "Excel Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
            workbook.Close()
            excelApp.Quit()

            ReleaseObject(worksheet)
            ReleaseObject(workbook)
            ReleaseObject(excelApp)

            ' UseShellExecute opens the saved file with whatever program is registered for .xlsx.
            Process.Start(New ProcessStartInfo() With {
            .FileName = saveDialog.FileName,
            .UseShellExecute = True
        })
            lblstatusreport.Visible = False
            MessageBox.Show("Excel file created successfully.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' Close(False) discards the unsaved workbook without Excel asking to save.
            workbook.Close(False)
            excelApp.Quit()

            ReleaseObject(worksheet)
            ReleaseObject(workbook)
            ReleaseObject(excelApp)

            lblstatusreport.Visible = False
        End If
    End Sub

    Private Sub ExportKYCReportAndSaveDate1()
        ' Validate the date input for "Sent to HO on"
        Dim dateStr As String = TBDateho.Text.Trim()
        Dim parsedDate As DateTime

        If Not DateTime.TryParseExact(dateStr, "dd-MM-yyyy", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, parsedDate) Then
            MessageBox.Show("Please enter a valid 'Sent to HO on' date in DD-MM-YYYY format.", "Validation Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TBDateho.Focus()
            Exit Sub
        ElseIf DateTime.Compare(parsedDate.Date, DateTime.Today) > 0 Then
            MessageBox.Show("Future dates are not allowed for 'Sent to HO on' date.", "Validation Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TBDateho.Focus()
            TBDateho.SelectAll()
            Exit Sub
        End If

        ' Validate DgvKYC1 has data
        If DgvKYC1.Rows.Count = 0 OrElse DgvKYC1.DataSource Is Nothing Then
            MessageBox.Show("No records available in DgvKYC1 to update or export.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Ask the user for the HO Name
        Dim hoName As String = InputBox("Enter the HO Name:", "HO Name Input", "Head Office")
        If String.IsNullOrWhiteSpace(hoName) Then
            Exit Sub
        End If ' Exit if no name is provided

        ' --- UPDATE DB "Sent to HO on" COLUMN BEFORE EXPORTING ---
        Dim dbPath = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString = "Data Source=" & dbPath & ";Version=3;"

        lblstatusreport.Visible = True
        Try
            Using conn As New SQLiteConnection(connectionString)
                conn.Open()

                ' Iterate through the records in DgvKYC1 (report data view) and update to database
                For Each row As DataGridViewRow In DgvKYC1.Rows
                    ' A row sent earlier keeps its [Sent to HO on] date, so its batch stays whole.
                    If Not row.IsNewRow AndAlso String.IsNullOrWhiteSpace(Convert.ToString(row.Cells("Sent to HO on").Value)) Then
                        ' Get the ID of the record to update
                        Dim recordId As Integer = Convert.ToInt32(row.Cells("ID").Value)

                        ' Update the record with the new 'Sent to HO on' date
                        Dim updateQuery As String = "UPDATE kyc SET [Sent to HO on] = @HoDate WHERE ID = @ID"
                        Using cmd As New SQLiteCommand(updateQuery, conn)
                            cmd.Parameters.AddWithValue("@HoDate", dateStr) ' stored as DD-MM-YYYY
                            cmd.Parameters.AddWithValue("@ID", recordId)
                            cmd.ExecuteNonQuery()
                        End Using

                        ' Update the DataGridView directly
                        row.Cells("Sent to HO on").Value = dateStr
                    End If
                Next
            End Using
        Catch ex As Exception
            MessageBox.Show("Error updating database: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        ' --- END DB UPDATE ---

        ' Get data from DgvKYC1 (report data view)
        Dim dt As DataTable = CType(DgvKYC1.DataSource, DataTable)
        Dim excelApp As Excel.Application = New Excel.Application()
        Dim workbook As Excel.Workbook = excelApp.Workbooks.Add()
        Dim worksheet As Excel.Worksheet = workbook.Sheets(1)

        ' Build a list of columns to export (exclude unwanted columns)
        Dim exportColumns As New List(Of DataColumn)

        ' Include S.No column if it exists
        If dt.Columns.Contains("S.No") Then
            exportColumns.Add(dt.Columns("S.No"))
        End If

        ' Include all other columns except excluded ones
        For Each col As DataColumn In dt.Columns
            Dim colName As String = col.ColumnName
            If colName <> "ID" AndAlso colName <> "Date1" AndAlso colName <> "Entry Date" AndAlso colName <> "Sent to HO on" AndAlso colName <> "Remarks" AndAlso colName <> "S.No" Then
                exportColumns.Add(col)
            End If
        Next

        ' Calculate the last column letter
        Dim lastColumnLetter As String = Chr(64 + exportColumns.Count)

        ' Add report title
        worksheet.Cells(1, 1) = $"List of KYC Documents Sent to {hoName.Trim()} on {dateStr}"
        ' Only A1:G1 is merged for this title, one column narrower than the other exports.
        worksheet.Range("A1:G1").Merge()
        worksheet.Range("A1").Font.Bold = True
        worksheet.Range("A1").Font.Size = 14
        ' -4108 is Excel's xlCenter constant, the same value the other exports pass as
        ' XlHAlign.xlHAlignCenter.
        worksheet.Range("A1").HorizontalAlignment = -4108 ' Center alignment

        ' Add headers starting from row 3
        For i = 0 To exportColumns.Count - 1
            worksheet.Cells(3, i + 1) = exportColumns(i).ColumnName
            worksheet.Cells(3, i + 1).Font.Bold = True
            worksheet.Cells(3, i + 1).Interior.Color = RGB(220, 230, 241)
        Next

        ' Add data starting from row 4
        Dim recordRowIndex As Integer = 4
        For Each row As DataRow In dt.Rows
            ' A row removed from the report grid with the Delete key is left out.
            If row.RowState = DataRowState.Deleted Then Continue For
            For i = 0 To exportColumns.Count - 1
                Dim columnName As String = exportColumns(i).ColumnName
                Dim cellValue As String = row(columnName).ToString()

                ' Store "Account Number" and "CIFID" values as text
                If columnName = "Account Number" OrElse columnName = "CIFID" Then
                    worksheet.Cells(recordRowIndex, i + 1).NumberFormat = "@"
                    worksheet.Cells(recordRowIndex, i + 1).Value = cellValue
                Else
                    worksheet.Cells(recordRowIndex, i + 1).Value = cellValue
                End If
            Next
            recordRowIndex = recordRowIndex + 1
        Next

        worksheet.Columns.AutoFit()

        ' Add borders to the table
        worksheet.Range("A3:" & lastColumnLetter & (recordRowIndex - 1).ToString()).Borders.LineStyle = 1

        ' Save and open dialog box
        Dim saveDialog As New SaveFileDialog()
        saveDialog.Filter = "Excel Workbook (*.xlsx)|*.xlsx"
        saveDialog.FileName = $"KYC_Report to HO {dateStr}.xlsx"

        If saveDialog.ShowDialog() = DialogResult.OK Then
            workbook.SaveAs(saveDialog.FileName)
            workbook.Close()
            excelApp.Quit()

            ' Release COM objects
            ReleaseObject(worksheet)
            ReleaseObject(workbook)
            ReleaseObject(excelApp)

            Process.Start(New ProcessStartInfo() With {
                .FileName = saveDialog.FileName,
                .UseShellExecute = True
            })

            lblstatusreport.Visible = False
            MessageBox.Show("Excel file created successfully.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            workbook.Close(False)
            excelApp.Quit()

            ' Release COM objects
            ReleaseObject(worksheet)
            ReleaseObject(workbook)
            ReleaseObject(excelApp)
        End If
    End Sub
    ''' <summary>
    ''' Checks From2, From3, HO and CPC in that order and stops at the first key that is missing or
    ''' blank, naming it in the message. Any database error, including a missing SystemConfig table,
    ''' also returns False.
    ''' </summary>
    Private Function CheckSystemConfigValues() As Boolean
        Dim dbPath = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString = "Data Source=" & dbPath & ";Version=3;"
        Dim keysToCheck = {"From2", "From3", "HO", "CPC"}

        Try
            Using conn As New SQLiteConnection(connectionString)
                conn.Open()

                For Each key In keysToCheck
                    Dim query = "SELECT [Value] FROM SystemConfig WHERE [Key] = @Key LIMIT 1"

                    Using cmd As New SQLiteCommand(query, conn)
                        cmd.Parameters.AddWithValue("@Key", key)
                        Dim value = cmd.ExecuteScalar()

                        ' ExecuteScalar gives Nothing when no row has the key and DBNull when the
                        ' row's Value is NULL. Both count as not available.
                        If value Is Nothing OrElse value Is DBNull.Value Then
                            MessageBox.Show(
                            "SystemConfig key '" & key & "' is not available." & vbCrLf & vbCrLf &
                            "Please enter the value before continuing.",
                            "System Configuration",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
                            Return False
                        End If

                        If String.IsNullOrWhiteSpace(value.ToString()) Then
                            MessageBox.Show(
                            "SystemConfig key '" & key & "' has no value." & vbCrLf & vbCrLf &
                            "Please enter the value before continuing.",
                            "System Configuration",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
                            Return False
                        End If
                    End Using
                Next
            End Using

            Return True
        Catch ex As Exception
            MessageBox.Show(
            "Unable to check SystemConfig values." & vbCrLf & vbCrLf &
            ex.Message,
            "System Configuration Error",
            MessageBoxButtons.OK,
            MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ' Closes a failed export's workbook without saving, quits Excel and releases all three.
    Private Sub QuitExcelUnsaved(excelApp As Excel.Application, workbook As Excel.Workbook, worksheet As Excel.Worksheet)
        If workbook IsNot Nothing Then workbook.Close(False)
        excelApp.Quit()
        ReleaseObject(worksheet)
        ReleaseObject(workbook)
        ReleaseObject(excelApp)
    End Sub

    ' Release a COM object and clean up memory
    Private Sub ReleaseObject(obj As Object)
        ' obj is passed ByVal, so setting it to Nothing clears only this parameter, not the
        ' caller's variable. GC.Collect followed by WaitForPendingFinalizers runs pending
        ' finalizers so remaining runtime wrappers let go of Excel.
        Try
            ' For COM objects, we need to release them properly to avoid memory leaks
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            ' Set the object to nothing after releasing
            obj = Nothing
        Catch ex As Exception
            ' If release fails, just set to nothing
            obj = Nothing
        Finally
            ' Force garbage collection to clean up memory
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The question is asked first, then CheckSystemConfigValues runs. A Yes does nothing if
        ' any of From2, From3, HO or CPC is missing in the database. The report itself takes HO
        ' and CPC from the textboxes, so unsaved edits there are what get printed.
        Dim result As DialogResult = MessageBox.Show("Do you want To update the 'Sent to HO on' date as " & TBDateho.Text.Trim() & " for all records in the database?", "Confirm HO Date Update", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        ' Check that the system config values exist in the database
        If CheckSystemConfigValues() Then
            ' Proceed to generate report only if user clicks Yes
            If result = DialogResult.Yes Then
                ExportKYCReportAndSaveDate() ' Call the export method to generate Excel file
            End If
        End If
    End Sub

    Private Sub btn87_Click(sender As Object, e As EventArgs) Handles btn87.Click
        LoadAllKYCDataGrid()
    End Sub

    ' Load all KYC records into the DataGridView2 (DgvKYC2)
    Private Sub LoadAllKYCDataGrid()
        Dim dbPath = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString = "Data Source=" & dbPath & ";Version=3;"

        Try
            Using conn As New SQLiteConnection(connectionString)
                conn.Open()

                ' Load ALL records into DgvKYC2
                Dim selectQuery As String = "SELECT ID, [Entry Date], Date1, CIFID, [Account Number], [Sent to HO on], Remarks " &
                                            "FROM kyc " &
                                            "ORDER BY Date1 ASC, ID ASC"

                Dim dt As New DataTable()
                Using adapter As New SQLiteDataAdapter(selectQuery, conn)
                    adapter.Fill(dt)
                End Using

                ' Add S.No column if it doesn't exist
                If Not dt.Columns.Contains("S.No") Then
                    dt.Columns.Add("S.No", GetType(Integer))
                End If

                ' Populate S.No for each row
                For i As Integer = 0 To dt.Rows.Count - 1
                    dt.Rows(i)("S.No") = i + 1
                Next

                ' Set DataGridView properties
                DgvKYC2.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                DgvKYC2.DataSource = dt

                ' Set display order (move S.No to first column)
                If DgvKYC2.Columns("S.No") IsNot Nothing Then
                    DgvKYC2.Columns("S.No").DisplayIndex = 0
                End If

                ' Hide ID column but keep it in the data source
                If DgvKYC2.Columns("ID") IsNot Nothing Then
                    DgvKYC2.Columns("ID").Visible = False
                End If

                ' Hide Date1 column but keep it in the data source
                If DgvKYC2.Columns("Date1") IsNot Nothing Then
                    DgvKYC2.Columns("Date1").Visible = False
                End If

                ' Auto-size columns for better display
                DgvKYC2.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

                ' Auto-scroll to the last row and select it
                If DgvKYC2.Rows.Count > 0 Then
                    Dim lastRowIndex As Integer = DgvKYC2.Rows.Count - 1
                    DgvKYC2.ClearSelection()
                    DgvKYC2.Rows(lastRowIndex).Selected = True
                    DgvKYC2.FirstDisplayedScrollingRowIndex = lastRowIndex
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show("Error loading all KYC data: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BtnCheckKYC_Click(sender As Object, e As EventArgs) Handles BtnCheckKYC.Click
        ' Get CIF ID from TBcif1 TextBox
        Dim cifId As String = TBcif1.Text.Trim()

        ' Validate CIF ID - Must be exactly 9 digits and only numbers
        If cifId.Length <> 9 OrElse Not IsNumeric(cifId) Then
            MessageBox.Show("CIF ID must be exactly 9 digits and contain numbers only.", "Validation Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TBcif1.Focus()
            TBcif1.SelectAll()
            Exit Sub
        End If

        ' Database connection setup
        Dim dbPath = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString = "Data Source=" & dbPath & ";Version=3;"

        Try
            Using conn As New SQLiteConnection(connectionString)
                conn.Open()

                ' Check if CIF ID exists and get count
                Dim recordCount As Integer = 0
                Dim countQuery As String = "SELECT COUNT(*) FROM kyc WHERE CIFID = @CIFID"

                Using countCmd As New SQLiteCommand(countQuery, conn)
                    countCmd.Parameters.AddWithValue("@CIFID", cifId)
                    recordCount = Convert.ToInt32(countCmd.ExecuteScalar())
                End Using

                ' The count covers every entry for this CIF ID; the details shown come from the
                ' highest ID only.
                If recordCount > 0 Then
                    ' CIF ID found - get the latest entry details
                    Dim detailQuery As String = "SELECT [Entry Date], [Sent to HO on] FROM kyc WHERE CIFID = @CIFID ORDER BY ID DESC LIMIT 1"

                    Using detailCmd As New SQLiteCommand(detailQuery, conn)
                        detailCmd.Parameters.AddWithValue("@CIFID", cifId)

                        Using reader As SQLiteDataReader = detailCmd.ExecuteReader()
                            If reader.Read() Then
                                Dim lastEntryDate As String = If(reader("Entry Date") IsNot Nothing AndAlso Not IsDBNull(reader("Entry Date")), reader("Entry Date").ToString(), "N/A")
                                Dim lastSentToHo As String = If(reader("Sent to HO on") IsNot Nothing AndAlso Not IsDBNull(reader("Sent to HO on")) AndAlso reader("Sent to HO on").ToString() <> "", reader("Sent to HO on").ToString(), "not yet sent")

                                Dim statusMessage As String = $"KYC Status for CIF ID: {cifId}" & vbCrLf & vbCrLf &
                                                              $"• Total times sent/entered for CPC: {recordCount}" & vbCrLf &
                                                              $"• Last Entry Date: {lastEntryDate}" & vbCrLf &
                                                              $"• Last Sent to HO on: {lastSentToHo}"

                                MessageBox.Show(statusMessage, "KYC Status Summary", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End Using
                    End Using
                Else
                    ' No entries found
                    MessageBox.Show("No KYC record found for the entered CIF ID.", "Not Found", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End Using

        Catch ex As Exception
            MessageBox.Show("Error checking KYC data: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Get Account Number from TBacc1 TextBox
        Dim accNum As String = TBacc1.Text.Trim()

        ' Validate Account Number - Must be either 10 or 12 digits and only numbers
        If (accNum.Length <> 10 AndAlso accNum.Length <> 12) OrElse Not IsNumeric(accNum) Then
            MessageBox.Show("Account Number must be either 10 or 12 digits and contain numbers only.", "Validation Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TBacc1.Focus()
            TBacc1.SelectAll()
            Exit Sub
        End If

        ' Database connection setup
        Dim dbPath = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString = "Data Source=" & dbPath & ";Version=3;"

        Try
            Using conn As New SQLiteConnection(connectionString)
                conn.Open()

                ' Check if Account Number exists and get count
                Dim recordCount As Integer = 0
                Dim countQuery As String = "SELECT COUNT(*) FROM kyc WHERE [Account Number] = @AccountNum"

                Using countCmd As New SQLiteCommand(countQuery, conn)
                    countCmd.Parameters.AddWithValue("@AccountNum", accNum)
                    recordCount = Convert.ToInt32(countCmd.ExecuteScalar())
                End Using

                ' Several CIF IDs can share an account number; the CIF ID shown is the one on the
                ' latest entry.
                If recordCount > 0 Then
                    ' Account Number found - get the latest entry details
                    Dim detailQuery As String = "SELECT [Entry Date], [Sent to HO on], CIFID FROM kyc WHERE [Account Number] = @AccountNum ORDER BY ID DESC LIMIT 1"

                    Using detailCmd As New SQLiteCommand(detailQuery, conn)
                        detailCmd.Parameters.AddWithValue("@AccountNum", accNum)

                        Using reader As SQLiteDataReader = detailCmd.ExecuteReader()
                            If reader.Read() Then
                                Dim lastEntryDate As String = If(reader("Entry Date") IsNot Nothing AndAlso Not IsDBNull(reader("Entry Date")), reader("Entry Date").ToString(), "N/A")
                                Dim lastSentToHo As String = If(reader("Sent to HO on") IsNot Nothing AndAlso Not IsDBNull(reader("Sent to HO on")) AndAlso reader("Sent to HO on").ToString() <> "", reader("Sent to HO on").ToString(), "not yet sent")
                                Dim cifId As String = If(reader("CIFID") IsNot Nothing AndAlso Not IsDBNull(reader("CIFID")), reader("CIFID").ToString(), "N/A")

                                Dim statusMessage As String = $"KYC Status for Account No.: {accNum}" & vbCrLf &
                                                              $"CIF ID: {cifId}" & vbCrLf & vbCrLf &
                                                              $"• Total times sent/entered for CPC: {recordCount}" & vbCrLf &
                                                              $"• Latest Entry Date: {lastEntryDate}" & vbCrLf &
                                                              $"• Latest Sent to HO on: {lastSentToHo}"

                                MessageBox.Show(statusMessage, "KYC Status Summary", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End Using
                    End Using
                Else
                    ' No entries found
                    MessageBox.Show("No KYC record found for the entered Account Number.", "Not Found", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End Using

        Catch ex As Exception
            MessageBox.Show("Error checking KYC data by Account Number: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ' Button click event to save SystemConfig data
    Private Sub btnSaveConfig_Click(sender As Object, e As EventArgs) Handles btnSaveConfig.Click
        Dim hoName As String = TBHO.Text.Trim()
        Dim cpcAddress As String = TBCPC.Text.Trim()

        ' Validate input
        If String.IsNullOrWhiteSpace(hoName) OrElse String.IsNullOrWhiteSpace(cpcAddress) Then
            MessageBox.Show("Please enter values for both HO Name and CPC Address before saving.", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            If String.IsNullOrWhiteSpace(hoName) Then TBHO.Focus() Else TBCPC.Focus()
            Exit Sub
        End If

        ' Database connection setup
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db") ' Use Path.Combine for robustness
        Dim connectionString As String = "Data Source=" & dbPath & ";Version=3;"

        Try
            Using conn As New SQLiteConnection(connectionString)
                conn.Open()

                ' Use a transaction to save both values atomically
                Using trans As SQLiteTransaction = conn.BeginTransaction()

                    ' --- Save HO Name ---
                    SaveOrUpdateConfig("HO", hoName, conn, trans)

                    ' --- Save CPC Address ---
                    SaveOrUpdateConfig("CPC", cpcAddress, conn, trans)

                    ' Commit the transaction
                    trans.Commit()
                End Using
            End Using

            ' This line is reached only after Commit. If either SaveOrUpdateConfig call throws,
            ' the transaction is disposed without Commit, both writes roll back, and the catch
            ' reports the error.
            MessageBox.Show("System Configuration saved successfully!", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show("An error occurred while saving configuration: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' Helper function to reduce code duplication (Upsert logic)
    Private Sub SaveOrUpdateConfig(key As String, value As String, conn As SQLiteConnection, trans As SQLiteTransaction)
        ' Upsert without relying on a unique key: UPDATE first, and INSERT only when
        ' ExecuteNonQuery reports 0 rows changed. If several rows share the key, the UPDATE
        ' changes all of them.
        Dim updateQuery As String = "UPDATE SystemConfig SET Value = @Value WHERE Key = @Key;"

        ' 1. Try UPDATE
        Using cmd As New SQLiteCommand(updateQuery, conn, trans)
            cmd.Parameters.AddWithValue("@Value", value)
            cmd.Parameters.AddWithValue("@Key", key)

            ' If UPDATE affected 0 rows, the key did not exist
            If cmd.ExecuteNonQuery() = 0 Then
                ' 2. Otherwise, INSERT
                Dim insertQuery As String = "INSERT INTO SystemConfig (Key, Value) VALUES (@Key, @Value);"
                Using insertCmd As New SQLiteCommand(insertQuery, conn, trans)
                    insertCmd.Parameters.AddWithValue("@Key", key)
                    insertCmd.Parameters.AddWithValue("@Value", value)
                    insertCmd.ExecuteNonQuery()
                End Using
            End If
        End Using
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ExportKYCReportBySentDate()
    End Sub

    ' Export KYC report based on 'Sent to HO on' date
    Private Sub ExportKYCReportBySentDate()
        ' Validate the date input for "Sent to HO on"
        Dim dateStr As String = tbsenton.Text.Trim() ' textbox for "Sent on" date
        Dim parsedDate As DateTime

        ' Validate date format and that it's not in the future
        If Not DateTime.TryParseExact(dateStr, "dd-MM-yyyy", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, parsedDate) Then
            MessageBox.Show("Please enter a valid Sent On date in DD-MM-YYYY format.", "Validation Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            tbsenton.Focus()
            Exit Sub
        ElseIf DateTime.Compare(parsedDate.Date, DateTime.Today) > 0 Then
            MessageBox.Show("Future dates are not allowed.", "Validation Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            tbsenton.Focus()
            tbsenton.SelectAll()
            Exit Sub
        End If

        ' Database connection setup
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = "Data Source=" & dbPath & ";Version=3;"

        ' Show processing label
        lblstatusreport.Visible = True
        lblstatusreport.Text = "Preparing KYC report..."
        ' Refresh repaints the label at once. The UI thread stays busy with the query and Excel
        ' work and would not repaint it otherwise.
        lblstatusreport.Refresh()

        ' HO Name and CPC Address are taken from the textboxes
        Dim SoName As String = ""
        Dim hoName As String = TBHO.Text.Trim()
        Dim cpcAddress As String = TBCPC.Text.Trim()
        Dim excelApp As Excel.Application = Nothing
        Dim workbook As Excel.Workbook = Nothing
        Dim worksheet As Excel.Worksheet = Nothing

        Try
            ' Check HO Name
            If String.IsNullOrWhiteSpace(hoName) Then
                MessageBox.Show("HO Name (TBHO) is empty.", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                lblstatusreport.Visible = False
                TBHO.Focus()
                Exit Sub
            End If

            ' Check CPC Address
            If String.IsNullOrWhiteSpace(cpcAddress) Then
                MessageBox.Show("CPC Address (TBCPC) is empty.", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                lblstatusreport.Visible = False
                TBCPC.Focus()
                Exit Sub
            End If

            ' --- Fetch SO Name from SystemConfig ---
            Using conn As New SQLiteConnection(connectionString)
                conn.Open()

                ' Fetch the SO Name from SystemConfig before exporting
                Dim soName1 As String = ""
                Dim soName2 As String = ""

                Dim systemConfigQuery As String = "SELECT [Key], [Value] FROM SystemConfig WHERE [Key] IN ('From2','From3')"

                Using configCommand As New SQLiteCommand(systemConfigQuery, conn)
                    Using reader As SQLiteDataReader = configCommand.ExecuteReader()
                        While reader.Read()
                            ' Index-based IsDBNull guards keep a NULL Key or Value from becoming
                            ' the text of a null object.
                            Dim configKey As String = If(reader.IsDBNull(0), "", reader("Key").ToString().Trim())
                            Dim configValue As String = If(reader.IsDBNull(1), "", reader("Value").ToString().Trim())

                            If configKey.Equals("From2", StringComparison.OrdinalIgnoreCase) Then
                                soName1 = configValue
                            ElseIf configKey.Equals("From3", StringComparison.OrdinalIgnoreCase) Then
                                soName2 = configValue
                            End If
                        End While
                    End Using
                End Using

                SoName = $"{soName1} {soName2}".Trim()
                ' At least one of From2 and From3 must be present; the sheet's "Name of the SO"
                ' line needs it.
                If String.IsNullOrWhiteSpace(SoName) Then
                    MessageBox.Show("From2 and From3 values are not available in SystemConfig.", "Configuration Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    lblstatusreport.Visible = False
                    Exit Sub
                End If
                ' ----------------------------------------

                lblstatusreport.Text = $"Fetching KYC records for {dateStr}..."
                lblstatusreport.Refresh()

                ' Get all KYC records with the specified "Sent to HO on" date
                Dim dt As New DataTable()
                ' The match is exact text equality. "07-03-2024" finds only rows stamped with that
                ' same string by ExportKYCReportAndSaveDate or ExportKYCReportAndSaveDate1.
                Dim selectQuery As String = "SELECT * FROM kyc WHERE [Sent to HO on] = @SentDate ORDER BY ID ASC"

                Using cmd As New SQLiteCommand(selectQuery, conn)
                    cmd.Parameters.AddWithValue("@SentDate", dateStr)

                    Using adapter As New SQLiteDataAdapter(cmd)
                        adapter.Fill(dt)
                    End Using
                End Using

                ' Check if data exists
                If dt.Rows.Count = 0 Then
                    MessageBox.Show($"No KYC records found for Sent On date {dateStr}.", "No Data Found", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lblstatusreport.Visible = False
                    Exit Sub
                End If

                lblstatusreport.Text = "Generating Excel report..."
                lblstatusreport.Refresh()

                ' --- EXCEL CREATION ---
                excelApp = New Excel.Application
                workbook = excelApp.Workbooks.Add()
                worksheet = CType(workbook.Sheets(1), Excel.Worksheet)

                ' Build export columns
                Dim exportColumns As New List(Of DataColumn)

                If dt.Columns.Contains("S.No") Then
                    exportColumns.Add(dt.Columns("S.No"))
                End If

                ' SELECT * brings no S.No column. The exported columns here are therefore only
                ' CIFID and Account Number, in table order.
                For Each col As DataColumn In dt.Columns
                    Dim colName As String = col.ColumnName
                    If colName <> "ID" AndAlso colName <> "Date1" AndAlso colName <> "Entry Date" AndAlso colName <> "Sent to HO on" AndAlso colName <> "Remarks" AndAlso colName <> "S.No" Then
                        exportColumns.Add(col)
                    End If
                Next

                Dim lastData As Integer = Math.Max(exportColumns.Count, 8)

                ' Add header content
                worksheet.Cells(1, 1) = "Department of Posts, India"
                worksheet.Range("A1:H1").Merge()
                worksheet.Range("A1").Font.Bold = True
                worksheet.Range("A1").Font.Size = 14
                worksheet.Range("A1").HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter

                worksheet.Cells(3, 1) = $"Name of the SO- {SoName}"
                worksheet.Range("A3:H3").Merge()
                worksheet.Range("A3").Font.Bold = True
                worksheet.Range("A3").Font.Size = 12
                worksheet.Range("A3").HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft

                worksheet.Cells(4, 1) = $"Name of the HO - {hoName}"
                worksheet.Range("A4:H4").Merge()
                worksheet.Range("A4").Font.Bold = True
                worksheet.Range("A4").Font.Size = 12
                worksheet.Range("A4").HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft

                worksheet.Cells(5, 1) = $"To: The In-Charge, CBS-CPC, {cpcAddress}"
                worksheet.Range("A5:H5").Merge()
                worksheet.Range("A5").Font.Bold = True
                worksheet.Range("A5").Font.Size = 12
                worksheet.Range("A5").HorizontalAlignment = Excel.XlHAlign.xlHAlignLeft

                worksheet.Cells(7, 1) = $"List of KYC Documents Sent to CPC dated {dateStr}"
                worksheet.Range("A7:H7").Merge()
                worksheet.Range("A7").Font.Bold = True
                worksheet.Range("A7").Font.Size = 14
                worksheet.Range("A7").HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter


                ' Add headers
                For i = 0 To exportColumns.Count - 1
                    worksheet.Cells(8, i + 1) = exportColumns(i).ColumnName
                    worksheet.Cells(8, i + 1).Font.Bold = True
                    worksheet.Cells(8, i + 1).Interior.Color = RGB(220, 230, 241)
                Next

                ' Add data
                Dim recordRowIndex As Integer = 9
                For Each row As DataRow In dt.Rows
                    For i = 0 To exportColumns.Count - 1
                        Dim columnName As String = exportColumns(i).ColumnName
                        Dim cellValue As String = If(row.IsNull(columnName), "", row(columnName).ToString())

                        ' Ensure text format for numeric-like columns
                        If columnName.Equals("Account Number", StringComparison.OrdinalIgnoreCase) OrElse
                           columnName.Equals("CIFID", StringComparison.OrdinalIgnoreCase) OrElse
                           columnName.Equals("CIF ID", StringComparison.OrdinalIgnoreCase) Then
                            worksheet.Cells(recordRowIndex, i + 1).NumberFormat = "@"
                            worksheet.Cells(recordRowIndex, i + 1).Value = cellValue
                        Else
                            worksheet.Cells(recordRowIndex, i + 1).Value = cellValue
                        End If
                    Next
                    recordRowIndex += 1
                Next

                ' Autofit columns
                worksheet.Columns.AutoFit()

                ' recordRowIndex starts at 9 and passes 9 once a row is written. The empty-table
                ' case already exited above.
                If recordRowIndex > 9 Then

                    ' Borders
                    Dim lastColumnLetter As String = "H"
                    ' The border width is fixed at column H here, matching the merged title rows
                    ' rather than the two data columns.
                    worksheet.Range($"A8:{lastColumnLetter}{(recordRowIndex - 1).ToString()}").Borders.LineStyle = 1
                End If

                ' Save dialog
                Dim saveDialog As New SaveFileDialog()
                saveDialog.Filter = "Excel Workbook (*.xlsx)|*.xlsx"
                ' dateStr is dd-MM-yyyy, with dashes only, so it is valid inside a file name.
                saveDialog.FileName = $"KYC_Report_Sent_On_{dateStr}.xlsx"

                If saveDialog.ShowDialog() = DialogResult.OK Then
                    workbook.SaveAs(saveDialog.FileName)
                    workbook.Close()

                    excelApp.Quit()
                    ReleaseObject(worksheet)
                    ReleaseObject(workbook)
                    ReleaseObject(excelApp)
                    excelApp = Nothing


                    Dim processInfo As New ProcessStartInfo()
                    processInfo.FileName = saveDialog.FileName
                    processInfo.UseShellExecute = True
                    Process.Start(processInfo)

                    lblstatusreport.Visible = False

                    MessageBox.Show($"Excel file created successfully." & vbCrLf & vbCrLf &
                                    $"Sent On Date: {dateStr}" & vbCrLf &
                                    $"Total KYC Records: {dt.Rows.Count}",
                                    "Information",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Information)
                Else
                    workbook.Close(False)
                    excelApp.Quit()
                    ReleaseObject(worksheet)
                    ReleaseObject(workbook)
                    ReleaseObject(excelApp)
                    lblstatusreport.Visible = False
                End If

            End Using

        Catch ex As Exception
            If excelApp IsNot Nothing Then QuitExcelUnsaved(excelApp, workbook, worksheet)
            lblstatusreport.Visible = False
            MessageBox.Show($"Error generating KYC report:" & vbCrLf & vbCrLf &
                            ex.Message,
                            "Report Error",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ExportTotalKYCReport()
    End Sub

    ' Export Total KYC table to Excel with all columns
    Private Sub ExportTotalKYCReport()
        ' Database connection setup
        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString As String = "Data Source=" & dbPath & ";Version=3;"

        ' Show processing label
        lblstatusreport.Visible = True

        ' Get all KYC records from the database - complete table export
        Dim dt As New DataTable()

        Try
            Using conn As New SQLiteConnection(connectionString)
                conn.Open()

                ' Query to get all KYC records with all columns
                Dim selectQuery As String = "SELECT * FROM kyc ORDER BY ID ASC"

                ' SELECT * means any column later added to kyc appears in this export
                ' automatically.
                Using cmd As New SQLiteCommand(selectQuery, conn)
                    Using adapter As New SQLiteDataAdapter(cmd)
                        adapter.Fill(dt)
                    End Using
                End Using
            End Using
        Catch ex As Exception
            lblstatusreport.Visible = False
            MessageBox.Show("Error querying database: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' Check if data exists
        If dt.Rows.Count = 0 Then
            lblstatusreport.Visible = False
            MessageBox.Show("No records available in database to export.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Create Excel workbook
        Dim excelApp As New Excel.Application
        Dim workbook As Excel.Workbook = excelApp.Workbooks.Add()
        Dim worksheet As Excel.Worksheet = CType(workbook.Sheets(1), Excel.Worksheet)

        ' Add header for S.No column
        worksheet.Cells(1, 1) = "S.No"
        worksheet.Cells(1, 1).Font.Bold = True
        worksheet.Cells(1, 1).Interior.Color = RGB(220, 230, 241)

        ' Add all headers from database columns (starting from column B)
        For i = 0 To dt.Columns.Count - 1
            worksheet.Cells(1, i + 2) = dt.Columns(i).ColumnName
            worksheet.Cells(1, i + 2).Font.Bold = True
            worksheet.Cells(1, i + 2).Interior.Color = RGB(220, 230, 241)
        Next

        ' Add data for all records with S.No starting from row 2
        Dim recordRowIndex As Integer = 2
        ' S.No is the sheet row minus one, so row 2 gets 1 and the order follows ID.
        For Each row As DataRow In dt.Rows
            ' Add S.No (serial number)
            worksheet.Cells(recordRowIndex, 1).Value = recordRowIndex - 1

            ' Add all data columns
            For i = 0 To dt.Columns.Count - 1
                Dim columnName As String = dt.Columns(i).ColumnName
                Dim cellValue As String = row(i).ToString()

                ' Ensure text format for numeric-like columns
                If columnName.Equals("Account Number", StringComparison.OrdinalIgnoreCase) OrElse
                   columnName.Equals("CIFID", StringComparison.OrdinalIgnoreCase) OrElse
                   columnName.Equals("CIF ID", StringComparison.OrdinalIgnoreCase) Then
                    worksheet.Cells(recordRowIndex, i + 2).NumberFormat = "@"
                    worksheet.Cells(recordRowIndex, i + 2).Value = cellValue
                Else
                    worksheet.Cells(recordRowIndex, i + 2).Value = cellValue
                End If
            Next
            recordRowIndex += 1
        Next


        ' Calculate the last column letter
        Dim lastColumnIndex As Integer = dt.Columns.Count + 1  ' Added 1 for S.No column
        ' The seven kyc columns plus S.No give index 8, so Chr(64 + 8) is "H".
        Dim lastColumnLetter As String = Chr(64 + lastColumnIndex)

        ' Autofit columns
        worksheet.Columns.AutoFit()

        ' Add borders
        worksheet.Range("A1:" & lastColumnLetter & (recordRowIndex - 1).ToString()).Borders.LineStyle = 1

        ' Save dialog
        Dim currentDate = DateTime.Now.ToString("dd-MM-yyyy")
        Dim saveDialog As New SaveFileDialog()
        saveDialog.Filter = "Excel Workbook (*.xlsx)|*.xlsx"
        ' The file name carries today's date, not any date from the data.
        saveDialog.FileName = $"Complete_KYC_Data_{currentDate}.xlsx"

        If saveDialog.ShowDialog() = DialogResult.OK Then
            Try
                workbook.SaveAs(saveDialog.FileName)
            Catch ex As Exception
                QuitExcelUnsaved(excelApp, workbook, worksheet)
                lblstatusreport.Visible = False
                MessageBox.Show("Error saving Excel file: " & ex.Message, "Excel Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
            workbook.Close()

            excelApp.Quit()
            ReleaseObject(worksheet)
            ReleaseObject(workbook)
            ReleaseObject(excelApp)

            Dim processInfo As New ProcessStartInfo()
            processInfo.FileName = saveDialog.FileName
            processInfo.UseShellExecute = True
            Process.Start(processInfo)

            lblstatusreport.Visible = False
            MessageBox.Show("Complete KYC table exported successfully.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            workbook.Close(False)
            excelApp.Quit()
            ReleaseObject(worksheet)
            ReleaseObject(workbook)
            ReleaseObject(excelApp)
            lblstatusreport.Visible = False
        End If
    End Sub
End Class
