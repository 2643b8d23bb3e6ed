' Manages four SQLite tables in SOLLAZA.db next to the executable: it deletes rows from the
' SilentAcc, DPB and NameChange grids, saves new NameChange and Transfer entries, and loads
' NameChange and Transfer into grids. Each delete removes the rows that match the selected SlNo
' and then renumbers the whole table inside one transaction, so serial numbers stay 1..N. Each
' save validates the form fields, takes the next serial as the highest numeric SlNo plus one, and
' inserts one row. Every method opens its own connection and keeps no shared state apart from the
' form's controls.
Imports System.Data.SQLite

Partial Public Class SBLOD
    Inherits System.Windows.Forms.Form

    ' ==========================================
    ' DELETE FUNCTION FOR SILENTACC GRID
    ' ==========================================
    Public Sub DeleteSelectedSilentAccRow(ByVal dgv As DataGridView)
        ' A missing current row or the grid's blank new-entry row has no stored record behind it,
        ' so the method stops before touching the database.
        If dgv.CurrentRow Is Nothing OrElse dgv.CurrentRow.IsNewRow Then
            MsgBox("Please select a valid record to delete.", MsgBoxStyle.Exclamation, "No Selection")
            Return
        End If

        ' The SlNo cell is read as text, and the DELETE matches on that text. A DBNull or empty
        ' cell becomes an empty string, which the next check rejects.
        Dim slNoToDelete As String = Convert.ToString(dgv.CurrentRow.Cells("SlNo").Value)

        If String.IsNullOrWhiteSpace(slNoToDelete) Then
            MsgBox("Selected record does not have a valid Serial Number.", MsgBoxStyle.Exclamation, "Invalid Selection")
            Return
        End If

        Dim result As MsgBoxResult = MsgBox("Are you sure you want to delete SlNo " & slNoToDelete & " from SilentAcc?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete")
        If result = MsgBoxResult.Yes Then
            Try
                ' The database path is rebuilt from the startup folder on each call, so the file
                ' must sit beside the executable.
                Dim connStr As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
                Using con As New SQLiteConnection(connStr)
                    con.Open()

                    ' The delete and the renumbering share this transaction. If either throws,
                    ' Commit is never reached, and disposing the uncommitted transaction rolls
                    ' both back, so the table is never left with a gap or a half-renumbered
                    ' sequence.
                    Using trans As SQLiteTransaction = con.BeginTransaction()
                        ' Every row whose SlNo equals the selected text is removed, so duplicate
                        ' serials would all go together.
                        Dim deleteQuery As String = "DELETE FROM [SilentAcc] WHERE [SlNo] = @slNo;"
                        Using cmd As New SQLiteCommand(deleteQuery, con, trans)
                            cmd.Parameters.AddWithValue("@slNo", slNoToDelete)
                            cmd.ExecuteNonQuery()
                        End Using

                        ' Renumbering has to run on the same connection and transaction as the
                        ' delete; a second connection would wait on the lock this transaction
                        ' holds.
                        ReassignSilentAccSerialNumbers(con, trans)
                        trans.Commit()
                    End Using
                    con.Close()
                End Using

                MsgBox("Entry deleted and serial numbers reassigned successfully.", MsgBoxStyle.Information, "Success")
                ' The grid is reloaded only after the commit, so it shows the renumbered serials.
                LoadSilentAccGrid(dgv)

            Catch ex As Exception
                MsgBox("Error deleting record: " & ex.Message, MsgBoxStyle.Critical, "Database Error")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Rewrites SlNo in SilentAcc as 1, 2, 3... in the table's current numeric order. The caller
    ''' must pass an open connection with an active transaction, which it owns and commits.
    ''' </summary>
    Private Sub ReassignSilentAccSerialNumbers(ByVal con As SQLiteConnection, ByVal trans As SQLiteTransaction)
        ' SlNo is stored as text, so it is cast to an integer to sort numerically; as text "10"
        ' would sort before "2". Blank or whitespace-only values become NULL, which SQLite sorts
        ' first, and rowid breaks ties between equal serials.
        Dim getRowsQuery As String = "SELECT rowid FROM [SilentAcc] ORDER BY CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER) ASC, rowid ASC;"
        Dim rowIds As New List(Of Long)

        ' All rowids are collected and the reader is closed before any UPDATE runs, so the
        ' rewrites cannot disturb the ordered scan that is still being read.
        Using selectCmd As New SQLiteCommand(getRowsQuery, con, trans)
            Using reader As SQLiteDataReader = selectCmd.ExecuteReader()
                While reader.Read()
                    rowIds.Add(reader.GetInt64(0))
                End While
            End Using
        End Using

        ' One parameterised command is prepared and reused for every row; only the parameter
        ' values change on each pass.
        Dim updateQuery As String = "UPDATE [SilentAcc] SET [SlNo] = @newSl WHERE rowid = @rowId;"
        Using updateCmd As New SQLiteCommand(updateQuery, con, trans)
            updateCmd.Parameters.Add("@newSl", DbType.String)
            updateCmd.Parameters.Add("@rowId", DbType.Int64)

            ' Worked example: after SlNo 2 is deleted from 1,2,3,4, the list holds the rowids for
            ' 1,3,4 in that order, and they are rewritten as "1","2","3". An empty table gives an
            ' empty list and no updates.
            For index As Integer = 0 To rowIds.Count - 1
                updateCmd.Parameters("@newSl").Value = (index + 1).ToString()
                updateCmd.Parameters("@rowId").Value = rowIds(index)
                updateCmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Handler for Button5: deletes the DPB grid's current row.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        DeleteSelectedDPBRow(DgvDPB)
    End Sub

    ' ==========================================
    ' DELETE FUNCTION FOR DPB GRID
    ' ==========================================
    Public Sub DeleteSelectedDPBRow(ByVal dgv As DataGridView)
        ' Same flow as the SilentAcc delete, run against the DPB table: check the selection,
        ' confirm, delete by SlNo, renumber and commit in one transaction, then reload.
        If dgv.CurrentRow Is Nothing OrElse dgv.CurrentRow.IsNewRow Then
            MsgBox("Please select a valid record to delete.", MsgBoxStyle.Exclamation, "No Selection")
            Return
        End If

        Dim slNoToDelete As String = Convert.ToString(dgv.CurrentRow.Cells("SlNo").Value)

        If String.IsNullOrWhiteSpace(slNoToDelete) Then
            MsgBox("Selected record does not have a valid Serial Number.", MsgBoxStyle.Exclamation, "Invalid Selection")
            Return
        End If

        Dim result As MsgBoxResult = MsgBox("Are you sure you want to delete SlNo " & slNoToDelete & " from DPB?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete")
        If result = MsgBoxResult.Yes Then
            Try
                Dim connStr As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
                Using con As New SQLiteConnection(connStr)
                    con.Open()

                    Using trans As SQLiteTransaction = con.BeginTransaction()
                        Dim deleteQuery As String = "DELETE FROM [DPB] WHERE [SlNo] = @slNo;"
                        Using cmd As New SQLiteCommand(deleteQuery, con, trans)
                            cmd.Parameters.AddWithValue("@slNo", slNoToDelete)
                            cmd.ExecuteNonQuery()
                        End Using

                        ' Renumbering inside the same transaction keeps the DPB serials contiguous
                        ' once the commit succeeds.
                        ReassignDPBSerialNumbers(con, trans)
                        trans.Commit()
                    End Using
                    con.Close()
                End Using

                MsgBox("Entry deleted and serial numbers reassigned successfully.", MsgBoxStyle.Information, "Success")
                LoadDPBGrid(DgvDPB)

            Catch ex As Exception
                MsgBox("Error deleting record: " & ex.Message, MsgBoxStyle.Critical, "Database Error")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Renumbers DPB exactly as the SilentAcc version does: blank serials first, then numeric
    ''' order, then rowid order, rewritten as text "1" to "N".
    ''' </summary>
    Private Sub ReassignDPBSerialNumbers(ByVal con As SQLiteConnection, ByVal trans As SQLiteTransaction)
        Dim getRowsQuery As String = "SELECT rowid FROM [DPB] ORDER BY CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER) ASC, rowid ASC;"
        Dim rowIds As New List(Of Long)

        Using selectCmd As New SQLiteCommand(getRowsQuery, con, trans)
            Using reader As SQLiteDataReader = selectCmd.ExecuteReader()
                While reader.Read()
                    rowIds.Add(reader.GetInt64(0))
                End While
            End Using
        End Using

        Dim updateQuery As String = "UPDATE [DPB] SET [SlNo] = @newSl WHERE rowid = @rowId;"
        Using updateCmd As New SQLiteCommand(updateQuery, con, trans)
            updateCmd.Parameters.Add("@newSl", DbType.String)
            updateCmd.Parameters.Add("@rowId", DbType.Int64)

            For index As Integer = 0 To rowIds.Count - 1
                updateCmd.Parameters("@newSl").Value = (index + 1).ToString()
                updateCmd.Parameters("@rowId").Value = rowIds(index)
                updateCmd.ExecuteNonQuery()
            Next
        End Using
    End Sub


    ' ==========================================
    ' NAME CHANGE LOGIC
    ' ==========================================
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        ' Handler for Button9: passes the name-change form controls to the save routine in the
        ' order its parameters expect.
        SaveToNameChange(TB13, CB3, TB14, TB15, CB6, TB16, TB17, TB18, TB19)
    End Sub

    ''' <summary>
    ''' Validates the name-change form, computes the next serial, inserts one NameChange row,
    ''' refreshes the grid and clears the fields that change from entry to entry.
    ''' </summary>
    Public Sub SaveToNameChange(ByVal tb13 As TextBox, ByVal cb3 As ComboBox, ByVal tb14 As TextBox, ByVal tb15 As TextBox, ByVal cb6 As ComboBox, ByVal tb16 As TextBox, ByVal tb17 As TextBox, ByVal tb18 As TextBox, ByVal tb19 As TextBox)
        ' Holds the serial that is inserted and then shown in the success message; it is
        ' overwritten by the database query before use.
        Dim currentSlNo As Integer = 1

        Try
            ' 1. VALIDATION: Ensure all fields are filled
            If String.IsNullOrWhiteSpace(tb13.Text) OrElse
               String.IsNullOrWhiteSpace(cb3.Text) OrElse
               String.IsNullOrWhiteSpace(tb14.Text) OrElse
               String.IsNullOrWhiteSpace(tb15.Text) OrElse
               String.IsNullOrWhiteSpace(cb6.Text) OrElse
               String.IsNullOrWhiteSpace(tb16.Text) OrElse
               String.IsNullOrWhiteSpace(tb17.Text) OrElse
               String.IsNullOrWhiteSpace(tb18.Text) OrElse
               String.IsNullOrWhiteSpace(tb19.Text) Then

                MsgBox("Please fill in all required fields before saving.", MsgBoxStyle.Exclamation, "Validation Error")
                Return
            End If

            ' 2. VALIDATION: Ensure date fields are valid and in the correct format
            Dim parsedDate As DateTime
            ' TryParseExact with the invariant culture accepts only day-month-year separated by
            ' hyphens, whatever the machine's regional settings. The parsed value is needed later
            ' to build T2.
            If Not DateTime.TryParseExact(tb13.Text.Trim(), "dd-MM-yyyy", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, parsedDate) Then
                MsgBox("TB13 (Date) must be in DD-MM-YYYY format.", MsgBoxStyle.Exclamation, "Invalid Date Format")
                Return
            End If

            ' Parse the Date of receipt of Application (TB14) and Sent to HO on (TB18)
            Dim receiptDate As DateTime
            ' The receipt date and the sent-to-HO date are parsed only to reject badly formed
            ' text. The columns still receive the trimmed text exactly as typed.
            If Not DateTime.TryParseExact(tb14.Text.Trim(), "dd-MM-yyyy", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, receiptDate) Then
                MsgBox("TB14 (Date of receipt of Application) must be in DD-MM-YYYY format.", MsgBoxStyle.Exclamation, "Invalid Date Format")
                Return
            End If

            Dim sentToHODate As DateTime
            If Not DateTime.TryParseExact(tb18.Text.Trim(), "dd-MM-yyyy", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, sentToHODate) Then
                MsgBox("TB18 (Sent to HO on) must be in DD-MM-YYYY format.", MsgBoxStyle.Exclamation, "Invalid Date Format")
                Return
            End If

            ' 3. INSERTION: Save to the NameChange table
            Dim connStr As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
            Using con As New SQLiteConnection(connStr)
                con.Open()

                ' Calculate the next Serial Number by grabbing the highest number in the database
                Dim searchQuery As String = "SELECT IFNULL(MAX(CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER)), (SELECT IFNULL(MAX(rowid), 0) FROM [NameChange])) + 1 FROM [NameChange];"
                ' Next serial is the highest numeric SlNo plus one, e.g. serials 1,2,5 give 6. If
                ' no SlNo is numeric, the highest rowid plus one is used instead, so an empty
                ' table gives 0 + 1 = 1 and a table whose serials are all blank with top rowid 4
                ' gives 5.
                Using searchCmd As New SQLiteCommand(searchQuery, con)
                    Dim result As Object = searchCmd.ExecuteScalar()
                    ' The query always returns at least 1, so the fallback is only a guard against
                    ' a null or DBNull result.
                    If result IsNot DBNull.Value AndAlso result IsNot Nothing Then
                        currentSlNo = Convert.ToInt32(result)
                    Else
                        currentSlNo = 1
                    End If
                End Using

                ' Insert into NameChange table with all columns
                Dim insertQuery As String = "INSERT INTO [NameChange] ([SlNo], [Date], [Name of the Office], [Date of receipt of Application], [Account number], [Scheme], [Old Name], [New Name], [Sent to HO on], [T1], [T2] ) " &
                                            "VALUES (@slNo, @rawDate, @office, @receiptDate, @accNo, @scheme, @oldName, @newName, @sentToHO, @t1, @formattedDate)"

                Using cmd As New SQLiteCommand(insertQuery, con)
                    ' SlNo is written as text, matching how the delete and renumber code compares
                    ' and writes it.
                    cmd.Parameters.AddWithValue("@slNo", currentSlNo.ToString())
                    ' The Date column keeps the user's day-month-year text; only T2 holds the
                    ' sortable form.
                    cmd.Parameters.AddWithValue("@rawDate", tb13.Text.Trim())
                    cmd.Parameters.AddWithValue("@office", cb3.Text.Trim())
                    cmd.Parameters.AddWithValue("@receiptDate", tb14.Text.Trim())
                    cmd.Parameters.AddWithValue("@accNo", tb15.Text.Trim())
                    cmd.Parameters.AddWithValue("@scheme", cb6.Text.Trim())
                    cmd.Parameters.AddWithValue("@oldName", tb16.Text.Trim())
                    cmd.Parameters.AddWithValue("@newName", tb17.Text.Trim())
                    cmd.Parameters.AddWithValue("@sentToHO", tb18.Text.Trim())
                    cmd.Parameters.AddWithValue("@t1", tb19.Text.Trim())
                    ' T2 holds the TB13 date as year, month, day so it sorts as text. The invariant
                    ' culture keeps the "/" whatever the machine's date separator.
                    cmd.Parameters.AddWithValue("@formattedDate", parsedDate.ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture))

                    cmd.ExecuteNonQuery()
                End Using

                con.Close()
            End Using

            ' 4. INTERFACE UPDATE & USER FEEDBACK
            LoadNameChangeGrid(DgvName)

            MsgBox("Data saved successfully to NameChange table with Sl.No: " & currentSlNo, MsgBoxStyle.Information, "Success")

            ' Clear necessary fields to prepare for the next entry
            cb3.SelectedIndex = -1
            ' Setting SelectedIndex to -1 alone can leave typed text in an editable combo, so the
            ' text is also cleared. The date, receipt, sent-to-HO and T1 fields are left as they
            ' are so they carry over to the next entry.
            cb3.Text = String.Empty
            tb15.Clear()

            cb6.SelectedIndex = -1
            cb6.Text = String.Empty

            tb16.Clear()
            tb17.Clear()

            cb3.Focus()

        Catch ex As Exception
            MsgBox("Error saving data: " & ex.Message, MsgBoxStyle.Critical, "Database Error")
        End Try
    End Sub

    ''' <summary>
    ''' Fills a grid with the NameChange columns in numeric SlNo order and leaves the last row
    ''' selected and scrolled into view. It defaults to DgvName when no grid is passed.
    ''' </summary>
    Public Sub LoadNameChangeGrid(Optional ByVal dgv As DataGridView = Nothing)
        ' If a specific grid isn't passed, default to the main DgvName
        If dgv Is Nothing Then dgv = DgvName

        Try
            Dim connStr As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
            Using con As New SQLiteConnection(connStr)
                con.Open()

                ' Run the SELECT query with EXPLICIT columns sorted numerically by SlNo
                Dim selectQuery As String = "SELECT " &
                                            "[SlNo], [Date], [Name of the Office], [Date of receipt of Application], [Account number], [Scheme], [Old Name], [New Name], [Sent to HO on], [Initials of SOLLAZA], [T1] " &
                                            "FROM [NameChange] ORDER BY CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER) ASC;"

                Using da As New SQLiteDataAdapter(selectQuery, con)
                    Dim dt As New DataTable()

                    ' The adapter opens and reads through the already open connection, and the
                    ' DataTable is then bound as the grid's source, replacing any earlier binding.
                    da.Fill(dt)
                    dgv.DataSource = dt

                    ' Automatically size columns to fit data
                    dgv.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

                    ' Highlight the latest entry (last row)
                    If dgv.Rows.Count > 0 Then
                        ' After numeric ordering the last row holds the highest serial, which
                        ' after a save is the entry just inserted. Scrolling to it before
                        ' selecting keeps it visible in long tables.
                        Dim lastRowIndex As Integer = dgv.Rows.Count - 1
                        dgv.ClearSelection()
                        dgv.FirstDisplayedScrollingRowIndex = lastRowIndex
                        dgv.Rows(lastRowIndex).Selected = True
                    End If
                End Using

                con.Close()
            End Using
        Catch ex As Exception
            MsgBox("Error loading NameChange data into Grid: " & ex.Message, MsgBoxStyle.Critical, "Database Load Error")
        End Try
    End Sub

    ' ==========================================
    ' DELETE FUNCTION FOR NAME CHANGE GRID
    ' ==========================================
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' Handler for Button8: deletes the NameChange grid's current row.
        DeleteSelectedNameChangeRow(DgvName)
    End Sub

    ''' <summary>
    ''' Deletes the selected NameChange record by its SlNo text, renumbers the rest in the same
    ''' transaction, then reloads the grid that was passed in.
    ''' </summary>
    Public Sub DeleteSelectedNameChangeRow(ByVal dgv As DataGridView)
        If dgv.CurrentRow Is Nothing OrElse dgv.CurrentRow.IsNewRow Then
            MsgBox("Please select a valid record to delete.", MsgBoxStyle.Exclamation, "No Selection")
            Return
        End If

        Dim slNoToDelete As String = Convert.ToString(dgv.CurrentRow.Cells("SlNo").Value)

        If String.IsNullOrWhiteSpace(slNoToDelete) Then
            MsgBox("Selected record does not have a valid Serial Number.", MsgBoxStyle.Exclamation, "Invalid Selection")
            Return
        End If

        Dim result As MsgBoxResult = MsgBox("Are you sure you want to delete SlNo " & slNoToDelete & " from NameChange?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete")
        If result = MsgBoxResult.Yes Then
            Try
                Dim connStr As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
                Using con As New SQLiteConnection(connStr)
                    con.Open()

                    Using trans As SQLiteTransaction = con.BeginTransaction()
                        Dim deleteQuery As String = "DELETE FROM [NameChange] WHERE [SlNo] = @slNo;"
                        Using cmd As New SQLiteCommand(deleteQuery, con, trans)
                            cmd.Parameters.AddWithValue("@slNo", slNoToDelete)
                            cmd.ExecuteNonQuery()
                        End Using

                        ReassignNameChangeSerialNumbers(con, trans)
                        trans.Commit()
                    End Using
                    con.Close()
                End Using

                MsgBox("Entry deleted and serial numbers reassigned successfully.", MsgBoxStyle.Information, "Success")
                LoadNameChangeGrid(dgv)

            Catch ex As Exception
                MsgBox("Error deleting record: " & ex.Message, MsgBoxStyle.Critical, "Database Error")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Renumbers NameChange from 1 with the same ordering rules as the other tables, so after
    ''' deletion the next-serial query in the save routine resumes at row count plus one.
    ''' </summary>
    Private Sub ReassignNameChangeSerialNumbers(ByVal con As SQLiteConnection, ByVal trans As SQLiteTransaction)
        Dim getRowsQuery As String = "SELECT rowid FROM [NameChange] ORDER BY CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER) ASC, rowid ASC;"
        Dim rowIds As New List(Of Long)

        Using selectCmd As New SQLiteCommand(getRowsQuery, con, trans)
            Using reader As SQLiteDataReader = selectCmd.ExecuteReader()
                While reader.Read()
                    rowIds.Add(reader.GetInt64(0))
                End While
            End Using
        End Using

        Dim updateQuery As String = "UPDATE [NameChange] SET [SlNo] = @newSl WHERE rowid = @rowId;"
        Using updateCmd As New SQLiteCommand(updateQuery, con, trans)
            updateCmd.Parameters.Add("@newSl", DbType.String)
            updateCmd.Parameters.Add("@rowId", DbType.Int64)

            For index As Integer = 0 To rowIds.Count - 1
                updateCmd.Parameters("@newSl").Value = (index + 1).ToString()
                updateCmd.Parameters("@rowId").Value = rowIds(index)
                updateCmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ' ==========================================
    ' TRANSFER LOGIC
    ' ==========================================
    Public Sub SaveToTransfer(ByVal tb20 As TextBox, ByVal tb21 As TextBox, ByVal tb22 As TextBox, ByVal cb7 As ComboBox, ByVal tb23 As TextBox, ByVal tb24 As TextBox, ByVal tb25 As TextBox, ByVal cb8 As ComboBox, ByVal tb27 As TextBox, ByVal tb29 As TextBox)
        ' Starts at 1 but is replaced by the next-serial query before the insert.
        Dim currentSlNo As Integer = 1

        Try
            ' 1. VALIDATION: Ensure all fields are filled
            If String.IsNullOrWhiteSpace(tb20.Text) OrElse
               String.IsNullOrWhiteSpace(tb21.Text) OrElse
               String.IsNullOrWhiteSpace(tb22.Text) OrElse
               String.IsNullOrWhiteSpace(cb7.Text) OrElse
               String.IsNullOrWhiteSpace(tb23.Text) OrElse
               String.IsNullOrWhiteSpace(tb24.Text) OrElse
               String.IsNullOrWhiteSpace(tb25.Text) OrElse
               String.IsNullOrWhiteSpace(cb8.Text) OrElse
               String.IsNullOrWhiteSpace(tb27.Text) OrElse
               String.IsNullOrWhiteSpace(tb29.Text) Then

                MsgBox("Please fill in all required fields before saving.", MsgBoxStyle.Exclamation, "Validation Error")
                Return
            End If

            ' 2. VALIDATION: Ensure date fields are valid and in the correct format
            Dim parsedDate As DateTime
            ' The entry date must be in day-month-year form with hyphens; its parsed value is
            ' reused to build the sortable T2 text.
            If Not DateTime.TryParseExact(tb20.Text.Trim(), "dd-MM-yyyy", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, parsedDate) Then
                MsgBox("TB20 (Entry Date) must be in DD-MM-YYYY format.", MsgBoxStyle.Exclamation, "Invalid Date Format")
                Return
            End If

            Dim hoDate As DateTime
            ' The HO date is only checked for format; its column stores the trimmed text as typed.
            If Not DateTime.TryParseExact(tb27.Text.Trim(), "dd-MM-yyyy", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, hoDate) Then
                MsgBox("TB27 (HO Date) must be in DD-MM-YYYY format.", MsgBoxStyle.Exclamation, "Invalid Date Format")
                Return
            End If

            ' 3. INSERTION: Save to the Transfer table
            Dim connStr As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
            Using con As New SQLiteConnection(connStr)
                con.Open()

                ' Calculate the next Serial Number by grabbing the highest number in the database
                Dim searchQuery As String = "SELECT IFNULL(MAX(CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER)), (SELECT IFNULL(MAX(rowid), 0) FROM [Transfer])) + 1 FROM [Transfer];"
                ' Same next-serial rule as NameChange, run on Transfer: the highest numeric SlNo
                ' plus one, or the highest rowid plus one when no serial is numeric, and 1 for an
                ' empty table.
                Using searchCmd As New SQLiteCommand(searchQuery, con)
                    Dim result As Object = searchCmd.ExecuteScalar()
                    If result IsNot DBNull.Value AndAlso result IsNot Nothing Then
                        currentSlNo = Convert.ToInt32(result)
                    Else
                        currentSlNo = 1
                    End If
                End Using

                ' Insert into Transfer table with all columns
                Dim insertQuery As String = "INSERT INTO [Transfer] ([SlNo], [Entry Date], [Name of the Depositor], [Account number], [Scheme], [Source SOL ID], [Target SOL ID], [Transfer Fee details], [Type of Request Transfer Inward/Outward], [Sent to HO on for Outward or Received from HO on for Inward], [T1], [T2] ) " &
                                            "VALUES (@slNo, @rawEntryDate, @depositor, @accNo, @scheme, @sourceSol, @targetSol, @feeDetails, @requestType, @hoDate, @t1, @formattedDate)"

                Using cmd As New SQLiteCommand(insertQuery, con)
                    cmd.Parameters.AddWithValue("@slNo", currentSlNo.ToString())
                    cmd.Parameters.AddWithValue("@rawEntryDate", tb20.Text.Trim())
                    cmd.Parameters.AddWithValue("@depositor", tb21.Text.Trim())
                    cmd.Parameters.AddWithValue("@accNo", tb22.Text.Trim())
                    cmd.Parameters.AddWithValue("@scheme", cb7.Text.Trim())
                    cmd.Parameters.AddWithValue("@sourceSol", tb23.Text.Trim())
                    cmd.Parameters.AddWithValue("@targetSol", tb24.Text.Trim())
                    cmd.Parameters.AddWithValue("@feeDetails", tb25.Text.Trim())
                    cmd.Parameters.AddWithValue("@requestType", cb8.Text.Trim())
                    cmd.Parameters.AddWithValue("@hoDate", tb27.Text.Trim())
                    cmd.Parameters.AddWithValue("@t1", TB28.Text.Trim())
                    ' T2 gets the entry date as year/month/day text with the invariant culture,
                    ' the same sortable form used for NameChange.
                    cmd.Parameters.AddWithValue("@formattedDate", parsedDate.ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture))

                    cmd.ExecuteNonQuery()
                End Using

                con.Close()
            End Using

            ' 4. USER FEEDBACK
            MsgBox("Data saved successfully to Transfer table with Sl.No: " & currentSlNo, MsgBoxStyle.Information, "Success")

            ' Clear fields
            tb21.Clear()
            ' The depositor, account, scheme, both SOL IDs and request type are cleared for the
            ' next entry. The entry date, fee details, HO date and T1 fields keep their values.
            tb22.Clear()

            cb7.SelectedIndex = -1
            cb7.Text = String.Empty

            tb23.Clear()
            tb24.Clear()

            cb8.SelectedIndex = -1
            cb8.Text = String.Empty

            tb21.Focus()

        Catch ex As Exception
            MsgBox("Error saving data: " & ex.Message, MsgBoxStyle.Critical, "Database Error")
        End Try
    End Sub

    ''' <summary>
    ''' Loads Transfer into a grid in numeric SlNo order, defaulting to DgvTransfer, and selects the
    ''' last row. Several of the selected columns are not written by the save routine, so they show
    ''' whatever the table already holds.
    ''' </summary>
    Public Sub LoadTransferGrid(Optional ByVal dgv As DataGridView = Nothing)
        If dgv Is Nothing Then dgv = DgvTransfer

        Try
            Dim connStr As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
            Using con As New SQLiteConnection(connStr)
                con.Open()

                ' Run the SELECT query with EXPLICIT columns sorted numerically by SlNo
                Dim selectQuery As String = "SELECT " &
                                            "[SlNo], [Entry Date], [Name of the Depositor], [Account number], [Scheme], [Source SOL ID], [Target SOL ID], [Type of Request Transfer Inward/Outward], [Sent to HO on for Outward or Received from HO on for Inward], [Transfer Fee details], [Initials of SOLLAZA], [Date of transfer], [Date of receipt of Application from HO], [Initials of SOLLAZA 2], [T1] " &
                                            "FROM [Transfer] ORDER BY CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER) ASC;"

                Using da As New SQLiteDataAdapter(selectQuery, con)
                    Dim dt As New DataTable()

                    da.Fill(dt)
                    dgv.DataSource = dt

                    ' Automatically size columns to fit data
                    dgv.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

                    ' Highlight the latest entry (last row)
                    If dgv.Rows.Count > 0 Then
                        ' Selecting and scrolling to the final row puts the highest serial in
                        ' view; an empty table skips this, because index -1 would be invalid.
                        Dim lastRowIndex As Integer = dgv.Rows.Count - 1
                        dgv.ClearSelection()
                        dgv.FirstDisplayedScrollingRowIndex = lastRowIndex
                        dgv.Rows(lastRowIndex).Selected = True
                    End If
                End Using

                con.Close()
            End Using
        Catch ex As Exception
            MsgBox("Error loading Transfer data into Grid: " & ex.Message, MsgBoxStyle.Critical, "Database Load Error")
        End Try
    End Sub

End Class
