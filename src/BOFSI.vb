Imports System.Data.SQLite
Imports System.Security.Cryptography
Imports System.Text

Public Class BOFSI
    Private Sub BOFSI_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The grid is filled first, then the office list, then the saved ePost fields.
        LoadBOFSIToGrid()
        ' Load BO names into CBON
        LoadOfficeNames()
        ' This caps the short name at three characters. Shorter names still pass the save
        ' validation, which only rejects blank input.
        TBON.MaxLength = 3
        LoadCredentialsToTextboxes()
    End Sub

    Private Sub LoadOfficeNames()
        Try
            Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
            Dim connectionString = "Data Source=" & dbPath & ";Version=3;"

            Using connection As New SQLiteConnection(connectionString)
                connection.Open()
                ' Updated SQL for SQLite
                Dim query As String = "SELECT [Name of the BO] FROM BOnamesck ORDER BY CASE WHEN [Office Type]='PO' THEN 0 ELSE 1 END, [Name of the BO]"
                Using cmd As New SQLiteCommand(query, connection)
                    Using reader As SQLiteDataReader = cmd.ExecuteReader()
                        ' The list is cleared before filling, so a repeated load does not add
                        ' duplicate names.
                        CBON.Items.Clear()
                        While reader.Read()
                            Dim officeName As String = reader("Name of the BO").ToString()
                            CBON.Items.Add(officeName)
                        End While
                    End Using
                End Using
            End Using

            ' Autocomplete suggests from the list items, so it is set after the items are loaded.
            CBON.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            CBON.AutoCompleteSource = AutoCompleteSource.ListItems
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub BtnSaveBOFSI_Click(sender As Object, e As EventArgs) Handles BtnSaveBOFSI.Click
        ' --- Data Entry Validation Check ---
        If String.IsNullOrWhiteSpace(CBON.Text) Then
            MessageBox.Show("Please enter or select BO Name 1 (CBON).", "Validation Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If String.IsNullOrWhiteSpace(TBON.Text) Then
            MessageBox.Show("Please enter BO Name (TBON).", "Validation Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If String.IsNullOrWhiteSpace(TBOF.Text) Then
            MessageBox.Show("Please enter the BO Code (TBOF).", "Validation Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' --- End Validation Check ---

        ' --- Database Operations ---
        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString As String = "Data Source=" & dbPath & ";Version=3;"
        Dim sNo As Integer = 1 ' Default starting S.NO

        Try
            Using connection As New SQLiteConnection(connectionString)
                connection.Open()

                ' Check for duplicates using SQLite syntax (@ParameterName)
                Dim checkQuery As String = "SELECT COUNT(*) FROM BOFSI1 WHERE BOname1 = @BOname1 OR BOname = @BOname OR BOcode = @BOcode"
                ' One query checks all three fields, and a match on any one of them blocks the
                ' save. Values are trimmed the same way as on insert, so the check and the insert
                ' compare the same text.
                Using cmd As New SQLiteCommand(checkQuery, connection)
                    cmd.Parameters.AddWithValue("@BOname1", CBON.Text.Trim())
                    cmd.Parameters.AddWithValue("@BOname", TBON.Text.Trim())
                    cmd.Parameters.AddWithValue("@BOcode", TBOF.Text.Trim())
                    Dim existingCount As Integer = Convert.ToInt32(cmd.ExecuteScalar())

                    If existingCount > 0 Then
                        MessageBox.Show("Duplicate entry found! The BO name or BO code already exists in the database.", "Duplicate Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                End Using

                ' Get the next SNo number in SQLite
                Dim getMaxSnoQuery = "SELECT MAX(CAST([S.NO] AS INTEGER)) FROM BOFSI1"
                ' MAX returns NULL on an empty table, so sNo keeps its default of 1. S.NO is
                ' stored as text, so the CAST makes the comparison numeric. With rows "9" and
                ' "10", a text MAX gives "9" but the integer MAX is 10, so the next number is 11.
                Using cmd As New SQLiteCommand(getMaxSnoQuery, connection)
                    Dim maxSno As Object = cmd.ExecuteScalar()
                    ' A delete numbers the rows left 1 to n again, so the next number follows
                    ' the last of them.
                    If maxSno IsNot Nothing AndAlso Not IsDBNull(maxSno) Then
                        sNo = Convert.ToInt32(maxSno) + 1
                    End If
                End Using

                ' Insert query using SQLite syntax (@ParameterName)
                Dim insertQuery As String = "INSERT INTO BOFSI1 ([S.NO], BOname1, BOname, BOcode) VALUES (@SNo, @BOname1, @BOname, @BOcode)"
                Using cmd As New SQLiteCommand(insertQuery, connection)
                    ' The parameter is passed as a string to match how S.NO is read back and cast
                    ' elsewhere.
                    cmd.Parameters.AddWithValue("@SNo", sNo.ToString()) ' Note: Since [S.NO] stores strings, convert integer to string.
                    cmd.Parameters.AddWithValue("@BOname1", CBON.Text.Trim())
                    cmd.Parameters.AddWithValue("@BOname", TBON.Text.Trim())
                    cmd.Parameters.AddWithValue("@BOcode", TBOF.Text.Trim())
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            MessageBox.Show("BOFSI record saved successfully with S.NO: " & sNo, "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Refresh grid and clear fields
            CBON.Text = String.Empty
            TBON.Clear()
            TBOF.Clear()
            LoadBOFSIToGrid()

        Catch ex As Exception
            MessageBox.Show("Error saving data: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub InitializeBOComboBox()
        CBON.Items.Clear()
        For i As Integer = 1 To 20
            CBON.Items.Add("BO" & i.ToString())
        Next
        If CBON.Items.Count > 0 Then
            CBON.SelectedIndex = 0
        End If
    End Sub

    Private Sub LoadBOFSIToGrid()
        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString As String = "Data Source=" & dbPath & ";Version=3;"

        Using connection As New SQLiteConnection(connectionString)
            connection.Open()
            ' Added [S.NO] to the column listing
            Dim query As String = "SELECT ID, [S.NO], BOname1, BOname, BOcode FROM BOFSI1 ORDER BY CAST([S.NO] AS INTEGER) ASC"
            Using adapter As New SQLiteDataAdapter(query, connection)
                Dim dataTable As New DataTable()
                adapter.Fill(dataTable)
                DgvBOFSI.DataSource = dataTable
            End Using
        End Using

        ' Hide ID column but make row selectable
        If DgvBOFSI.Columns("ID") IsNot Nothing Then
            ' The ID column is hidden rather than removed, so delete can still read each row's ID.
            DgvBOFSI.Columns("ID").Visible = False
        End If
        DgvBOFSI.RowHeadersVisible = False
        ' Auto-size runs first, and the fixed widths below then override it for the three named
        ' columns.
        DgvBOFSI.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

        ' Format column headers and widths
        If DgvBOFSI.Columns("BOname1") IsNot Nothing Then
            DgvBOFSI.Columns("BOname1").HeaderText = "BO Name 1"
            DgvBOFSI.Columns("BOname1").Width = 150
        End If

        If DgvBOFSI.Columns("BOname") IsNot Nothing Then
            DgvBOFSI.Columns("BOname").HeaderText = "BO Name"
            DgvBOFSI.Columns("BOname").Width = 150
        End If

        If DgvBOFSI.Columns("BOcode") IsNot Nothing Then
            DgvBOFSI.Columns("BOcode").HeaderText = "BO Code"
            DgvBOFSI.Columns("BOcode").Width = 120
        End If

        ' Enhance visibility by setting a default font size
        DgvBOFSI.Font = New Font(DgvBOFSI.Font.FontFamily, 9, FontStyle.Regular)
        DgvBOFSI.ColumnHeadersDefaultCellStyle.Font = New Font(DgvBOFSI.Font.FontFamily, 9, FontStyle.Bold)
    End Sub
    ' --- Delete Row Logic ---
    Private Sub BtnDeleteBOFSI_Click(sender As Object, e As EventArgs) Handles BtnDeleteBOFSI.Click
        ' Selecting a single cell is enough, because the target row is taken from the current
        ' cell.
        If DgvBOFSI.SelectedRows.Count = 0 AndAlso DgvBOFSI.SelectedCells.Count = 0 Then
            MessageBox.Show("Please select a row to delete.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' The row comes from the current cell, not SelectedRows, so only one record is deleted
        ' even when several rows are selected.
        Dim rowIndex As Integer = DgvBOFSI.CurrentCell.RowIndex
        Dim selectedRow As DataGridViewRow = DgvBOFSI.Rows(rowIndex)

        ' The placeholder row has no ID, so it is skipped before the ID lookup.
        If selectedRow.IsNewRow Then Exit Sub ' Ignore new row placeholder

        Dim recordId As Integer
        ' ID is read from the hidden column. Hiding it only affects display, and the cell still
        ' holds the value.
        If selectedRow.Cells("ID").Value IsNot Nothing AndAlso Not IsDBNull(selectedRow.Cells("ID").Value) Then
            recordId = Convert.ToInt32(selectedRow.Cells("ID").Value)
        Else
            MessageBox.Show("Unable to retrieve the record ID for deletion.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If


        If MessageBox.Show("Are you sure you want to delete this record?", "Confirm Deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            ' Get DB path and connection string
            Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
            Dim connectionString As String = "Data Source=" & dbPath & ";Version=3;"

            Try
                Using connection As New SQLiteConnection(connectionString)
                    connection.Open()

                    ' Delete query using SQLite syntax (@ID parameter)
                    Dim deleteQuery As String = "DELETE FROM BOFSI1 WHERE ID = @ID"

                    Using cmd As New SQLiteCommand(deleteQuery, connection)
                        cmd.Parameters.AddWithValue("@ID", recordId)
                        cmd.ExecuteNonQuery()
                    End Using

                    ' The offices left are numbered 1 to n again in their order, because PBCover
                    ' labels button BOi by S.NO i but fills and shows the buttons by position.
                    Using cmdRenumber As New SQLiteCommand("UPDATE BOFSI1 SET [S.NO] = (SELECT COUNT(*) FROM BOFSI1 b WHERE b.ID <= BOFSI1.ID)", connection)
                        cmdRenumber.ExecuteNonQuery()
                    End Using
                End Using

                ' Refresh the grid
                LoadBOFSIToGrid()
                MessageBox.Show("Record deleted successfully.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Catch ex As Exception
                MessageBox.Show("Error deleting record: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    Private Sub btnSaveEPost_Click(sender As Object, e As EventArgs) Handles btnSaveEPost.Click
        ' --- 1. Validation Check (Using epostu and epostpw) ---
        If String.IsNullOrWhiteSpace(epostu.Text) Then
            MessageBox.Show("ePost Username cannot be blank.", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Focus moves to the empty field so it can be filled straight away.
            epostu.Focus()
            Exit Sub
        End If

        If String.IsNullOrWhiteSpace(epostpw.Text) Then
            MessageBox.Show("ePost Password cannot be blank.", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            epostpw.Focus()
            Exit Sub
        End If

        ' --- 2. Database Path & Connection String (SQLite) ---
        Dim dbName As String = "SOLLAZA.db"
        Dim dbPath As String = System.IO.Path.Combine(Application.StartupPath, dbName)
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"

        ' --- 3. Data to Save (Key-Value Pairs) ---
        Dim configToSave As New Dictionary(Of String, String) From {
            {"epostu", epostu.Text.Trim()},
            {"epostpw", Convert.ToBase64String(ProtectedData.Protect(Encoding.UTF8.GetBytes(epostpw.Text.Trim()), Nothing, DataProtectionScope.CurrentUser))}
        }

        ' --- 4. Execute UPSERT query within a transaction ---
        Using connection As New SQLiteConnection(connectionString)
            ' The Try is inside the Using, so the connection is disposed after the error message
            ' is shown.
            Try
                connection.Open()

                ' UPSERT statement for SQLite: REPLACE ensures the existing row is deleted and replaced if the [Key] already exists.
                ' We quote the column names to be safe, as they may be considered keywords.
                Dim upsertQuery As String = "INSERT OR REPLACE INTO SystemConfig ([Key], [Value]) VALUES (@Key, @Value);"

                ' Use a Transaction to ensure all data is saved together (all-or-nothing)
                Using transaction As SQLiteTransaction = connection.BeginTransaction()

                    ' Both keys are written in one transaction. If either write throws, Commit is
                    ' never reached and neither value is kept.
                    Using cmd As New SQLiteCommand(upsertQuery, connection, transaction)
                        For Each kvp As KeyValuePair(Of String, String) In configToSave
                            ' The same command is reused for each pair, so the old parameters are
                            ' cleared before binding the next ones.
                            cmd.Parameters.Clear()
                            cmd.Parameters.AddWithValue("@Key", kvp.Key)
                            cmd.Parameters.AddWithValue("@Value", kvp.Value)
                            cmd.ExecuteNonQuery()
                        Next
                    End Using

                    ' Commit the transaction
                    transaction.Commit()
                End Using
                MessageBox.Show("ePost credentials updated successfully!", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' No explicit Close() needed; Using block handles disposal.

            Catch ex As Exception
                MessageBox.Show("Error recorded while saving credentials: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Sub

    Private Sub LoadCredentialsToTextboxes()
        ' --- 1. Database Path & Connection String (SQLite) ---
        Dim dbName As String = "SOLLAZA.db"
        Dim dbPath As String = System.IO.Path.Combine(Application.StartupPath, dbName)
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"

        ' --- 2. Execute SELECT query and read results ---
        Try
            ' If no matching rows exist, both boxes stay empty and no message is shown.
            Using connection As New SQLiteConnection(connectionString)
                connection.Open()

                ' The query selects only the two relevant Key rows to load into the UI.
                Dim selectQuery As String = "SELECT [Key], [Value] FROM SystemConfig WHERE [Key] IN ('epostu', 'epostpw');"

                Using cmd As New SQLiteCommand(selectQuery, connection)
                    Using reader As SQLiteDataReader = cmd.ExecuteReader()

                        ' Loop through the returned rows (should be at most 2 rows)
                        While reader.Read()

                            ' Check for the key name in the current row
                            If Not IsDBNull(reader("Key")) AndAlso Not IsDBNull(reader("Value")) Then
                                ' Keys and values are trimmed before comparison, matching the
                                ' trimmed values written on save.
                                Dim key As String = reader("Key").ToString().Trim()
                                Dim value As String = reader("Value").ToString().Trim()

                                ' Load the value into the correct TextBox based on the key name
                                If key = "epostu" Then
                                    epostu.Text = value
                                ElseIf key = "epostpw" Then
                                    ' The password is stored protected for this Windows user; a value
                                    ' saved in plain text before that is read as it stands.
                                    Try
                                        epostpw.Text = Encoding.UTF8.GetString(ProtectedData.Unprotect(Convert.FromBase64String(value), Nothing, DataProtectionScope.CurrentUser))
                                    Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is CryptographicException
                                        epostpw.Text = value
                                    End Try
                                End If
                            End If
                        End While
                    End Using
                End Using
            End Using
            ' No explicit Close() needed; Using block handles disposal.

        Catch ex As Exception
            ' Note: If the table 'SystemConfig' or the columns are missing, this error message will appear.
            MessageBox.Show("Error loading credentials from database: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
End Class
