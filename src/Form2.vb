' Manages the import screen for the SQLite database kept in the application's startup folder. It
' stores the chosen LOT folder path and imports a detailed transaction workbook from that folder
' into BOTrans. It also imports per-office deposit and withdrawal totals from a second workbook
' into BOnamesck. The workbook imports open Excel through COM interop, copy the sheet into an
' in-memory array, write inside a transaction and free Excel through ReleaseObject. The
' transaction imports replace BOTrans rows for the report's value date, add unknown office codes
' to BOnamesck with blank names, rebuild BOTranstemp and then open BOVouchers. TextBox1 holds the
' folder path every import reads: it is filled from SystemConfig at load and overwritten by the
' folder picker.
Imports System.Data.SQLite
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Threading

Public Class Form2


    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Refuses to save a folder until BOnamesck has at least one row. It then lets the user pick a
    ''' folder whose last segment is named LOT and upserts that path into SystemConfig under the key
    ''' LOT. Every failure after the configuration check, including Cancel, reaches the outer Catch
    ''' and shows as a warning dialog.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' ---- Check if BO configuration is complete ----
        Dim dbPath As String = IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim constr As String = $"Data Source={dbPath};Version=3;"

        Using con As New SQLiteConnection(constr)
            Try
                con.Open()

                ' Check if BOnamesck table has data
                Dim checkQuery As String = "SELECT COUNT(*) FROM BOnamesck;"
                Using cmd As New SQLiteCommand(checkQuery, con)
                    ' Convert.ToInt32 turns the scalar into an Integer, whatever numeric type the
                    ' provider returns for COUNT(*).
                    Dim count As Integer = Convert.ToInt32(cmd.ExecuteScalar())

                    If count = 0 Then
                        MessageBox.Show("No configuration data found. Please configure the BO names and details first.", "Configuration Missing", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ' Return leaves the whole handler, and the enclosing Using blocks still
                        ' dispose the command and the connection.
                        Return
                    End If
                End Using

            Catch ex As Exception
                ' A missing table or an unreadable database ends up here and also stops the
                ' handler, so no folder dialog is shown.
                MessageBox.Show("Error checking configuration: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try
        End Using

        Try
            ' ---- Open folder selection dialog ----
            Using fbd As New FolderBrowserDialog()

                fbd.Description = "Select LOT Folder"

                ' The current path is preselected only while it still exists on disk; otherwise
                ' the dialog opens at its default location.
                If Not String.IsNullOrWhiteSpace(TextBox1.Text) AndAlso Directory.Exists(TextBox1.Text) Then
                    fbd.SelectedPath = TextBox1.Text
                End If

                ' Stop when CANCEL is clicked
                If fbd.ShowDialog() <> DialogResult.OK Then
                    ' Cancel is turned into an exception so the outer Catch shows "Folder not
                    ' selected" and nothing is written.
                    Throw New Exception("Folder not selected")
                End If

                Dim selectedPath As String = fbd.SelectedPath

                ' ---- Validate folder name ----
                Dim lotFolder As New DirectoryInfo(selectedPath)

                ' Only the final folder name is compared, uppercased first, so lot, Lot and LOT
                ' all pass. A folder named LOT2 or LOTS is rejected.
                If lotFolder.Name.ToUpper() <> "LOT" Then
                    Throw New Exception("Please select LOT folder only")
                End If

                ' TextBox1 is updated before the database write, so if the insert throws, the form
                ' shows the new path while SystemConfig keeps the old one.
                TextBox1.Text = selectedPath


                ' ---- Save to database ----
                Using connect As New SQLiteConnection(constr)
                    connect.Open()

                    ' SQLite accepts ON CONFLICT(Key) only when SystemConfig.Key has a unique
                    ' index or primary key. When a LOT row already exists, only its Value is
                    ' replaced, so repeated saves never add a second LOT row.
                    Dim query As String = "INSERT INTO SystemConfig (Key, Value) VALUES ('LOT', @val) ON CONFLICT(Key) DO UPDATE SET Value = excluded.Value;"

                    Using cmd As New SQLiteCommand(query, connect)
                        cmd.Parameters.AddWithValue("@val", selectedPath)
                        cmd.ExecuteNonQuery()
                    End Using
                End Using

                MessageBox.Show("Folder Saved Successfully in Database!", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub


    ''' <summary>
    ''' Startup order: the grid and Label3 come from BOnamesck, the window is maximized and Panel1
    ''' centred, TextBox1 is filled from SystemConfig, and the configuration check runs last.
    ''' </summary>
    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Errors while loading the grid only show a message; they do not stop the rest of the
        ' load.
        LoadIPPBGrid()

        Me.WindowState = FormWindowState.Maximized
        ' Centring runs after maximizing so it uses the maximized client size; Form2_Resize keeps
        ' the panel centred from then on.
        CenterPanel()

        ' Load LOT folder path from database
        LoadLotFolderPathFromConfig()

        ' Kept hidden until an import handler shows it.
        ProgressBar1.Visible = False

        ' Check if configuration is complete
        Dim dbPath As String = IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim constr As String = $"Data Source={dbPath};Version=3;"

        Using con As New SQLiteConnection(constr)
            Try
                con.Open()

                Dim checkQuery As String = "SELECT COUNT(*) FROM BOnamesck;"
                Using cmd As New SQLiteCommand(checkQuery, con)
                    Dim count As Integer = Convert.ToInt32(cmd.ExecuteScalar())

                    ' Unlike the same check in Button2, an empty table here only warns and the
                    ' form stays open.
                    If count = 0 Then
                        MessageBox.Show("No configuration data found. Please configure the BO names first.", "Configuration Missing", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End Using

            Catch ex As Exception
                MessageBox.Show("Error checking configuration: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Any error opening SOLLAZA.db or reading BOnamesck closes the form.
                Me.Close()
            End Try
        End Using
    End Sub

    ' ===============================
    ' Load LOT folder path from config table
    ' ===============================
    Public Sub LoadLotFolderPathFromConfig()
        ' Fills TextBox1 from the SystemConfig row keyed LOT. A missing, NULL or blank value
        ' clears the box and asks the user to pick a folder first.
        Dim dbPath As String = IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")

        ' With no database file there is nothing to read, so it returns without a message and
        ' TextBox1 keeps its current text.
        If Not IO.File.Exists(dbPath) Then Exit Sub

        Dim constr As String = $"Data Source={dbPath};Version=3;"

        Try
            Using cn As New SQLiteConnection(constr)
                cn.Open()

                Dim sql As String = "SELECT Value FROM SystemConfig WHERE Key = 'LOT' LIMIT 1;"

                Using cmd As New SQLiteCommand(sql, cn)
                    Dim result As Object = cmd.ExecuteScalar()

                    ' ExecuteScalar gives Nothing when no row matches and DBNull when Value is
                    ' NULL; both, and whitespace-only text, count as a missing path.
                    If result IsNot Nothing AndAlso Not IsDBNull(result) AndAlso Not String.IsNullOrWhiteSpace(result.ToString()) Then
                        TextBox1.Text = result.ToString()
                    Else
                        TextBox1.Text = String.Empty
                        MessageBox.Show("LOT folder path not found. Please select the LOT folder path and then proceed.", "Folder Path Missing", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show("Error loading LOT folder configuration: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Imports the detailed transaction workbook. Each kept row is paired with the next numbered
    ''' row that has the same Tran ID. The whole sheet is copied to memory and Excel is closed
    ''' before any database work starts.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs)


        ' The import is refused while any BOVouchers window is open, because the import clears and
        ' refills BOTranstemp.
        If Application.OpenForms.OfType(Of BOVouchers)().Any() Then
            MsgBox("First close the BO Voucher Checking page and then try to import the data.", vbExclamation)
            Exit Sub
        End If

        Try
            ' Progress bar setup
            ProgressBar1.Visible = True
            ' Value is set before Maximum. Both values stay within the bar's default range of 0 to
            ' 100, and Value drops back to 5 once the folder is validated.
            ProgressBar1.Value = 10
            ProgressBar1.Maximum = 100


            Dim selectedPath As String = TextBox1.Text.Trim()
            If selectedPath = "" OrElse Not Directory.Exists(selectedPath) Then
                Throw New Exception("Invalid folder path")
            End If

            ProgressBar1.Value = 5 ' Folder validation done
            ' The handler runs entirely on the UI thread. DoEvents lets the bar repaint, and it
            ' also lets other queued UI events run in the middle of the import.
            Application.DoEvents()

            ' ---- Find REPORT file in LOT folder ----
            Dim reportFile As String = Directory.EnumerateFiles(selectedPath, "*.xls*").FirstOrDefault(
                Function(f)
                    ' The *.xls* pattern lists candidate files; a file qualifies only when its
                    ' base name is exactly REPORT or REPORTMIS in any case. The first match in
                    ' enumeration order wins.
                    Dim fname = IO.Path.GetFileNameWithoutExtension(f)
                    Return fname.Equals("REPORT", StringComparison.OrdinalIgnoreCase) OrElse fname.Equals("REPORTMIS", StringComparison.OrdinalIgnoreCase)
                End Function)

            ' FirstOrDefault returns Nothing when no file qualifies, and IsNullOrEmpty treats that
            ' as not found.
            If String.IsNullOrEmpty(reportFile) Then
                Throw New Exception("BO Detailed Report file not found")
            End If

            ProgressBar1.Value = 10 ' File found
            Application.DoEvents()

            ' ---- Check if SOLLAZA.db exists in app folder ----
            Dim dbPath As String = IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
            If Not File.Exists(dbPath) Then
                Throw New Exception("SOLLAZA.db not found")
            End If

            ' ---- Open Excel file ----
            Dim excelApp As New Microsoft.Office.Interop.Excel.Application()
            Dim wb As Microsoft.Office.Interop.Excel.Workbook = excelApp.Workbooks.Open(reportFile)
            ' Only the first sheet of the workbook is read.
            Dim ws As Microsoft.Office.Interop.Excel.Worksheet = wb.Sheets(1)

            ' -------------------------------
            ' Validate Report Type (Today or Previous Day)
            ' -------------------------------
            Dim reportHeader As String = If(ws.Range("L3").Value?.ToString().Trim(), "")
            ' Cell L3 must hold one of two exact titles, compared without regard to case. The
            ' title decides which columns hold the amounts.
            Dim isTodayReport As Boolean = reportHeader.Equals("Long Book Detailed Report - SDP & AO (Today)", StringComparison.OrdinalIgnoreCase)
            Dim isPrevDayReport As Boolean = reportHeader.Equals("Long Book Detailed Report - SDP & AO (Previous Day)", StringComparison.OrdinalIgnoreCase)

            If Not isTodayReport AndAlso Not isPrevDayReport Then
                ' This early Return skips the cleanup further down, so Excel is closed and its COM
                ' objects released here first.
                wb.Close(False)
                excelApp.Quit()
                ReleaseObject(ws)
                ReleaseObject(wb)
                ReleaseObject(excelApp)

                ProgressBar1.Visible = False
                MessageBox.Show("Report mismatch", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            ' ---- Balance column indexes based on report type ----
            Dim colDep As Integer = If(isTodayReport, 21, 20)   ' U for Today, T for Prev Day
            Dim colWdl As Integer = If(isTodayReport, 25, 24)   ' Y for Today, X for Prev Day

            ' ---- Find last row based on BO No column (column 3) ----
            Dim colTsaction As Integer = 25     ' Column Y
            ' Finds the last filled cell in column C by jumping up from the sheet's bottom row.
            ' Rows below it are ignored even when other columns hold data.
            Dim lastRow As Integer = ws.Cells(ws.Rows.Count, 3).End(Microsoft.Office.Interop.Excel.XlDirection.xlUp).Row

            ' ---- Read all data from Excel into memory ----
            Dim dataArray(,) As Object = CType(ws.Range(ws.Cells(1, 1), ws.Cells(lastRow, colTsaction)).Value, Object(,))

            ' The range always spans 25 columns, so its Value comes back as a 1-based Object(,)
            ' array. dataArray(i, c) is therefore sheet row i, column c, and reading through
            ' column 25 covers both layouts' withdrawal columns.
            ProgressBar1.Value = 20 ' Data reading done
            Application.DoEvents()

            ' ---- Close Excel immediately after reading ----
            wb.Close(False)
            ' Excel is quit and its references released as soon as the array is filled; everything
            ' after this point works on the in-memory copy.
            excelApp.Quit()
            ReleaseObject(ws)
            ReleaseObject(wb)
            ReleaseObject(excelApp)

            ' ---- Process data and insert into database ----
            Dim rowCount As Integer = 0
            Dim recordCount As Integer = 0
            Dim constr As String = "Data Source=" & dbPath & ";Version=3;"

            ' Keep track of the processed reversal vouchers to skip duplicate rows
            Dim processedVouchers As New HashSet(Of String)
            ' lastDate carries over from row to row. A row with an empty date cell reuses the
            ' previous row's date, and after the loop it holds the last kept row's date, which
            ' every post-processing query filters on.
            Dim lastDate As String = ""

            Using con As New SQLiteConnection(constr)
                con.Open()
                ' Disposing the transaction without Commit, as happens when an exception leaves
                ' this Using, rolls back the deletes and inserts made on this connection.
                Using txn = con.BeginTransaction()
                    Dim deletedOldData As Boolean = False

                    Dim query As String = "INSERT INTO [BOTrans] " &
                    "([SNo],[Type],[Account No],[Scheme],[Tran ID],[Value Date],[BO ID],[Deposit],[Wdl],[DI],[Rebate],[Trans Type]) " &
                    "VALUES (@SNO,@TYPE,@ACC,@SCHEME,@TRANID,@VDATE,@BOID,@DEP,@WDL,@DI,@REBATE,@TTYPE)"

                    ' One insert command is built once and reused for every row; only the
                    ' parameter values change between executions.
                    Dim cmd As New SQLiteCommand(query, con)

                    ' @SNO is typed Object so it can carry either an Integer counter or DBNull.
                    cmd.Parameters.Add("@SNO", DbType.Object)
                    cmd.Parameters.Add("@TYPE", DbType.String)
                    cmd.Parameters.Add("@ACC", DbType.String)
                    cmd.Parameters.Add("@SCHEME", DbType.String)
                    cmd.Parameters.Add("@TRANID", DbType.String)
                    cmd.Parameters.Add("@VDATE", DbType.String)
                    cmd.Parameters.Add("@BOID", DbType.String)
                    cmd.Parameters.Add("@DEP", DbType.Double)
                    cmd.Parameters.Add("@WDL", DbType.Double)
                    cmd.Parameters.Add("@DI", DbType.Double)
                    cmd.Parameters.Add("@REBATE", DbType.Double)
                    cmd.Parameters.Add("@TTYPE", DbType.String)

                    For i As Integer = 1 To lastRow

                        ' Update progress every 25 rows
                        If i Mod 25 = 0 OrElse i = lastRow Then
                            ' Maps the row position onto 20 to 75 percent. For example, row 50 of
                            ' 200 gives 20 + CInt(0.25 * 55) = 20 + 14 = 34, and the last row
                            ' gives 75; Math.Min keeps the value at or below 75.
                            Dim progressValue As Integer = 20 + CInt((CDbl(i) / CDbl(lastRow)) * 55)
                            ProgressBar1.Value = Math.Min(progressValue, 75)
                            Application.DoEvents()
                        End If

                        ' Only rows whose column C parses as an integer are treated as
                        ' transactions; blank cells and any other text fail TryParse and the row
                        ' is skipped.
                        Dim snoVal As String = If(dataArray(i, 3)?.ToString().Trim(), "")
                        Dim snoNo As Integer

                        If Integer.TryParse(snoVal, snoNo) Then
                            Dim typ As String = If(dataArray(i, 5)?.ToString().Trim(), "")
                            Dim tid As String = If(dataArray(i, 13)?.ToString().Trim(), "")

                            ' --- Prevent Duplicate RICT Rows ---
                            ' If it is a RICT (Reversal) type, only insert if we haven't seen this Tran ID before.
                            If typ.ToUpper() = "RICT" Then
                                ' The first RICT row for a Tran ID is kept and its ID recorded,
                                ' and later RICT rows with that ID are dropped. For this reason
                                ' the look-ahead below reads the partner row's figures into the
                                ' kept row.
                                If processedVouchers.Contains(tid) Then
                                    Continue For
                                Else
                                    processedVouchers.Add(tid)
                                End If
                            End If

                            Dim accNo As String = If(dataArray(i, 6)?.ToString().Trim(), "")
                            Dim scheme As String = If(dataArray(i, 9)?.ToString().Trim(), "")

                            ' --- Robust Date Parsing ---
                            Dim dateVal = dataArray(i, 15)
                            ' Cells Excel holds as dates arrive as DateTime and are written as
                            ' dd-MM-yyyy. Text is parsed with the current culture, and unparsable
                            ' text is stored trimmed but otherwise as it is. An empty cell leaves
                            ' lastDate unchanged.
                            If TypeOf dateVal Is DateTime Then
                                lastDate = DirectCast(dateVal, DateTime).ToString("dd-MM-yyyy")
                            ElseIf dateVal IsNot Nothing Then
                                Dim d As DateTime
                                If DateTime.TryParse(dateVal.ToString(), d) Then
                                    lastDate = d.ToString("dd-MM-yyyy")
                                Else
                                    lastDate = dateVal.ToString().Trim()
                                End If
                            End If

                            ' --- Delete old data for the specific Date only once ---
                            If Not deletedOldData AndAlso lastDate <> "" Then
                                ' Runs once, for the first non-empty date seen: stored rows for
                                ' that date are removed, so importing the same report again
                                ' replaces its rows instead of doubling them. Later rows with
                                ' other dates trigger no further delete.
                                Using delCmd As New SQLiteCommand("DELETE FROM [BOTrans] WHERE [Value Date]=@VDATE", con)
                                    delCmd.Parameters.AddWithValue("@VDATE", lastDate)
                                    delCmd.ExecuteNonQuery()
                                End Using
                                deletedOldData = True
                            End If

                            ' Column P text; the BO code is pulled out of it by a regular
                            ' expression after pairing.
                            Dim bo As String = If(dataArray(i, 16)?.ToString().Trim(), "")

                            ' --- Parsing Amounts ---
                            Dim rowDep As Double = 0
                            ' Commas are stripped before parsing. A blank or non-numeric cell
                            ' leaves the amount at 0, and TryParse reads the number with the
                            ' current culture.
                            Double.TryParse(dataArray(i, colDep)?.ToString().Replace(",", ""), rowDep)

                            Dim rowWdl As Double = 0
                            Double.TryParse(dataArray(i, colWdl)?.ToString().Replace(",", ""), rowWdl)


                            ' --- Cross-Row Balance Recovery & Direction alignment ---
                            Dim cdDep As Double = 0
                            Dim cdWdl As Double = 0
                            Dim nextAcc As String = ""
                            Dim nextBo As String = ""
                            Dim foundPart2 As Boolean = False

                            ' Look at the next numbered row of the same transaction to get its amount detail
                            For nr As Integer = i + 1 To lastRow
                                ' Scans forward, skipping rows without an integer in column C. At
                                ' the first numbered row, a different Tran ID stops the scan with
                                ' foundPart2 False; a matching ID supplies that row's account, BO
                                ' text and amounts. The scan runs for every row type, but only
                                ' RICT rows use its results.
                                Dim nextSno As String = If(dataArray(nr, 3)?.ToString().Trim(), "")
                                Dim nextNo As Integer
                                If Integer.TryParse(nextSno, nextNo) Then
                                    If If(dataArray(nr, 13)?.ToString().Trim(), "") <> tid Then Exit For

                                    nextAcc = If(dataArray(nr, 6)?.ToString().Trim(), "")
                                    nextBo = If(dataArray(nr, 16)?.ToString().Trim(), "")

                                    Double.TryParse(dataArray(nr, colDep)?.ToString().Replace(",", ""), cdDep)
                                    Double.TryParse(dataArray(nr, colWdl)?.ToString().Replace(",", ""), cdWdl)
                                    foundPart2 = True
                                    Exit For
                                End If
                            Next

                            ' These defaults are the row's own figures. They are stored unchanged
                            ' for non-RICT rows, and for RICT rows whose partner is missing or
                            ' matches none of the account endings checked below.
                            Dim finalDep As Double = rowDep
                            Dim finalWdl As Double = rowWdl
                            Dim finalAcc As String = accNo
                            Dim finalBo As String = bo
                            Dim balWDep As Double = 0
                            Dim balWDl As Double = 0

                            ' Calculate original balance based on pairing
                            If typ.ToUpper() = "RICT" AndAlso foundPart2 Then
                                ' When either account ends in 0384 or SA04, the larger of the two
                                ' deposits is stored as the deposit, with that row's account and
                                ' BO text, and the smaller goes to DI. Withdrawal is zeroed.
                                ' Example: this row deposits 150 and the partner 3000, giving
                                ' Deposit 3000 from the partner and DI 150.
                                If accNo.EndsWith("0384") OrElse accNo.EndsWith("SA04") OrElse nextAcc.EndsWith("0384") OrElse nextAcc.EndsWith("SA04") Then
                                    If cdDep > rowDep Then
                                        finalDep = cdDep
                                        finalAcc = nextAcc
                                        finalBo = nextBo
                                        balWDep = rowDep
                                    Else
                                        finalDep = rowDep
                                        finalAcc = accNo
                                        finalBo = bo
                                        balWDep = cdDep
                                    End If
                                    finalWdl = 0
                                ElseIf accNo.EndsWith("0327") OrElse nextAcc.EndsWith("0327") Then
                                    ' The row not ending in 0327 supplies the account, BO text and
                                    ' deposit, and the 0327 row's withdrawal goes to Rebate.
                                    ' Example: this row ends in 0327 with withdrawal 40 and the
                                    ' partner deposits 900, so the stored row has the partner's
                                    ' account, Deposit 900 and Rebate 40.
                                    If accNo.EndsWith("0327") Then
                                        finalDep = cdDep
                                        finalAcc = nextAcc
                                        finalBo = nextBo
                                        balWDl = rowWdl
                                    Else
                                        finalDep = rowDep
                                        finalAcc = accNo
                                        finalBo = bo
                                        balWDl = cdWdl
                                    End If
                                    finalWdl = 0
                                End If
                            ElseIf rowDep > 0 Then
                                ' For unpaired rows, a positive deposit zeroes the withdrawal;
                                ' otherwise the row's own withdrawal is kept.
                                finalWdl = 0 ' Purely deposit
                            Else
                                finalWdl = rowWdl
                            End If

                            ' --- Apply BO extraction ---
                            Dim boMatch As Match = Regex.Match(finalBo, "BO\d{11}")
                            ' Takes the first case-sensitive BO followed by exactly 11 digits. For
                            ' example, the text X BO12345678901 Y yields BO12345678901. Text
                            ' without such a code gives an empty BO ID, which the new-office
                            ' queries below skip.
                            Dim extractedBoNo As String = If(boMatch.Success, boMatch.Value, "")

                            ' --- Insert into DB ---
                            cmd.Parameters("@SNO").Value = If(typ.ToUpper() = "RICT", CType(Threading.Interlocked.Increment(recordCount), Object), DBNull.Value)
                            ' SNo, set just above, numbers the kept RICT rows 1, 2, 3 and so on in
                            ' sheet order, because Interlocked.Increment returns the new value.
                            ' All other types get NULL.
                            cmd.Parameters("@TYPE").Value = typ
                            cmd.Parameters("@ACC").Value = finalAcc
                            cmd.Parameters("@SCHEME").Value = scheme
                            cmd.Parameters("@TRANID").Value = tid
                            cmd.Parameters("@VDATE").Value = lastDate
                            cmd.Parameters("@BOID").Value = extractedBoNo   ' always BO-format string
                            cmd.Parameters("@DEP").Value = finalDep
                            cmd.Parameters("@WDL").Value = finalWdl
                            cmd.Parameters("@DI").Value = balWDep
                            cmd.Parameters("@REBATE").Value = balWDl
                            ' Trans Type is derived, not read from the sheet: a positive final
                            ' deposit gives Deposit, and zero or a negative value gives
                            ' Withdrawal.
                            cmd.Parameters("@TTYPE").Value = If(finalDep > 0, "Deposit", "Withdrawal")

                            cmd.ExecuteNonQuery()
                            rowCount += 1
                        End If
                    Next

                    ' The rollback also undoes the date delete, so a file with no numbered rows
                    ' leaves earlier data as it was.
                    If rowCount = 0 Then
                        txn.Rollback()
                        con.Close()
                        ProgressBar1.Visible = False
                        MessageBox.Show("No transactions found in the file.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    End If

                    ProgressBar1.Value = 80 ' Database operations complete
                    Application.DoEvents()

                    ' ---- Check for new office codes and prompt for names if missing ----
                    Dim newCodesCount As Integer = 0

                    ' Counts the distinct non-empty BO IDs stored under lastDate that have no
                    ' matching Facility ID in BOnamesck yet.
                    Dim checkNewBOQuery As String = "SELECT COUNT(DISTINCT [BO ID]) FROM BOTrans WHERE [Value Date] = @VDATE AND [BO ID] <> '' AND [BO ID] NOT IN (SELECT [Facility ID] FROM BOnamesck)"
                    Using newBo As New SQLiteCommand(checkNewBOQuery, con)
                        newBo.Parameters.AddWithValue("@VDATE", lastDate)
                        newCodesCount = Convert.ToInt32(newBo.ExecuteScalar())
                    End Using

                    ' Each missing code is added once, through DISTINCT, with an empty name, so
                    ' the join that rebuilds BOTranstemp finds a BOnamesck row for it.
                    If newCodesCount > 0 Then
                        ' Insert new codes with empty BO names
                        Dim insertNewBOQuery As String = "INSERT INTO BOnamesck ([Facility ID], [Name of the BO]) " &
                        "SELECT DISTINCT [BO ID], '' FROM BOTrans WHERE [Value Date] = @VDATE AND [BO ID] <> '' " &
                        "AND [BO ID] NOT IN (SELECT [Facility ID] FROM BOnamesck)"
                        Using insBO As New SQLiteCommand(insertNewBOQuery, con)
                            insBO.Parameters.AddWithValue("@VDATE", lastDate)
                            insBO.ExecuteNonQuery()
                        End Using
                    End If

                    ProgressBar1.Value = 85 ' New BO check complete
                    Application.DoEvents()

                    ' ---- Clear and rebuild temporary table for form display ----
                    Using clearCmd As New SQLiteCommand("DELETE FROM BOTranstemp", con)
                        ' BOTranstemp is emptied completely, not per date, so it only ever holds
                        ' the rows of the latest import or reload.
                        clearCmd.ExecuteNonQuery()
                    End Using

                    ProgressBar1.Value = 90 ' Temporary table cleared
                    Application.DoEvents()

                    ' Copies the date's rows with BO ID replaced by the office name. COALESCE
                    ' falls back to the code only when no BOnamesck row matches, so codes just
                    ' added with an empty name are copied as empty text.
                    Dim insertTempQuery As String = "INSERT INTO BOTranstemp " &
                    "([SNo],[Type],[Account No],[Scheme],[Tran ID],[Value Date],[BO ID],[Deposit],[Wdl],[Trans Type],[DI],[Rebate]) " &
                    "SELECT T.[SNo], T.[Type], T.[Account No], T.[Scheme], T.[Tran ID], T.[Value Date], " &
                    "COALESCE(N.[Name of the BO], T.[BO ID]), T.[Deposit], T.[Wdl], T.[Trans Type], T.[DI], T.[Rebate] " &
                    "FROM BOTrans T LEFT JOIN BOnamesck N ON T.[BO ID] = N.[Facility ID] " &
                    "WHERE T.[Value Date] = @VDATE"

                    Using insertTempCmd As New SQLiteCommand(insertTempQuery, con)
                        insertTempCmd.Parameters.AddWithValue("@VDATE", lastDate)
                        insertTempCmd.ExecuteNonQuery()
                    End Using

                    ProgressBar1.Value = 95 ' Temporary table populated
                    Application.DoEvents()

                    ' Committed before any dialog is shown, so the imported rows stay saved
                    ' whatever the user does in the next form.
                    txn.Commit()

                    ' ---- Show message if new BO entries are missing names ----
                    If newCodesCount > 0 Then
                        ProgressBar1.Value = 0
                        MessageBox.Show($"Office name not available for {newCodesCount} offices. Please enter names.", "Missing Names", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ' The names form is modal and the handler returns after it closes, so
                        ' BOVouchers is not opened on this path.
                        Dim visit1 As New BOdata()
                        visit1.ShowDialog()
                        visit1.Dispose()
                        Return
                    End If

                End Using
                con.Close()
            End Using

            ProgressBar1.Visible = False
            ProgressBar1.Value = 100 ' Fetch complete
            ' Reached only when the import found no unknown office codes.
            MessageBox.Show("Use Enter button to display next voucher. Data Fetched. Please verify the vouchers.", "Success")
            Dim visit As New BOVouchers()
            visit.Show()

        Catch ex As Exception
            ProgressBar1.Value = 0   ' Reset progress bar on error
            MessageBox.Show($"Error: {ex.Message}")
        End Try

    End Sub

    ''' <summary>
    ''' Releases one COM wrapper so Excel can shut down. Any exception from the release is
    ''' swallowed, and a full garbage collection is forced either way.
    ''' </summary>
    Private Sub ReleaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            ' obj is passed ByVal, so setting it to Nothing clears only this local copy; callers
            ' clear their own variables where they need to.
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Dim f As New BOdata

        f.Show()
    End Sub


    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub

    ''' <summary>
    ''' Rebuilds BOTranstemp from stored BOTrans rows for a date typed in TextBox2, using the same
    ''' name join as the imports. It opens BOVouchers only when at least one row was copied.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' ---- Load stored transactions for the user-entered date ----

        Dim inputDate As String = TextBox2.Text.Trim()
        Dim formattedDate As String = ""

        ' Parse and validate the input date
        Try
            Dim parsedDate As DateTime
            ' Parses with exact formats and the invariant culture: dd/MM/yyyy and dd-MM-yyyy need
            ' two-digit day and month, and d/M/yyyy also accepts single digits. The result is
            ' rewritten as dd-MM-yyyy, the form the imports store in Value Date.
            If DateTime.TryParseExact(inputDate, {"dd/MM/yyyy", "dd-MM-yyyy", "d/M/yyyy"}, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, parsedDate) Then
                formattedDate = parsedDate.ToString("dd-MM-yyyy")
            Else
                MessageBox.Show("Please enter a valid date in DD/MM/YYYY format.", "Invalid Date", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If

            Dim dbPath As String = IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")

            ' ---- Connect to database ----
            Dim constr As String = "Data Source=" & dbPath & ";Version=3;"
            Using con As New SQLiteConnection(constr)
                con.Open()

                ' ---- Clear temporary table ----
                Using clearCmd As New SQLiteCommand("DELETE FROM BOTranstemp", con)
                    ' The table is cleared before the lookup, so a date with no stored rows leaves
                    ' BOTranstemp empty.
                    clearCmd.ExecuteNonQuery()
                End Using

                ' ---- Transfer data from BOTrans to BOTranstemp where Value Date matches user input ----
                Dim insertQuery As String = "INSERT INTO BOTranstemp " &
                "([SNo],[Type],[Account No],[Scheme],[Tran ID],[Value Date],[BO ID],[Deposit],[Wdl],[Trans Type],[DI],[Rebate]) " &
                "SELECT T.[SNo], T.[Type], T.[Account No], T.[Scheme], T.[Tran ID], T.[Value Date], " &
                "COALESCE(N.[Name of the BO], T.[BO ID]), T.[Deposit], T.[Wdl], T.[Trans Type], T.[DI], T.[Rebate] " &
                "FROM BOTrans T LEFT JOIN BOnamesck N ON T.[BO ID] = N.[Facility ID] " &
                "WHERE T.[Value Date] = @VDATE"
                Using insertCmd As New SQLiteCommand(insertQuery, con)
                    insertCmd.Parameters.AddWithValue("@VDATE", formattedDate)

                    ' The affected-row count from ExecuteNonQuery shows whether any history exists
                    ' for the date.
                    Dim rowsInserted As Integer = insertCmd.ExecuteNonQuery()

                    If rowsInserted > 0 Then
                        MessageBox.Show($"{rowsInserted} records successfully retrived for the date {formattedDate}", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' Open the BOVouchers form after successful data transfer
                        Dim voucherForm As New BOVouchers()
                        ' Each successful reload opens a new BOVouchers window.
                        voucherForm.Show()
                    Else
                        MessageBox.Show($"No records found in history for: {formattedDate}", "No Data Found", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End Using
            End Using

        Catch ex As Exception
            MessageBox.Show("Error transferring data: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' ---- Open BOVouchers form directly ----
        Dim voucherForm As New BOVouchers()
        ' Opens a new BOVouchers window on whatever BOTranstemp currently holds.
        voucherForm.Show()
    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles Label3.Click

    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub ReleaseObject1(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Imports per-office totals from the first .xls or .xlsx file in TextBox1's folder whose name
    ''' starts with IPPB. It zeroes every office's totals, writes the new sums and the report date
    ''' into BOnamesck, and refreshes DGIppb. Excel is closed in Finally on success and on failure
    ''' alike.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim app As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim wb As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim ws As Microsoft.Office.Interop.Excel.Worksheet = Nothing

        Try
            ProgressBar1.Visible = True
            ProgressBar1.Value = 10 ' Initial progress

            ' ------------------------- GET THE PATH FROM TEXTBOX ------------------------------------
            Dim selectedPath As String = TextBox1.Text.Trim()

            If selectedPath = "" OrElse Not Directory.Exists(selectedPath) Then
                Throw New Exception("Invalid folder path.")
            End If

            ' ----------------------------FIND FILE STARTING WITH IPPB ---------------------------------------

            Dim ippbFile As String = ""

            For Each filePath In Directory.GetFiles(selectedPath)

                Dim fName As String = Path.GetFileName(filePath).ToUpper()

                ' File must start with IPPB and end with .XLS / .XLSX
                If fName.StartsWith("IPPB") Then
                    ' The file name was uppercased, so both the prefix and extension checks ignore
                    ' case. When several files qualify, the order GetFiles returns decides which
                    ' one is used.
                    If fName.EndsWith(".XLS") OrElse fName.EndsWith(".XLSX") Then
                        ippbFile = filePath
                        Exit For ' stop after first match
                    End If
                End If

            Next

            If ippbFile = "" Then
                Throw New Exception("IPPB file not found in selected folder.")
            End If

            ProgressBar1.Value = 20
            ' ---------------------------- SOLLAZA.DB CONNECTION ------------------------------------------
            Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")

            If Not File.Exists(dbPath) Then
                Throw New Exception("SOLLAZA.db not found.")
            End If

            ' ------------------------- OPEN EXCEL ------------------------------------
            app = New Microsoft.Office.Interop.Excel.Application()
            wb = app.Workbooks.Open(ippbFile)
            ws = CType(wb.Sheets(1), Microsoft.Office.Interop.Excel.Worksheet)

            ' -------------------------------------------------------------------
            ' Validate Header at S6 == "ALL"
            ' -------------------------------------------------------------------
            If Trim(CStr(ws.Range("S6").Text)).ToUpper() <> "ALL" Then
                ' S6 must read ALL after trimming and uppercasing. Text is the cell's displayed
                ' string, not its underlying value.
                Throw New Exception("Invalid file." & vbCrLf & "Please download IPPB Cash Management Detailed Report (S.No-4).")
            End If
            ' ------------------------------ GET REPORT DATE -----------------------------------------
            Dim reportDateStr As String = ""

            If ws.Range("I13").Value IsNot Nothing Then
                ' CDate must be able to read I13, or the import stops with an error. An empty I13
                ' leaves the date blank, and the blank is stored as empty text rather than NULL.
                reportDateStr = Format(CDate(ws.Range("I13").Value), "dd-MM-yyyy")
            End If
            Label3.Text = "IPPB Report Dated : " & reportDateStr

            ProgressBar1.Value = 30 ' File opened and header validated

            ' ------------------------- UPDATE DATABASE ------------------------------------
            Using connect As New SQLiteConnection("Data Source=" & dbPath)
                connect.Open()

                ' Reset the IPPB totals of all offices
                Dim resetQuery As String =
                "UPDATE BOnamesck
             SET [IPPB Dep]=0,
                 [IPPB Wdl]=0,
                 [Report Date]=NULL"

                Dim resetCmd As New SQLiteCommand(resetQuery, connect)
                ' Every office is zeroed and its report date cleared before the new totals go in.
                ' This runs outside the later transaction, and offices missing from this report
                ' end at 0 with a NULL date.
                resetCmd.ExecuteNonQuery()

                ' The sheet's last used cell bounds the scan; rows past the real data only cost
                ' extra empty reads.
                Dim lastUsedRow As Integer =
                ws.Cells.SpecialCells(
                Microsoft.Office.Interop.Excel.XlCellType.xlCellTypeLastCell).Row

                ProgressBar1.Value = 40 ' Helps track the reading phase

                ' We aggregate in a dictionary first, then do a single batch update
                Dim boAggregates As New Dictionary(Of String, Tuple(Of Double, Double))

                For r As Integer = 1 To lastUsedRow

                    ' ---- BO CODE FROM COLUMN R ----
                    Dim boCode As String = Trim(CStr(ws.Cells(r, "R").Text))

                    ' Column R is read through Text, one COM call per row, so this loop is the
                    ' slowest part of the import.
                    If boCode = "" Then Continue For

                    ' ---- ONLY SUMMARY ROWS ----
                    Dim monText As String = boCode.ToUpper()

                    ' A row counts only when its column R text contains one of the two total
                    ' labels; any other text in R is ignored.
                    If monText.Contains("TOTAL AMOUNT OF DEPOSITS") OrElse
                       monText.Contains("TOTAL AMOUNT OF WITHDRAWALS") Then

                        ' The office code is PO or BO followed by 11 digits inside the same label
                        ' text; a label without one is skipped.
                        Dim m As Match =
                            Regex.Match(monText, "(PO|BO)\d{11}")

                        If m.Success Then
                            Dim fid As String = m.Value
                            Dim boAmount As Double = 0

                            ' The amount comes from column AB with commas stripped; an empty or
                            ' unparsable cell adds 0.
                            If ws.Cells(r, "AB").Value IsNot Nothing Then
                                Double.TryParse(
                                    ws.Cells(r, "AB").Value.ToString().Replace(",", ""),
                                    boAmount)
                            End If

                            ' Tuples cannot be changed, so each row stores a new pair for the
                            ' code. A code seen on several rows accumulates: deposit rows of 100
                            ' and 250 give Item1 350.
                            If Not boAggregates.ContainsKey(fid) Then
                                boAggregates.Add(fid, New Tuple(Of Double, Double)(0, 0))
                            End If

                            Dim currentDep As Double = boAggregates(fid).Item1
                            Dim currentWdl As Double = boAggregates(fid).Item2

                            ' DEPOSITS and WITHDRAWALS are tested separately, so each label adds
                            ' to the column its text names.
                            If monText.Contains("DEPOSITS") Then
                                currentDep += boAmount
                            End If

                            If monText.Contains("WITHDRAWALS") Then
                                currentWdl += boAmount
                            End If

                            ' Update dictionary with new totals
                            boAggregates(fid) = New Tuple(Of Double, Double)(currentDep, currentWdl)
                        End If
                    End If
                Next

                ProgressBar1.Value = 70 ' Aggregation complete

                ' Batch Update Phase
                Using trans = connect.BeginTransaction()
                    ' Rows are matched on Facility ID only, so codes not already present in
                    ' BOnamesck are read but never stored.
                    Dim updateQuery =
                    "UPDATE BOnamesck
                     SET [IPPB Dep]=@dep,
                         [IPPB Wdl]=@wdl,
                         [Report Date]=@rdate
                     WHERE [Facility ID]=@id"

                    Dim cmd As New SQLiteCommand(updateQuery, connect)
                    cmd.Parameters.Add("@dep", DbType.Double)
                    cmd.Parameters.Add("@wdl", DbType.Double)
                    cmd.Parameters.Add("@rdate", DbType.String)
                    cmd.Parameters.Add("@id", DbType.String)

                    For Each entry In boAggregates
                        cmd.Parameters("@dep").Value = entry.Value.Item1
                        cmd.Parameters("@wdl").Value = entry.Value.Item2
                        cmd.Parameters("@rdate").Value = reportDateStr
                        cmd.Parameters("@id").Value = entry.Key
                        cmd.ExecuteNonQuery()
                    Next
                    trans.Commit()
                End Using

                ProgressBar1.Value = 80

                ProgressBar1.Value = 80

                ' ---------------------------- LOAD DATAGRID ----------------------------
                Dim dt As New DataTable()

                ' The grid is bound and formatted here. LoadIPPBGrid then reloads it with PO
                ' offices first and its own formatting.
                Dim da As New SQLiteDataAdapter(
                "SELECT [Facility ID],
                        [Name of the BO],
                        [IPPB Dep],
                        [IPPB Wdl]
                 FROM BOnamesck
                 ORDER BY [Name of the BO]",
                connect)
                da.Fill(dt)

                DGIppb.DataSource = dt

            End Using

            DGIppb.Columns(2).DefaultCellStyle.Format = "N0"
            DGIppb.Columns(3).DefaultCellStyle.Format = "N0"

            DGIppb.Columns(2).DefaultCellStyle.Alignment =
                    DataGridViewContentAlignment.MiddleRight

            DGIppb.Columns(3).DefaultCellStyle.Alignment =
                    DataGridViewContentAlignment.MiddleRight

            ProgressBar1.Value = 100 ' Complete
            LoadIPPBGrid()

            MessageBox.Show("IPPB Data Imported Successfully.")

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        Finally
            ' Finally closes the workbook without saving and quits Excel on success and failure
            ' alike. ReleaseObject is called even for objects that were never created, and its own
            ' Catch handles any failure.
            If wb IsNot Nothing Then
                wb.Close(False)
            End If

            If app IsNot Nothing Then
                app.Quit()
            End If

            ReleaseObject(ws)
            ReleaseObject(wb)
            ReleaseObject(app)
            ProgressBar1.Visible = False
        End Try

    End Sub

    ''' <summary>
    ''' Rebinds DGIppb to every BOnamesck row, with blank totals shown as 0, and shows the stored
    ''' report date in Label3.
    ''' </summary>
    Private Sub LoadIPPBGrid()

        Try

            ' This path resolves against Application.StartupPath.
            Dim constr As String = "Data Source=" & IO.Path.Combine(Application.StartupPath, "SOLLAZA.db") & ";Version=3;"

            Using con As New SQLiteConnection(constr)
                con.Open()

                ' ---------------------
                ' GET REPORT DATE
                ' ---------------------
                Dim reportDate As String = ""

                ' Any non-NULL Report Date will do: each import writes one date to every office it
                ' matches and NULL to all others.
                Dim getDate As New SQLiteCommand(
            "SELECT [Report Date]
                 FROM BOnamesck
                 WHERE [Report Date] IS NOT NULL
                 LIMIT 1", con)

                Dim obj As Object = getDate.ExecuteScalar()

                If obj IsNot Nothing Then
                    reportDate = obj.ToString()
                End If

                ' Label with dynamic date
                Label3.Text = "IPPB Report Dated : " & reportDate

                ' ---------------------
                ' LOAD PO + SO
                ' ---------------------
                Dim da As New SQLiteDataAdapter(
                    "SELECT [Facility ID],
                        [Name of the BO],
                        IFNULL([IPPB Dep],0) AS [IPPB Dep],
                        IFNULL([IPPB Wdl],0) AS [IPPB Wdl]
                 FROM BOnamesck
                 ORDER BY
                 CASE
                 WHEN [Office Type]='PO'
                 THEN 0
                 ELSE 1
                 END,
                 [Name of the BO]", con)

                ' The CASE puts Office Type PO at 0 and everything else, including NULL, at 1. PO
                ' offices therefore lead, and each group is sorted by name.
                Dim dt As New DataTable()

                da.Fill(dt)

                ' Show grid
                DGIppb.DataSource = dt

                ' Turn OFF permanent blank row
                DGIppb.AllowUserToAddRows = False

                ' Auto-size columns
                DGIppb.AutoSizeColumnsMode =
                DataGridViewAutoSizeColumnsMode.AllCells

                ' Header names
                DGIppb.Columns(0).HeaderText = "Office ID"
                ' Columns are addressed by position, following the SELECT order: 0 is Facility ID,
                ' 1 the name, 2 and 3 the totals.
                DGIppb.Columns(1).HeaderText = "Office Name"
                DGIppb.Columns(2).HeaderText = "IPPB Dep"
                DGIppb.Columns(3).HeaderText = "IPPB Wdl"

                ' Thousands separator format
                DGIppb.Columns(2).DefaultCellStyle.Format = "N0"
                DGIppb.Columns(3).DefaultCellStyle.Format = "N0"

                ' Show zero if blank
                DGIppb.Columns(2).DefaultCellStyle.NullValue = "0"
                DGIppb.Columns(3).DefaultCellStyle.NullValue = "0"

                ' Right align
                DGIppb.Columns(2).DefaultCellStyle.Alignment =
                DataGridViewContentAlignment.MiddleRight

                DGIppb.Columns(3).DefaultCellStyle.Alignment =
                DataGridViewContentAlignment.MiddleRight

                ' Bold font
                DGIppb.DefaultCellStyle.Font =
                New Font("Segoe UI", 12, FontStyle.Bold)

                DGIppb.ColumnHeadersDefaultCellStyle.Font =
                New Font("Segoe UI", 12, FontStyle.Bold)

                ' Remove arrow
                DGIppb.RowHeadersVisible = False

            End Using

        Catch ex As Exception
            MessageBox.Show("Load Grid Error : " & ex.Message)
        End Try

    End Sub


    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim view As New HelpVC()
        view.Show()
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click

        Dim oo As New OMM
        oo.Show()

    End Sub
    ''' <summary>
    ''' In WinForms, setting Anchor after Dock clears the fill docking. The panel therefore keeps
    ''' its designed size and is placed by the arithmetic below.
    ''' </summary>
    Private Sub CenterPanel()
        Panel1.Dock = DockStyle.Fill
        Panel1.Anchor = AnchorStyles.None

        ' Integer division centres the panel: a client width of 1200 and a panel width of 800 give
        ' Left 200. A panel wider than the client gets a negative Left, which is not clamped the
        ' way Top is.
        Panel1.Left = (Me.ClientSize.Width - Panel1.Width) \ 2
        Panel1.Top = (Me.ClientSize.Height - Panel1.Height) \ 2

        If Panel1.Top < 0 Then Panel1.Top = 0
    End Sub

    Private Sub Form2_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' Runs on every resize, including the maximize done in Form2_Load.
        CenterPanel()
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub

    ''' <summary>
    ''' Imports the detailed transaction workbook by grouping rows first. RICT rows that share a
    ''' Tran ID form one group, every other numbered row is a group of its own, and each group
    ''' produces at most one BOTrans row. Helper accounts are recognised by exact match against
    ''' codes built from G11, and Excel stays open until Finally.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        ' Prevent active vouchering while importing
        If Application.OpenForms.OfType(Of BOVouchers)().Any() Then
            MsgBox("First close the BO Voucher Checking page and then try to import the data.", vbExclamation)
            Exit Sub
        End If

        Dim excelApp As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim workbook As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim worksheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing

        Try
            ProgressBar1.Visible = True
            ProgressBar1.Value = 5

            Dim selectedPath As String = TextBox1.Text.Trim()
            If String.IsNullOrEmpty(selectedPath) OrElse Not Directory.Exists(selectedPath) Then
                Throw New Exception("Invalid folder path")
            End If

            ' ---- Find REPORT file in LOT folder ----
            Dim reportFile As String = Directory.EnumerateFiles(selectedPath, "*.xls*").FirstOrDefault(
                Function(f)
                    Dim fname = IO.Path.GetFileNameWithoutExtension(f)
                    Return fname.Equals("REPORT", StringComparison.OrdinalIgnoreCase) OrElse fname.Equals("REPORTMIS", StringComparison.OrdinalIgnoreCase)
                End Function)

            If String.IsNullOrEmpty(reportFile) Then
                Throw New Exception("BO Detailed Report file not found")
            End If

            Dim dbPath As String = IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
            If Not IO.File.Exists(dbPath) Then
                Throw New Exception("SOLLAZA.db not found")
            End If

            ProgressBar1.Value = 10
            Application.DoEvents()

            excelApp = New Microsoft.Office.Interop.Excel.Application()
            workbook = excelApp.Workbooks.Open(reportFile)
            worksheet = DirectCast(workbook.Sheets(1), Microsoft.Office.Interop.Excel.Worksheet)

            ' -------------------------------
            ' ✅ Validate Report Type (Today or Previous Day)
            ' -------------------------------
            Dim reportHeader As String = If(worksheet.Range("L3").Value?.ToString().Trim(), "")
            Dim isTodayReport As Boolean = reportHeader.Equals("Long Book Detailed Report - SDP & AO (Today)", StringComparison.OrdinalIgnoreCase)
            Dim isPrevDayReport As Boolean = reportHeader.Equals("Long Book Detailed Report - SDP & AO (Previous Day)", StringComparison.OrdinalIgnoreCase)
            ' This Return still runs Finally, which closes Excel; the progress bar stays visible.
            If Not isTodayReport AndAlso Not isPrevDayReport Then
                MessageBox.Show("Report mismatch", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            ' ---- Balance column indexes based on report type ----
            Dim colDep As Integer = If(isTodayReport, 21, 20)   ' U for Today, T for Prev Day
            Dim colWdl As Integer = If(isTodayReport, 25, 24)   ' Y for Today, X for Prev Day
            Dim colEnd As Integer = 25    ' COLUMN Y
            Dim lastRow As Integer = worksheet.Cells(worksheet.Rows.Count, 3).End(Microsoft.Office.Interop.Excel.XlDirection.xlUp).Row

            Dim data(,) As Object = CType(worksheet.Range(worksheet.Cells(1, 1), worksheet.Cells(lastRow, colEnd)).Value, Object(,))

            ' ✅ Get SOLID value from cell G11
            Dim solid As String = If(worksheet.Range("G11").Value?.ToString().Trim(), "")
            ' Without the G11 value the helper account codes below cannot be built, so the import
            ' stops.
            If String.IsNullOrEmpty(solid) Then
                Throw New Exception("SOLID not found in cell G11.")
            End If

            ' Helper accounts are the G11 text followed by 0384, SSA04 or 0327, and they must
            ' match an account exactly. For example, ABC in G11 gives ABC0384, ABCSSA04 and
            ' ABC0327.
            Dim pairCode As String = solid & "0384"
            Dim pairSAtr As String = solid & "SSA04"
            Dim pairTrxn As String = solid & "0327"

            ProgressBar1.Value = 20
            Application.DoEvents()

            ' Pre-group rows by transaction ID (Column M / index 13) for O(1) pair lookups.
            ' Key = Tran ID for RICT rows, a row key otherwise. Value = list of row indexes.
            Dim rowsByTranId As New Dictionary(Of String, List(Of Integer))
            ' Row indexes are appended in sheet order. A RICT row with an empty Tran ID gets an
            ' empty key and is left out of every group.
            For i As Integer = 1 To lastRow
                Dim snoCheck As String = If(data(i, 3)?.ToString().Trim(), "")
                Dim snoNum As Integer
                If Integer.TryParse(snoCheck, snoNum) Then
                    Dim forType As String = If(data(i, 5)?.ToString().Trim(), "")
                    Dim tranId As String = If(data(i, 13)?.ToString().Trim(), "")
                    ' RICT rows are grouped by Tran ID; other rows stand alone
                    Dim groupKey As String = If(forType.Equals("RICT", StringComparison.OrdinalIgnoreCase), tranId, "ROW_" & i)
                    If Not String.IsNullOrEmpty(groupKey) Then
                        If Not rowsByTranId.ContainsKey(groupKey) Then rowsByTranId.Add(groupKey, New List(Of Integer))
                        rowsByTranId(groupKey).Add(i)
                    End If
                End If
            Next

            Dim recordCount As Integer = 0
            Dim rowCount As Integer = 0
            Dim dbPathStr As String = "Data Source=" & dbPath & ";Version=3;"
            Dim processedVouchers As New HashSet(Of String)
            Dim lastDate As String = ""

            Using conn As New SQLiteConnection(dbPathStr)
                conn.Open()
                Using txn = conn.BeginTransaction()

                    Dim insertSql As String = "INSERT INTO [BOTrans] " &
                        "([SNo],[Type],[Account No],[Scheme],[Tran ID],[Value Date],[BO ID],[Deposit],[Wdl],[DI],[Rebate],[Trans Type]) " &
                        "VALUES (@SNO,@TYPE,@ACC,@SCHEME,@TRANID,@VDATE,@BOID,@DEP,@WDL,@DI,@REBATE,@TTYPE)"

                    ' This command and every one after it are bound to txn explicitly.
                    Using cmd As New SQLiteCommand(insertSql, conn, txn)
                        cmd.Parameters.Add("@SNO", DbType.Object)
                        cmd.Parameters.Add("@TYPE", DbType.String)
                        cmd.Parameters.Add("@ACC", DbType.String)
                        cmd.Parameters.Add("@SCHEME", DbType.String)
                        cmd.Parameters.Add("@TRANID", DbType.String)
                        cmd.Parameters.Add("@VDATE", DbType.String)
                        cmd.Parameters.Add("@BOID", DbType.String)
                        cmd.Parameters.Add("@DEP", DbType.Double)
                        cmd.Parameters.Add("@WDL", DbType.Double)
                        cmd.Parameters.Add("@DI", DbType.Double)
                        cmd.Parameters.Add("@REBATE", DbType.Double)
                        cmd.Parameters.Add("@TTYPE", DbType.String)
                        Dim oldDataDeleted As Boolean = False

                        For i As Integer = 1 To lastRow

                            ' Update progress every 25 rows
                            If i Mod 25 = 0 OrElse i = lastRow Then
                                Dim progressValue As Integer = 20 + CInt((CDbl(i) / CDbl(lastRow)) * 55)
                                ProgressBar1.Value = Math.Min(progressValue, 75)
                                Application.DoEvents()
                            End If

                            Dim snoStr As String = If(data(i, 3)?.ToString().Trim(), "")
                            Dim snoNum As Integer

                            If Integer.TryParse(snoStr, snoNum) Then
                                Dim forType As String = If(data(i, 5)?.ToString().Trim(), "")
                                Dim tranId As String = If(data(i, 13)?.ToString().Trim(), "")
                                ' The key is built exactly as in the pre-pass, so the group lookup
                                ' further down finds the list the pre-pass built.
                                Dim groupKey As String = If(forType.Equals("RICT", StringComparison.OrdinalIgnoreCase), tranId, "ROW_" & i)

                                ' ✅ Skip duplicate metadata rows for the same transaction block
                                If String.IsNullOrWhiteSpace(groupKey) OrElse processedVouchers.Contains(groupKey) Then Continue For

                                ' The first row of a group stands for the whole group. ROW_ keys
                                ' are unique per row, so each non-RICT row is handled once.
                                processedVouchers.Add(groupKey)

                                Dim scheme As String = If(data(i, 9)?.ToString().Trim(), "")

                                ' --- Robust Date Parsing ---
                                Dim dateVal = data(i, 15)
                                ' Dates are handled as in Button3: DateTime cells are formatted
                                ' dd-MM-yyyy, text is parsed with the current culture or kept
                                ' trimmed, and an empty cell keeps the previous date.
                                If TypeOf dateVal Is DateTime Then
                                    lastDate = DirectCast(dateVal, DateTime).ToString("dd-MM-yyyy")
                                ElseIf dateVal IsNot Nothing Then
                                    Dim d As DateTime
                                    If DateTime.TryParse(dateVal.ToString(), d) Then
                                        lastDate = d.ToString("dd-MM-yyyy")
                                    Else
                                        lastDate = dateVal.ToString().Trim()
                                    End If
                                End If

                                ' ✅ Delete old data only once
                                If Not oldDataDeleted AndAlso Not String.IsNullOrEmpty(lastDate) Then
                                    ' Runs once, for the first non-empty date, inside the
                                    ' transaction, so a rollback brings back the deleted rows.
                                    Using delCmd As New SQLiteCommand("DELETE FROM [BOTrans] WHERE [Value Date]=@VDATE", conn, txn)
                                        delCmd.Parameters.AddWithValue("@VDATE", lastDate)
                                        delCmd.ExecuteNonQuery()
                                    End Using
                                    oldDataDeleted = True
                                End If

                                ' --- Gather Pairing Data ---
                                Dim indexes As List(Of Integer) = rowsByTranId(groupKey)
                                Dim finalDep As Double = 0
                                Dim finalWdl As Double = 0
                                Dim finalAcc As String = ""
                                Dim finalBoStr As String = ""
                                Dim balWDep As Double = 0
                                Dim balWDl As Double = 0

                                ' Each row of the group is sorted by account. The 0384 or SSA04
                                ' helper gives DI from its deposit, and the 0327 helper gives
                                ' Rebate from its withdrawal. Any other account becomes the stored
                                ' row, and when there are several, the last in sheet order wins.
                                ' Example: helper deposit 20 and customer deposit 1000 give
                                ' Deposit 1000 and DI 20.
                                For Each rIdx In indexes
                                    Dim acc As String = If(data(rIdx, 6)?.ToString().Trim(), "")
                                    Dim boVal As String = If(data(rIdx, 16)?.ToString().Trim(), "")
                                    Dim depVal As Double = 0, wdlVal As Double = 0
                                    ' A Nothing cell is replaced by "0" before parsing; commas are
                                    ' stripped, and unparsable text leaves 0.
                                    Double.TryParse((If(data(rIdx, colDep), "0")).ToString().Replace(",", ""), depVal)
                                    Double.TryParse((If(data(rIdx, colWdl), "0")).ToString().Replace(",", ""), wdlVal)

                                    If acc = pairCode OrElse acc = pairSAtr Then
                                        balWDep = depVal
                                    ElseIf acc = pairTrxn Then
                                        balWDl = wdlVal
                                    Else
                                        ' This is the actual value row
                                        finalAcc = acc
                                        finalBoStr = boVal
                                        finalDep = depVal
                                        finalWdl = wdlVal
                                    End If
                                Next

                                ' A group made only of helper accounts has no stored row and
                                ' inserts nothing.
                                If Not String.IsNullOrWhiteSpace(finalAcc) Then
                                    ' Only one direction is kept. A positive deposit zeroes the
                                    ' withdrawal; otherwise the deposit is forced to 0. Example:
                                    ' deposit -5 and withdrawal 30 are stored as Deposit 0, Wdl
                                    ' 30, Trans Type Withdrawal.
                                    If finalDep > 0 Then
                                        finalWdl = 0
                                    Else
                                        finalDep = 0
                                    End If

                                    Dim bo As Match = Regex.Match(finalBoStr, "BO\d{11}")
                                    Dim bIDStr As String = If(bo.Success, bo.Value, "")

                                    ' RICT groups are numbered 1, 2, 3 and so on in the order
                                    ' their first row appears; all other rows get NULL.
                                    cmd.Parameters("@SNO").Value = If(forType.Equals("RICT", StringComparison.OrdinalIgnoreCase), CType(Threading.Interlocked.Increment(recordCount), Object), DBNull.Value)
                                    cmd.Parameters("@TYPE").Value = forType
                                    cmd.Parameters("@ACC").Value = finalAcc
                                    cmd.Parameters("@SCHEME").Value = scheme
                                    cmd.Parameters("@TRANID").Value = tranId
                                    cmd.Parameters("@VDATE").Value = lastDate
                                    cmd.Parameters("@BOID").Value = bIDStr
                                    cmd.Parameters("@DEP").Value = finalDep
                                    cmd.Parameters("@WDL").Value = finalWdl
                                    cmd.Parameters("@DI").Value = balWDep
                                    cmd.Parameters("@REBATE").Value = balWDl
                                    cmd.Parameters("@TTYPE").Value = If(finalDep > 0, "Deposit", "Withdrawal")
                                    cmd.ExecuteNonQuery()
                                    rowCount += 1
                                End If
                            End If
                        Next

                        If rowCount = 0 Then
                            txn.Rollback()
                            ProgressBar1.Visible = False
                            MessageBox.Show("No transactions found in the file.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ' The rollback undoes the date delete, and Exit Sub still runs
                            ' Finally, which closes Excel.
                            Exit Sub
                        End If

                        ProgressBar1.Value = 80
                        Application.DoEvents()

                        ' Missing BO Logic
                        Dim newCodesCount As Integer = 0
                        Dim checkNewBO As String = "SELECT COUNT(DISTINCT [BO ID]) FROM BOTrans WHERE [Value Date] = @VDATE AND [BO ID] <> '' AND [BO ID] NOT IN (SELECT [Facility ID] FROM BOnamesck)"
                        Using chkCmd As New SQLiteCommand(checkNewBO, conn, txn)
                            chkCmd.Parameters.AddWithValue("@VDATE", lastDate)
                            ' Runs inside the transaction, so it sees the rows just inserted
                            ' before they are committed.
                            newCodesCount = Convert.ToInt32(chkCmd.ExecuteScalar())
                        End Using

                        If newCodesCount > 0 Then
                            Dim insBO As String = "INSERT INTO BOnamesck ([Facility ID], [Name of the BO]) SELECT DISTINCT [BO ID], '' FROM BOTrans WHERE [Value Date] = @VDATE AND [BO ID] <> '' AND [BO ID] NOT IN (SELECT [Facility ID] FROM BOnamesck)"
                            Using inCmd As New SQLiteCommand(insBO, conn, txn)
                                inCmd.Parameters.AddWithValue("@VDATE", lastDate)
                                inCmd.ExecuteNonQuery()
                            End Using
                        End If

                        ProgressBar1.Value = 85
                        Application.DoEvents()

                        ' Populate temp table
                        Using delTemp As New SQLiteCommand("DELETE FROM BOTranstemp", conn, txn)
                            ' BOTranstemp is cleared and refilled inside the same transaction, so
                            ' it changes only if the commit happens.
                            delTemp.ExecuteNonQuery()
                        End Using

                        ProgressBar1.Value = 90
                        Application.DoEvents()

                        Dim tempSql As String = "INSERT INTO BOTranstemp ([SNo],[Type],[Account No],[Scheme],[Tran ID],[Value Date],[BO ID],[Deposit],[Wdl],[Trans Type],[DI],[Rebate]) " &
                                                "SELECT T.[SNo], T.[Type], T.[Account No], T.[Scheme], T.[Tran ID], T.[Value Date], COALESCE(N.[Name of the BO], T.[BO ID]), T.[Deposit], T.[Wdl], T.[Trans Type], T.[DI], T.[Rebate] FROM BOTrans T LEFT JOIN BOnamesck N ON T.[BO ID] = N.[Facility ID] WHERE T.[Value Date] = @VDATE"
                        Using tmpCmd As New SQLiteCommand(tempSql, conn, txn)
                            tmpCmd.Parameters.AddWithValue("@VDATE", lastDate)
                            tmpCmd.ExecuteNonQuery()
                        End Using

                        ProgressBar1.Value = 95
                        Application.DoEvents()

                        ' Committed before any dialog is shown, so the imported rows stay saved
                        ' whatever happens in the names form.
                        txn.Commit()

                        If newCodesCount > 0 Then
                            ProgressBar1.Visible = False
                            ProgressBar1.Value = 0
                            MessageBox.Show($"Office name not available for {newCodesCount} offices. Please enter names.", "Missing Names", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            ' Modal name entry; the handler exits afterwards, so BOVouchers is not
                            ' opened on this path.
                            Dim f As New BOdata
                            f.ShowDialog()
                            f.Dispose()
                            Exit Sub
                        End If

                    End Using
                End Using
                conn.Close()
            End Using

            With ProgressBar1
                .Value = 100
                .Visible = False  ' Hide progress bar when complete
            End With
            ' Reached only when every imported BO ID already had a BOnamesck row.
            MessageBox.Show("Use Enter button to display next voucher. Data Fetched. Please verify the vouchers.", "Success")
            Dim visit As New BOVouchers()
            visit.Show()

        Catch ex As Exception
            With ProgressBar1
                .Value = 0
                .Visible = False
            End With
            MessageBox.Show($"Error: {ex.Message}", "Import Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Each COM object is released only if it was created. Close and Quit failures are
            ' ignored so the remaining releases still run. The final collect and
            ' WaitForPendingFinalizers let released wrappers finalise so the Excel process can
            ' end.
            If worksheet IsNot Nothing Then
                ReleaseObject(worksheet)
                worksheet = Nothing
            End If

            If workbook IsNot Nothing Then
                Try
                    workbook.Close(False)
                Catch
                End Try
                ReleaseObject(workbook)
                workbook = Nothing
            End If

            If excelApp IsNot Nothing Then
                Try
                    excelApp.Quit()
                Catch
                End Try
                ReleaseObject(excelApp)
                excelApp = Nothing
            End If

            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

    End Sub

End Class
