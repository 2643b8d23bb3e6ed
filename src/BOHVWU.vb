' Manages verification records held in the BOHVW table of the SOLLAZA.db SQLite file beside the
' executable, shown in one grid on this form. Each method opens its own connection from the same
' path and runs its query; for reads it binds a fresh DataTable to dgvBOHVWU, so whichever loader
' ran last decides what the grid shows. Button handlers check the text boxes and turn a From/To
' memo pair into an inclusive integer range. They pass it to an update that also filters on the
' exact Date of Memo text, then reload the grid. In-place editing needs a set order: load all
' rows, unlock the editable columns, then save, which writes every grid row back by SlNo.
Imports System.Data.SQLite
Imports System.IO
Imports System.Globalization
Imports Microsoft.Office.Interop

Public Class BOHVWU
    Private Sub BOHVWU_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The status list holds exactly two texts, and the chosen one is written verbatim into
        ' [Result of Verification]. DropDownList stops free typing, so Button2 can rely on
        ' SelectedIndex being -1 when nothing was picked.
        CBstatus.Items.Clear()
        CBstatus.Items.Add("Satisfactory")
        CBstatus.Items.Add("Not Satisfactory")
        CBstatus.DropDownStyle = ComboBoxStyle.DropDownList

        ' Both date boxes start with today's date in the same dd-MM-yyyy pattern that the update
        ' handlers parse, so the defaults pass validation unchanged.
        TBdate.Text = DateTime.Now.ToString("dd-MM-yyyy")
        TBdate1.Text = DateTime.Now.ToString("dd-MM-yyyy")

        ' The form is maximized before CenterPanel runs, so the panel is placed against the
        ' maximized client area.
        Me.WindowState = FormWindowState.Maximized
        CenterPanel()
        LoadPendingHVW()  'First form load is only Pending DATA
    End Sub

    ''' <summary>
    ''' Shows every BOHVW row, sorted on the raw [Date of Memo] and [Memo No] text as stored. Unlike
    ''' LoadPendingHVW it converts neither column, and it leaves the grid's lock and selection
    ''' settings as they are.
    ''' </summary>
    Public Sub LoadBOHVWData()
        ' Each database method builds this same path and connection string and disposes its
        ' connection through Using, so no connection is kept open between calls.
        Dim dbFile As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = $"Data Source={dbFile};Version=3;"
        Try
            Using conn As New SQLite.SQLiteConnection(connStr)
                conn.Open()

                ' Selects all columns
                Dim query As String = "SELECT [SlNo], [Memo No], [Account Number], [Date of Transaction], " &
                                      "[Amount of Transaction], [Name of the BO], [Date of Memo], " &
                                      "[Received back on], [Result of Verification], [Reminder1], " &
                                      "[Reminder2], [Sign of SOLLAZA], [To] FROM BOHVW ORDER BY [Date of Memo] ASC, [Memo No] ASC"

                Using adapter As New SQLiteDataAdapter(query, conn)
                    Dim dt As New DataTable()
                    adapter.Fill(dt)

                    ' Bind the data to your UI control (e.g., DataGridView)
                    dgvBOHVWU.DataSource = dt
                    dgvBOHVWU.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show("Error loading data: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub LoadPendingHVW()
        Dim dbFile As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = $"Data Source={dbFile};Version=3;"
        Try
            Using conn As New SQLite.SQLiteConnection(connStr)
                conn.Open()
                ' A row counts as pending only when both [Received back on] and [Result of
                ' Verification] are NULL or empty; IFNULL folds NULL into '' so both cases match
                ' one test. The memo date is stored as DD-MM-YYYY text, so substr takes characters
                ' 7-10 (year), 4-5 (month) and 1-2 (day) to build YYYY-MM-DD for Date(). This
                ' sorts by real date instead of day-first text. Memo No is cast so that 9 sorts
                ' before 10.
                Dim query As String = "SELECT [SlNo], [Memo No], [Account Number], [Date of Transaction], " &
                                      "[Amount of Transaction], [Name of the BO], [Date of Memo], " &
                                      "[Received back on], [Result of Verification], [Reminder1], " &
                                      "[Reminder2], [Sign of SOLLAZA], [To] FROM BOHVW WHERE IFNULL([Received back on],'')='' AND IFNULL([Result of Verification],'')='' " &
                                      "ORDER BY Date(substr([Date of Memo],7,4) || '-' || substr([Date of Memo],4,2) || '-' || substr([Date of Memo],1,2)) ASC, CAST([Memo No] AS INTEGER) ASC"

                Using adapter As New SQLite.SQLiteDataAdapter(query, conn)
                    Dim dt As New DataTable()
                    adapter.Fill(dt)
                    dgvBOHVWU.DataSource = dt
                    ' The pending view is read-only with one whole row selected at a time;
                    ' Button3_Click_1 later relaxes these settings to allow editing.
                    With dgvBOHVWU
                        .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
                        .AllowUserToAddRows = False
                        .AllowUserToDeleteRows = False
                        .ReadOnly = True
                        .MultiSelect = False
                        .SelectionMode = DataGridViewSelectionMode.FullRowSelect

                        'Data shown in grid view- Bold
                        .DefaultCellStyle.Font = New Drawing.Font("Segoe UI", 10, Drawing.FontStyle.Bold)
                        .ColumnHeadersDefaultCellStyle.Font = New Drawing.Font("Segoe UI", 10, Drawing.FontStyle.Bold)
                        .RowHeadersVisible = False ' Hide the row header column
                        .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                    End With
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show("Error loading pending data : " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        LoadBOHVWData()
    End Sub

    ''' <summary>
    ''' Sets receipt date and status for an inclusive range of memo numbers on one Date of Memo. All
    ''' checks run before anything is written, and each failed check returns early.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim rcvDate As Date
        Dim validFormats() As String = {"dd-MM-yyyy"}

        ' With DateTimeStyles.None, surrounding spaces are rejected, so text that passes is
        ' exactly DD-MM-YYYY and can be stored as typed.
        If Not Date.TryParseExact(TBdate.Text, validFormats, CultureInfo.InvariantCulture, DateTimeStyles.None, rcvDate) Then
            MessageBox.Show("Invalid Receipt Date format! Please enter date in DD-MM-YYYY format.", "Date Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TBdate.Focus()
            Return
        End If

        ' Or evaluates both sides, which is harmless here because neither side has effects; the
        ' status must be chosen because SelectedItem is read unguarded later.
        If String.IsNullOrEmpty(TB1.Text) Or CBstatus.SelectedIndex = -1 Then
            MessageBox.Show("Please enter Memo No (TB1) and select Status.", "Input Required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Validate Date of Memo (TBB1 must be in DD-MM-YYYY)
        If String.IsNullOrWhiteSpace(TBB1.Text) Then
            MessageBox.Show("Please provide the 'Date of Memo'.", "Missing Date of Memo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TBB1.Focus() ' This will highlight the empty textbox for the user
            Return
        Else
            Dim dateVal As Date
            ' Even if not empty, ensure it's a valid date in the correct format
            If Not DateTime.TryParseExact(TBB1.Text.Trim(), "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, dateVal) Then
                MessageBox.Show("Invalid Date of Memo." & vbCrLf & "Please enter date in DD-MM-YYYY format.", _
                                "Invalid Date", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TBB1.Focus()
                TBB1.SelectAll()
                Return
            End If
        End If

        ' Memo requirement remains 
        If String.IsNullOrWhiteSpace(TBB1.Text) Then
            MessageBox.Show("Please provide the 'Date of Memo' in TBB1 to identify the record.", "Missing Date of Memo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TBB1.Focus()
            Return
        End If

        ' TB1 and TB2 must hold whole numbers; other text is refused with a message.
        Dim startMemo As Integer
        Dim endMemo As Integer
        ' A blank TB2 reuses TB1, so a single memo becomes a one-number range: TB1 = 12 and empty
        ' TB2 give 12 to 12. Text such as 12.5 or 12a fails TryParse and stops here.
        If Not Integer.TryParse(TB1.Text, startMemo) OrElse Not Integer.TryParse(If(String.IsNullOrEmpty(TB2.Text), TB1.Text, TB2.Text), endMemo) Then
            MessageBox.Show("Memo numbers must be whole numbers.", "Invalid Memo No", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' To memo cannot be less than From Memo
        If endMemo < startMemo Then
            MessageBox.Show("To Memo number cannot be less than From Memo number.", "Invalid Range", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Confirmation is asked only when the range covers more than one number: 5 to 8 touches
        ' memos 5, 6, 7 and 8 and prompts, while 5 to 5 goes straight through.
        If endMemo > startMemo Then
            Dim result As DialogResult = MessageBox.Show("You are going to update the verification in bulk. Do you want to continue?",
                                                         "Bulk Update Confirmation",
                                                         MessageBoxButtons.YesNo,
                                                         MessageBoxIcon.Question)
            If result = DialogResult.No Then Exit Sub
        End If

        ' TBdate.Text is passed untrimmed; the earlier exact parse already guarantees it holds no
        ' spaces.
        UpdateDatabase(startMemo, endMemo, TBdate.Text, CBstatus.SelectedItem.ToString(), TBB1.Text.Trim())
    End Sub

    ''' <summary>
    ''' Counts the matching rows first, then updates with the identical filter. A range with no rows
    ''' on that memo date is reported, and nothing is written or refreshed. The Date of Memo filter
    ''' separates memo numbers that repeat on different dates.
    ''' </summary>
    Private Sub UpdateDatabase(startMemo As Integer, endMemo As Integer, rcvDate As String, status As String, dateOfMemo As String)
        'To update based on Date of memo i.e in TBB1 alos while updating- To handle Repeat memo no
        Dim dbFile As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = $"Data Source={dbFile};Version=3;"
        Try
            Using conn As New SQLite.SQLiteConnection(connStr)
                conn.Open()

                ' BETWEEN is inclusive, and the cast compares memo numbers numerically. [Date of
                ' Memo] is compared as exact text, so only rows stored in the same DD-MM-YYYY form
                ' match.
                Dim checkQuery As String = "SELECT COUNT(*) FROM BOHVW " &
                                           "WHERE CAST([Memo No] AS INTEGER) BETWEEN @start AND @end " &
                                           "AND [Date of Memo] = @dMemo"

                Using cmdCheck As New SQLite.SQLiteCommand(checkQuery, conn)
                    cmdCheck.Parameters.AddWithValue("@start", startMemo)
                    cmdCheck.Parameters.AddWithValue("@end", endMemo)
                    cmdCheck.Parameters.AddWithValue("@dMemo", dateOfMemo)

                    ' SQLite returns COUNT(*) as a 64-bit integer, hence the conversion before
                    ' comparing with ExecuteNonQuery's Integer result.
                    Dim recordCount As Integer = Convert.ToInt32(cmdCheck.ExecuteScalar())

                    ' Exit Sub inside the Using blocks still disposes the command and connection,
                    ' and it skips the grid refresh below.
                    If recordCount = 0 Then
                        MessageBox.Show("No records found for the range " & startMemo & " to " & endMemo & " on " & dateOfMemo,
                                        "No Data Found", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If

                    ' Include BOTH Memo No range AND Date of Memo in the WHERE clause
                    Dim strQuery As String = "UPDATE BOHVW SET " &
                                             "[Received back on] = @rcvDate, " &
                                             "[Result of Verification] = @status " &
                                             "WHERE CAST([Memo No] AS INTEGER) BETWEEN @start AND @end " &
                                             "AND [Date of Memo] = @dMemo"

                    ' The parameters repeat the check query's filter so the update touches the
                    ' same set that was counted.
                    Using cmd As New SQLite.SQLiteCommand(strQuery, conn)
                        cmd.Parameters.AddWithValue("@rcvDate", rcvDate)
                        cmd.Parameters.AddWithValue("@status", status)
                        cmd.Parameters.AddWithValue("@start", startMemo)
                        cmd.Parameters.AddWithValue("@end", endMemo)
                        cmd.Parameters.AddWithValue("@dMemo", dateOfMemo)

                        Dim rowsAffected As Integer = cmd.ExecuteNonQuery()

                        ' Both statements run on one open connection back to back, so the counts
                        ' normally agree; the second message covers a difference between them.
                        If rowsAffected = recordCount Then
                            MessageBox.Show(rowsAffected & " record(s) updated successfully.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show(rowsAffected & " records updated.", "Update Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End Using
                End Using
                ' This reloads all rows by SlNo instead of the pending list, so rows just given a
                ' result stay visible rather than dropping out of the pending filter.
                RefreshImportedDataGrid()
            End Using

        Catch ex As Exception
            MessageBox.Show("Error updating data: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ' ======= Refresh function including [SlNo] ======= '
    Public Sub RefreshImportedDataGrid()
        ' Shows every row ordered by SlNo cast to integer, so 2 sorts before 10 even if SlNo is
        ' stored as text. It is the reload used after a verification update and after a grid save.
        Dim dbFile As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = $"Data Source={dbFile};Version=3;"

        Try
            Using conn As New SQLiteConnection(connStr)
                conn.Open()
                Dim query As String = "SELECT [SlNo], [Memo No], [Account Number], [Date of Transaction], " &
                                      "[Amount of Transaction], [Name of the BO], [Date of Memo], " &
                                      "[Received back on], [Result of Verification], [Reminder1], " &
                                      "[Reminder2], [Sign of SOLLAZA], [To] FROM BOHVW " &
                                      "ORDER BY CAST([SlNo] AS INTEGER) ASC;"

                Using adapter As New SQLiteDataAdapter(query, conn)
                    Dim dt As New DataTable()
                    adapter.Fill(dt)
                    dgvBOHVWU.DataSource = dt
                    dgvBOHVWU.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show("Error refreshing data: " & ex.Message, "Grid Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub



    Private Sub Button3_Click(sender As Object, e As EventArgs)
        'Exporting data
        Dim dbFile As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = $"Data Source={dbFile};Version=3;"
        Dim dt As New DataTable()

        Try
            ' 1. Query SQLite with ALL columns
            Using conn As New SQLiteConnection(connStr)
                Dim query As String = "SELECT [SlNo], [Memo No], [Account Number], [Date of Transaction], " &
                                      "[Amount of Transaction], [Name of the BO], [Date of Memo], " &
                                      "[Received back on], [Result of Verification], [Reminder1], " &
                                      "[Reminder2], [Sign of SOLLAZA], [To] FROM BOHVW ORDER BY [SlNo] ASC"

                Using da As New SQLiteDataAdapter(query, conn)
                    da.Fill(dt)
                End Using
            End Using

            If dt.Rows.Count = 0 Then
                MessageBox.Show("No data found to export!", "Export Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' 2. Export to Excel
            Dim lettersFolder As String = Path.Combine(Application.StartupPath, "Letters")
            If Not Directory.Exists(lettersFolder) Then
                Directory.CreateDirectory(lettersFolder)
            End If

            Dim excelFileName As String = $"HVW_Data_{DateTime.Now:ddMMyyyy_HHmmss}.xlsx"
            Dim excelFilePath As String = Path.Combine(lettersFolder, excelFileName)

            ' Create Excel Application
            Dim excelApp As New Microsoft.Office.Interop.Excel.Application
            Dim workbook As Microsoft.Office.Interop.Excel.Workbook = excelApp.Workbooks.Add
            Dim worksheet As Microsoft.Office.Interop.Excel.Worksheet = workbook.Sheets(1)

            ' Write headers (all columns)
            For col As Integer = 0 To dt.Columns.Count - 1
                worksheet.Cells(1, col + 1) = dt.Columns(col).ColumnName
            Next

            ' Write data (all columns)
            For row As Integer = 0 To dt.Rows.Count - 1
                For col As Integer = 0 To dt.Columns.Count - 1
                    If dt.Columns(col).ColumnName = "Account Number" Then
                        worksheet.Cells(row + 2, col + 1).NumberFormat = "@"
                        worksheet.Cells(row + 2, col + 1) = "'" & dt.Rows(row)(col).ToString()
                    Else
                        worksheet.Cells(row + 2, col + 1) = dt.Rows(row)(col).ToString()
                    End If
                Next
            Next

            ' Save and close
            workbook.SaveAs(excelFilePath)
            workbook.Close()
            excelApp.Quit()

            MessageBox.Show($"Data exported successfully to: {excelFilePath}", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show("Export failed: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the grid to the pending-only, read-only view.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        LoadPendingHVW()
    End Sub

    ''' <summary>True when TBB2 holds a Date of Memo in DD-MM-YYYY; otherwise says so and selects it.</summary>
    Private Function MemoDateValid() As Boolean
        Dim dateVal As DateTime
        ' Add date validation here
        If Not DateTime.TryParseExact(TBB2.Text.Trim(), "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, dateVal) Then
            MessageBox.Show("Invalid Date of Memo." & vbCrLf & "Please enter Date of Memo in DD-MM-YYYY format.", _
                            "Invalid Date", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TBB2.Focus()
            TBB2.SelectAll()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The memo date check runs before any connection is opened, so an invalid TBB2 writes nothing.
    ''' The reminder date parameter is stored exactly as given.
    ''' </summary>
    Private Sub UpdateReminder1(startMemo As Integer, endMemo As Integer, reminderDate As String)
        'Chnaged to reminder1 to update based on memo date to handle the repeat memo numbers issue

        If Not MemoDateValid() Then Return

        Dim dbFile As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = $"Data Source={dbFile};Version=3;"
        Try
            Using conn As New SQLiteConnection(connStr)
                conn.Open()

                ' Added memo date condition in WHERE clause
                Dim query As String = "UPDATE BOHVW SET [Reminder1]=@ReminderDate " &
                                      "WHERE CAST([Memo No] AS INTEGER) BETWEEN @StartMemo AND @EndMemo " &
                                      "AND [Date of Memo]=@MemoDate"

                ' TBB2 is read again here, trimmed as in MemoDateValid, so the filter uses the
                ' text that was validated.
                Using cmd As New SQLiteCommand(query, conn)
                    cmd.Parameters.AddWithValue("@ReminderDate", reminderDate)
                    cmd.Parameters.AddWithValue("@StartMemo", startMemo)
                    cmd.Parameters.AddWithValue("@EndMemo", endMemo)
                    cmd.Parameters.AddWithValue("@MemoDate", TBB2.Text.Trim())

                    Dim rowsAffected As Integer = cmd.ExecuteNonQuery()
                    ' Zero rows means nothing in the range carries that exact memo date text; the
                    ' table is left unchanged.
                    If rowsAffected > 0 Then
                        MessageBox.Show($"{rowsAffected} record(s) updated with Reminder Date.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("No records found for Memo Date " & TBB2.Text.Trim() & vbCrLf & _
                                        "Memo Nos " & startMemo & " to " & endMemo, _
                                        "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End Using
            End Using
            ' Reloads the pending view after the connection is disposed. Because it sits inside
            ' the Try, it is skipped when the update throws.
            LoadPendingHVW()
        Catch ex As Exception
            MessageBox.Show("Error updating Reminder1: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Sets Reminder1 for memos TB3 to TB4 on the memo date in TBB2.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' TB4 is optional; a blank value means a single memo. TB3 and TB4 must hold whole numbers
        ' or a message is shown.
        If String.IsNullOrEmpty(TB3.Text) Or String.IsNullOrEmpty(TBdate1.Text) Then
            MessageBox.Show("Please enter From Memo (TB3) and Reminder Date (TBdate1).", "Input Required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Dim startMemo As Integer
        Dim endMemo As Integer
        ' As in Button2, a blank TB4 makes a single-memo range; TB3 = 40 and TB4 = 45 update memos
        ' 40 through 45 on that date.
        If Not Integer.TryParse(TB3.Text, startMemo) OrElse Not Integer.TryParse(If(String.IsNullOrEmpty(TB4.Text), TB3.Text, TB4.Text), endMemo) Then
            MessageBox.Show("Memo numbers must be whole numbers.", "Invalid Memo No", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        UpdateReminder1(startMemo, endMemo, TBdate1.Text)


    End Sub

    ''' <summary>
    ''' Sets Reminder2 for a memo range on one Date of Memo taken from TBB2, as Reminder1 does.
    ''' </summary>
    Private Sub UpdateReminder2(startMemo As Integer, endMemo As Integer, reminderDate As String)
        ' The same guard as Reminder1: nothing is written unless TBB2 parses as DD-MM-YYYY.
        If Not MemoDateValid() Then Return
        Dim dbFile As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = $"Data Source={dbFile};Version=3;"
        Try
            Using conn As New SQLiteConnection(connStr)
                conn.Open()
                ' The filter matches UpdateReminder1's, so both reminders target the same rows for
                ' the same inputs.
                Dim query As String = "UPDATE BOHVW SET [Reminder2] = @reminderDate " &
                                      "WHERE CAST([Memo No] AS INTEGER) BETWEEN @start AND @end AND [Date of Memo]=@MemoDate"
                Using cmd As New SQLiteCommand(query, conn)
                    cmd.Parameters.AddWithValue("@reminderDate", reminderDate)
                    cmd.Parameters.AddWithValue("@start", startMemo)
                    cmd.Parameters.AddWithValue("@end", endMemo)
                    cmd.Parameters.AddWithValue("@MemoDate", TBB2.Text.Trim())
                    Dim rowsAffected As Integer = cmd.ExecuteNonQuery()
                    If rowsAffected > 0 Then
                        MessageBox.Show($"{rowsAffected} record(s) updated with Reminder2 date.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("No records found in range " & startMemo & " to " & endMemo, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End Using
            End Using
            ' The pending list is reloaded because reminders do not clear a row's pending state.
            LoadPendingHVW()
        Catch ex As Exception
            MessageBox.Show("Error updating Reminder2: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' Uses the same fields as Reminder1 (TB3, TB4, TBdate1, and the memo date in TBB2).
        If String.IsNullOrEmpty(TB3.Text) Or String.IsNullOrEmpty(TBdate1.Text) Then
            MessageBox.Show("Please enter From Memo (TB5) and Reminder2 Date (TBdate2).", "Input Required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Dim startMemo As Integer
        Dim endMemo As Integer
        ' A blank TB4 reuses TB3, so one memo number gives a one-number range.
        If Not Integer.TryParse(TB3.Text, startMemo) OrElse Not Integer.TryParse(If(String.IsNullOrEmpty(TB4.Text), TB3.Text, TB4.Text), endMemo) Then
            MessageBox.Show("Memo numbers must be whole numbers.", "Invalid Memo No", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' The date from TBdate1 is what lands in [Reminder2].
        UpdateReminder2(startMemo, endMemo, TBdate1.Text)
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs)

        dgvBOHVWU.EndEdit()   ' commit edited cell
        SaveGridData()        ' save to database

    End Sub


    ''' <summary>
    ''' Sizes the layout so Panel1 sits centered in the form's client area, with its top edge never
    ''' placed above the client area.
    ''' </summary>
    Private Sub CenterPanel()
        Panel1.Dock = DockStyle.Fill     ' Make the panel itself fill the form
        ' In WinForms, setting Anchor after Dock leaves the panel undocked, so it keeps its own
        ' size and the lines below can position it.
        Panel1.Anchor = AnchorStyles.None ' Disable auto anchoring

        ' Center child controls inside the panel
        Panel1.Left = (Me.ClientSize.Width - Panel1.Width) \ 2
        ' Integer division centers the panel: a client width of 1400 and a panel width of 1000
        ' give Left 200. A client height of 700 and a panel height of 900 give Top -100, which the
        ' next line clamps to 0.
        Panel1.Top = (Me.ClientSize.Height - Panel1.Height) \ 2
        If Panel1.Top < 0 Then Panel1.Top = 0    ' Prevent negative Top if panel is taller than form
    End Sub

    ''' <summary>
    ''' Re-centering on every resize keeps the panel placed after maximize, restore or manual
    ''' resizing.
    ''' </summary>
    Private Sub BOHVWU_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        CenterPanel()
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    ''' <summary>
    ''' Loads every row, not only pending ones, as the read-only starting view before
    ''' Button3_Click_1 unlocks columns for editing.
    ''' </summary>
    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        ' 1. Setup connection string
        Dim dbFile As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = $"Data Source={dbFile};Version=3;"

        Try

            ' 2. Connect and run the query
            Using conn As New SQLiteConnection(connStr)
                conn.Open()
                ' Ordering uses the same substr conversion as LoadPendingHVW, so memo dates sort
                ' by year, month and day and memo numbers sort numerically within each date.
                Dim query As String = "SELECT [SlNo], [Memo No], [Account Number], [Date of Transaction], " &
                                      "[Amount of Transaction], [Name of the BO], [Date of Memo], " &
                                      "[Received back on], [Result of Verification], [Reminder1], " &
                                      "[Reminder2], [Sign of SOLLAZA], [To] FROM BOHVW " &
                                      "ORDER BY " &
                                      "Date(substr([Date of Memo],7,4) || '-' || substr([Date of Memo],4,2) || '-' || substr([Date of Memo],1,2)) ASC, " &
                                      "CAST([Memo No] AS INTEGER) ASC"

                Using adapter As New SQLiteDataAdapter(query, conn)
                    Dim dt As New DataTable()
                    adapter.Fill(dt)

                    ' 3. Bind to DataGridView and configure properties
                    dgvBOHVWU.DataSource = dt
                    ' The grid is locked again here, so any earlier unlock is undone until
                    ' Button3_Click_1 runs.
                    With dgvBOHVWU
                        .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
                        .AllowUserToAddRows = False
                        .AllowUserToDeleteRows = False
                        .ReadOnly = True
                        .MultiSelect = False
                        .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    End With
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show("Error loading data: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Unlocks only columns 7 to 11 by position. In the SELECT order these are Received back on,
    ''' Result of Verification, Reminder1, Reminder2 and Sign of SOLLAZA, so reordering the SELECT
    ''' changes which columns open up.
    ''' </summary>
    Private Sub Button3_Click_1(sender As Object, e As EventArgs) Handles Button3.Click
        ' The grid-level ReadOnly must be False for any column to accept edits. Every column is
        ' then locked individually so that only the loop below reopens a chosen few.
        dgvBOHVWU.ReadOnly = False
        For col As Integer = 0 To dgvBOHVWU.Columns.Count - 1
            dgvBOHVWU.Columns(col).ReadOnly = True
        Next

        For i As Integer = 7 To 11
            ' The bounds check avoids an index error when the grid holds fewer than twelve
            ' columns.
            If i < dgvBOHVWU.Columns.Count Then
                dgvBOHVWU.Columns(i).ReadOnly = False
            End If
        Next

        ' Cell selection with EditOnEnter lets a single click start editing a cell instead of
        ' selecting the whole row.
        dgvBOHVWU.SelectionMode = DataGridViewSelectionMode.CellSelect
        dgvBOHVWU.MultiSelect = False
        dgvBOHVWU.EditMode = DataGridViewEditMode.EditOnEnter

        MsgBox("Data Unlocked. Change the data from Date of Memo to Remider and click change after modifications")
    End Sub

    ''' <summary>
    ''' EndEdit pushes the cell still being edited into its bound value; without it that last change
    ''' would not be seen by SaveGridData.
    ''' </summary>
    Private Sub Button7_Click_1(sender As Object, e As EventArgs) Handles Button7.Click
        dgvBOHVWU.EndEdit()   'Commit edits in cell
        SaveGridData()        'Save to database
    End Sub

    'SaveGridData routine
    Private Sub SaveGridData()
        ' Writes back Memo No, Account Number, Received back on, Result of Verification, Reminder1
        ' and Reminder2 for each row, keyed on SlNo. Changes to Sign of SOLLAZA are not written.
        Dim dbFile As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = $"Data Source={dbFile};Version=3;"

        Try
            Using conn As New SQLiteConnection(connStr)
                conn.Open()

                ' Every grid row is written back, changed or not, with one UPDATE per row on a
                ' single connection. No transaction is used, so if a row fails, rows already saved
                ' stay saved and the catch reports the error.
                For Each row As DataGridViewRow In dgvBOHVWU.Rows
                    ' This skips the blank entry row a grid shows when adding rows is allowed.
                    If Not row.IsNewRow Then
                        Dim query As String = "UPDATE BOHVW SET " &
                                              "[Memo No] = @mn, [Account Number] = @an, [Received back on] = @rb, " &
                                              "[Result of Verification] = @rov, [Reminder1] = @r1, [Reminder2] = @r2 " &
                                              "WHERE [SlNo] = @sl"

                        Using cmd As New SQLiteCommand(query, conn)
                            ' Cells are looked up by column name, so these names must match the
                            ' aliases in whichever SELECT filled the grid. Memo No and Account
                            ' Number stay read-only after unlocking, so they are written back with
                            ' the values they were loaded with.
                            cmd.Parameters.AddWithValue("@mn", row.Cells("Memo No").Value)
                            cmd.Parameters.AddWithValue("@an", row.Cells("Account Number").Value)
                            cmd.Parameters.AddWithValue("@rb", row.Cells("Received back on").Value)
                            cmd.Parameters.AddWithValue("@rov", row.Cells("Result of Verification").Value)
                            cmd.Parameters.AddWithValue("@r1", row.Cells("Reminder1").Value)
                            cmd.Parameters.AddWithValue("@r2", row.Cells("Reminder2").Value)
                            ' SlNo selects the single row to update. If the grid shows a subset,
                            ' such as the pending view, only those rows are written.
                            cmd.Parameters.AddWithValue("@sl", row.Cells("SlNo").Value)
                            cmd.ExecuteNonQuery()
                        End Using
                    End If
                Next
            End Using

            ' The message and the refresh run only if every row's update completed without an
            ' exception.
            MessageBox.Show("All changes saved successfully!", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Refresh the grid
            RefreshImportedDataGrid()

        Catch ex As Exception
            MessageBox.Show("Error saving grid data: " & ex.Message, "Save Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


End Class
