' Records passbook issues as rows in two SQLite stock tables, keeping a running balance on every
' row. It also fills two scheme lists, saves edits from an entry grid, and copies office codes to
' the clipboard. Button2_Click checks the second set of inputs, prints PrintDocument2 and, when
' CheckBox1 is ticked, calls SavePBStock1. SavePBStock1 inserts an issue row only after checks on
' the date, duplicates, opening stock and prior balance, then RecalculatePBStock1 rewrites SNo and
' Balance for the whole table. SavePBStock and RecalculatePBStock do the same against Pbstock
' using the first set of controls, while the grid code writes MultiEntryTable1 either cell by cell
' or in one pass over the bound DataTable.
Imports System
Imports System.Data
Imports System.Windows.Forms
Imports System.Data.SQLite
Imports System.IO
Imports System.Data.OleDb
Imports System.Globalization
Partial Public Class PBCover
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The checks run in order and stop at the first empty input, moving focus there. Office is
    ''' tested as typed, while account and scheme are tested after trimming.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If CBOffice2.Text = "" Then
            MsgBox("Select Office Name.", vbExclamation)
            CBOffice2.Focus()
            Exit Sub
        End If
        If TBacc1.Text.Trim = "" Then
            MsgBox("Enter Account Number.", vbExclamation)
            TBacc1.Focus()
            Exit Sub
        End If
        If TBsch1.Text.Trim = "" Then
            MsgBox("Enter Scheme.", vbExclamation)
            TBsch1.Focus()
            Exit Sub
        End If

        ' An empty printer name leaves PrinterSettings unchanged, so the document prints to the
        ' printer it already names.
        Dim cfname As String = GetPrinterName()
        If cfname <> "" Then PrintDocument2.PrinterSettings.PrinterName = cfname
        ' Printing comes before the stock step, so none of the checks in SavePBStock1 can stop a
        ' cover from printing.
        PrintDocument2.Print()

        ' Stock is touched only when CheckBox1 is ticked; otherwise this click just prints and
        ' resets the account box.
        If CheckBox1.Checked = True Then
            SavePBStock1()
            pblable.Visible = True
            pblable.Text = "Passbook Stock updated-Last saved acc no is " & TBacc1.Text
        End If
        UpdateLblSB5A()
        ' Only the account number is cleared; office and scheme keep their values so consecutive
        ' covers for the same office need just a new account.
        TBacc1.Text = ""
        CBOffice2.Focus()

    End Sub
    ''' <summary>
    ''' Adds one passbook issue to PBStock1 from the second set of controls (TBacc1, ComboBox11,
    ''' TBsch1, CBOffice2) and TBDate. Every refusal shows a message and returns before anything is
    ''' written. The row goes in with Receipt 0 and Balance 0, and the true Balance and SNo come
    ''' only from RecalculatePBStock1, which runs after the connection here is closed.
    ''' </summary>
    Private Sub SavePBStock1()
        ' Each method opens its own connection to SOLLAZA.db in the application folder and closes it
        ' before returning.
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        ' Version=3 selects the SQLite 3 file format; the same string is built in every database
        ' method here.
        Dim connStr As String = $"Data Source={dbPath};Version=3;"

        Using conn As New SQLiteConnection(connStr)
            conn.Open()
            ' A TBDate that is not dd-MM-yyyy is refused with a message. Date1 is
            ' kept as yyyy-MM-dd so that text comparison and ORDER BY on Date1 run year, then
            ' month, then day. The Date column keeps the text as typed.
            Dim parsedDate As DateTime
            If Not DateTime.TryParseExact(TBDate.Text.Trim(), "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, parsedDate) Then
                MsgBox("Invalid date format. Please enter the date in DD-MM-YYYY format.", MsgBoxStyle.Exclamation)
                TBDate.Focus()
                Exit Sub
            End If
            Dim entryDate As String = parsedDate.ToString("yyyy-MM-dd")
            Dim accNum As String = TBacc1.Text.Trim()

            ' Duplicate check for "NEW PB" accounts
            If ComboBox11.Text.Trim() = "NEW PB" Then
                ' ExecuteScalar returns Nothing when no row matches, which lets the save go on.
                ' Only NEW PB is checked, so the same account may get any number of FPB rows.
                Dim dupDateObj As Object = Nothing
                Using dupCheck As New SQLiteCommand("SELECT Date FROM PBStock1 WHERE NewAccount = @AccNum LIMIT 1", conn)
                    dupCheck.Parameters.AddWithValue("@AccNum", accNum)
                    dupDateObj = dupCheck.ExecuteScalar()
                End Using
                If dupDateObj IsNot Nothing AndAlso Not IsDBNull(dupDateObj) Then
                    ' The date shown is the Date column, i.e. the text as it was typed on the
                    ' earlier entry.
                    MsgBox("Passbook already issued for this account number on " & dupDateObj.ToString() & ".", MsgBoxStyle.Critical)
                    Exit Sub
                End If
            End If

            ' 1. Verification: Check if opening stock exists
            Dim rowCount As Integer = 0
            ' Any row at all counts as opening stock; with an empty table there is nothing to
            ' issue from and no balance to read.
            Using checkCmd As New SQLiteCommand("SELECT COUNT(*) FROM PBStock1", conn)
                rowCount = Convert.ToInt32(checkCmd.ExecuteScalar())
            End Using
            If rowCount = 0 Then
                MsgBox("Opening Passbook Balance is not available." & vbCrLf & "Please enter the opening stock first.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' 2. Verification: Check for valid previous balance (backdated balance POV)
            Dim prevBalanceObj As Object = Nothing
            ' Takes the balance of the latest row dated on or before the entry date, in the order
            ' of the recalculation below (a day's receipts before its issues, then ID). That
            ' balance is the stock on hand before this issue.
            Using balCmd As New SQLiteCommand("SELECT Balance FROM PBStock1 WHERE Date1 <= @CurrentDate ORDER BY Date1 DESC, CASE WHEN Receipt > 0 THEN 0 ELSE 1 END DESC, ID DESC LIMIT 1", conn)
                ' Both sides are zero-padded year-month-day text, so string comparison gives the
                ' same result as comparing the dates.
                balCmd.Parameters.AddWithValue("@CurrentDate", entryDate)
                prevBalanceObj = balCmd.ExecuteScalar()
            End Using
            ' When every stored row is dated after the entry date, nothing matches and an issue
            ' earlier than all stock is refused.
            If prevBalanceObj Is Nothing OrElse IsDBNull(prevBalanceObj) Then
                MsgBox("PB balance not available for the Backdated entry.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' A preceding balance of 1 or more allows the issue, and the recalculation then lowers
            ' it by one. For example, a balance of 1 becomes 0 on the new row. Only the balance
            ' just before the entry date is tested; rows dated later are each lowered by one in
            ' the recalculation without being checked here.
            If CInt(prevBalanceObj) <= 0 Then
                MsgBox("Passbook Balance for the preceding period is zero or negative." & vbCrLf & "Cannot issue passbook.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            Dim nextSNo As Integer = 1
            ' MAX+1 gives 1 on an empty table. The value is provisional, because
            ' RecalculatePBStock1 renumbers every SNo from 1 in date order.
            Using snoCmd As New SQLiteCommand("SELECT IFNULL(MAX(SNo),0)+1 FROM PBStock1", conn)
                nextSNo = CInt(snoCmd.ExecuteScalar())
            End Using

            ' For account types other than NEW PB and FPB, both columns stay empty and the account
            ' number is stored in neither.
            Dim newAccount As String = ""
            Dim freshPB As String = ""

            If ComboBox11.Text = "NEW PB" Then
                newAccount = accNum
            ElseIf ComboBox11.Text = "FPB" Then
                freshPB = accNum
            End If

            Dim insQuery As String = "INSERT INTO PBStock1 (SNo,Date,Date1,NewAccount,FreshPB,Scheme,AccType,OfficeName,Receipt,Balance) VALUES (@SNo,@Date,@Date1,@NewAccount,@FreshPB,@Scheme,@AccType,@OfficeName,@Receipt,@Balance)"
            Using insCmd As New SQLiteCommand(insQuery, conn)
                insCmd.Parameters.AddWithValue("@SNo", nextSNo)
                insCmd.Parameters.AddWithValue("@Date", TBDate.Text.Trim())
                insCmd.Parameters.AddWithValue("@Date1", entryDate)
                insCmd.Parameters.AddWithValue("@NewAccount", newAccount)
                insCmd.Parameters.AddWithValue("@FreshPB", freshPB)
                insCmd.Parameters.AddWithValue("@Scheme", TBsch1.Text.Trim())
                insCmd.Parameters.AddWithValue("@AccType", ComboBox11.Text.Trim())
                insCmd.Parameters.AddWithValue("@OfficeName", CBOffice2.Text.Trim())
                ' Receipt 0 marks this row as an issue, which the recalculation counts as minus
                ' one.
                insCmd.Parameters.AddWithValue("@Receipt", 0)
                insCmd.Parameters.AddWithValue("@Balance", 0)
                insCmd.ExecuteNonQuery()
            End Using
        End Using

        ' Recalculate and update the running balance for the entire table
        RecalculatePBStock1()
        MsgBox("Passbook stock saved successfully.", vbInformation)
    End Sub
    ''' <summary>
    ''' Rebuilds SNo and Balance for every PBStock1 row from nothing, starting at 0. A positive
    ''' Receipt adds its amount and any other row subtracts one. For example, rows receipt 10,
    ''' issue, issue, receipt 5, issue get balances 10, 9, 8, 13, 12 and SNo 1 to 5. Pbstock1 and
    ''' PBStock1 name the same table, since SQLite table names ignore case.
    ''' </summary>
    Private Sub RecalculatePBStock1()
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = $"Data Source={dbPath};Version=3;"

        Using conn As New SQLiteConnection(connStr)
            conn.Open()

            ' Fetch current entries sorted by Date1 ascending, then receipts before issuances
            Dim dataTable As New DataTable()
            ' Receipts come first within a day. For example, with a balance of 0 and a same-day
            ' issue and receipt of 5, the balances run 5 then 4 rather than -1 then 4. The balance
            ' lookup in SavePBStock1 relies on this same order.
            Using adapter As New SQLiteDataAdapter("SELECT ID, Receipt FROM Pbstock1 ORDER BY Date1 ASC, CASE WHEN Receipt > 0 THEN 0 ELSE 1 END ASC, ID ASC", conn)
                adapter.Fill(dataTable)
            End Using

            ' With no rows there is nothing to renumber.
            If dataTable.Rows.Count = 0 Then Exit Sub

            Dim runningBalance As Integer = 0
            Dim sequentialSNo As Integer = 1

            For Each row As DataRow In dataTable.Rows
                ' A NULL receipt is read as 0 and a negative one fails the > 0 test, so both count
                ' as an issue of one passbook.
                Dim receipt As Integer = If(IsDBNull(row("Receipt")), 0, CInt(row("Receipt")))

                If receipt > 0 Then
                    runningBalance += receipt
                Else
                    runningBalance -= 1
                End If

                ' Update row with new Sequential SNo and Balance
                Using updateCmd As New SQLiteCommand("UPDATE Pbstock1 SET SNo=@SNo, Balance=@Balance WHERE ID=@ID", conn)
                    updateCmd.Parameters.AddWithValue("@SNo", sequentialSNo)
                    updateCmd.Parameters.AddWithValue("@Balance", runningBalance)
                    updateCmd.Parameters.AddWithValue("@ID", CInt(row("ID")))
                    updateCmd.ExecuteNonQuery()
                End Using

                ' SNo follows the sorted order, so a backdated insert shifts the SNo of every
                ' later row up by one.
                sequentialSNo += 1
            Next
        End Using
    End Sub
    ''' <summary>
    ''' Does the same job as SavePBStock1, but on Pbstock with TBacc, ComboBox1, TBsch and
    ''' CBOffice1. Its balance lookup orders by Date1 and ID only, and it shows no message when the
    ''' save succeeds.
    ''' </summary>
    Private Sub SavePBStock()
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = $"Data Source={dbPath};Version=3;"

        Using conn As New SQLiteConnection(connStr)
            conn.Open()
            Dim parsedDate As DateTime
            If Not DateTime.TryParseExact(TBDate.Text.Trim(), "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, parsedDate) Then
                MsgBox("Invalid date format. Please enter the date in DD-MM-YYYY format.", MsgBoxStyle.Exclamation)
                TBDate.Focus()
                Exit Sub
            End If
            Dim entryDate As String = parsedDate.ToString("yyyy-MM-dd")
            ' TBDate is shared with SavePBStock1, so both tables take their entry date from the
            ' same box.
            Dim accNum As String = TBacc.Text.Trim()

            ' Duplicate check for "NEW PB" accounts
            If ComboBox1.Text.Trim() = "NEW PB" Then
                Dim dupDateObj As Object = Nothing
                Using dupCheck As New SQLiteCommand("SELECT Date FROM Pbstock WHERE NewAccount = @AccNum LIMIT 1", conn)
                    dupCheck.Parameters.AddWithValue("@AccNum", accNum)
                    dupDateObj = dupCheck.ExecuteScalar()
                End Using
                If dupDateObj IsNot Nothing AndAlso Not IsDBNull(dupDateObj) Then
                    MsgBox("Passbook already issued for this account number on " & dupDateObj.ToString() & ".", MsgBoxStyle.Critical)
                    Exit Sub
                End If
            End If

            ' 1. Verification: Check if opening stock exists
            Dim rowCount As Integer = 0
            Using checkCmd As New SQLiteCommand("SELECT COUNT(*) FROM Pbstock", conn)
                rowCount = Convert.ToInt32(checkCmd.ExecuteScalar())
            End Using
            If rowCount = 0 Then
                MsgBox("Opening Passbook Balance is not available." & vbCrLf & "Please enter the opening stock first.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' 2. Verification: Check for valid previous balance (backdated balance POV)
            Dim prevBalanceObj As Object = Nothing
            ' Without the receipt-first term, this picks the last row on or before the date in
            ' Date1, ID order. That is the same order RecalculatePBStock uses for this table.
            Using balCmd As New SQLiteCommand("SELECT Balance FROM Pbstock WHERE Date1 <= @CurrentDate ORDER BY Date1 DESC, ID DESC LIMIT 1", conn)
                balCmd.Parameters.AddWithValue("@CurrentDate", entryDate)
                prevBalanceObj = balCmd.ExecuteScalar()
            End Using
            If prevBalanceObj Is Nothing OrElse IsDBNull(prevBalanceObj) Then
                MsgBox("PB balance not available for the Backdated entry.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            If CInt(prevBalanceObj) <= 0 Then
                MsgBox("Passbook Balance for the preceding period is zero or negative." & vbCrLf & "Cannot issue passbook.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            Dim nextSNo As Integer = 1
            ' As in SavePBStock1, this SNo is replaced when RecalculatePBStock renumbers the
            ' table.
            Using snoCmd As New SQLiteCommand("SELECT IFNULL(MAX(SNo),0)+1 FROM Pbstock", conn)
                nextSNo = CInt(snoCmd.ExecuteScalar())
            End Using

            Dim newAccount As String = ""
            Dim freshPB As String = ""

            If ComboBox1.Text = "NEW PB" Then
                newAccount = accNum
            ElseIf ComboBox1.Text = "FPB" Then
                freshPB = accNum
            End If

            Dim insQuery As String = "INSERT INTO Pbstock (SNo,Date,Date1,NewAccount,FreshPB,Scheme,AccType,OfficeName,Receipt,Balance) VALUES (@SNo,@Date,@Date1,@NewAccount,@FreshPB,@Scheme,@AccType,@OfficeName,@Receipt,@Balance)"
            Using insCmd As New SQLiteCommand(insQuery, conn)
                insCmd.Parameters.AddWithValue("@SNo", nextSNo)
                insCmd.Parameters.AddWithValue("@Date", TBDate.Text.Trim())
                insCmd.Parameters.AddWithValue("@Date1", entryDate)
                insCmd.Parameters.AddWithValue("@NewAccount", newAccount)
                insCmd.Parameters.AddWithValue("@FreshPB", freshPB)
                insCmd.Parameters.AddWithValue("@Scheme", TBsch.Text.Trim())
                insCmd.Parameters.AddWithValue("@AccType", ComboBox1.Text.Trim())
                insCmd.Parameters.AddWithValue("@OfficeName", CBOffice1.Text.Trim())
                ' Receipt 0 makes RecalculatePBStock count this row as an issue of one.
                insCmd.Parameters.AddWithValue("@Receipt", 0)
                insCmd.Parameters.AddWithValue("@Balance", 0)
                insCmd.ExecuteNonQuery()
            End Using
        End Using

        ' Recalculate and update the running balance for the entire table
        RecalculatePBStock()
    End Sub
    ''' <summary>
    ''' Same running-balance rebuild as RecalculatePBStock1, but rows within a day are taken in ID
    ''' order only. For example, with a balance of 0, an issue stored before a same-day receipt of 5
    ''' gives -1 then 4.
    ''' </summary>
    Private Sub RecalculatePBStock()
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = $"Data Source={dbPath};Version=3;"

        Using conn As New SQLiteConnection(connStr)
            conn.Open()

            ' Fetch current entries sorted by Date1 ascending, then ID ascending
            Dim dataTable As New DataTable()
            ' Date1 sorts by calendar date because it is zero-padded year-month-day text.
            Using adapter As New SQLiteDataAdapter("SELECT ID, Receipt FROM Pbstock ORDER BY Date1 ASC, ID ASC", conn)
                adapter.Fill(dataTable)
            End Using

            If dataTable.Rows.Count = 0 Then Exit Sub

            Dim runningBalance As Integer = 0
            Dim sequentialSNo As Integer = 1

            For Each row As DataRow In dataTable.Rows
                Dim receipt As Integer = If(IsDBNull(row("Receipt")), 0, CInt(row("Receipt")))

                If receipt > 0 Then
                    runningBalance += receipt
                Else
                    runningBalance -= 1
                End If

                ' Update row with new Sequential SNo and Balance
                Using updateCmd As New SQLiteCommand("UPDATE Pbstock SET SNo=@SNo, Balance=@Balance WHERE ID=@ID", conn)
                    updateCmd.Parameters.AddWithValue("@SNo", sequentialSNo)
                    updateCmd.Parameters.AddWithValue("@Balance", runningBalance)
                    updateCmd.Parameters.AddWithValue("@ID", CInt(row("ID")))
                    updateCmd.ExecuteNonQuery()
                End Using

                sequentialSNo += 1
            Next
        End Using
    End Sub
    ''' <summary>
    ''' Replaces the TBsch list with every Schemes row whose Type is SB5. With no ORDER BY, the rows
    ''' arrive in whatever order SQLite returns them.
    ''' </summary>
    Private Sub LoadSB5Schemes()
        ' Database connection path
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"

        ' Open connection
        Using conn As New SQLiteConnection(connectionString)
            conn.Open()

            ' SQL query to fill Scheme dropdown with Type = 'SB5'
            Dim query As String = "SELECT Scheme FROM Schemes WHERE Type = 'SB5'"

            Using cmd As New SQLiteCommand(query, conn)
                Using reader As SQLiteDataReader = cmd.ExecuteReader()
                    ' Clearing before the read keeps repeated calls from adding the same schemes
                    ' twice.
                    TBsch.Items.Clear()
                    While reader.Read()
                        ' Add the Scheme string to the ComboBox
                        Dim schemeValue As String = reader("Scheme").ToString()
                        TBsch.Items.Add(schemeValue)
                    End While

                    ' Select the first scheme by default
                    If TBsch.Items.Count > 0 Then TBsch.SelectedIndex = 0
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Same as LoadSB5Schemes but for Type SB5A into TBsch1, the scheme box Button2_Click requires
    ''' to be filled.
    ''' </summary>
    Private Sub LoadSB5Achemes()
        ' Database connection path
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"

        ' Open connection
        Using conn As New SQLiteConnection(connectionString)
            conn.Open()

            ' SQL query to fill Scheme dropdown with Type = 'SB5A'
            Dim query As String = "SELECT Scheme FROM Schemes WHERE Type = 'SB5A'"

            Using cmd As New SQLiteCommand(query, conn)
                Using reader As SQLiteDataReader = cmd.ExecuteReader()
                    TBsch1.Items.Clear()
                    While reader.Read()
                        ' Add the Scheme string to the ComboBox
                        Dim schemeValue As String = reader("Scheme").ToString()
                        TBsch1.Items.Add(schemeValue)
                    End While

                    ' Select the first scheme by default
                    If TBsch1.Items.Count > 0 Then TBsch1.SelectedIndex = 0
                End Using
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Writes a single edited cell straight to MultiEntryTable1, using the ID held in the same grid
    ''' row. Only the four columns listed below are saved this way; other edits wait for
    ''' BtnSave50Rows_Click.
    ''' </summary>
    Private Sub DgvSB5_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DgvSB5.CellValueChanged
        ' Ensure valid cell index
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return

        ' Columns allowed for in-line editing in 50-row Grid
        Dim colName As String = DgvSB5.Columns(e.ColumnIndex).Name
        ' The column name is placed into the SQL text inside brackets, and only these four fixed
        ' names reach that point.
        If colName = "NomNo" OrElse colName = "AcctNo" OrElse colName = "Remarks1" OrElse colName = "Remarks2" Then
            Dim row = DgvSB5.Rows(e.RowIndex)

            ' A row without a numeric ID has no stored record to update; such rows are handled by
            ' BtnSave50Rows_Click.
            If row.Cells("ID").Value Is Nothing OrElse Not IsNumeric(row.Cells("ID").Value) Then
                Return ' Do not attempt to update empty rows not previously saved
            End If

            Dim idVal As Integer = Convert.ToInt32(row.Cells("ID").Value)
            ' A Nothing cell becomes an empty string. A DBNull cell also yields an empty string
            ' through ToString.
            Dim newVal As String = If(row.Cells(colName).Value IsNot Nothing, row.Cells(colName).Value.ToString().Trim(), "")

            ' Update Database
            Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
            Dim connStr As String = $"Data Source={dbPath};Version=3;"

            ' A failed update leaves the database unchanged without notice. The edited row still
            ' counts as changed in the bound table, so the save button writes it again.
            Try
                Using conn As New SQLiteConnection(connStr)
                    conn.Open()
                    Dim query As String = $"UPDATE MultiEntryTable1 SET [{colName}] = @Val WHERE ID = @ID"
                    Using cmd As New SQLiteCommand(query, conn)
                        cmd.Parameters.AddWithValue("@Val", newVal)
                        cmd.Parameters.AddWithValue("@ID", idVal)
                        cmd.ExecuteNonQuery()
                    End Using
                End Using
            Catch ex As Exception
                ' Do not annoy user with MessageBox on every keystroke dynamically.
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Walks the DataTable behind DgvSB5 and acts on each row by its RowState. Deleted rows are
    ''' removed by their original ID, Added rows are inserted, and Modified rows with a numeric ID
    ''' are rewritten in all ten fields. Unchanged and Detached rows are skipped. The grid is
    ''' reloaded only after every statement succeeds.
    ''' </summary>
    Private Sub BtnSave50Rows_Click(sender As Object, e As EventArgs) Handles BtnSave50Rows.Click
        ' Force commit of current active edit
        DgvSB5.EndEdit()

        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = $"Data Source={dbPath};Version=3;"

        Try
            Dim dt As DataTable = TryCast(DgvSB5.DataSource, DataTable)
            ' A grid not bound to a DataTable saves nothing and shows no message.
            If dt Is Nothing Then Return

            Using conn As New SQLiteConnection(connStr)
                conn.Open()
                ' Rows marked Deleted are still present in dt.Rows, which is why the loop can see
                ' them.
                For Each dr As DataRow In dt.Rows
                    ' A deleted row's fields can be read only in their original version; a row that was
                    ' stored is deleted from the table too.
                    If dr.RowState = DataRowState.Deleted Then
                        Dim oldId As Object = dr("ID", DataRowVersion.Original)
                        ' A deleted row without a numeric original ID has no stored record, so no
                        ' DELETE is sent.
                        If Not IsDBNull(oldId) AndAlso IsNumeric(oldId) Then
                            Using cmd As New SQLiteCommand("DELETE FROM MultiEntryTable1 WHERE ID=@ID", conn)
                                cmd.Parameters.AddWithValue("@ID", Convert.ToInt32(oldId))
                                cmd.ExecuteNonQuery()
                            End Using
                        End If
                    ElseIf dr.RowState <> DataRowState.Unchanged AndAlso dr.RowState <> DataRowState.Detached Then
                        ' Check if row is completely empty
                        Dim isEmpty As Boolean = True
                        ' A row counts as empty when every column except ID is NULL or blank.
                        ' Empty rows are neither inserted nor updated, so a stored row whose
                        ' fields were all cleared keeps its old values.
                        For Each col As DataColumn In dt.Columns
                            If col.ColumnName <> "ID" AndAlso Not IsDBNull(dr(col)) AndAlso dr(col).ToString().Trim() <> "" Then
                                isEmpty = False
                                Exit For
                            End If
                        Next

                        If Not isEmpty Then
                            ' ID is not supplied, so the database decides it; the reload
                            ' afterwards brings it into the grid.
                            If dr.RowState = DataRowState.Added Then
                                ' Perform INSERT (all fields)
                                Dim insCmdStr As String = "INSERT INTO MultiEntryTable1 (SNo, BO, RefNo, Amount, NomNo, AcctNo, Remarks, Remarks1, Remarks2, Date) VALUES (@SNo, @BO, @RefNo, @Amount, @NomNo, @AcctNo, @Remarks, @Remarks1, @Remarks2, @Date)"
                                Using cmd As New SQLiteCommand(insCmdStr, conn)
                                    ' Every field, Amount and Date included, is sent as trimmed
                                    ' text, and a DBNull field is sent as an empty string.
                                    cmd.Parameters.AddWithValue("@SNo", dr("SNo").ToString().Trim())
                                    cmd.Parameters.AddWithValue("@BO", dr("BO").ToString().Trim())
                                    cmd.Parameters.AddWithValue("@RefNo", dr("RefNo").ToString().Trim())
                                    cmd.Parameters.AddWithValue("@Amount", dr("Amount").ToString().Trim())
                                    cmd.Parameters.AddWithValue("@NomNo", dr("NomNo").ToString().Trim())
                                    cmd.Parameters.AddWithValue("@AcctNo", dr("AcctNo").ToString().Trim())
                                    cmd.Parameters.AddWithValue("@Remarks", dr("Remarks").ToString().Trim())
                                    cmd.Parameters.AddWithValue("@Remarks1", dr("Remarks1").ToString().Trim())
                                    cmd.Parameters.AddWithValue("@Remarks2", dr("Remarks2").ToString().Trim())
                                    cmd.Parameters.AddWithValue("@Date", dr("Date").ToString().Trim())
                                    cmd.ExecuteNonQuery()
                                End Using
                            ElseIf dr.RowState = DataRowState.Modified AndAlso Not IsDBNull(dr("ID")) AndAlso IsNumeric(dr("ID")) Then
                                ' Perform UPDATE for all fields
                                Dim updCmdStr As String = "UPDATE MultiEntryTable1 SET SNo=@SNo, BO=@BO, RefNo=@RefNo, Amount=@Amount, NomNo=@NomNo, AcctNo=@AcctNo, Remarks=@Remarks, Remarks1=@Remarks1, Remarks2=@Remarks2, Date=@Date WHERE ID=@ID"
                                ' A Modified row whose ID is empty matches neither branch and is
                                ' not written.
                                Using cmd As New SQLiteCommand(updCmdStr, conn)
                                    cmd.Parameters.AddWithValue("@SNo", dr("SNo").ToString().Trim())
                                    cmd.Parameters.AddWithValue("@BO", dr("BO").ToString().Trim())
                                    cmd.Parameters.AddWithValue("@RefNo", dr("RefNo").ToString().Trim())
                                    cmd.Parameters.AddWithValue("@Amount", dr("Amount").ToString().Trim())
                                    cmd.Parameters.AddWithValue("@NomNo", dr("NomNo").ToString().Trim())
                                    cmd.Parameters.AddWithValue("@AcctNo", dr("AcctNo").ToString().Trim())
                                    cmd.Parameters.AddWithValue("@Remarks", dr("Remarks").ToString().Trim())
                                    cmd.Parameters.AddWithValue("@Remarks1", dr("Remarks1").ToString().Trim())
                                    cmd.Parameters.AddWithValue("@Remarks2", dr("Remarks2").ToString().Trim())
                                    cmd.Parameters.AddWithValue("@Date", dr("Date").ToString().Trim())
                                    cmd.Parameters.AddWithValue("@ID", Convert.ToInt32(dr("ID")))
                                    cmd.ExecuteNonQuery()
                                End Using
                            End If
                        End If
                    End If
                Next
            End Using

            ' Reloading shows the stored state in the grid.
            Load50RowsToGrid()
            MessageBox.Show("Changes saved successfully.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            ' Any error ends the loop and shows its message. Statements already run stay in the
            ' database, because each one runs on its own without a shared transaction.
            MessageBox.Show("Error saving data: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the trimmed B1 text so it can be pasted elsewhere. Text made only of spaces counts as
    ''' empty. The guard also keeps Clipboard.SetText from being handed an empty string, which it
    ''' refuses with an exception.
    ''' </summary>
    Private Sub BO1_Click(sender As Object, e As EventArgs) Handles BO1.Click
        If Not String.IsNullOrWhiteSpace(B1.Text) Then
            Clipboard.SetText(B1.Text.Trim())
            MessageBox.Show("Copied to clipboard: " & B1.Text.Trim(), "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("BO new account code for BO1 is empty.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Same as BO1_Click, for the B2 box.
    ''' </summary>
    Private Sub BO2_Click(sender As Object, e As EventArgs) Handles BO2.Click
        If Not String.IsNullOrWhiteSpace(B2.Text) Then
            Clipboard.SetText(B2.Text.Trim())
            MessageBox.Show("Copied to clipboard: " & B2.Text.Trim(), "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("BO new account code for BO2 is empty.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Same as BO1_Click, for the B3 box.
    ''' </summary>
    Private Sub BO3_Click(sender As Object, e As EventArgs) Handles BO3.Click
        If Not String.IsNullOrWhiteSpace(B3.Text) Then
            Clipboard.SetText(B3.Text.Trim())
            MessageBox.Show("Copied to clipboard: " & B3.Text.Trim(), "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("BO new account code for BO3 is empty.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Same as BO1_Click, for the B4 box.
    ''' </summary>
    Private Sub BO4_Click(sender As Object, e As EventArgs) Handles BO4.Click
        If Not String.IsNullOrWhiteSpace(B4.Text) Then
            Clipboard.SetText(B4.Text.Trim())
            MessageBox.Show("Copied to clipboard: " & B4.Text.Trim(), "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("BO new account code for BO4 is empty.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Same as BO1_Click, for the B5 box; each button reads only its own box.
    ''' </summary>
    Private Sub BO5_Click(sender As Object, e As EventArgs) Handles BO5.Click
        If Not String.IsNullOrWhiteSpace(B5.Text) Then
            Clipboard.SetText(B5.Text.Trim())
            MessageBox.Show("Copied to clipboard: " & B5.Text.Trim(), "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("BO new account code for BO5 is empty.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub
End Class
