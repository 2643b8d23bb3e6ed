' Stages receipt records from a CSV file in the TempInt table of the SOLLAZA.db SQLite database
' beside the executable. The user can correct them in a grid, and the accepted receipt dates are
' then copied into the working financial-year column of MasterTable. The form clears TempInt on
' load. Button4 imports and classifies each CSV row against MasterTable, Button2 rewrites TempInt
' from the edited grid, and Button3 transfers the rows whose Status is VALID and then deletes
' them. The year column name is built from txtWorkingFY, so import and transfer must run with the
' same year text. LoadTempIntGrid refills and colours the grid after each of these steps.
Imports System.Data.SQLite
Imports System.IO
Imports System.Globalization

Public Class TempInt

    ''' <summary>
    ''' Imports a two-column CSV (account number, date of receipt) into TempInt. Each row is checked
    ''' against MasterTable and given a Status: a combination of INVALID, INVALID DATE, Already
    ''' received, or VALID. It then shows the per-category totals and reloads the grid. Rows are
    ''' never written to MasterTable here; that happens only in Button3_Click.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        Try

            ' Check Working Financial Year first
            If String.IsNullOrWhiteSpace(txtWorkingFY.Text) Then

                MsgBox("Please specify the Working Financial Year in txtWorkingFY before importing.",
                   MsgBoxStyle.Exclamation,
                   "Financial Year Required")

                Exit Sub

            End If

            ' Build MasterTable column name
            Dim masterFYColumn As String =
            "FY_" & txtWorkingFY.Text.Trim.Replace("-", "_")

            ' The column name goes into the SQL text inside brackets because identifiers cannot be
            ' bound as parameters. Only letters, digits and underscores are allowed. For example,
            ' the year text "A-B" becomes "FY_A_B" and passes, while "A/B" becomes "FY_A/B" and is
            ' rejected.
            If Not masterFYColumn.All(Function(ch) Char.IsLetterOrDigit(ch) OrElse ch = "_"c) Then

                MsgBox("Invalid Working Financial Year.",
                   MsgBoxStyle.Exclamation,
                   "Financial Year Required")

                Exit Sub

            End If

            ' Select CSV
            Dim ofd As New OpenFileDialog

            ofd.Filter = "CSV Files (*.csv)|*.csv"
            ofd.Title = "Select CSV File"

            If ofd.ShowDialog <> DialogResult.OK Then Exit Sub

            lblStatus.Text = "Preparing Import..."
            ' DoEvents lets the status label repaint before the blocking file and database work
            ' starts on the UI thread.
            Application.DoEvents()

            ' Temp CSV path
            Dim tempPath As String =
            System.Windows.Forms.Application.StartupPath & "\TempCSV.csv"

            ' File.Copy without the overwrite flag throws if the target exists, so any copy left
            ' over from a previous import is removed first.
            If File.Exists(tempPath) Then
                File.Delete(tempPath)
            End If

            ' All further reading uses this copy in the startup folder, not the file the user
            ' picked.
            File.Copy(ofd.FileName, tempPath)

            lblStatus.Text = "Importing Data..."
            Application.DoEvents()

            ' DB path
            Dim dbPath As String =
                  "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"

            ' invalidCount covers all three invalid statuses. totalRecords counts only rows
            ' actually inserted, so blank lines and skipped empty accounts are not included.
            Dim totalRecords As Integer = 0
            Dim invalidCount As Integer = 0
            Dim alreadyReceivedCount As Integer = 0
            Dim validCount As Integer = 0

            ' All methods open SOLLAZA.db beside the executable with the same connection string.
            Using mycon As New SQLiteConnection(dbPath)

                mycon.Open()

                ' Clear TempInt
                Dim del As String = "DELETE FROM TempInt"

                ' This DELETE runs before the transaction begins, so it takes effect immediately.
                ' If the import later aborts, TempInt is left empty rather than holding the
                ' previous batch.
                Using cmdDel As New SQLiteCommand(del, mycon)
                    cmdDel.ExecuteNonQuery()
                End Using

                ' Read CSV
                Dim rows() As String = File.ReadAllLines(tempPath)

                ' The inserts and the MasterTable lookups share one transaction. Leaving the Using
                ' block without reaching Commit, for example through Exit Sub or an exception,
                ' disposes it uncommitted and discards every row inserted so far.
                Using trans As SQLiteTransaction = mycon.BeginTransaction

                    Dim sql2 As String =
                        "INSERT INTO TempInt (" &
                        "[AccountNo], " &
                        "[Date of Receipt], " &
                        "[Status]) " &
                        "VALUES (" &
                        "@acc, @dt, @status)"

                    ' The insert command and its three parameters are created once, and only their
                    ' values change per row.
                    Using cmd As New SQLiteCommand(sql2, mycon, trans)

                        cmd.Parameters.Add("@acc", DbType.String)
                        cmd.Parameters.Add("@dt", DbType.String)
                        cmd.Parameters.Add("@status", DbType.String)

                        For i As Integer = 0 To rows.Length - 1

                            ' Progress is refreshed every 50 lines. It shows the rows inserted so
                            ' far against the raw line count, so at i = 100 with two blank lines
                            ' skipped the label reads "Imported 98 of N rows".
                            If i Mod 50 = 0 Then
                                lblStatus.Text =
                                    "Imported " & totalRecords &
                                    " of " & rows.Length & " rows..."

                                Application.DoEvents()
                            End If

                            ' Blank or whitespace-only lines are skipped without being inserted or
                            ' counted.
                            If String.IsNullOrWhiteSpace(rows(i)) Then Continue For

                            Dim values() As String =
                                rows(i).Split(","c)

                            ' A single line with no comma aborts the whole import, not just that
                            ' line. Any columns after the second are ignored.
                            If values.Length < 2 Then

                                MsgBox("Invalid CSV File." & vbCrLf & vbCrLf &
                                   "CSV must contain:" & vbCrLf &
                                   "Column A = Account Number" & vbCrLf &
                                   "Column B = Date of Receipt",
                                   MsgBoxStyle.Critical,
                                   "Invalid File")

                                lblStatus.Text = "Invalid File"

                                Exit Sub

                            End If

                            Dim acc As String = values(0).Trim

                            ' Wrong header detection
                            If acc.ToUpper.Contains("SOLID") OrElse
                       acc.ToUpper.Contains("SCHEME") OrElse
                       acc.ToUpper.Contains("OBRANCH") OrElse
                       acc.ToUpper.Contains("ACCOUNT NUMBER") OrElse
                       acc.ToUpper.Contains("SNO") OrElse
                       acc.ToUpper.Contains("FRZD") Then

                                ' The keywords are matched as case-insensitive substrings of
                                ' column A on every line, so a header row or a differently shaped
                                ' export stops the import. A header that matches none of them is
                                ' not detected and is inserted as an ordinary row.
                                MsgBox("Invalid CSV File Selected." & vbCrLf & vbCrLf &
                                  "Please select a CSV containing only:" & vbCrLf &
                                  "Column A = Account Number" & vbCrLf &
                                  "Column B = Date of Receipt",
                                  MsgBoxStyle.Critical,
                                  "Wrong File")

                                lblStatus.Text = "Wrong File"

                                Exit Sub

                            End If

                            ' Clean account number
                            acc = acc.Replace("""", "")
                            ' Quotes and embedded spaces are removed so that values like "12 345"
                            ' or quoted numbers match MasterTable.AccountNo.
                            acc = acc.Replace(" ", "")

                            ' A trailing ".0" is dropped because spreadsheets can save numeric
                            ' accounts as decimals. For example, 1234567890.0 becomes 1234567890.
                            If acc.EndsWith(".0") Then
                                acc = acc.Substring(0, acc.Length - 2)
                            End If

                            ' Accounts of 9 or 11 characters get a leading zero, making 10 or 12.
                            ' For example, 123456789 becomes 0123456789. Other lengths are kept as
                            ' they are.
                            If acc.Length = 9 OrElse acc.Length = 11 Then
                                acc = "0" & acc
                            End If

                            ' Dots are turned into slashes so that dd.MM.yyyy input can satisfy
                            ' the dd/MM/yyyy check below. The converted text is what gets stored
                            ' in TempInt.
                            Dim dt As String =
                            values(1).Trim.Replace(".", "/")

                            ' Basic empty account check
                            If acc = "" Then Continue For

                            ' --------------------------------------------------
                            ' Validate account against MasterTable
                            ' --------------------------------------------------

                            Dim accountExists As Boolean = False
                            ' existingDate stays empty when the account is missing or its year
                            ' column is NULL, which is what lets a row reach VALID.
                            Dim existingDate As String = ""

                            ' Only the first matching MasterTable row is read. Any row at all sets
                            ' accountExists, whatever the value of the year column.
                            Dim selectSql As String =
                                   "SELECT [" & masterFYColumn & "] " &
                                   "FROM MasterTable " &
                                   "WHERE AccountNo=@acc"

                            Using selectCmd As New SQLiteCommand(
                                    selectSql,
                                    mycon,
                                    trans
                                )

                                selectCmd.Parameters.AddWithValue("@acc", acc)

                                Using reader As SQLiteDataReader =
                                        selectCmd.ExecuteReader

                                    If reader.Read Then

                                        accountExists = True

                                        If Not reader.IsDBNull(0) Then
                                            existingDate =
                                                reader.GetString(0).Trim
                                        End If

                                    End If

                                End Using

                            End Using

                            ' --------------------------------------------------
                            ' Validate date format dd/MM/yyyy
                            ' --------------------------------------------------

                            Dim parsedDate As Date
                            ' The format is exact, so a single-digit day or month, a two-digit
                            ' year, or any extra text makes the date invalid.
                            Dim dateValid As Boolean =
                       Date.TryParseExact(
                           dt,
                           "dd/MM/yyyy",
                           System.Globalization.CultureInfo.InvariantCulture,
                           System.Globalization.DateTimeStyles.None,
                           parsedDate
                       )

                            ' --------------------------------------------------
                            ' Determine Status
                            ' --------------------------------------------------

                            Dim rowStatus As String = "VALID"

                            ' The checks run in priority order: a missing account plus a bad date,
                            ' a missing account, a bad date, an already filled year column, and
                            ' otherwise VALID. A row gets exactly one status and increments
                            ' exactly one counter.
                            If accountExists = False AndAlso dateValid = False Then

                                rowStatus = "INVALID ACCOUNT + DATE"
                                invalidCount += 1

                            ElseIf accountExists = False Then

                                rowStatus = "INVALID"
                                invalidCount += 1

                            ElseIf dateValid = False Then

                                rowStatus = "INVALID DATE"
                                invalidCount += 1

                            ElseIf Not String.IsNullOrEmpty(existingDate) Then

                                ' The stored MasterTable date is shown with dots instead of
                                ' slashes in the status text. Because the status is no longer
                                ' exactly VALID, Button3 will not transfer the row.
                                Dim displayDate As String =
                                    existingDate.Replace("/", ".")

                                rowStatus =
                                    "Already received on " &
                                    displayDate

                                alreadyReceivedCount += 1

                            Else

                                validCount += 1

                            End If

                            ' Insert row

                            cmd.Parameters("@acc").Value = acc
                            cmd.Parameters("@dt").Value = dt
                            cmd.Parameters("@status").Value = rowStatus

                            ' Every non-blank row with an account is inserted, whatever its
                            ' status, so rejected rows stay visible in the grid for correction.
                            cmd.ExecuteNonQuery()

                            totalRecords += 1

                        Next

                    End Using

                    ' Only at this point do the imported rows become permanent.
                    trans.Commit()

                End Using

                mycon.Close()

            End Using

            ' Update labels

            LB1.Text =
        "Total no of Accounts imported: " &
        totalRecords

            LB2.Text =
        "Total no of invalid Accounts: " &
        invalidCount

            LB3.Text =
        "Total no of Accounts already Received: " &
        alreadyReceivedCount

            LB4.Text =
        "Total no of valid accounts for transfer: " &
        validCount

            ' The four summary labels are hidden on form load and appear only after the first
            ' successful import.
            LB1.Visible = True
            LB2.Visible = True
            LB3.Visible = True
            LB4.Visible = True

            ' The grid is refilled from the committed table so it reflects exactly what Button3
            ' will see.
            LoadTempIntGrid()

            lblStatus.Text = "Import Completed"

            MsgBox(totalRecords &
               " rows imported successfully." & vbCrLf & vbCrLf &
               "Invalid accounts, invalid dates, and already received entries are shown on top.",
               MsgBoxStyle.Information,
               "Import Completed")

        Catch ex As Exception

            ' Any failure while copying, reading or writing lands here. An open transaction has
            ' already been disposed uncommitted by its Using block.
            lblStatus.Text = "Error"

            MsgBox(ex.Message,
               MsgBoxStyle.Critical,
               "Import Error")

        End Try

    End Sub

    ''' <summary>
    ''' Reloads every TempInt row into DgvInt with problem rows first. It also highlights account
    ''' and date problems; the date check is done again on each grid row.
    ''' </summary>
    Private Sub LoadTempIntGrid()

        Try

            lblStatus.Text = "Loading Grid..."
            Application.DoEvents()

            Dim path As String =
                  "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"

            Using mycon As New SQLiteConnection(path)

                mycon.Open()
                ' Rows sort by status rank: account and date invalid first, then account invalid,
                ' then date invalid. VALID and "Already received on" rows share the last rank and
                ' are ordered by AccountNo alone.
                Dim sql As String =
    "SELECT * FROM TempInt ORDER BY " &
    "CASE WHEN Status='INVALID ACCOUNT + DATE' THEN 0 " &
    "WHEN Status='INVALID' THEN 1 " &
    "WHEN Status='INVALID DATE' THEN 2 " &
    "ELSE 3 END, AccountNo"
                Dim da As New SQLiteDataAdapter(sql, mycon)

                Dim dt As New DataTable
                da.Fill(dt)

                ' Binding the filled DataTable makes later edits to cells change that table. Those
                ' edits reach the database only through Button2_Click.
                DgvInt.DataSource = dt
                DgvInt.AutoSizeColumnsMode =
                        DataGridViewAutoSizeColumnsMode.AllCells

                DgvInt.AllowUserToAddRows = False

                ' Highlight invalid accounts
                For Each row As DataGridViewRow In DgvInt.Rows

                    ' With AllowUserToAddRows off there is no placeholder row, but the check keeps
                    ' the loop correct if that setting changes.
                    If row.IsNewRow Then Continue For

                    Dim status As String = ""

                    ' Get Status value
                    If row.Cells("Status").Value IsNot Nothing Then
                        status = row.Cells("Status").Value.ToString()
                    End If

                    ' Highlight ENTIRE invalid row
                    If status = "INVALID" Then
                        ' Only the exact text INVALID colours the whole row. Rows marked INVALID
                        ' ACCOUNT + DATE instead get just the red date cell below.
                        row.DefaultCellStyle.BackColor = Color.Yellow
                    End If

                    ' Red highlight for invalid date

                    Dim dtVal As Date

                    If row.Cells("Date of Receipt").Value IsNot Nothing Then

                        ' The date cell is re-parsed with the same exact dd/MM/yyyy rule used at
                        ' import. This catches bad dates written back through Button2_Click, which
                        ' does not check dates itself.
                        If Not Date.TryParseExact(
                   row.Cells("Date of Receipt").Value.ToString().Trim(),
                   "dd/MM/yyyy",
                   System.Globalization.CultureInfo.InvariantCulture,
                   System.Globalization.DateTimeStyles.None,
                   dtVal) Then

                            ' Red cell
                            row.Cells("Date of Receipt").Style.BackColor = Color.Red
                            row.Cells("Date of Receipt").Style.ForeColor = Color.White

                            ' Update Status text for consistency
                            If status = "INVALID" OrElse status = "INVALID ACCOUNT + DATE" Then

                                ' Changing the status here alters only the bound DataTable, not
                                ' TempInt. Button2_Click recomputes statuses from scratch when
                                ' saving.
                                row.Cells("Status").Value = "INVALID ACCOUNT + DATE"

                            Else

                                row.Cells("Status").Value = "INVALID DATE"

                            End If

                        End If

                    End If

                Next

                mycon.Close()

            End Using

            lblStatus.Text = "Grid Loaded Successfully"

        Catch ex As Exception

            lblStatus.Text = "Error"

            MsgBox(ex.Message,
           MsgBoxStyle.Critical)

        End Try

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

    End Sub

    ''' <summary>
    ''' Saves grid edits by replacing the whole contents of TempInt with the current grid rows. Each
    ''' row is re-marked VALID or INVALID solely on whether its account exists in MasterTable.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Try

            lblStatus.Text = "Saving Changes..."
            Application.DoEvents()

            ' EndEdit commits the cell being typed in, so its new value is included in the save.
            DgvInt.EndEdit()

            Dim path As String =
            "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"

            Using mycon As New SQLiteConnection(path)

                mycon.Open()

                ' Clear old data
                Dim del As String = "DELETE FROM TempInt"

                ' As in the import, this DELETE commits on its own before the transaction. A
                ' failure during the inserts leaves TempInt empty.
                Using cmdDel As New SQLiteCommand(del, mycon)
                    cmdDel.ExecuteNonQuery()
                End Using

                Using trans As SQLiteTransaction = mycon.BeginTransaction()

                    Dim sql2 As String =
                "INSERT INTO TempInt " &
                "([AccountNo], [Date of Receipt], [Status]) " &
                "VALUES (@acc,@dt,@status)"

                    Using cmd As New SQLiteCommand(sql2, mycon, trans)

                        cmd.Parameters.Add("@acc", DbType.String)
                        cmd.Parameters.Add("@dt", DbType.String)
                        cmd.Parameters.Add("@status", DbType.String)

                        For Each row As DataGridViewRow In DgvInt.Rows

                            If row.IsNewRow Then Continue For

                            ' Rows missing an account or a date cell value are dropped from
                            ' TempInt on save.
                            If row.Cells("AccountNo").Value Is Nothing Then Continue For
                            If row.Cells("Date of Receipt").Value Is Nothing Then Continue For

                            Dim acc As String =
                    row.Cells("AccountNo").Value.ToString().Trim()

                            Dim dtVal As String =
                    row.Cells("Date of Receipt").Value.ToString().Trim()

                            If acc = "" Then Continue For

                            ' Check account exists in MasterTable
                            Dim exists As Integer = 0

                            Dim selectSql As String =
                    "SELECT COUNT(*) FROM MasterTable WHERE AccountNo=@acc"

                            ' Counting matches gives 0 for an unknown account and 1 or more for a
                            ' known one, whatever the year column holds.
                            Using selectCmd As New SQLiteCommand(selectSql, mycon)

                                selectCmd.Parameters.AddWithValue("@acc", acc)

                                exists =
                        Convert.ToInt32(selectCmd.ExecuteScalar())

                            End Using

                            ' Set Status
                            Dim status As String = ""

                            ' Dates and already filled year columns are not judged here. The grid
                            ' reload afterwards flags bad dates on screen, and Button3 re-checks
                            ' the date and skips filled columns during transfer.
                            If exists = 0 Then

                                status = "INVALID"

                            Else

                                status = "VALID"

                            End If

                            ' Insert row
                            cmd.Parameters("@acc").Value = acc
                            cmd.Parameters("@dt").Value = dtVal
                            cmd.Parameters("@status").Value = status

                            cmd.ExecuteNonQuery()

                        Next

                    End Using

                    trans.Commit()

                End Using

                mycon.Close()

            End Using

            ' Reload grid
            LoadTempIntGrid()

            ' LoadTempIntGrid has already set its own status text; this overwrites it with the
            ' result of the save.
            lblStatus.Text = "Changes Saved"

            MsgBox("Grid Changes Saved Successfully",
               MsgBoxStyle.Information)

        Catch ex As Exception

            lblStatus.Text = "Error"

            MsgBox(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Copies the receipt date of every VALID TempInt row into the working year column of
    ''' MasterTable, then removes the VALID rows from TempInt. The reads, updates, status changes
    ''' and deletion share one transaction, so on failure none of them stay.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Try

            lblStatus.Text = "Transferring Data..."
            Application.DoEvents()

            If String.IsNullOrWhiteSpace(txtWorkingFY.Text) Then

                MsgBox("Enter Working Financial Year", MsgBoxStyle.Exclamation)

                Exit Sub

            End If

            ' The name is built and validated exactly as in the import, so the same year text
            ' targets the same column.
            Dim masterFYColumn As String =
            "FY_" & txtWorkingFY.Text.Trim.Replace("-", "_")

            If Not masterFYColumn.All(Function(ch) Char.IsLetterOrDigit(ch) OrElse ch = "_"c) Then

                MsgBox("Invalid Working Financial Year", MsgBoxStyle.Exclamation)

                Exit Sub

            End If

            Dim path As String =
            "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"

            Dim counter As Integer = 0
            ' Rows with unparseable dates are collected here rather than updated while the reader
            ' over TempInt is still open.
            Dim badDateRows As New List(Of String())

            Using mycon As New SQLiteConnection(path)

                mycon.Open()

                Using trans As SQLiteTransaction = mycon.BeginTransaction

                    ' Read VALID rows only
                    Dim sql As String =
                    "SELECT [AccountNo], [Date of Receipt] " &
                    "FROM TempInt WHERE Status='VALID'"

                    Using cmd As New SQLiteCommand(sql, mycon, trans)

                        Using rdr As SQLiteDataReader = cmd.ExecuteReader

                            ' Prepared update command
                            ' Only transfers if MasterTable date is EMPTY
                            Dim upd As String =
                    "UPDATE MasterTable " &
                    "SET [" & masterFYColumn & "] = @dt " &
                    "WHERE AccountNo = @acc " &
                    "AND ([" & masterFYColumn & "] IS NULL OR TRIM([" & masterFYColumn & "]) = '')"

                            ' The UPDATE text built above is reused for each row with fresh
                            ' parameters. Its WHERE clause leaves an already filled year column
                            ' unchanged.
                            Do While rdr.Read

                                Dim acc As String =
                        rdr("AccountNo").ToString()

                                Dim dtVal As String =
                        rdr("Date of Receipt").ToString().Trim()

                                ' Validate date format
                                Dim parsedDate As Date

                                ' The date is checked again because Button2_Click can mark a row
                                ' VALID without checking its date.
                                If Date.TryParseExact(
                        dtVal,
                        "dd/MM/yyyy",
                        System.Globalization.CultureInfo.InvariantCulture,
                        System.Globalization.DateTimeStyles.None,
                        parsedDate) Then

                                    Using ucmd As New SQLiteCommand(
upd, mycon, trans)

                                        ucmd.Parameters.AddWithValue(
                    "@dt", dtVal)

                                        ucmd.Parameters.AddWithValue(
                    "@acc", acc)

                                        Dim rows As Integer =
                    ucmd.ExecuteNonQuery()

                                        ' Count only successful transfers
                                        If rows > 0 Then

                                            ' A row counts only when the UPDATE changed a
                                            ' MasterTable row. For example, with 10 VALID rows
                                            ' where 2 accounts already have a date and 1 date is
                                            ' malformed, counter ends at 7.
                                            counter += 1

                                        End If

                                    End Using

                                Else

                                    ' The pair of account and trimmed date text is kept so the
                                    ' matching TempInt row can be found again below.
                                    badDateRows.Add({acc, dtVal})

                                End If

                            Loop

                        End Using

                    End Using

                    ' This runs after the reader has been disposed. It moves bad-date rows out of
                    ' VALID so the cleanup DELETE keeps them for correction.
                    For Each bad As String() In badDateRows
                        Using mcmd As New SQLiteCommand(
                        "UPDATE TempInt SET Status='INVALID DATE' " &
                        "WHERE Status='VALID' AND AccountNo=@acc AND TRIM([Date of Receipt])=@dt",
                        mycon, trans)
                            mcmd.Parameters.AddWithValue("@acc", bad(0))
                            mcmd.Parameters.AddWithValue("@dt", bad(1))
                            mcmd.ExecuteNonQuery()
                        End Using
                    Next

                    ' Clear valid rows after transfer
                    Dim cleanSql As String =
                    "DELETE FROM TempInt " &
                    "WHERE Status='VALID'"

                    ' Every VALID row is deleted, including ones skipped for an already filled
                    ' column. Rows skipped for a bad date were marked INVALID DATE above, so they
                    ' stay in TempInt with the other non-VALID rows for correction.
                    Using cmd As New SQLiteCommand(
                    cleanSql, mycon, trans)

                        cmd.ExecuteNonQuery()

                    End Using

                    ' The MasterTable updates, the status changes and the deletion of VALID rows
                    ' all become permanent together.
                    trans.Commit()

                End Using

                mycon.Close()

            End Using

            ' After the transfer the grid shows only the remaining non-VALID rows.
            LoadTempIntGrid()

            lblStatus.Text =
            counter & " Records Transferred"

            ' The count excludes VALID rows skipped because their year column already held a date;
            ' those rows are still deleted from TempInt.
            MsgBox(counter &
               " Records Updated Successfully. Close the BO intrest posting module and open again to update the data from DB in the list of received accounts." & vbCrLf &
               "(Existing dates were preserved and left untouched)",
               MsgBoxStyle.Information,
               "Transfer Completed")

        Catch ex As Exception

            lblStatus.Text = "Error"

            MsgBox(ex.Message,
               MsgBoxStyle.Critical,
               "Transfer Error")

        End Try

    End Sub

    ''' <summary>
    ''' On every opening of the form, the working year is loaded from SystemConfig and TempInt is
    ''' emptied, so each session starts with no staged rows.
    ''' </summary>
    Private Sub TempInt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LB1.Visible = False
        LB2.Visible = False
        LB3.Visible = False
        LB4.Visible = False

        ' Force maximize
        Me.WindowState = FormWindowState.Maximized

        ' Center panel
        CenterPanel()


        Try

            lblStatus.Text = "Loading System..."
            Application.DoEvents()

            Dim dbPath As String =
            "Data Source=" &
             Application.StartupPath &
             "\SOLLAZA.db;Version=3;"

            Using mycon As New SQLiteConnection(dbPath)

                mycon.Open()

                ' ==========================================
                ' Load Working FY from SystemConfig
                ' ==========================================

                Dim cfgCmd As New SQLiteCommand(
              "SELECT Value FROM SystemConfig WHERE [Key]='WorkingFY' LIMIT 1",
              mycon)

                ' ExecuteScalar returns Nothing when no WorkingFY key exists and DBNull when its
                ' value is NULL. Both cases leave txtWorkingFY empty, which blocks import and
                ' transfer until a year is typed.
                Dim cfgValue As Object = cfgCmd.ExecuteScalar
                cfgCmd.Dispose()

                If cfgValue IsNot Nothing AndAlso
               Not IsDBNull(cfgValue) Then

                    Dim fyValue As String =
                    cfgValue.ToString.Trim

                    txtWorkingFY.Text = fyValue

                Else

                    txtWorkingFY.Text = ""

                End If

                ' ==========================================
                ' Clear TempInt table
                ' ==========================================

                Dim del As String =
              "DELETE FROM TempInt"

                ' Rows left from an earlier session are discarded here, including ones that were
                ' never transferred.
                Using delCmd As New SQLiteCommand(
              del,
              mycon)

                    delCmd.ExecuteNonQuery()

                End Using

                mycon.Close()

            End Using

            ' ==========================================
            ' Load TempInt grid
            ' ==========================================

            LoadTempIntGrid()

            ' ==========================================
            ' Grid settings
            ' ==========================================

            DgvInt.AllowUserToAddRows = False

            ' Grid behaviour is fixed after the first load. Later reloads reapply only the
            ' auto-size and no-add-row settings.
            DgvInt.SelectionMode =
            DataGridViewSelectionMode.FullRowSelect

            DgvInt.MultiSelect = False

            DgvInt.AutoSizeColumnsMode =
            DataGridViewAutoSizeColumnsMode.AllCells

            ' The window is maximized a second time after the data work, matching the setting made
            ' before CenterPanel.
            Me.WindowState = FormWindowState.Maximized

            lblStatus.Text = "System Ready"

        Catch ex As Exception

            lblStatus.Text = "Load Failed"

            MsgBox(ex.Message,
               MsgBoxStyle.Critical,
               "System Error")

        End Try

    End Sub

    ' Keeps panel centered on resize
    Private Sub CenterPanel()

        ' Assigning Anchor after Dock clears the Dock setting. The panel therefore keeps its own
        ' size and is positioned by the Left and Top arithmetic below.
        Panel1.Dock = DockStyle.Fill
        Panel1.Anchor = AnchorStyles.None

        ' Integer division centres the panel. For example, a 1000-wide client area and a 600-wide
        ' panel give Left = 200. A panel wider than the client area gets a negative Left.
        Panel1.Left =
        (Me.ClientSize.Width -
         Panel1.Width) \ 2

        Panel1.Top =
        (Me.ClientSize.Height -
         Panel1.Height) \ 2

        ' Top is clamped to 0 so a panel taller than the window keeps its top edge visible. Left
        ' has no such clamp.
        If Panel1.Top < 0 Then
            Panel1.Top = 0
        End If

    End Sub

    ''' <summary>
    ''' The panel is re-centred on every resize, including the resize caused by maximizing during
    ''' load.
    ''' </summary>
    Private Sub TempInt_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        CenterPanel()
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub
End Class
