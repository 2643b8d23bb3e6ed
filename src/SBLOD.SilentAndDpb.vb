' Creates the SQLite tables for pledge, freeze, duplicate passbook, transfer and name-change
' registers, and lets users enter and view rows in the SilentAcc and DPB registers. Every method
' opens its own short-lived connection to SOLLAZA.db in the application's startup folder, so no
' connection is shared between calls. Office combo boxes are filled from BOnamesck. Each save
' validates the form, works out the next serial number from the table, inserts one row, then
' reloads that register's grid so the new row is selected. Errors from database work are caught
' and shown in a message box, so the caller never sees an exception.
Imports System.Data.SQLite
Imports System.Globalization

Partial Public Class SBLOD
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates the Pledge table only when it is absent, so calling it on every start is harmless;
    ''' an existing table keeps its current columns even if they differ from this list. All columns
    ''' are TEXT and there is no declared key, so SQLite's implicit rowid is the only unique handle
    ''' on a row.
    ''' </summary>
    Public Sub CreatePledgeTable()
        Try
            ' System.Data.SQLite creates the database file on Open by default, so a missing
            ' SOLLAZA.db becomes an empty database rather than an error.
            Dim SCS As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
            Using conn As New SQLiteConnection(SCS)
                conn.Open()

                ' Bracketed names allow spaces in column names; T1 to T4 are spare text columns,
                ' and the save methods use T2 to hold an entry date stored as sortable text.
                Dim SCQ As String = "CREATE TABLE IF NOT EXISTS [Pledge] (" &
                "[SlNo] TEXT, " &
                "[Entry Date] TEXT, " &
                "[Name of Office from which application is received] TEXT, " &
                "[Date of receipt of Application] TEXT, " &
                "[Scheme] TEXT, " &
                "[Account No] TEXT, " &
                "[Amount] TEXT, " &
                "[Name of the Officer or name of the branch to whom the account is being pledged] TEXT, " &
                "[Pledge or Release] TEXT, " &
                "[Date in which application sent to HO] TEXT, " &
                "[Date of Pledge or Release] TEXT, " &
                "[Pledge Fee details] TEXT, " &
                "[Date of receipt of Application from HO] TEXT, " &
                "[Signature of SOLLAZA] TEXT, " &
                "[T1] TEXT, " &
                "[T2] TEXT, " &
                "[T3] TEXT, " &
                "[T4] TEXT" &
                ");"

                ' DDL returns no rows, so ExecuteNonQuery is enough; its return value is not
                ' needed.
                Using cmd As New SQLiteCommand(SCQ, conn)
                    cmd.ExecuteNonQuery()
                End Using
                conn.Close()
            End Using
        Catch ex As Exception
            ' A failure here is only reported, and the caller goes on as if the table exists.
            MsgBox("Error creating Pledge table: " & ex.Message, MsgBoxStyle.Critical, "Database Error")
        End Try
    End Sub

    ''' <summary>
    ''' Same create-if-absent pattern as the Pledge table, with the freeze and unfreeze register
    ''' columns.
    ''' </summary>
    Public Sub CreateFreezeTable()
        Try
            Dim SCS As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
            Using conn As New SQLiteConnection(SCS)
                conn.Open()

                Dim SCQ As String = "CREATE TABLE IF NOT EXISTS [Freeze] (" &
                "[SlNo] TEXT, " &
                "[Entry Date] TEXT, " &
                "[Name of Office] TEXT, " &
                "[Date of receipt of Application] TEXT, " &
                "[Account No] TEXT, " &
                "[Account Type] TEXT, " &
                "[Freeze or Unfreeze Type] TEXT, " &
                "[Remarks] TEXT, " &
                "[Sent to HO on] TEXT, " &
                "[Date of receipt of Application From HO] TEXT, " &
                "[Signature of SOLLAZA] TEXT, " &
                "[T1] TEXT, " &
                "[T2] TEXT, " &
                "[T3] TEXT, " &
                "[T4] TEXT" &
                ");"

                Using cmd As New SQLiteCommand(SCQ, conn)
                    cmd.ExecuteNonQuery()
                End Using
                conn.Close()
            End Using
        Catch ex As Exception
            MsgBox("Error creating Freeze table: " & ex.Message, MsgBoxStyle.Critical, "Database Error")
        End Try
    End Sub

    ''' <summary>
    ''' Creates the DPB register that SaveToDPB inserts into and LoadDPBGrid reads; the column names
    ''' here must match those two queries exactly, including the lower-case "office" in the office
    ''' column.
    ''' </summary>
    Public Sub CreateDPBTable()
        Try
            Dim SCS As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
            Using conn As New SQLiteConnection(SCS)
                conn.Open()

                Dim SCQ As String = "CREATE TABLE IF NOT EXISTS [DPB] (" &
                "[SlNo] TEXT, " &
                "[Entry Date] TEXT, " &
                "[Name of office from which application is received] TEXT, " &
                "[Date of receipt of Application] TEXT, " &
                "[Name of the Depositor] TEXT, " &
                "[Account No] TEXT, " &
                "[Account Type] TEXT, " &
                "[Date in which application sent to HO] TEXT, " &
                "[Fee details] TEXT, " &
                "[Date of receipt of DPB from HO] TEXT, " &
                "[Date of return of Passbook to BO] TEXT, " &
                "[Signature of SOLLAZA] TEXT, " &
                "[T1] TEXT, " &
                "[T2] TEXT, " &
                "[T3] TEXT, " &
                "[T4] TEXT" &
                ");"

                Using cmd As New SQLiteCommand(SCQ, conn)
                    cmd.ExecuteNonQuery()
                End Using
                conn.Close()
            End Using
        Catch ex As Exception
            MsgBox("Error creating DPB table: " & ex.Message, MsgBoxStyle.Critical, "Database Error")
        End Try
    End Sub

    ''' <summary>
    ''' Same create-if-absent pattern for the transfer register; it has two initials columns, with
    ''' the second named "Initials of SOLLAZA 2" to keep the names unique.
    ''' </summary>
    Public Sub CreateTransferTable()
        Try
            Dim SCS As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
            Using conn As New SQLiteConnection(SCS)
                conn.Open()

                Dim SCQ As String = "CREATE TABLE IF NOT EXISTS [Transfer] (" &
                "[SlNo] TEXT, " &
                "[Entry Date] TEXT, " &
                "[Name of the Depositor] TEXT, " &
                "[Account number] TEXT, " &
                "[Scheme] TEXT, " &
                "[Source SOL ID] TEXT, " &
                "[Target SOL ID] TEXT, " &
                "[Type of Request Transfer Inward/Outward] TEXT, " &
                "[Sent to HO on for Outward or Received from HO on for Inward] TEXT, " &
                "[Transfer Fee details] TEXT, " &
                "[Initials of SOLLAZA] TEXT, " &
                "[Date of transfer] TEXT, " &
                "[Date of receipt of Application from HO] TEXT, " &
                "[Initials of SOLLAZA 2] TEXT, " &
                "[T1] TEXT, " &
                "[T2] TEXT, " &
                "[T3] TEXT, " &
                "[T4] TEXT" &
                ");"

                Using cmd As New SQLiteCommand(SCQ, conn)
                    cmd.ExecuteNonQuery()
                End Using
                conn.Close()
            End Using
        Catch ex As Exception
            MsgBox("Error creating Transfer table: " & ex.Message, MsgBoxStyle.Critical, "Database Error")
        End Try
    End Sub

    ''' <summary>
    ''' Same create-if-absent pattern for the name-change register, which uses a plain [Date] column
    ''' instead of [Entry Date].
    ''' </summary>
    Public Sub CreateNameChangeTable()
        Try
            Dim SCS As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
            Using conn As New SQLiteConnection(SCS)
                conn.Open()

                Dim SCQ As String = "CREATE TABLE IF NOT EXISTS [NameChange] (" &
                "[SlNo] TEXT, " &
                "[Date] TEXT, " &
                "[Name of the Office] TEXT, " &
                "[Account number] TEXT, " &
                "[Scheme] TEXT, " &
                "[Old Name] TEXT, " &
                "[New Name] TEXT, " &
                "[Date of receipt of Application] TEXT, " &
                "[Sent to HO on] TEXT, " &
                "[Initials of SOLLAZA] TEXT, " &
                "[T1] TEXT, " &
                "[T2] TEXT, " &
                "[T3] TEXT, " &
                "[T4] TEXT" &
                ");"

                Using cmd As New SQLiteCommand(SCQ, conn)
                    cmd.ExecuteNonQuery()
                End Using
                conn.Close()
            End Using
        Catch ex As Exception
            MsgBox("Error creating NameTransfer table: " & ex.Message, MsgBoxStyle.Critical, "Database Error")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the office names once and gives the same list to every combo box passed in. Null
    ''' entries in the argument list are skipped. If the query fails, the exception is raised before
    ''' the loop, so no combo box is changed.
    ''' </summary>
    Public Sub LoadAndConfigureOfficeComboBoxes(ParamArray comboControlList() As ComboBox)
        Try
            Dim SCS As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"

            Dim officeList As New List(Of String)

            Using conn As New SQLiteConnection(SCS)
                conn.Open()

                ' Rows with NULL or empty names are left out. The CASE puts PO offices first, then
                ' HO, then SO, then any other or missing type, and sorts alphabetically within
                ' each group. For example, an SO named "A" comes after a PO named "Z".
                Dim SCQ As String =
                "SELECT [Name of the BO] FROM [BOnamesck] " &
                "WHERE [Name of the BO] IS NOT NULL AND [Name of the BO] <> '' " &
                "ORDER BY " &
                "  CASE [Office Type] " &
                "    WHEN 'PO' THEN 1 " &
                "    WHEN 'HO' THEN 2 " &
                "    WHEN 'SO' THEN 3 " &
                "    ELSE 4 " &
                "  END, " &
                "  [Name of the BO] ASC;"

                Using cmd As New SQLiteCommand(SCQ, conn)
                    Using objReader As SQLiteDataReader = cmd.ExecuteReader()
                        While objReader.Read()
                            ' The column is read by name, so this line depends on the SELECT
                            ' returning [Name of the BO] under that exact name.
                            officeList.Add(objReader("Name of the BO").ToString())
                        End While
                    End Using
                End Using

                conn.Close()
            End Using

            ' One AutoCompleteStringCollection is shared by all the combo boxes, so the
            ' suggestions match the items in each list.
            Dim acc As New AutoCompleteStringCollection()
            acc.AddRange(officeList.ToArray())

            For Each comboControl As ComboBox In comboControlList
                ' Passing Nothing in the ParamArray is allowed; that slot is simply ignored.
                If comboControl IsNot Nothing Then
                    With comboControl
                        ' BeginUpdate and EndUpdate stop the list from repainting after every item
                        ' while it is being refilled.
                        .BeginUpdate()
                        ' Clearing before AddRange means reloading the list replaces the old
                        ' entries rather than adding duplicates.
                        .Items.Clear()
                        .Items.AddRange(officeList.ToArray())
                        .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                        .AutoCompleteSource = AutoCompleteSource.CustomSource
                        ' SuggestAppend with a custom source completes typed text from the office
                        ' list, but it does not stop the user from typing a name that is not in
                        ' the list.
                        .AutoCompleteCustomSource = acc
                        .EndUpdate()
                    End With
                End If
            Next

        Catch ex As Exception
            ' Reports the error only; any combo boxes already updated before the failure keep
            ' their new contents.
            MsgBox("Error loading office data: " & ex.Message, MsgBoxStyle.Critical, "Database Error")
        End Try
    End Sub

    ' Button Click Handler for Silent Account Entry
    Private Sub btn26_Click(sender As Object, e As EventArgs) Handles btn26.Click
        ' Maps the form's controls onto the parameters in order: TB1 entry date, CB1 office, TB2
        ' receipt date, TB3 account number, TB4 date sent to HO, TB5 the T1 value.
        SaveToSilentAcc(TB1, CB1, TB2, TB3, TB4, TB5)
    End Sub

    ' Sub to Save Data to SilentAcc Table
    Public Sub SaveToSilentAcc(entryDateBox As TextBox, officeCombo As ComboBox, receiptDateBox As TextBox, accountNoBox As TextBox, sentDateBox As TextBox, t1Box As TextBox)
        ' The value 1 is a fallback; it is always replaced by the computed serial before the
        ' insert.
        Dim slNo As Integer = 1
        Try
            ' Validation checks
            If String.IsNullOrWhiteSpace(entryDateBox.Text) OrElse
               String.IsNullOrWhiteSpace(officeCombo.Text) OrElse
               String.IsNullOrWhiteSpace(receiptDateBox.Text) OrElse
               String.IsNullOrWhiteSpace(accountNoBox.Text) OrElse
               String.IsNullOrWhiteSpace(sentDateBox.Text) OrElse
               String.IsNullOrWhiteSpace(t1Box.Text) Then
                ' Any blank or whitespace-only field stops the save before the database is
                ' touched.
                MsgBox("Please fill in all required fields before saving.", MsgBoxStyle.Exclamation, "Validation Error")
                Exit Sub
            End If

            ' Validate Entry Date format (assuming TB1 is entry date)
            Dim entryDate As DateTime
            ' Only exact two-part day-month-year text with hyphens is accepted; a nonexistent
            ' calendar date or slash-separated text fails. The parsed value is reused below to
            ' build the T2 text.
            If Not DateTime.TryParseExact(entryDateBox.Text.Trim(), "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, entryDate) Then
                MsgBox("TB1 (Entry Date) must be in DD-MM-YYYY format.", MsgBoxStyle.Exclamation, "Invalid Date Format")
                Exit Sub
            End If

            ' Validate Receipt Date format (TB2 is Date of Receipt of Application)
            Dim receiptDate As DateTime
            ' The receipt date is parsed only to check it; the trimmed text as typed is what gets
            ' stored.
            If Not DateTime.TryParseExact(receiptDateBox.Text.Trim(), "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, receiptDate) Then
                MsgBox("TB2 (Date of Receipt of Application) must be in DD-MM-YYYY format.", MsgBoxStyle.Exclamation, "Invalid Date Format")
                Exit Sub
            End If

            ' Validate Sent HO Date format (TB4)
            Dim sentDate As DateTime
            ' The checks run in order and stop at the first failure, so only one date error is
            ' shown at a time.
            If Not DateTime.TryParseExact(sentDateBox.Text.Trim(), "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, sentDate) Then
                MsgBox("TB4 (Date sent to HO) must be in DD-MM-YYYY format.", MsgBoxStyle.Exclamation, "Invalid Date Format")
                Exit Sub
            End If

            Dim SCS As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
            Using conn As New SQLiteConnection(SCS)
                conn.Open()

                ' Calculate next Sl.No
                Dim SCQ As String = "SELECT IFNULL(MAX(CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER)), (SELECT IFNULL(MAX(rowid), 0) FROM [SilentAcc])) + 1 FROM [SilentAcc];"
                ' The next serial is one more than the largest numeric SlNo; blank SlNo values
                ' become NULL and are ignored. If no row has a usable SlNo, it falls back to the
                ' largest rowid, or 0 when the table is empty. Example: SlNo values '3', '7' and
                ' '' give 8; an empty table gives 1. In SQLite, non-numeric text cast to INTEGER
                ' becomes 0.
                Using command As New SQLiteCommand(SCQ, conn)
                    ' An aggregate query with no GROUP BY always returns one row, even on an empty
                    ' table, so a value is normally present.
                    Dim result As Object = command.ExecuteScalar()
                    ' This guard covers a NULL result from the scalar query; in that case
                    ' numbering starts at 1.
                    If result IsNot Nothing AndAlso result IsNot DBNull.Value Then
                        slNo = Convert.ToInt32(result)
                    Else
                        slNo = 1
                    End If
                End Using

                ' Insert command with dedicated SlNo column and storing T2 (Formatted Date)
                Dim pquery As String = "INSERT INTO [SilentAcc] ([SlNo], [Entry Date], [T2], [Name of Office from which application is received], [Date of receipt of Application], [Account No], [Date in which application sent to HO], [T1] ) VALUES (@slNo, @rawEntryDate, @formattedEntryDate, @office, @receiptDate, @accNo, @sentToHO, @t1)"

                ' The values are passed as parameters, so quotes or other SQL characters in the
                ' text boxes are stored as literal text.
                Using command As New SQLiteCommand(pquery, conn)
                    ' SlNo is a TEXT column, so the number is written as its string form; the
                    ' queries cast it back to INTEGER to sort it and find the maximum.
                    command.Parameters.AddWithValue("@slNo", slNo.ToString())
                    command.Parameters.AddWithValue("@rawEntryDate", entryDateBox.Text.Trim())
                    ' T2 stores the entry date as year/month/day with zero-padded parts, so
                    ' comparing or sorting that text follows calendar order, unlike the day-first
                    ' [Entry Date].
                    command.Parameters.AddWithValue("@formattedEntryDate", entryDate.ToString("yyyy/MM/dd", CultureInfo.InvariantCulture)) ' Value for T2
                    command.Parameters.AddWithValue("@office", officeCombo.Text.Trim())
                    ' This stores the original trimmed text, not the parsed date, so the stored
                    ' value matches what the user typed.
                    command.Parameters.AddWithValue("@receiptDate", receiptDateBox.Text.Trim())
                    command.Parameters.AddWithValue("@accNo", accountNoBox.Text.Trim())
                    command.Parameters.AddWithValue("@sentToHO", sentDateBox.Text.Trim())
                    command.Parameters.AddWithValue("@t1", t1Box.Text.Trim())
                    command.ExecuteNonQuery()
                End Using

                conn.Close()
            End Using

            ' Refresh Grid
            LoadSilentAccGrid(DgvSilent)

            ' The grid is reloaded before this message, so the new row is already selected behind
            ' the dialog.
            MsgBox("Data saved successfully to SilentAcc table with Sl.No: " & slNo, MsgBoxStyle.Information, "Success")
            ' Clear controls
            officeCombo.SelectedIndex = -1
            ' Setting SelectedIndex to -1 alone can leave typed text in an editable combo box, so
            ' Text is cleared as well.
            officeCombo.Text = String.Empty
            ' Only the office and account number are cleared; the dates and T1 stay filled so
            ' several accounts with the same dates can be entered quickly.
            accountNoBox.Clear()

            ' Focus on the office combo box
            officeCombo.Focus()
        Catch ex As Exception
            MsgBox("Error saving data: " & ex.Message, MsgBoxStyle.Critical, "Database Error")
        End Try
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' Maps TB6 entry date, CB2 office, TB7 receipt date, TB8 account number, CB5 account type,
        ' TB9 depositor, TB10 date sent to HO, TB11 fee details and TB12 the T1 value.
        SaveToDPB(TB6, CB2, TB7, TB8, CB5, TB9, TB10, TB11, TB12)
    End Sub

    ''' <summary>
    ''' Follows the same validate, number, insert and reload sequence as SaveToSilentAcc, with
    ''' account type, depositor and fee details added, all of them required.
    ''' </summary>
    Public Sub SaveToDPB(entryDateBox As TextBox, officeCombo As ComboBox, receiptDateBox As TextBox, accountNoBox As TextBox, accountTypeCombo As ComboBox, depositorBox As TextBox, sentDateBox As TextBox, feeDetailsBox As TextBox, t1Box As TextBox)
        ' This fallback is replaced by the computed serial before the insert.
        Dim slNo As Integer = 1
        Try
            ' Validation checks
            If String.IsNullOrWhiteSpace(entryDateBox.Text) OrElse
               String.IsNullOrWhiteSpace(officeCombo.Text) OrElse
               String.IsNullOrWhiteSpace(receiptDateBox.Text) OrElse
               String.IsNullOrWhiteSpace(accountNoBox.Text) OrElse
               String.IsNullOrWhiteSpace(accountTypeCombo.Text) OrElse
               String.IsNullOrWhiteSpace(depositorBox.Text) OrElse
               String.IsNullOrWhiteSpace(sentDateBox.Text) OrElse
               String.IsNullOrWhiteSpace(feeDetailsBox.Text) OrElse
               String.IsNullOrWhiteSpace(t1Box.Text) Then
                ' All nine inputs, including the account type combo box, must contain
                ' non-whitespace text.
                MsgBox("Please fill in all required fields before saving.", MsgBoxStyle.Exclamation, "Validation Error")
                Exit Sub
            End If

            ' Validate Entry Date format (assuming TB6 is entry date)
            Dim entryDate As DateTime
            ' Uses the same strict dd-MM-yyyy check as the SilentAcc entry; a failure here means
            ' nothing is written.
            If Not DateTime.TryParseExact(entryDateBox.Text.Trim(), "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, entryDate) Then
                MsgBox("TB6 (Entry Date) must be in DD-MM-YYYY format.", MsgBoxStyle.Exclamation, "Invalid Date Format")
                Exit Sub
            End If

            ' Validate Receipt Date format (TB7 is Date of Receipt of Application)
            Dim receiptDate As DateTime
            If Not DateTime.TryParseExact(receiptDateBox.Text.Trim(), "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, receiptDate) Then
                MsgBox("TB7 (Date of Receipt of Application) must be in DD-MM-YYYY format.", MsgBoxStyle.Exclamation, "Invalid Date Format")
                Exit Sub
            End If

            ' Validate Sent HO Date format (TB10)
            Dim sentDate As DateTime
            ' The date sent to HO is validated but stored as typed; only the entry date is
            ' reformatted into T2.
            If Not DateTime.TryParseExact(sentDateBox.Text.Trim(), "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, sentDate) Then
                MsgBox("TB10 (Date sent to HO) must be in DD-MM-YYYY format.", MsgBoxStyle.Exclamation, "Invalid Date Format")
                Exit Sub
            End If

            ' A fresh connection is opened for each save, so the serial is computed from the table
            ' as it stands at this moment.
            Dim SCS As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
            Using conn As New SQLiteConnection(SCS)
                conn.Open()

                ' Calculate next Sl.No
                Dim SCQ As String = "SELECT IFNULL(MAX(CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER)), (SELECT IFNULL(MAX(rowid), 0) FROM [DPB])) + 1 FROM [DPB];"
                ' Uses the same next-serial rule as SilentAcc, applied to the DPB table: the
                ' largest numeric SlNo plus one, falling back to the largest rowid plus one.
                Using command As New SQLiteCommand(SCQ, conn)
                    Dim result As Object = command.ExecuteScalar()
                    If result IsNot Nothing AndAlso result IsNot DBNull.Value Then
                        ' Convert.ToInt32 accepts the Int64 that SQLite returns for integer
                        ' arithmetic.
                        slNo = Convert.ToInt32(result)
                    Else
                        slNo = 1
                    End If
                End Using

                ' Insert command with dedicated SlNo column and storing T2 (Formatted Date)
                Dim pquery As String = "INSERT INTO [DPB] ([SlNo], [Entry Date], [T2], [Name of office from which application is received], [Date of receipt of Application], [Account No], [Account Type], [Name of the Depositor], [Date in which application sent to HO], [Fee details], [T1] ) VALUES (@slNo, @rawEntryDate, @formattedEntryDate, @office, @receiptDate, @accNo, @accType, @depositor, @sentToHO, @feeDetails, @t1)"

                ' The column list and the VALUES list are matched by position, so adding a field
                ' means changing both lists and adding its parameter.
                Using command As New SQLiteCommand(pquery, conn)
                    ' Stored as text to match the TEXT column, and read back numerically through
                    ' CAST.
                    command.Parameters.AddWithValue("@slNo", slNo.ToString())
                    command.Parameters.AddWithValue("@rawEntryDate", entryDateBox.Text.Trim())
                    ' Zero-padded year/month/day text kept in T2 so entry dates can be compared as
                    ' strings.
                    command.Parameters.AddWithValue("@formattedEntryDate", entryDate.ToString("yyyy/MM/dd", CultureInfo.InvariantCulture)) ' Value for T2
                    command.Parameters.AddWithValue("@office", officeCombo.Text.Trim())
                    command.Parameters.AddWithValue("@receiptDate", receiptDateBox.Text.Trim())
                    command.Parameters.AddWithValue("@accNo", accountNoBox.Text.Trim())
                    command.Parameters.AddWithValue("@accType", accountTypeCombo.Text.Trim())
                    command.Parameters.AddWithValue("@depositor", depositorBox.Text.Trim())
                    ' The raw trimmed text is stored; the parsed sentDate is used only for
                    ' validation.
                    command.Parameters.AddWithValue("@sentToHO", sentDateBox.Text.Trim())
                    command.Parameters.AddWithValue("@feeDetails", feeDetailsBox.Text.Trim())
                    command.Parameters.AddWithValue("@t1", t1Box.Text.Trim())
                    command.ExecuteNonQuery()
                End Using

                conn.Close()
            End Using

            ' Show success message with Sl.No
            MsgBox("Data saved successfully to DPB table with Sl.No: " & slNo, MsgBoxStyle.Information, "Success")
            ' Here the success message is shown first and the grid is reloaded after the user
            ' closes it.
            LoadDPBGrid(DgvDPB)

            ' Clear controls
            officeCombo.SelectedIndex = -1
            ' Text is cleared as well as SelectedIndex so that typed text which matches no item is
            ' also removed.
            officeCombo.Text = String.Empty
            accountNoBox.Clear()
            depositorBox.Clear()
            feeDetailsBox.Clear()
            ' Account type is reset the same two-step way as the office combo box; the dates and
            ' T1 are kept for the next entry.
            accountTypeCombo.SelectedIndex = -1
            accountTypeCombo.Text = String.Empty

            ' Focus on the office combo box
            officeCombo.Focus()
        Catch ex As Exception
            MsgBox("Error saving data: " & ex.Message, MsgBoxStyle.Critical, "Database Error")
        End Try
    End Sub


    ''' <summary>
    ''' Fills the grid with a plain DataTable. No adapter is kept and no edit handlers are attached,
    ''' so edits made in this grid are not written back to the database.
    ''' </summary>
    Public Sub LoadSilentAccGrid(dgv As DataGridView)
        Try
            ' The query sorts SlNo as an integer, so '10' follows '9' instead of '1'; NULL or
            ' blank serials sort before all numbered rows.
            Dim SCS As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"

            ' SELECT query for SilentAcc table fetching only relevant columns, ordered by SlNo
            Dim SCQ As String =
            "SELECT " &
            "[SlNo], " &
            "[Entry Date], " &
            "[Name of Office from which application is received], " &
            "[Date of receipt of Application], " &
            "[Account No], " &
            "[Date in which application sent to HO], " &
            "[Date of receipt from HO after revival], " &
            "[Date of return of PB to BO], " &
            "[Signature of SOLLAZA], " &
            "[T1] " &
            "FROM [SilentAcc] " &
            "ORDER BY CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER) ASC;"

            ' The connection is held only while the adapter fills the table; the DataTable stays
            ' usable after the connection is disposed.
            Using conn As New SQLiteConnection(SCS)
                conn.Open()

                ' The adapter opens no connection of its own because the one passed to it is
                ' already open.
                Using cmd As New SQLiteDataAdapter(SCQ, conn)
                    Dim dt As New DataTable()
                    ' Fill creates the DataTable columns from the SELECT list, so the grid's
                    ' column headers are the database column names.
                    cmd.Fill(dt)

                    ' Replacing DataSource rebuilds the grid's columns, so any column settings
                    ' made before this line are discarded.
                    dgv.DataSource = dt
                    dgv.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

                    ' On an empty table there is no row to select, so scrolling and selection are
                    ' skipped.
                    If dgv.Rows.Count > 0 Then
                        Dim lastRowIndex As Integer = dgv.Rows.Count - 1
                        dgv.ClearSelection()
                        ' Scrolling to the last row puts the newest entry in view after a save.
                        dgv.FirstDisplayedScrollingRowIndex = lastRowIndex
                        dgv.Rows(lastRowIndex).Selected = True
                    End If
                End Using
                conn.Close()
            End Using
        Catch ex As Exception
            MsgBox("Error loading SilentAcc data into Grid: " & ex.Message, MsgBoxStyle.Critical, "Database Load Error")
        End Try
    End Sub


    ''' <summary>
    ''' Loads DPB as an editable grid. The rowid is fetched so the command builder can generate
    ''' UPDATE and DELETE statements keyed on it. The adapter is kept in adapters under this grid,
    ''' and edit and delete handlers are attached.
    ''' </summary>
    Public Sub LoadDPBGrid(dgv As DataGridView)
        ' A Nothing grid returns quietly, before any connection is opened.
        If dgv Is Nothing Then Return

        ' Rows with the same numeric SlNo are ordered by rowid, which keeps the order of
        ' insertion. Rows with blank serials come first.
        Dim SCQ As String =
        "SELECT rowid, [SlNo], [Entry Date], [Name of office from which application is received], [Date of receipt of Application], [Name of the Depositor], [Account No], [Account Type], [Date in which application sent to HO], [Fee details], [Date of receipt of DPB from HO], [Date of return of Passbook to BO], [Signature of SOLLAZA] " &
        "FROM [DPB] " &
        "ORDER BY " &
        "CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER) ASC, " &
        "rowid ASC;"

        Try
            Dim SCS As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"

            Using conn As New SQLiteConnection(SCS)
                conn.Open()

                ' The command and adapter are not disposed here because the adapter is stored in
                ' adapters and is still used after this method returns.
                Dim cmd As New SQLiteCommand(SCQ, conn)
                Dim da As New SQLiteDataAdapter(cmd)
                ' SQLiteCommandBuilder generates insert, update and delete statements from the
                ' SELECT, which reads from a single table and includes rowid as its key.
                Dim builder As New SQLiteCommandBuilder(da)

                ' Calling the builder's Get methods assigns explicit commands to the adapter, so
                ' it can update the table without rebuilding them later.
                da.InsertCommand = builder.GetInsertCommand()
                da.UpdateCommand = builder.GetUpdateCommand()
                da.DeleteCommand = builder.GetDeleteCommand()

                ' The DataTable becomes the grid's data source and outlives the connection, which
                ' is closed at the end of this method.
                Dim dt As New DataTable()
                ' Fill runs the SELECT on the already open connection.
                da.Fill(dt)

                ' Set PrimaryKey on rowid column if exists (not displayed)
                If dt.Columns.Contains("rowid") Then
                    ' Setting rowid as the DataTable key lets a row be found by its database
                    ' rowid, and it stops two rows in the table from sharing one rowid.
                    dt.PrimaryKey = New DataColumn() {dt.Columns("rowid")}
                End If

                ' Save adapter keyed by DataGridView
                If adapters.ContainsKey(dgv) Then
                    ' Reloading the same grid replaces the adapter stored for it rather than
                    ' adding a second entry.
                    adapters(dgv) = da
                Else
                    ' The first load of this grid registers its adapter.
                    adapters.Add(dgv, da)
                End If

                ' Binding a new table replaces any rows and columns the grid showed before.
                dgv.DataSource = dt

                ' The rowid is fetched for the key but hidden from the user.
                If dgv.Columns.Contains("rowid") Then dgv.Columns("rowid").Visible = False

                ' Columns are sized to fit every cell, including header text, after binding.
                dgv.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)


                ' Detach handlers first to prevent multiple registration
                RemoveHandler dgv.CellValueChanged, AddressOf Grid_CellValueChanged
                ' RemoveHandler does nothing when no handler is attached, so removing and then
                ' adding leaves exactly one subscription for each event across repeated loads.
                RemoveHandler dgv.UserDeletedRow, AddressOf Grid_UserDeletedRow


                ' Attach handlers
                AddHandler dgv.CellValueChanged, AddressOf Grid_CellValueChanged
                ' These handlers are attached on every load; because of the removal above, each
                ' event still fires them once.
                AddHandler dgv.UserDeletedRow, AddressOf Grid_UserDeletedRow


                ' Select last displayed row
                If dgv.Rows.Count > 0 Then
                    ' The last row in display order is the highest SlNo, which is the row just
                    ' saved.
                    Dim lastRowIndex As Integer = dgv.Rows.Count - 1
                    dgv.ClearSelection()
                    dgv.FirstDisplayedScrollingRowIndex = lastRowIndex
                    dgv.Rows(lastRowIndex).Selected = True
                    If dgv.Columns.Count > 1 Then
                        ' Column 0 is the hidden rowid, and a hidden cell cannot become the
                        ' current cell, so the first visible column, index 1, is used.
                        dgv.CurrentCell = dgv.Rows(lastRowIndex).Cells(1)
                    End If
                End If

                conn.Close()
            End Using
        Catch ex As Exception
            MsgBox("Error loading DPB data into Grid: " & ex.Message, MsgBoxStyle.Critical, "Database Load Error")
        End Try
    End Sub


    ''' <summary>
    ''' Rewrites every SlNo as the position of its row in rowid order, so the serials become 1 to n
    ''' with no gaps. For example, rows with rowids 1, 2 and 5 get serials 1, 2 and 3. Any serial
    ''' the user typed by hand is overwritten.
    ''' </summary>
    Public Sub RenumberSilentAccSlNo()
        Try
            Dim SCS As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"

            Using conn As New SQLiteConnection(SCS)
                conn.Open()

                ' The correlated subquery counts the rows whose rowid is less than or equal to the
                ' current row's rowid. The integer count is stored in a TEXT column, so SQLite
                ' stores it as text.
                Dim SCQ As String = "UPDATE [SilentAcc] " &
                "SET [SlNo] = (" &
                "    SELECT COUNT(*) " &
                "    FROM [SilentAcc] AS t2 " &
                "    WHERE t2.rowid <= [SilentAcc].rowid" &
                ");"

                ' A single UPDATE statement renumbers all rows, with no loop in the application.
                Using cmd As New SQLiteCommand(SCQ, conn)
                    cmd.ExecuteNonQuery()
                End Using

                conn.Close()
            End Using

            ' No message box, silent automatic background update
        Catch ex As Exception
            ' Errors are still shown to the user, even though a successful renumbering shows no
            ' message.
            MsgBox("Error renumbering SlNo: " & ex.Message, MsgBoxStyle.Critical, "Database Error")
        End Try
    End Sub


    ''' <summary>
    ''' Hands the SilentAcc grid to DeleteSelectedSilentAccRow.
    ''' </summary>
    Private Sub BtnDeleteLastReceipt_Click(sender As Object, e As EventArgs) Handles BtnDeleteLastReceipt.Click
        ' Deletion acts on the DgvSilent grid, the same grid that SaveToSilentAcc refreshes.
        DeleteSelectedSilentAccRow(DgvSilent)
    End Sub

End Class
