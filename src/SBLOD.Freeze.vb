' Manages two register tables, Transfer and Freeze, in a SQLite file in the executable's folder,
' and builds a combined report for one date. Button handlers call save, load and delete
' procedures. Each procedure opens its own connection, does its work and reports success or
' failure in a message box instead of throwing. A delete runs in one transaction: it removes the
' row by serial number, then rewrites every remaining serial number to 1..n, and the grid is
' reloaded afterwards to show the new numbers. The combined report reads five tables for one
' dd-MM-yyyy date and numbers rows across them in a fixed order, and a grid-only removal edits
' just the displayed data.
Imports System.Data.SQLite
Imports System.Globalization
Imports System.Windows.Forms

Partial Public Class SBLOD
    Inherits System.Windows.Forms.Form

    ' --- Dedicated Procedure for Deleting a Record and Renumbering from Transfer Grid ---
    Public Sub DeleteSelectedTransferRow(dgv As DataGridView)
        ' CurrentRow is the row holding the focused cell. The placeholder new row at the bottom
        ' has no stored record, so both cases stop before any database access.
        If dgv.CurrentRow Is Nothing OrElse dgv.CurrentRow.IsNewRow Then
            MsgBox("Please select a valid record to delete.", vbExclamation, "No Selection")
            Exit Sub
        End If

        ' Convert.ToString turns a DBNull or Nothing cell value into an empty string, so a missing
        ' serial number reaches the blank check below instead of failing here.
        Dim slNoToDelete As String = Convert.ToString(dgv.CurrentRow.Cells("SlNo").Value)

        If String.IsNullOrWhiteSpace(slNoToDelete) Then
            MsgBox("Selected record does not have a valid Serial Number.", vbExclamation, "Invalid Selection")
            Exit Sub
        End If

        ' The delete runs only on Yes. Answering No leaves both the database and the grid
        ' untouched.
        If MsgBox("Are you sure you want to delete SlNo " & slNoToDelete & " from Transfer register?", vbQuestion + vbYesNo, "Confirm Delete") = vbYes Then
            Try
                ' StartupPath is the folder of the running executable, so the database file must
                ' sit beside it.
                Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
                Dim connString As String = $"Data Source={dbPath};Version=3;"

                Using con As New SQLiteConnection(connString)
                    con.Open()

                    ' Begin transaction to ensure atomic delete and renumber operations
                    Using trans As SQLiteTransaction = con.BeginTransaction()

                        ' 1. Delete the requested record based on SlNo
                        Dim deleteQuery As String = "DELETE FROM [Transfer] WHERE [SlNo] = @slNo;"
                        ' The command is enlisted in the transaction, so the delete and the later
                        ' renumbering commit or roll back together. Every row whose SlNo matches
                        ' the grid text is removed, so duplicate serial numbers are all deleted.
                        Using cmd As New SQLiteCommand(deleteQuery, con, trans)
                            cmd.Parameters.AddWithValue("@slNo", slNoToDelete)
                            cmd.ExecuteNonQuery()
                        End Using

                        ' 2. Renumber all remaining records based on insertion order (rowid)
                        ReassignTransferSerialNumbers(con, trans)

                        ' Commit happens only after renumbering finishes. If either step throws,
                        ' Commit is skipped and disposing the transaction rolls both back, so the
                        ' table is never left with a gap in its numbering.
                        trans.Commit()
                    End Using

                    con.Close()
                End Using

                ' The success message and the grid reload run only when no exception was raised
                ' inside the Try block.
                MsgBox("Entry deleted and serial numbers reassigned successfully.", vbInformation, "Success")

                ' Refresh Grid to show updated numbering
                LoadTransferGrid(dgv)

            Catch ex As Exception
                MsgBox("Error deleting record: " & ex.Message, vbCritical, "Database Error")
            End Try
        End If
    End Sub

    ' --- Helper Procedure to Renumber Serial Numbers in Transfer Table ---
    Private Sub ReassignTransferSerialNumbers(con As SQLiteConnection, trans As SQLiteTransaction)
        ' Rows are ordered by the numeric value of the trimmed SlNo, with rowid breaking ties.
        ' NULLIF turns a blank SlNo into NULL, which SQLite sorts first in ascending order, and
        ' non-numeric text casts to 0, so such rows receive the lowest new numbers. For example,
        ' remaining SlNo values 1, 3, 4 become 1, 2, 3.
        Dim getRowsQuery As String = "SELECT rowid FROM [Transfer] ORDER BY CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER) ASC, rowid ASC;"
        Dim rowIds As New List(Of Long)

        ' Fetch identifiers into memory first to close reader connection safely before updating
        Using cmdSel As New SQLiteCommand(getRowsQuery, con, trans)
            ' All rowids are read into the list before any update, so no reader is open over the
            ' table while its rows are rewritten.
            Using r As SQLiteDataReader = cmdSel.ExecuteReader()
                While r.Read()
                    rowIds.Add(r.GetInt64(0))
                End While
            End Using
        End Using

        ' Update each record row with its new sequential number
        Dim updateQuery As String = "UPDATE [Transfer] SET [SlNo] = @newSl WHERE rowid = @rowId;"
        ' One command is built once with typed parameters, and only the parameter values change on
        ' each pass. An empty list skips the loop, leaving nothing to update.
        Using cmdUpd As New SQLiteCommand(updateQuery, con, trans)
            cmdUpd.Parameters.Add("@newSl", DbType.String)
            cmdUpd.Parameters.Add("@rowId", DbType.Int64)

            For i As Integer = 0 To rowIds.Count - 1
                ' The new serial is the list position plus one, stored as text, the same way
                ' SaveToFreeze writes SlNo.
                cmdUpd.Parameters("@newSl").Value = (i + 1).ToString()
                cmdUpd.Parameters("@rowId").Value = rowIds(i)
                cmdUpd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ' --- Button2: Save data from input fields to Transfer table ---
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The grid is reloaded right after the save call so the new row appears.
        SaveToTransfer(TB20, TB21, TB22, CB7, TB23, TB24, TB25, CB8, TB27, TB28)
        LoadTransferGrid(DgvTransfer)
    End Sub

    ' --- Button1: Delete selected row in DgvTransfer ---
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        DeleteSelectedTransferRow(DgvTransfer)
    End Sub

    ' --- Dedicated Procedure to Save Freeze input data to database table "Freeze" ---
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        ' SaveToFreeze reports its own validation and database errors and always returns normally,
        ' so LoadFreezeGrid runs after every click, including clicks whose input was rejected.
        SaveToFreeze(TB31, TB32, TB33, CB4, CB9, CB10, TB34, TB35, TB36)
        LoadFreezeGrid(DgvFreeze)
    End Sub

    ''' <summary>
    ''' Fields map as follows: tb31 entry date, tb32 receipt date, tb33 account number, cb4 office,
    ''' cb9 account type, cb10 freeze type, tb34 remarks, tb35 sent-to-HO date and tb36 the T1
    ''' value. Every field must be non-blank, and the three dates must parse exactly before the
    ''' database is opened.
    ''' </summary>
    Public Sub SaveToFreeze(tb31 As TextBox, tb32 As TextBox, tb33 As TextBox, cb4 As ComboBox, cb9 As ComboBox, cb10 As ComboBox, tb34 As TextBox, tb35 As TextBox, tb36 As TextBox)
        ' This starts at 1 and is overwritten by the database query. It is declared outside the
        ' Try block so the success message can show it.
        Dim nextSl As Integer = 1

        Try
            ' Validation
            If String.IsNullOrWhiteSpace(tb31.Text) OrElse
               String.IsNullOrWhiteSpace(tb32.Text) OrElse
               String.IsNullOrWhiteSpace(tb33.Text) OrElse
               String.IsNullOrWhiteSpace(cb4.Text) OrElse
               String.IsNullOrWhiteSpace(cb9.Text) OrElse
               String.IsNullOrWhiteSpace(cb10.Text) OrElse
               String.IsNullOrWhiteSpace(tb34.Text) OrElse
               String.IsNullOrWhiteSpace(tb35.Text) OrElse
               String.IsNullOrWhiteSpace(tb36.Text) Then

                MsgBox("Please fill in all required fields before saving.", vbExclamation, "Validation Error")
                Exit Sub
            End If

            ' Format-Specific Parsing Validations
            Dim parsedEntryDate As Date
            ' The date must match dd-MM-yyyy exactly under the invariant culture. A single-digit
            ' day, a two-digit year or slashes instead of hyphens all fail.
            If Not Date.TryParseExact(tb31.Text.Trim(), "dd-MM-yyyy", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, parsedEntryDate) Then
                MsgBox("TB31 (Entry Date) must be in DD-MM-YYYY format.", vbExclamation, "Invalid Date Format")
                Exit Sub
            End If

            Dim parsedRecvHoDate As Date
            ' This parse only validates the receipt date. The trimmed raw text, not the parsed
            ' value, is what gets stored.
            If Not Date.TryParseExact(tb32.Text.Trim(), "dd-MM-yyyy", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, parsedRecvHoDate) Then
                MsgBox("TB32 (Date of Receipt of Application) must be in DD-MM-YYYY format.", vbExclamation, "Invalid Date Format")
                Exit Sub
            End If

            Dim parsedSentHoDate As Date
            ' The sent-to-HO date is likewise checked here but stored as the raw trimmed text.
            If Not Date.TryParseExact(tb35.Text.Trim(), "dd-MM-yyyy", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, parsedSentHoDate) Then
                MsgBox("TB35 (Sent to HO on) must be in DD-MM-YYYY format.", vbExclamation, "Invalid Date Format")
                Exit Sub
            End If

            Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
            Dim connString As String = "Data Source=" & dbPath & ";Version=3;"

            Using con As New SQLiteConnection(connString)
                con.Open()

                ' --- Generate Next Sl.No ---
                Dim sqlFetchSl As String = "SELECT IFNULL(MAX(CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER)), (SELECT IFNULL(MAX(rowid), 0) FROM [Freeze])) + 1 FROM [Freeze];"
                Using cmdSl As New SQLiteCommand(sqlFetchSl, con)
                    ' An aggregate query always returns one row, so the DBNull and Nothing checks
                    ' below only guard the fallback path.
                    Dim result = cmdSl.ExecuteScalar()
                    If result IsNot DBNull.Value AndAlso result IsNot Nothing Then
                        nextSl = Convert.ToInt32(result)
                    Else
                        nextSl = 1
                    End If
                End Using

                ' Insert Data Command
                Dim query As String = "INSERT INTO [Freeze] ([SlNo], [Entry Date], [Name of Office], [Date of receipt of Application], [Account No], [Account Type], [Freeze or Unfreeze Type], [Remarks], [Sent to HO on], [T1], [T2] ) VALUES (@slNo, @rawEntryDate, @office, @receiptDate, @accNo, @accType, @freezeType, @remarks, @sentToHO, @t1, @formattedDate)"

                ' The entry date is stored as validated dd-MM-yyyy text in Entry Date, which the
                ' combined report matches as text. It is also written to T2 in yyyy/MM/dd form,
                ' whose text order follows date order.
                Using cmd As New SQLiteCommand(query, con)
                    cmd.Parameters.AddWithValue("@slNo", nextSl.ToString())
                    cmd.Parameters.AddWithValue("@rawEntryDate", tb31.Text.Trim())
                    cmd.Parameters.AddWithValue("@office", cb4.Text.Trim())
                    cmd.Parameters.AddWithValue("@receiptDate", tb32.Text.Trim())
                    cmd.Parameters.AddWithValue("@accNo", tb33.Text.Trim())
                    cmd.Parameters.AddWithValue("@accType", cb9.Text.Trim())
                    cmd.Parameters.AddWithValue("@freezeType", cb10.Text.Trim())
                    cmd.Parameters.AddWithValue("@remarks", tb34.Text.Trim())
                    cmd.Parameters.AddWithValue("@sentToHO", tb35.Text.Trim())
                    cmd.Parameters.AddWithValue("@t1", tb36.Text.Trim())
                    ' The parsed entry date is formatted with the invariant culture so the slashes
                    ' and digits do not vary with the machine's regional settings.
                    cmd.Parameters.AddWithValue("@formattedDate", parsedEntryDate.ToString("yyyy/MM/dd", CultureInfo.InvariantCulture))

                    ' The insert runs without a transaction. The serial computed above is used as
                    ' is, with no further check.
                    cmd.ExecuteNonQuery()
                End Using
                con.Close()
            End Using

            ' This message is shown only after the insert has completed without an exception.
            MsgBox("Data saved successfully to Freeze table with Sl.No: " & nextSl, vbInformation, "Success")

            ' Clear input fields after save
            cb4.SelectedIndex = -1 : cb4.Text = String.Empty
            ' Only the office, account number, account type, freeze type and remarks are cleared.
            ' The three dates and T1 stay filled for the next entry. Setting SelectedIndex to -1
            ' and then clearing Text resets both a list selection and typed text.
            tb33.Clear()
            cb9.SelectedIndex = -1 : cb9.Text = String.Empty
            cb10.SelectedIndex = -1 : cb10.Text = String.Empty
            tb34.Clear()
            ' Focus returns to the office box, the first field cleared, ready for the next record.
            cb4.Focus()

        Catch ex As Exception
            MsgBox("Error saving data: " & ex.Message, vbCritical, "Database Error")
        End Try
    End Sub

    ' --- Dedicated procedure to Load Freeze table records into a DataGridView ---
    Public Sub LoadFreezeGrid(Optional dgv As DataGridView = Nothing)
        ' Callers may omit the grid, in which case the form's Freeze grid is used.
        If dgv Is Nothing Then dgv = DgvFreeze

        Try
            Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
            Dim connString As String = $"Data Source={dbPath};Version=3;"

            Using con As New SQLiteConnection(connString)
                con.Open()

                ' SaveToFreeze never writes [Date of receipt of Application From HO] or [Signature
                ' of SOLLAZA], so rows saved from this form show whatever the table holds there.
                Dim query As String = "SELECT [SlNo], [Entry Date], [Name of Office], [Date of receipt of Application], [Account No], [Account Type], [Freeze or Unfreeze Type], [Remarks], [Sent to HO on], [Date of receipt of Application From HO], [Signature of SOLLAZA], [T1] FROM [Freeze] ORDER BY CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER) ASC;"

                ' The adapter fills a new DataTable sorted numerically by SlNo, so the grid shows
                ' the register in serial order after each renumbering.
                Using da As New SQLiteDataAdapter(query, con)
                    Dim dt As New DataTable()
                    da.Fill(dt)

                    ' Bind the data table to the provided DataGridView
                    dgv.DataSource = dt

                    ' Auto-resize columns to fit content
                    dgv.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

                    ' Scroll to and highlight the bottom-most row if records exist
                    If dgv.Rows.Count > 0 Then
                        ' Because rows are sorted ascending, the last row holds the highest serial
                        ' number. The grid scrolls to it and selects only that row.
                        Dim lastIndex As Integer = dgv.Rows.Count - 1
                        dgv.ClearSelection()
                        dgv.FirstDisplayedScrollingRowIndex = lastIndex
                        dgv.Rows(lastIndex).Selected = True
                    End If
                End Using
                con.Close()
            End Using
        Catch ex As Exception
            ' A failure to open the database or fill the table is reported here, and the grid
            ' keeps its previous contents.
            MsgBox("Error loading Freeze data into Grid: " & ex.Message, vbCritical, "Database Load Error")
        End Try
    End Sub

    ' --- Dedicated Procedure for Deleting a Record and Renumbering from Freeze Grid ---
    Public Sub DeleteSelectedFreezeRow(dgv As DataGridView)
        ' Freeze deletion follows the same steps as Transfer deletion: check the selection, read
        ' SlNo, confirm, then delete and renumber in one transaction.
        If dgv.CurrentRow Is Nothing OrElse dgv.CurrentRow.IsNewRow Then
            MsgBox("Please select a valid record to delete.", vbExclamation, "No Selection")
            Exit Sub
        End If

        ' The grid must have a column named SlNo, as the grid filled by LoadFreezeGrid does.
        Dim slNoToDelete As String = Convert.ToString(dgv.CurrentRow.Cells("SlNo").Value)

        If String.IsNullOrWhiteSpace(slNoToDelete) Then
            MsgBox("Selected record does not have a valid Serial Number.", vbExclamation, "Invalid Selection")
            Exit Sub
        End If

        ' No database work happens unless the user answers Yes.
        If MsgBox("Are you sure you want to delete SlNo " & slNoToDelete & " from Freeze register?", vbQuestion + vbYesNo, "Confirm Delete") = vbYes Then
            Try
                Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
                Dim connString As String = $"Data Source={dbPath};Version=3;"

                Using con As New SQLiteConnection(connString)
                    con.Open()

                    Using trans As SQLiteTransaction = con.BeginTransaction()
                        Dim deleteQuery As String = "DELETE FROM [Freeze] WHERE [SlNo] = @slNo;"
                        ' The command joins the transaction so a later failure in renumbering also
                        ' undoes this delete.
                        Using cmd As New SQLiteCommand(deleteQuery, con, trans)
                            cmd.Parameters.AddWithValue("@slNo", slNoToDelete)
                            cmd.ExecuteNonQuery()
                        End Using

                        ' Renumbering runs on the same connection and transaction as the delete,
                        ' so it sees the row already removed.
                        ReassignFreezeSerialNumbers(con, trans)
                        ' Without this commit, disposing the transaction would roll back both the
                        ' delete and the renumbering.
                        trans.Commit()
                    End Using

                    con.Close()
                End Using

                MsgBox("Entry deleted and serial numbers reassigned successfully.", vbInformation, "Success")
                ' Reloading shows the compacted 1..n numbering and selects the last row.
                LoadFreezeGrid(dgv)

            Catch ex As Exception
                MsgBox("Error deleting record: " & ex.Message, vbCritical, "Database Error")
            End Try
        End If
    End Sub

    ' --- Helper Procedure to Renumber Serial Numbers in Freeze Table ---
    Private Sub ReassignFreezeSerialNumbers(con As SQLiteConnection, trans As SQLiteTransaction)
        ' The ordering is the same as for Transfer: numeric SlNo first, blanks sorting first, and
        ' rowid breaking ties.
        Dim getRowsQuery As String = "SELECT rowid FROM [Freeze] ORDER BY CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER) ASC, rowid ASC;"
        Dim rowIds As New List(Of Long)

        Using cmdSel As New SQLiteCommand(getRowsQuery, con, trans)
            Using r As SQLiteDataReader = cmdSel.ExecuteReader()
                While r.Read()
                    rowIds.Add(r.GetInt64(0))
                End While
            End Using
        End Using

        Dim updateQuery As String = "UPDATE [Freeze] SET [SlNo] = @newSl WHERE rowid = @rowId;"
        Using cmdUpd As New SQLiteCommand(updateQuery, con, trans)
            cmdUpd.Parameters.Add("@newSl", DbType.String)
            cmdUpd.Parameters.Add("@rowId", DbType.Int64)

            ' Each row gets its position plus one as text, so after any delete the serials run
            ' 1..n with no gaps.
            For i As Integer = 0 To rowIds.Count - 1
                cmdUpd.Parameters("@newSl").Value = (i + 1).ToString()
                cmdUpd.Parameters("@rowId").Value = rowIds(i)
                cmdUpd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ' --- Button: Delete selected row in DgvFreeze ---
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        DeleteSelectedFreezeRow(DgvFreeze)
    End Sub

    ' --- Load all transactions grouped by online report categories for a specific date ---
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        LoadDgvAllGrid(TBDate11, DgvAll)
    End Sub

    ''' <summary>
    ''' The date text is validated, then five tables are queried in a fixed order and their rows are
    ''' merged into one five-column table. All fields are converted to strings so that NULL columns
    ''' appear as empty text.
    ''' </summary>
    Public Sub LoadDgvAllGrid(tbDate As TextBox, Optional dgv As DataGridView = Nothing)
        If dgv Is Nothing Then dgv = DgvAll

        Dim targetDate As String = tbDate.Text.Trim()

        If String.IsNullOrWhiteSpace(targetDate) Then
            MsgBox("Please enter a valid date in TBDate11 to search records.", vbExclamation, "Validation Error")
            Exit Sub
        End If

        ' Strict format parsing validation
        Dim parsedDate As Date
        ' The parse only validates the format. The queries compare the raw text, so stored dates
        ' match only if they are the same dd-MM-yyyy text.
        If Not Date.TryParseExact(targetDate, "dd-MM-yyyy", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, parsedDate) Then
            MsgBox("Date in TBDate11 must be in DD-MM-YYYY format.", vbExclamation, "Invalid Date Format")
            Exit Sub
        End If

        ' Initialize a custom combined table structure for the output view
        Dim dtAll As New DataTable()
        ' S.No is an Integer column. The other four columns hold strings drawn from differently
        ' named columns in each source table.
        dtAll.Columns.Add("S.No", GetType(Integer))
        dtAll.Columns.Add("Account No", GetType(String))
        dtAll.Columns.Add("Type", GetType(String))
        dtAll.Columns.Add("Purpose", GetType(String))
        dtAll.Columns.Add("Remarks/Enclosures", GetType(String))

        ' The counter carries across all five sections, so numbering continues in section order.
        ' For example, two SilentAcc rows take 1 and 2, and the first DPB row takes 3.
        Dim runningSNo As Integer = 1
        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim connString As String = $"Data Source={dbPath};Version=3;"

        Try
            Using con As New SQLiteConnection(connString)
                con.Open()

                ' --- 1. Silent Account (SB | Revival) ---
                Dim querySB As String = "SELECT [Account No], [T1] FROM [SilentAcc] WHERE [Entry Date] = @targetDate ORDER BY CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER) ASC, rowid ASC;"
                ' SilentAcc rows get the fixed Type "SB" and the fixed Purpose "Revival". T1 fills
                ' the remarks column.
                Using cmdSB As New SQLiteCommand(querySB, con)
                    cmdSB.Parameters.AddWithValue("@targetDate", targetDate)
                    Using r As SQLiteDataReader = cmdSB.ExecuteReader()
                        While r.Read()
                            dtAll.Rows.Add(runningSNo, Convert.ToString(r("Account No")), "SB", "Revival", Convert.ToString(r("T1")))
                            runningSNo += 1
                        End While
                    End Using
                End Using

                ' --- 2. DPB Account (Account Type | DPB) ---
                Dim queryDPB As String = "SELECT [Account No], [Account Type], [T1] FROM [DPB] WHERE [Entry Date] = @targetDate ORDER BY CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER) ASC, rowid ASC;"
                ' DPB rows take Type from their own Account Type column and get the fixed Purpose
                ' "DPB".
                Using cmdDPB As New SQLiteCommand(queryDPB, con)
                    cmdDPB.Parameters.AddWithValue("@targetDate", targetDate)
                    Using r As SQLiteDataReader = cmdDPB.ExecuteReader()
                        While r.Read()
                            dtAll.Rows.Add(runningSNo, Convert.ToString(r("Account No")), Convert.ToString(r("Account Type")), "DPB", Convert.ToString(r("T1")))
                            runningSNo += 1
                        End While
                    End Using
                End Using

                ' --- 3. Name Change (Account No | Scheme | Name Change | Purpose combine) ---
                Dim queryNC As String = "SELECT [Account number], [Scheme], [Old Name], [New Name], [T1] FROM [NameChange] WHERE [Date] = @targetDate ORDER BY CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER) ASC, rowid ASC;"
                ' NameChange uses an [Account number] column and filters on [Date] instead of
                ' [Entry Date].
                Using cmdNC As New SQLiteCommand(queryNC, con)
                    cmdNC.Parameters.AddWithValue("@targetDate", targetDate)
                    Using r As SQLiteDataReader = cmdNC.ExecuteReader()
                        While r.Read()
                            ' For example, T1 "X", Old Name "A" and New Name "B" give "X, Old
                            ' name- A, New name- B". A NULL column becomes an empty string.
                            Dim t1Combined As String = String.Format("{0}, Old name- {1}, New name- {2}",
                                                         Convert.ToString(r("T1")),
                                                         Convert.ToString(r("Old Name")),
                                                         Convert.ToString(r("New Name")))
                            dtAll.Rows.Add(runningSNo, Convert.ToString(r("Account number")), Convert.ToString(r("Scheme")), "Name Change", t1Combined)
                            runningSNo += 1
                        End While
                    End Using
                End Using

                ' --- 4. Transfer (Account No | Scheme | Transfer | Purpose combine) ---
                Dim queryTrans As String = "SELECT [Account number], [Scheme], [Source SOL ID], [Target SOL ID], [T1] FROM [Transfer] WHERE [Entry Date] = @targetDate ORDER BY CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER) ASC, rowid ASC;"
                ' Transfer also reads [Account number] but filters on [Entry Date].
                Using cmdTrans As New SQLiteCommand(queryTrans, con)
                    cmdTrans.Parameters.AddWithValue("@targetDate", targetDate)
                    Using r As SQLiteDataReader = cmdTrans.ExecuteReader()
                        While r.Read()
                            ' For example, T1 "X", source "A" and target "B" give "X, Transfer
                            ' From- A, To- B".
                            Dim t1Combined As String = String.Format("{0}, Transfer From- {1}, To- {2}",
                                                         Convert.ToString(r("T1")),
                                                         Convert.ToString(r("Source SOL ID")),
                                                         Convert.ToString(r("Target SOL ID")))
                            dtAll.Rows.Add(runningSNo, Convert.ToString(r("Account number")), Convert.ToString(r("Scheme")), "Transfer", t1Combined)
                            runningSNo += 1
                        End While
                    End Using
                End Using

                ' --- 5. Freeze (Account No | Account Type | Freeze or UnFreeze | Remarks combine) ---
                Dim queryFreeze As String = "SELECT [Account No], [Account Type], [Freeze or Unfreeze Type], [Remarks], [T1] FROM [Freeze] WHERE [Entry Date] = @targetDate ORDER BY CAST(NULLIF(TRIM([SlNo]), '') AS INTEGER) ASC, rowid ASC;"
                ' For Freeze rows, the Purpose column shows the freeze or unfreeze type, and the
                ' remarks are appended after T1.
                Using cmdFreeze As New SQLiteCommand(queryFreeze, con)
                    cmdFreeze.Parameters.AddWithValue("@targetDate", targetDate)
                    Using r As SQLiteDataReader = cmdFreeze.ExecuteReader()
                        While r.Read()
                            Dim t1Combined As String = String.Format("{0}, {1}",
                                                         Convert.ToString(r("T1")),
                                                         Convert.ToString(r("Remarks")))
                            ' The remarks column becomes T1 and Remarks joined by a comma, for
                            ' example "X, Y".
                            dtAll.Rows.Add(runningSNo, Convert.ToString(r("Account No")), Convert.ToString(r("Account Type")), Convert.ToString(r("Freeze or Unfreeze Type")), t1Combined)
                            runningSNo += 1
                        End While
                    End Using
                End Using

                ' Binding happens after the connection is closed, because the DataTable holds all
                ' rows in memory.
                con.Close()
            End Using

            ' Bind the completed grouped table to the targeted DataGridView
            dgv.DataSource = dtAll

            ' Auto-resize columns to fit content
            dgv.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

            ' Scroll to and highlight the bottom-most row if records exist
            If dgv.Rows.Count > 0 Then
                ' When rows exist, the grid scrolls to the last row, which comes from the last
                ' section that returned data.
                Dim lastIndex As Integer = dgv.Rows.Count - 1
                dgv.ClearSelection()
                dgv.FirstDisplayedScrollingRowIndex = lastIndex
                dgv.Rows(lastIndex).Selected = True
            Else
                ' The "no results" message appears only when none of the five tables has a row for
                ' that date.
                MsgBox("No records found across all modules for " & targetDate, vbInformation, "No Results")
            End If

        Catch ex As Exception
            MsgBox("Error loading combined date records: " & ex.Message, vbCritical, "Database Load Error")
        End Try
    End Sub

    ' --- Button: Remove selected row in DgvTransfer from the view ---
    Private Sub Button11_Click(sender As Object, e As EventArgs)
        DeleteSelectedRowFromGridOnly(DgvTransfer)
    End Sub

    ' --- Dedicated Procedure to delete selected row from the DataGridView ONLY ---
    Public Sub DeleteSelectedRowFromGridOnly(dgv As DataGridView)
        ' Only the displayed data changes. No adapter update or SQL command is run, so a reload
        ' brings the row back.
        If dgv.CurrentRow Is Nothing OrElse dgv.CurrentRow.IsNewRow Then
            MsgBox("Please select a valid row to remove from the display.", vbExclamation, "No Selection")
            Exit Sub
        End If

        If MsgBox("Remove selected row from the view? (Database will not be affected)", vbQuestion + vbYesNo, "Confirm Remove") = vbYes Then
            Try
                ' Safely remove row from the visual UI
                ' Method A: If binding a DataTable directly
                If dgv.DataSource IsNot Nothing Then
                    ' How the row is removed depends on what the grid is bound to: a DataTable, a
                    ' DataView or unbound rows.
                    If TypeOf dgv.DataSource Is DataTable Then
                        Dim dt As DataTable = CType(dgv.DataSource, DataTable)
                        ' DataBoundItem gives the underlying row even when the grid is sorted. The
                        ' index fallback below assumes grid order matches table order.
                        Dim drv As DataRowView = TryCast(dgv.CurrentRow.DataBoundItem, DataRowView)
                        If drv IsNot Nothing Then
                            drv.Row.Delete()
                        Else
                            dt.Rows(dgv.CurrentRow.Index).Delete()
                        End If
                        ' AcceptChanges removes the row from the table entirely instead of leaving
                        ' it marked Deleted in memory.
                        dt.AcceptChanges()
                    ElseIf TypeOf dgv.DataSource Is DataView Then
                        ' A bound DataView is edited through its own Delete, using the grid index
                        ' as the view index.
                        CType(dgv.DataSource, DataView).Delete(dgv.CurrentRow.Index)
                    Else
                        ' Any other data source, or an unbound grid, is changed through the grid's
                        ' own row collection.
                        dgv.Rows.Remove(dgv.CurrentRow)
                    End If
                Else
                    dgv.Rows.Remove(dgv.CurrentRow)
                End If

                ' Automatically re-sync rows back to 1, 2, 3... visually
                RenumberGridSerialNumbers(dgv)

                ' By this point, the remaining rows have been renumbered in the grid.
                MsgBox("Row removed from grid view successfully.", vbInformation, "Removed")
            Catch ex As Exception
                MsgBox("Error removing row from grid: " & ex.Message, vbCritical, "Grid Operation Error")
            End Try
        End If
    End Sub

    ' --- Helper function to quickly refresh labels in the grid view ---
    Private Sub RenumberGridSerialNumbers(dgv As DataGridView)
        ' The method looks for SlNo, used by the register grids, or S.No, used by the combined
        ' grid. If neither column exists, nothing is changed. For example, removing row 2 from
        ' rows 1, 2, 3 relabels them 1, 2, and the database is not touched.
        Dim snoColumn As String = ""
        If dgv.Columns.Contains("SlNo") Then
            snoColumn = "SlNo"
        ElseIf dgv.Columns.Contains("S.No") Then
            snoColumn = "S.No"
        End If

        If Not String.IsNullOrEmpty(snoColumn) Then
            For i As Integer = 0 To dgv.Rows.Count - 1
                ' The placeholder new row is skipped, so only real rows receive numbers.
                If Not dgv.Rows(i).IsNewRow Then
                    dgv.Rows(i).Cells(snoColumn).Value = (i + 1).ToString()
                End If
            Next
        End If
    End Sub

End Class
