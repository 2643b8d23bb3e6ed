' Shows the BOHVW rows whose Date of Memo equals today's date in a grid, writes edited or
' renumbered Memo Numbers back to the SOLLAZA.db SQLite file in the startup folder, and builds
' output documents from those rows. Memos come from an RTF template whose <<...>> placeholders are
' filled per row and joined two to a page; a covering letter is written as HTML with a .doc
' extension. Rows are matched between grid and database by the hidden SlNo column. Button6 and the
' letter read the database, not the grid, so Memo No changes must be committed (Button2 does this)
' before generating. Each handler opens and disposes its own connection.
Imports System.IO
Imports System.Data.SQLite
''' <summary>
''' The form declares no fields; the only state its handlers share is the DataTable bound to Dgvfull
''' at load, whose column names come from the SELECT and are used as cell keys in the save and
''' renumber handlers.
''' </summary>
Public Class HVWmemo

    ''' <summary>
    ''' Maximizing first changes ClientSize, so CenterPanel positions the panel against the
    ''' maximized size; the grid is filled after layout so its column widths fit the final size.
    ''' </summary>
    Private Sub HVWmemo_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.WindowState = FormWindowState.Maximized
        CenterPanel()
        ' --- ADDED: Call the new method to preload data ---
        LoadTodaysGeneratedData()

        ' Label3 is the progress label that Button6 shows while it works, and Button1 runs the
        ' three-column save; both start hidden.
        Label3.Visible = False
        Button1.Visible = False

    End Sub
    ' --- ADDED: New method to check database and load today's data ---
    Private Sub LoadTodaysGeneratedData()
        ' The requested format to check against in the database
        Dim TodayDate As String = DateTime.Now.ToString("dd-MM-yyyy")
        ' Today's date is formatted as two-digit day, two-digit month and four-digit year joined
        ' by hyphens and compared as text, so only stored values in exactly that form match; a
        ' one-digit day or slash separators give no rows.
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connString As String = $"Data Source={dbPath};Version=3;"

        ' SQLite query to check for rows where the "Date of Memo" matches today's date
        Dim LoadQuery As String = "SELECT [SlNo], [Memo No], [Account Number], [Date of Transaction], [Amount of Transaction], [Name of the BO], [Name of the Depositor], [Address], [To] " &
                                  "FROM BOHVW " &
                                  "WHERE [Date of Memo] = @TodayDate " &
                                  "ORDER BY CAST([Memo No] AS INTEGER) ASC;"

        ' The ORDER BY casts Memo No so that "10" sorts after "9" rather than before it as text
        ' would; in SQLite, text that does not start with digits casts to 0 and so sorts first.
        Using conn As New SQLiteConnection(connString)
            Try
                conn.Open()
                Using cmd As New SQLiteCommand(LoadQuery, conn)
                    ' The date is passed as a parameter, so its text is never spliced into the
                    ' SQL.
                    cmd.Parameters.AddWithValue("@TodayDate", TodayDate)

                    ' Use an adapter to fill the grid and automatically get column names
                    Using adapter As New SQLiteDataAdapter(cmd)
                        ' Fill creates one column per selected field named exactly as in the
                        ' query, for example "Memo No" and "To", and later code looks up grid
                        ' cells by those names.
                        Dim dt As New DataTable()
                        ' When the table has no matching rows, Fill still builds its columns, so
                        ' the grid shows headers with no rows, and the save and renumber handlers
                        ' stop at their zero-row check.
                        adapter.Fill(dt)

                        ' Display the retrieved data in the grid
                        Dgvfull.DataSource = dt

                        ' The formatting below runs only when rows were found; an empty result
                        ' keeps the grid's default look.
                        If dt.Rows.Count > 0 Then
                            ' Every column is locked first and then the three columns that Button1
                            ' writes back are unlocked, so edits are limited to what can be saved.
                            For Each col As DataGridViewColumn In Dgvfull.Columns
                                col.ReadOnly = True
                            Next
                            ' Contains guards each unlock so a column missing from the result does
                            ' not raise an exception.
                            If Dgvfull.Columns.Contains("Memo No") Then Dgvfull.Columns("Memo No").ReadOnly = False
                            If Dgvfull.Columns.Contains("Address") Then Dgvfull.Columns("Address").ReadOnly = False
                            If Dgvfull.Columns.Contains("To") Then Dgvfull.Columns("To").ReadOnly = False
                            ' Format the grid after loading data
                            If Dgvfull.Columns.Contains("SlNo") Then Dgvfull.Columns("SlNo").Visible = False

                            ' Add row numbering (safe loop)
                            For i As Integer = 0 To Dgvfull.Rows.Count - 1
                                ' Header numbers run from 1 in the order rows are shown at load;
                                ' sorting later does not renumber them.
                                Dgvfull.Rows(i).HeaderCell.Value = (i + 1).ToString()
                            Next
                            ' Fifty pixels leaves room for three-digit row numbers in the header
                            ' cells.
                            Dgvfull.RowHeadersWidth = 50

                            ' DisplayedCells sizes columns to the rows currently on screen, so
                            ' long values further down may be cut off until the columns are
                            ' resized.
                            Dgvfull.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
                            Dgvfull.Columns("Address").Width = 250
                            Dgvfull.Columns("To").Width = 250

                            ' With no placeholder new row, the IsNewRow checks in the save and
                            ' renumber loops never skip anything.
                            Dgvfull.AllowUserToAddRows = False 'pervents to add new row
                            ' A new Font object is built for the cells and another for the
                            ' headers, both 12-point bold.
                            Dgvfull.DefaultCellStyle.Font = New Font("Segoe UI", 12, FontStyle.Bold)
                            Dgvfull.ColumnHeadersDefaultCellStyle.Font = New Font("Segoe UI", 12, FontStyle.Bold)
                            Dgvfull.RowHeadersVisible = False

                        End If
                    End Using
                End Using
            Catch ex As Exception
                ' On any failure the grid keeps whatever it had before, which at load is nothing.
                MessageBox.Show("Error loading data into Dgvfull: " & ex.Message, "Load Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Sub
    ' --- Enables Saving to updating Database from grid ---
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Writes Memo No, Address and To back for each grid row, keyed by SlNo, inside one
        ' transaction; an empty grid gives a warning and nothing is written.
        If Dgvfull.Rows.Count = 0 Then
            MessageBox.Show("No data available in the grid to save.", "Save Aborted", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Ensures any active edit is committed (pressing enter is not required)
        Dgvfull.EndEdit()

        ' E.g., "Data Source=C:\MyProject\SOLLAZA.db;Version=3;"
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        ' The connection string matches the one used at load, so saves reach the same database
        ' file that filled the grid.
        Dim connString As String = $"Data Source={dbPath};Version=3;"

        ' SQLite query to update Memo No, Address, and To Location using SlNo as unique identifier
        Dim updateQuery As String = "UPDATE BOHVW SET [Memo No] = @MemoNo, [Address] = @AddressVal, [To] = @ToVal WHERE [SlNo] = @SlNo;"

        ' If any UPDATE throws, the transaction is disposed without Commit, so SQLite rolls back
        ' and none of the rows are saved; the catch below then reports the error.
        Using conn As New SQLiteConnection(connString)
            Try
                conn.Open()
                ' One transaction around all updates means the file is written once at Commit
                ' instead of once per row.
                Using transaction As SQLiteTransaction = conn.BeginTransaction()
                    Using cmd As New SQLiteCommand(updateQuery, conn, transaction)

                        ' Rows are visited in their displayed order; for this save the order has
                        ' no effect because each row is matched by its own key.
                        For Each row As DataGridViewRow In Dgvfull.Rows
                            If Not row.IsNewRow Then

                                ' An empty slNo marks a row whose key could not be read; such a
                                ' row is skipped below.
                                Dim slNo As String = ""

                                ' Get the SlNo key value from the underlying DataRowView
                                Dim drv As DataRowView = TryCast(row.DataBoundItem, DataRowView)
                                ' The key is read from the bound DataRowView because the SlNo
                                ' column is hidden; the cell value is a fallback for a grid that
                                ' is not data-bound. A DBNull key turns into an empty string
                                ' through ToString, so that row is skipped.
                                If drv IsNot Nothing Then
                                    slNo = drv.Row("SlNo").ToString()
                                ElseIf row.Cells("SlNo").Value IsNot Nothing Then
                                    ' Reached only when the grid is not bound to a DataView.
                                    slNo = row.Cells("SlNo").Value.ToString()
                                End If

                                ' Get current values from the respective columns
                                Dim memoNoVal As String = row.Cells("Memo No").Value?.ToString().Trim()
                                ' A cell holding DBNull becomes an empty string after ToString and
                                ' Trim, so that field is written as empty text rather than left
                                ' unchanged.
                                Dim addressVal As String = row.Cells("Address").Value?.ToString().Trim()
                                ' Values are trimmed before saving, so leading or trailing spaces
                                ' typed into the grid are not stored.
                                Dim toVal As String = row.Cells("To").Value?.ToString().Trim()

                                ' Only attempt an update if we successfully resolved a Primary Key (SlNo)
                                If Not String.IsNullOrEmpty(slNo) Then
                                    ' The same command is reused for every row, so its parameters
                                    ' are cleared first; without this each row would add a second
                                    ' set of names and the values would no longer be the current
                                    ' row's.
                                    cmd.Parameters.Clear()
                                    cmd.Parameters.AddWithValue("@MemoNo", memoNoVal)
                                    cmd.Parameters.AddWithValue("@AddressVal", addressVal)
                                    cmd.Parameters.AddWithValue("@ToVal", toVal)
                                    cmd.Parameters.AddWithValue("@SlNo", slNo)
                                    ' The affected-row count is not checked, so a key that matches
                                    ' no database row passes without any message.
                                    cmd.ExecuteNonQuery()
                                End If

                            End If
                        Next

                    End Using
                    ' Commit multiple updates at once for performance
                    transaction.Commit()
                End Using
                ' This is shown only after Commit returns; any error earlier goes to the catch and
                ' skips it.
                MessageBox.Show("Changes to Memo No, Address, and To Location saved successfully in the database!", "Save Successful", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Catch ex As Exception
                MessageBox.Show("Database error while saving changes: " & ex.Message, "Save Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Sub
    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click
    End Sub
    ' --- ADDED: Button2 Click Event to renumber Memo No starting from TB1 value ---
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Renumbers Memo No consecutively from the TB1 value in the grid's current display order.
        ' For example, TB1 = 101 with three keyed rows gives 101, 102 and 103. A row without a
        ' readable SlNo is skipped and does not use up a number.
        If Dgvfull.Rows.Count = 0 Then
            MessageBox.Show("No data available in the grid to update.", "Update Aborted", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Validate the starting number input from TB1
        Dim startMemoNumber As Integer = 0
        ' TryParse rejects text that is not a whole number within Integer range, and accepts a
        ' leading sign, so "-5" starts numbering at -5.
        If String.IsNullOrEmpty(TB1.Text.Trim()) OrElse Not Integer.TryParse(TB1.Text.Trim(), startMemoNumber) Then
            MessageBox.Show("Please enter a valid starting numeric Memo Number in TB1.", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' The message is built as text with blank lines so the warning stands apart from the
        ' question.
        Dim confirmMsg As String = "WARNING: Proceeding will overwrite the automatically assigned Memo Numbers based on deep analyse method. " & Environment.NewLine & Environment.NewLine & "Do you want to continue with Yes or No?"
        ' Button2 is the default button, so pressing Enter answers No and cancels.
        Dim confirmResult As DialogResult = MessageBox.Show(confirmMsg, "Confirm Bulk Memo Overwrite", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)

        ' Only No leaves; since the dialog offers just Yes and No, any other result continues.
        If confirmResult = DialogResult.No Then
            Exit Sub
        End If

        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connString As String = $"Data Source={dbPath};Version=3;"
        ' Only Memo No is written here; edits made to Address or To in the grid are not saved by
        ' this handler.
        Dim updateQuery As String = "UPDATE BOHVW SET [Memo No] = @MemoNo WHERE [SlNo] = @SlNo;"

        Dim dt As Object = Dgvfull.DataSource
        ' New numbers for bound rows are held here and applied after Commit, so if the database
        ' update fails the grid keeps its old numbers and still matches the file.
        Dim pendingMemoRows As New List(Of KeyValuePair(Of DataRow, String))()
        Using conn As New SQLiteConnection(connString)
            Try
                conn.Open()
                Using transaction As SQLiteTransaction = conn.BeginTransaction()
                    Using cmd As New SQLiteCommand(updateQuery, conn, transaction)
                        ' currentMemo advances only after a keyed row is written. Starting at the
                        ' Integer maximum, the increment after the first row throws an overflow,
                        ' the transaction is not committed, and nothing is saved.
                        Dim currentMemo As Integer = startMemoNumber

                        ' The current sort order of the grid decides which row gets which number,
                        ' so sorting by another column before clicking changes the result.
                        For Each row As DataGridViewRow In Dgvfull.Rows
                            If Not row.IsNewRow Then
                                Dim slNo As String = ""
                                Dim drv As DataRowView = TryCast(row.DataBoundItem, DataRowView)

                                If drv IsNot Nothing Then
                                    slNo = drv.Row("SlNo").ToString()
                                ElseIf row.Cells("SlNo").Value IsNot Nothing Then
                                    slNo = row.Cells("SlNo").Value.ToString()
                                End If

                                If Not String.IsNullOrEmpty(slNo) Then
                                    ' --- UPDATED: Update both the DataTable (for UI autoincrement) and the Database ---
                                    If drv IsNot Nothing Then
                                        ' The DataRow is written after the loop, so a sort on Memo
                                        ' No cannot move rows while they are numbered. Writing
                                        ' through it lets the bound grid show the new number. The
                                        ' number is stored as text, like the value sent to the
                                        ' database.
                                        pendingMemoRows.Add(New KeyValuePair(Of DataRow, String)(drv.Row, currentMemo.ToString()))
                                    Else
                                        ' An unbound row has no DataRow to defer through, so its
                                        ' cell is written at once, before the database commit.
                                        row.Cells("Memo No").Value = currentMemo.ToString()
                                    End If

                                    ' Parameters are cleared because the command is reused for
                                    ' each row.
                                    cmd.Parameters.Clear()
                                    ' The number is sent as text, matching how the Memo No value
                                    ' is written back into the grid.
                                    cmd.Parameters.AddWithValue("@MemoNo", currentMemo.ToString())
                                    cmd.Parameters.AddWithValue("@SlNo", slNo)
                                    ' Each UPDATE runs inside the transaction and is not visible
                                    ' to other connections until Commit.
                                    cmd.ExecuteNonQuery()

                                    ' The increment comes after the update so the first keyed row
                                    ' receives the starting number itself.
                                    currentMemo += 1
                                End If
                            End If
                        Next
                    End Using
                    ' After this line the database holds the new numbers even if the grid refresh
                    ' below fails.
                    transaction.Commit()
                End Using

                ' Writing through the DataRow lets the bound grid show the new numbers; if the
                ' grid is sorted on Memo No, rows may move once these values are set.
                For Each pending As KeyValuePair(Of DataRow, String) In pendingMemoRows
                    pending.Key("Memo No") = pending.Value
                Next

                ' Refresh the DataGridView so it displays the changes immediately
                Dgvfull.Refresh()

                ' The message reports the starting number only, not how many rows were renumbered.
                MessageBox.Show($"Memo Numbers successfully updated in both Grid and Table starting from {startMemoNumber}!", "Bulk Update Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Catch ex As Exception
                MessageBox.Show("Error during bulk memo update: " & ex.Message, "Process Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Builds one RTF file from every BOHVW row, with no date filter: the template is filled per
    ''' row, the first memo keeps the template's header, later memos keep only their body, and the
    ''' parts are joined two to a page.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs)
        Try
            Dim rtfPath As String = Path.Combine(Application.StartupPath, "supporting_files", "HVW.rtf")
            ' Without the template nothing is generated and no output folder is created.
            If Not File.Exists(rtfPath) Then
                MessageBox.Show("HVW.rtf not found", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim letterPath As String = Path.Combine(Application.StartupPath, "Letters")
            If Not Directory.Exists(letterPath) Then
                Directory.CreateDirectory(letterPath)
            End If

            ' The name is timestamped to the second, so two runs within the same second write to
            ' the same path and the later file replaces the earlier.
            Dim newFileName As String = "HVW_" & DateTime.Now.ToString("ddMMyyyy_HHmmss") & ".rtf"
            Dim newPath As String = Path.Combine(letterPath, newFileName)

            Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
            Dim constring As String = "Data Source=" & dbPath & ";Version=3;"

            Dim two As String = ""
            Dim three As String = ""

            Using conn As New SQLiteConnection(constring)
                conn.Open()

                ' A key missing from SystemConfig leaves its variable empty, so <<FROM2>> or
                ' <<FROM3>> is removed from the memo rather than left in place.
                Dim t As String = "SELECT [Key],[Value] FROM SystemConfig WHERE [Key] IN ('From2','From3')"
                Using cmd As New SQLiteCommand(t, conn)
                    Using r As SQLiteDataReader = cmd.ExecuteReader()
                        While r.Read()
                            ' Key comparison is exact text, so a key stored with different case or
                            ' extra spaces is not picked up.
                            If r("Key").ToString() = "From2" Then two = r("Value").ToString()
                            If r("Key").ToString() = "From3" Then three = r("Value").ToString()
                        End While
                    End Using
                End Using

                conn.Close()
            End Using

            Dim C As String = ""
            Dim k As Integer = 0

            Using conn As New SQLiteConnection(constring)
                conn.Open()

                Dim o As String = "SELECT * FROM BOHVW"
                Using cmd As New SQLiteCommand(o, conn)
                    Using r As SQLiteDataReader = cmd.ExecuteReader()
                        While r.Read()

                            ' The template is read again for each row because Replace returns a
                            ' new string; reusing one filled copy would leave no placeholders for
                            ' the next row.
                            Dim t As String = File.ReadAllText(rtfPath)

                            Dim amount As String = r("Amount of Transaction").ToString()
                            Dim num As Decimal
                            ' Parsing uses the current culture and F0 rounds to a whole number, so
                            ' "2499.75" prints as 2500; text that does not parse is printed as
                            ' stored.
                            If Decimal.TryParse(amount, num) Then
                                amount = num.ToString("F0")
                            End If

                            Dim raw As String = r("To").ToString().Trim()
                            Dim newVal As String = raw
                            ' Only a leading "The " followed by a space is removed, in any case;
                            ' for example "the Manager" becomes "Manager", while "Theatre" is kept
                            ' whole.
                            If raw.StartsWith("The ", StringComparison.OrdinalIgnoreCase) Then
                                newVal = raw.Substring(4).Trim()
                            End If

                            t = t.Replace("<<MEMONO>>", r("Memo No").ToString())
                            t = t.Replace("<<ACCOUNTNO>>", r("Account Number").ToString())
                            t = t.Replace("<<TRANSDATE>>", r("Date of Transaction").ToString())
                            t = t.Replace("<<AMOUNT>>", amount)
                            t = t.Replace("<<DEPOSITOR>>", r("Name of the Depositor").ToString())
                            t = t.Replace("<<ADDRESS>>", r("Address").ToString())
                            t = t.Replace("<<BONAME>>", r("Name of the BO").ToString())
                            ' Replacing <<TOVAL>> first does not touch <<TOVAL1>>, because that
                            ' placeholder has "1" before its closing brackets.
                            t = t.Replace("<<TOVAL>>", raw)
                            t = t.Replace("<<TOVAL1>>", newVal)
                            ' Reading a column such as From that is not in the result throws,
                            ' which ends the whole run in the catch below.
                            t = t.Replace("<<FROMVAL>>", r("From").ToString())
                            t = t.Replace("<<FROM2>>", two)
                            t = t.Replace("<<FROM3>>", three)
                            t = t.Replace("<<TODAY>>", DateTime.Today.ToString("dd/MM/yyyy"))

                            ' The template's final closing brace is removed so later memos are
                            ' appended inside the same RTF group; one brace is added back after
                            ' the loop. The text is not trimmed first, so a line break after the
                            ' brace keeps the brace.
                            If t.EndsWith("}") Then
                                t = t.Substring(0, t.Length - 1)
                            End If

                            ' k counts the memos already appended, so the first memo keeps the
                            ' template's full header, including its font and colour tables.
                            If k = 0 Then
                                C = t
                            Else
                                ' Even count starts a new page, odd count adds spacing
                                If k Mod 2 = 0 Then
                                    C &= "\page "
                                Else
                                    C &= "\par\par\par\par "
                                End If

                                ' Later memos are cut to start at \viewkind so their header is not
                                ' repeated inside the document; if the word is missing or sits at
                                ' position 0, the whole template, header included, is appended.
                                Dim start As Integer = t.IndexOf("\viewkind")
                                If start > 0 Then
                                    t = t.Substring(start)
                                End If

                                C &= t
                            End If

                            k += 1

                        End While
                    End Using
                End Using

                conn.Close()
            End Using


            ' This single brace closes the outer group left open when each memo's last brace was
            ' removed.
            C &= "}"

            ' RTF margins are in twips, 1440 to the inch, so 432 is 0.3 inch and 144 is 0.1 inch.
            Dim marginSetting As String = "\margl432\margr144\margt288\margb144"

            ' Replace inserts the margins after every \rtf1 in the text, which is just the first
            ' header when later memos were cut at \viewkind.
            If C.Contains("\rtf1") Then
                C = C.Replace("\rtf1", "\rtf1" & marginSetting)
            End If

            ' ASCII encoding turns any character above 127 into "?", because this path does not
            ' escape the text first.
            File.WriteAllText(newPath, C, System.Text.Encoding.ASCII)

            ' UseShellExecute opens the file in whatever program is registered for .rtf.
            Process.Start(New ProcessStartInfo(newPath) With {.UseShellExecute = True})

            ' k is the number of rows read, which equals the number of memos written.
            MessageBox.Show(k & " memos generated successfully.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Works like Button3: every BOHVW row, template filled per row, two memos per page. The
    ''' differences are two paragraph breaks between paired memos, no margin control words, and a
    ''' write in File.WriteAllText's default UTF-8.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs)
        Try
            Dim rtfPath As String = Path.Combine(Application.StartupPath, "supporting_files", "HVW.rtf")
            If Not File.Exists(rtfPath) Then
                MessageBox.Show("HVW.rtf not found", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim letterPath As String = Path.Combine(Application.StartupPath, "Letters")
            ' CreateDirectory is skipped when the folder exists; it would also succeed on an
            ' existing folder.
            If Not Directory.Exists(letterPath) Then Directory.CreateDirectory(letterPath)
            Dim newFileName As String = "HVW_" & DateTime.Now.ToString("ddMMyyyy_HHmmss") & ".rtf"
            Dim newPath As String = Path.Combine(letterPath, newFileName)

            ' Use the SOLLAZA.db SQLite database
            Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
            ' The same database path and connection string form are used by the other generators.
            Dim constring As String = "Data Source=" & dbPath & ";Version=3;"

            Dim two As String = ""
            Dim three As String = ""

            Using conn As New SQLiteConnection(constring)
                conn.Open()
                Dim s As String = "SELECT [Key],[Value] FROM SystemConfig WHERE [Key] IN ('From2','From3')"
                Using cmd As New SQLiteCommand(s, conn)
                    Using r As SQLiteDataReader = cmd.ExecuteReader()
                        While r.Read()
                            If r("Key").ToString() = "From2" Then two = r("Value").ToString()
                            If r("Key").ToString() = "From3" Then three = r("Value").ToString()
                        End While
                    End Using
                End Using
                conn.Close()
            End Using

            Dim content As String = ""
            Dim cnt As Integer = 0

            Using conn As New SQLiteConnection(constring)
                conn.Open()
                Dim s As String = "SELECT * FROM BOHVW"
                Using cmd As New SQLiteCommand(s, conn)
                    Using r As SQLiteDataReader = cmd.ExecuteReader()
                        While r.Read()

                            ' A fresh copy is read for each row so every memo starts from unfilled
                            ' placeholders.
                            Dim template As String = File.ReadAllText(rtfPath)

                            Dim twoOnly As String = r("Amount of Transaction").ToString()
                            Dim parsedAmount As Decimal
                            ' Same culture-based parse and whole-number rounding as in Button3.
                            If Decimal.TryParse(twoOnly, parsedAmount) Then
                                twoOnly = parsedAmount.ToString("F0")
                            End If


                            Dim rawTo As String = r("To").ToString().Trim()
                            Dim updatedTo As String = rawTo
                            If rawTo.StartsWith("The ", StringComparison.OrdinalIgnoreCase) Then
                                updatedTo = rawTo.Substring(4).Trim()
                            End If

                            template = template.Replace("<<MEMONO>>", r("Memo No").ToString())
                            template = template.Replace("<<ACCOUNTNO>>", r("Account Number").ToString())
                            template = template.Replace("<<TRANSDATE>>", r("Date of Transaction").ToString())
                            template = template.Replace("<<AMOUNT>>", twoOnly)
                            template = template.Replace("<<DEPOSITOR>>", r("Name of the Depositor").ToString())
                            template = template.Replace("<<ADDRESS>>", r("Address").ToString())
                            template = template.Replace("<<BONAME>>", r("Name of the BO").ToString())
                            template = template.Replace("<<TOVAL>>", rawTo)
                            template = template.Replace("<<TOVAL1>>", updatedTo)
                            template = template.Replace("<<FROMVAL>>", r("From").ToString())
                            template = template.Replace("<<FROM2>>", two)
                            template = template.Replace("<<FROM3>>", three)
                            template = template.Replace("<<TODAY>>", DateTime.Today.ToString("dd/MM/yyyy"))

                            ' Remove trailing "}" if exists
                            If template.EndsWith("}") Then
                                template = template.Substring(0, template.Length - 1)
                            End If

                            If cnt = 0 Then
                                content = template
                            Else
                                If cnt Mod 2 = 0 Then
                                    content &= "\page "
                                Else
                                    ' Odd counts put the second memo of a pair on the same page
                                    ' after two paragraph breaks.
                                    content &= "\par \par " ' only 2 pars
                                End If

                                ' Remove style + fonttbl from subsequent memos
                                Dim idx As Integer = template.IndexOf("\viewkind")
                                ' A position of 0 or -1 means no header to cut, so the whole
                                ' template is appended.
                                If idx > 0 Then
                                    template = template.Substring(idx)
                                End If

                                content &= template
                            End If

                            cnt += 1
                        End While
                    End Using
                End Using
                conn.Close()
            End Using

            ' Close final brace
            content &= "}"

            ' No encoding is passed, so non-ASCII characters are written as UTF-8 bytes rather
            ' than RTF escapes.
            File.WriteAllText(newPath, content)
            Process.Start(New ProcessStartInfo(newPath) With {.UseShellExecute = True})

            ' cnt counts the rows read, one memo each.
            MessageBox.Show(cnt & " memos generated successfully.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' The letter is generated by GenerateHVWIPLetter, which is public and can also be called
        ' from outside the form.
        GenerateHVWIPLetter()
    End Sub

    ''' <summary>
    ''' Generates today's memos as one RTF file, two per page, and sizes the gap between the two
    ''' memos on a page from the length of the first one's address. The text is escaped by
    ''' RtfUnicodeEscape and written as ASCII, then opened in the default program.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' Refresh paints the label straight away, because the work below runs on the UI thread and
        ' would otherwise block painting until it ends.
        Label3.Visible = True
        Label3.Refresh()
        Try
            ' 1. Path to HVW template
            Dim rtfPath As String = Path.Combine(Application.StartupPath, "supporting_files", "HVW.rtf")
            If Not File.Exists(rtfPath) Then
                ' Each early exit hides Label3 again so the progress label does not stay on
                ' screen.
                Label3.Visible = False
                MessageBox.Show("HVW.rtf not found", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' 2. Output Folder
            Dim letterPath As String = Path.Combine(Application.StartupPath, "Letters")
            If Not Directory.Exists(letterPath) Then Directory.CreateDirectory(letterPath)

            ' The HVWmemo_ prefix keeps these files apart from the HVW_ files the other generators
            ' write to the same folder.
            Dim newFileName As String = "HVWmemo_" & DateTime.Now.ToString("ddMMyyyy_HHmmss") & ".rtf"
            Dim newPath As String = Path.Combine(letterPath, newFileName)

            Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
            Dim constring As String = "Data Source=" & dbPath & ";Version=3;"

            ' Get current system date formatted as dd-MM-yyyy
            Dim todayDate As String = DateTime.Now.ToString("dd-MM-yyyy")
            ' These stay empty if SystemConfig has no From2 or From3 row, which removes those
            ' placeholders from the memo.
            Dim two As String = ""
            Dim three As String = ""

            Using conn As New SQLiteConnection(constring)
                conn.Open()

                Dim cfgQuery As String = "SELECT [Key],[Value] FROM SystemConfig WHERE [Key] IN ('From2','From3')"
                Using cmdCfg As New SQLiteCommand(cfgQuery, conn)
                    Using rCfg As SQLiteDataReader = cmdCfg.ExecuteReader()
                        While rCfg.Read()
                            If rCfg("Key").ToString() = "From2" Then two = rCfg("Value").ToString()
                            If rCfg("Key").ToString() = "From3" Then three = rCfg("Value").ToString()
                        End While
                    End Using
                End Using
                conn.Close()
            End Using

            Dim content As String = ""
            Dim cnt As Integer = 0
            ' Holds the address length of the first memo on the current page; only that memo's
            ' address decides the gap before the second memo.
            Dim groupBaseAddressLength As Integer = 0 ' --- NEW: Tracks base character length of memo 1 or 3 in group ---

            Using conn As New SQLiteConnection(constring)
                conn.Open()

                ' Query filters the database to only fetch records for today's date
                Dim s As String = "SELECT * FROM BOHVW WHERE [Date of Memo] = @TodayDate"
                Using cmd As New SQLiteCommand(s, conn)
                    ' The same dd-MM-yyyy text as the grid filter, so the memos cover the rows
                    ' shown at load, in the order SQLite returns since there is no ORDER BY.
                    cmd.Parameters.AddWithValue("@TodayDate", todayDate)

                    Using r As SQLiteDataReader = cmd.ExecuteReader()
                        ' Checks if any rows matched today's date
                        If Not r.HasRows Then
                            ' Exit Sub inside the Using blocks still disposes the reader and the
                            ' connection.
                            MessageBox.Show("No records found with a Memo Date of today (" & todayDate & ").", "No Data Available", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Label3.Visible = False
                            Exit Sub
                        End If

                        While r.Read()
                            ' The template is reread for each row so every memo begins with
                            ' unfilled placeholders.
                            Dim template As String = File.ReadAllText(rtfPath)

                            ' Processing Amount without decimals
                            Dim amountStr As String = r("Amount of Transaction").ToString()
                            Dim parsedAmount As Decimal
                            If Decimal.TryParse(amountStr, parsedAmount) Then
                                ' Culture-based parse, rounded to a whole number by F0;
                                ' unparseable text is printed as stored.
                                amountStr = parsedAmount.ToString("F0")
                            End If

                            ' Processing the 'To' field, dropping a leading "The "
                            Dim rawTo As String = r("To").ToString().Trim()
                            Dim updatedTo As String = rawTo

                            ' A leading "The " in any case is dropped for <<TOVAL1>> only;
                            ' <<TOVAL>> keeps the full value.
                            If rawTo.StartsWith("The ", StringComparison.OrdinalIgnoreCase) Then
                                updatedTo = rawTo.Substring(4).Trim()
                            End If

                            ' The trimmed address is used both in the memo and in the line
                            ' estimate below, so padding spaces do not count toward its length.
                            Dim currentAddress As String = r("Address").ToString().Trim()

                            ' Replace placeholders with data from database fields
                            template = template.Replace("<<MEMONO>>", r("Memo No").ToString())
                            template = template.Replace("<<ACCOUNTNO>>", r("Account Number").ToString())
                            template = template.Replace("<<TRANSDATE>>", r("Date of Transaction").ToString())
                            template = template.Replace("<<AMOUNT>>", amountStr)
                            template = template.Replace("<<DEPOSITOR>>", r("Name of the Depositor").ToString())
                            template = template.Replace("<<ADDRESS>>", currentAddress)
                            template = template.Replace("<<BONAME>>", r("Name of the BO").ToString())
                            template = template.Replace("<<TOVAL>>", rawTo)
                            template = template.Replace("<<TOVAL1>>", updatedTo)

                            template = template.Replace("<<FROMVAL>>", r("From").ToString())

                            ' --- LOOKUP: FROM2 and FROM3 values fetched from SystemConfig table and Replaced in template ---
                            template = template.Replace("<<FROM2>>", two)
                            template = template.Replace("<<FROM3>>", three)

                            ' Replacing today's date
                            template = template.Replace("<<TODAY>>", DateTime.Today.ToString("dd/MM/yyyy"))

                            ' Trimming first lets the brace check succeed even when the template
                            ' ends with a line break after the closing brace.
                            template = template.Trim()
                            If template.EndsWith("}") Then
                                template = template.Substring(0, template.Length - 1)
                            End If

                            ' The first memo keeps the template's header, and its address length
                            ' becomes the base for the first page.
                            If cnt = 0 Then
                                ' First record remains as the starting base of content
                                content = template
                                groupBaseAddressLength = currentAddress.Length ' --- NEW: Store base length of the very first template ---
                            Else
                                ' Pagination Logic: two memos per page, 3 to 5 blank lines between them
                                If cnt Mod 2 = 0 Then
                                    ' An even count means a page break, and this memo's address
                                    ' length becomes the base for the new page.
                                    content &= "\page "
                                    groupBaseAddressLength = currentAddress.Length ' --- NEW: Reset memo 3 base length since a new page begins ---
                                Else
                                    ' --- NEW: Check character overflow size against Memo 1 in this group and dynamically limit blank lines in memo 2 ---
                                    Dim estimatedOverflowLines As Integer = 1
                                    ' About 45 characters per line are assumed. For a
                                    ' 100-character address, Ceiling(100 / 45) = 3 gives three
                                    ' breaks; 60 characters gives 2 and four breaks; 45 or fewer
                                    ' gives five breaks, so longer first addresses leave less gap.
                                    If groupBaseAddressLength > 45 Then
                                        estimatedOverflowLines = CInt(Math.Ceiling(groupBaseAddressLength / 45))
                                    End If

                                    If estimatedOverflowLines >= 3 Then
                                        content &= "\par\par\par "
                                    ElseIf estimatedOverflowLines = 2 Then
                                        content &= "\par\par\par\par "
                                    Else
                                        content &= "\par\par\par\par\par "
                                    End If
                                End If

                                ' Later memos are cut at the first \pard, which drops their header
                                ' and group setup; if \pard is missing or at position 0, the whole
                                ' template is appended.
                                Dim idx As Integer = template.IndexOf("\pard")
                                If idx > 0 Then
                                    template = template.Substring(idx)
                                End If

                                ' Each appended body has already lost its final brace, so the one
                                ' brace added after the loop closes the document.
                                content &= template
                            End If

                            cnt += 1
                        End While
                    End Using
                End Using
                ' Close is followed by Dispose at End Using; the close is already done by then.
                conn.Close()
            End Using

            ' Finalizing the RTF content with closing brace
            content = content.Trim() & "}"

            ' --- UPDATED: Margins configured: Half margins left(432), right(144), top(288), bottom(144) ---
            Dim marginSetting As String = "\margl432\margr144\margt288\margb144"

            If content.Contains("\rtf1") Then
                content = content.Replace("\rtf1", "\rtf1" & marginSetting)
            End If

            ' Write output and launch file
            File.WriteAllText(newPath, RtfUnicodeEscape(content), System.Text.Encoding.ASCII)
            ' The shell opens the new file in the default program for .rtf.
            Process.Start(New ProcessStartInfo(newPath) With {.UseShellExecute = True})

            ' The label is hidden before the message box, so it does not stay visible while the
            ' dialog waits.
            Label3.Visible = False
            MessageBox.Show(cnt & " memos generated successfully with final blank-page elimination.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            ' Any exception, including a failed read or write, hides the label before reporting.
            Label3.Visible = False
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ' ====================== HVWIP LETTER ==========================
    Public Sub GenerateHVWIPLetter()
        ' Writes an HTML page with a .doc extension, which word processors open as a formatted
        ' document: a From and To block from SystemConfig, a subject and paragraph, and one table
        ' row per BOHVW record dated today.
        Try
            Dim letterPath As String = Path.Combine(Application.StartupPath, "Letters")

            If Not Directory.Exists(letterPath) Then
                Directory.CreateDirectory(letterPath)
            End If

            ' The timestamp is precise to the second, so a second run in the same second replaces
            ' the earlier file.
            Dim fileName As String = "HVWIP_" & DateTime.Now.ToString("ddMMyyyy_HHmmss") & ".doc"
            Dim fullPath As String = Path.Combine(letterPath, fileName)
            Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
            Dim connString As String = "Data Source=" & dbPath & ";Version=3;"

            Dim f1 As String = ""
            Dim f2 As String = ""
            Dim f3 As String = ""
            Dim t1 As String = ""
            Dim t2 As String = ""
            Dim t3 As String = ""

            Dim sb As New System.Text.StringBuilder()

            Using conn As New SQLiteConnection(connString)
                conn.Open()

                ' All config rows are read; if a key occurs more than once, the last row read
                ' wins.
                Dim cfgQuery As String = "SELECT [Key],[Value] FROM SystemConfig"
                Using cfgCmd As New SQLiteCommand(cfgQuery, conn)
                    Using rCfg As SQLiteDataReader = cfgCmd.ExecuteReader()
                        While rCfg.Read()
                            Dim k As String = rCfg("Key").ToString().Trim()
                            Dim v As String = rCfg("Value").ToString().Trim()

                            ' Keys are trimmed before matching, so " From1 " still fills f1, but
                            ' keys are compared exactly for case.
                            Select Case k
                                Case "From1" : f1 = v
                                Case "From2" : f2 = v
                                Case "From3" : f3 = v
                                Case "To1" : t1 = v
                                Case "To2" : t2 = v
                                Case "To3" : t3 = v
                            End Select
                        End While
                    End Using
                End Using

                ' HTML header with styling
                sb.AppendLine("<html><head><style>")
                sb.AppendLine("body { font-family: 'Times New Roman'; font-size: 11pt; }")
                sb.AppendLine(".title { font-size: 16pt; font-weight: bold; text-align: center; }")
                sb.AppendLine("table { border-collapse: collapse; width: 90%; margin-top: px; }")
                sb.AppendLine("th, td { border: 1px solid black; padding: 5px; font-size: 11pt; }")
                sb.AppendLine(".center { text-align: center; }")
                sb.AppendLine(".bold { font-weight: bold; }")
                sb.AppendLine("</style></head><body>")

                sb.AppendLine("<div class='title'>DEPARTMENT OF POSTS, INDIA</div><br>")
                ' HtmlEncode shows config values holding &, < or > as text instead of letting them
                ' form markup.
                sb.AppendLine("<div><b>From:</b><br>" & System.Net.WebUtility.HtmlEncode(f1) & "<br>" & System.Net.WebUtility.HtmlEncode(f2) & "<br>" & System.Net.WebUtility.HtmlEncode(f3) & "</div><br>")
                sb.AppendLine("<div><b>To:</b><br>" & System.Net.WebUtility.HtmlEncode(t1) & "<br>" & System.Net.WebUtility.HtmlEncode(t2) & "<br>" & System.Net.WebUtility.HtmlEncode(t3) & "</div><br>")
                ' The letter number is built from today's date in ddMMyyyy form, so letters made
                ' on the same day share a number.
                sb.AppendLine("<div><b>Letter No:</b> SO/MISC/HVW/" & DateTime.Now.ToString("ddMMyyyy") & " &nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; <b>Dated:</b> " & DateTime.Today.ToString("dd/MM/yyyy") & "</div><br>")
                sb.AppendLine("<div class='bold' style='text-decoration:underline;'>Subject: Verification of High Value Withdrawals - reg.</div><br>")
                sb.AppendLine("<p style='text-align:justify;'>This is regarding verification of high value withdrawals made at Branch Offices a/w this office. The half margin memos for the under mentioned transactions are sent herewith. Kindly verify the genuineness of the withdrawals by interviewing the depositors and intimate the result within 30 days.</p><br>")

                ' Grid Template headers
                sb.AppendLine("<table><tr><th>S.No</th><th>Memo No</th><th>Account No</th><th>Date</th><th>Amount</th><th>Name of BO</th></tr>")

                ' Uses the same dd-MM-yyyy text as the grid and Button6, so the letter lists the
                ' same rows as today's memos.
                Dim today As String = DateTime.Today.ToString("dd-MM-yyyy")
                Dim sql As String = "SELECT [Memo No], [Account Number], [Date of Transaction], [Amount of Transaction], [Name of the BO] FROM BOHVW WHERE [Date of Memo] = @dt"

                Using m As New SQLiteCommand(sql, conn)
                    ' The date is bound as a parameter rather than built into the SQL text.
                    m.Parameters.AddWithValue("@dt", today)
                    Using r As SQLiteDataReader = m.ExecuteReader()
                        Dim c As Integer = 1
                        While r.Read()
                            ' Values are placed into the HTML as stored, so the amount keeps its
                            ' stored decimals. Characters such as < or & in a value are encoded
                            ' and shown as text.
                            sb.AppendLine("<tr><td class='center'>" & c & "</td><td>" & System.Net.WebUtility.HtmlEncode(r("Memo No").ToString()) & "</td><td>" & System.Net.WebUtility.HtmlEncode(r("Account Number").ToString()) & "</td><td>" & System.Net.WebUtility.HtmlEncode(r("Date of Transaction").ToString()) & "</td><td style='text-align:right;'>" & System.Net.WebUtility.HtmlEncode(r("Amount of Transaction").ToString()) & "</td><td>" & System.Net.WebUtility.HtmlEncode(r("Name of the BO").ToString()) & "</td></tr>")
                            ' c numbers the table rows from 1 in the order SQLite returns them,
                            ' which need not follow Memo No.
                            c += 1
                        End While
                    End Using
                End Using

                ' Footer signatures
                sb.AppendLine("</table><br><br><div style='text-align:right;'>" & System.Net.WebUtility.HtmlEncode(f1) & ", " & System.Net.WebUtility.HtmlEncode(f2) & "</div></body></html>")
            End Using

            ' Write output and launch file
            File.WriteAllText(fullPath, sb.ToString())
            ' The .doc extension makes the shell open the HTML in the program registered for that
            ' type.
            Process.Start(New ProcessStartInfo(fullPath) With {.UseShellExecute = True})
            MessageBox.Show("Letter generated successfully in 'Letters' folder.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ' Errors from the database, the file write or the launch all end here, and no success
            ' message is shown.
            MessageBox.Show("Error : " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Shared Function RtfUnicodeEscape(text As String) As String
        ' The starting capacity equals the input length, which is enough when all characters are
        ' ASCII.
        Dim sb As New System.Text.StringBuilder(text.Length)
        For Each ch As Char In text
            Dim code As Integer = Convert.ToInt32(ch)
            If code > 127 Then
                ' Subtracting 65536 maps 32768 to -32768, staying within the signed 16-bit range
                ' RTF expects.
                If code > 32767 Then code -= 65536
                sb.Append("\u" & code.ToString() & "?")
            Else
                sb.Append(ch)
            End If
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Setting Anchor after Dock undoes the docking in WinForms, so Fill only sizes the panel to
    ''' the client area at that moment. Left and Top are then centred with integer division, for
    ''' example (1000 - 800) \ 2 = 100.
    ''' </summary>
    Private Sub CenterPanel()
        ' Make the panel fill the form completely
        Panel1.Dock = DockStyle.Fill

        ' Disable anchoring so scaling/positioning stays under control
        Panel1.Anchor = AnchorStyles.None

        ' Horizontally center the panel inside the form
        Panel1.Left = (ClientSize.Width - Panel1.Width) \ 2

        ' Vertically center the panel inside the form
        Panel1.Top = (ClientSize.Height - Panel1.Height) \ 2

        ' Prevent negative positions if panel is bigger than form
        If Panel1.Top < 0 Then
            ' Top is clamped at 0 so that when the panel is taller than the form its top edge
            ' stays visible.
            Panel1.Top = 0
        End If
    End Sub

    Private Sub HVWmemo_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' Resize also fires when the window is maximized, so the panel is recentred on each size
        ' change, not just at load.
        CenterPanel()
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub
End Class
