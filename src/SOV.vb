' Imports a daily bank transaction report from Excel into the SQLite staging table SOTranstemp in
' SOLLAZA.db next to the executable. The staged rows are then consolidated by a fixed chain of
' merge passes and copied into SOTrans and SOTrans1 for the SOVouchers form. The LOT folder path
' lives in SystemConfig and is mirrored in TextBox1; ImportSOReport reads it from there, so it
' must be loaded or chosen before an import. Each merge step opens its own connection, so the
' import commits its staged rows before the first merge and the steps run in the order
' ImportSOReport calls them. The form also has a calculator for dues and default fees on
' monthly-instalment accounts, driven by three text boxes.
Imports System.Globalization
Imports System.Data.SQLite
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Main form. All database work goes through SOLLAZA.db in the application folder, and TextBox1
''' carries the LOT folder path between the config loader, the folder picker and the import.
''' </summary>
Public Class SOV

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Loads the saved LOT path before anything else, so TextBox1 is filled before the user can
    ''' start an import. The progress bar, grid and LB1 label start hidden; the import shows them
    ''' while it runs. The form is maximised before CenterPanel so the panel is centred in the final
    ''' client area.
    ''' </summary>
    Private Sub SOV_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadLotFolderPathFromConfig()
        ProgressBar1.Visible = False
        Me.WindowState = FormWindowState.Maximized
        CenterPanel()
        DataGridView1.Visible = False
        LB1.Visible = False

    End Sub

    ''' <summary>
    ''' Reads the single SystemConfig row with Key 'LOT' into TextBox1. A missing or blank value
    ''' clears the box and shows a warning. Any database error, such as a missing table, is shown as
    ''' a message and not rethrown, so the form still opens.
    ''' </summary>
    Public Sub LoadLotFolderPathFromConfig()

        Dim appPath As String = IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")

        ' With no SOLLAZA.db the method returns without a message and TextBox1 stays empty.
        If Not IO.File.Exists(appPath) Then
            Exit Sub
        End If

        ' Plain SQLite file connection string; the same form of string is rebuilt in each method
        ' that touches the database.
        Dim csp As String = $"Data Source={appPath};Version=3;"

        Try
            Using con As New SQLiteConnection(csp)
                con.Open()

                Dim sql As String =
                "SELECT Value FROM SystemConfig " &
                "WHERE Key = 'LOT' LIMIT 1;"

                Using cmd As New SQLiteCommand(sql, con)
                    ' ExecuteScalar gives Nothing when no row matches and DBNull when the Value
                    ' column is NULL; both cases, and a value of only spaces, go to the warning
                    ' branch.
                    Dim result = cmd.ExecuteScalar()

                    If result IsNot Nothing AndAlso
                   Not IsDBNull(result) AndAlso
                   Not String.IsNullOrWhiteSpace(result.ToString()) Then

                        ' ✅ Path exists in DB
                        TextBox1.Text = result.ToString()

                    Else
                        ' ⚠ No path found
                        TextBox1.Text = String.Empty
                        MessageBox.Show("LOT folder path not found. Please select the LOT folder path and then proceed.",
                                    "Folder Path Missing",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Warning)
                    End If

                End Using
            End Using

        Catch ex As Exception
            ' Reached when the database file exists but cannot be opened or queried.
            MessageBox.Show("Error loading LOT folder configuration: " & ex.Message,
                        "Error",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Works out how far a monthly-instalment account is paid from the opening date (Tb111), the
    ''' instalment (Tb222) and the passbook balance (Tb333), and shows one of three results:
    ''' advance, up to date, or pending with an amount and a default fee. Months are counted on
    ''' month starts, and the opening month is month 1. Example: opened 10-01-2024, instalment 500,
    ''' balance 2500 gives 5 months paid, up to May 2024.
    ''' </summary>
    Private Sub CalculateDepositStatus()
        Try
            ' Validate and parse inputs
            Dim openingDate As Date
            ' Only the exact pattern dd-MM-yyyy is accepted, so "10-01-2024" parses and
            ' "10/01/2024" or "1-1-2024" is rejected.
            If Not Date.TryParseExact(Tb111.Text.Trim(), "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, openingDate) Then
                MessageBox.Show("Please enter a valid Opening Date in DD-MM-YYYY format.", "Input Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If

            Dim monthlyInstallment As Decimal
            ' A zero instalment is rejected here, which also keeps the Mod and the division below
            ' from dividing by zero.
            If Not Decimal.TryParse(Tb222.Text.Trim(), monthlyInstallment) OrElse monthlyInstallment <= 0 Then
                MessageBox.Show("Please enter a valid Monthly Installment amount.", "Input Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If

            Dim passbookBalance As Decimal
            ' A balance of zero is allowed; it becomes zero months paid and leads to the "No
            ' previous monthly deposits" text in the pending branch.
            If Not Decimal.TryParse(Tb333.Text.Trim(), passbookBalance) OrElse passbookBalance < 0 Then
                MessageBox.Show("Please enter a valid Passbook Balance.", "Input Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If

            ' The balance must be a whole number of instalments. For example, 2500 Mod 500 = 0
            ' passes, while 2600 Mod 500 = 100 is refused. That makes the division below exact, so
            ' Math.Floor never drops a part month.
            If (passbookBalance Mod monthlyInstallment) <> 0 Then
                MessageBox.Show($"Invalid Passbook Balance! Amount (Rs. {passbookBalance.ToString("0.00")}) must be an exact multiple of the Monthly Installment (Rs. {monthlyInstallment.ToString("0.00")}).", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            ' Step 1: Calculate months paid
            Dim monthsPaid As Integer = CInt(Math.Floor(passbookBalance / monthlyInstallment))

            ' Calculate last paid month
            Dim openingMonthStart As New Date(openingDate.Year, openingDate.Month, 1)
            ' Math.Max keeps the last paid month at the opening month when nothing is paid; it is
            ' only shown when monthsPaid is above zero.
            Dim lastPaidMonth As Date = openingMonthStart.AddMonths(Math.Max(0, monthsPaid - 1))

            ' Step 2: Calculate current month index
            Dim today As Date = Date.Today
            Dim currentMonthStart As New Date(today.Year, today.Month, 1)
            ' Counts the current month from the opening month, with the opening month as 1.
            ' Example: opened January 2024, today March 2024 gives 0*12 + (3-1) + 1 = 3. A date in
            ' the future yields 0 or less, which always lands in the advance branch once any month
            ' is paid.
            Dim currentMonthIndex As Integer = (currentMonthStart.Year - openingMonthStart.Year) * 12 + (currentMonthStart.Month - openingMonthStart.Month) + 1

            Dim resultMsg As String = ""

            ' Step 3: Evaluate Advance vs Pending vs Up-to-date
            If monthsPaid > currentMonthIndex Then
                ' Advance payment made
                Dim advanceMonths As Integer = monthsPaid - currentMonthIndex
                ' Example: 5 months paid against a current index of 3 reports 2 months in advance,
                ' up to May 2024.
                resultMsg = $"Monthly deposit made upto {lastPaidMonth.ToString("MMM yyyy")}.{vbCrLf}{vbCrLf}" &
                            $"Advance deposit made for {advanceMonths.ToString()} month(s) and upto {lastPaidMonth.ToString("MMM yyyy")}."
                MessageBox.Show(resultMsg, "Advance Deposit Information", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ElseIf monthsPaid = currentMonthIndex Then
                ' Up-to-date
                resultMsg = $"Monthly deposit made upto {lastPaidMonth.ToString("MMM yyyy")}.{vbCrLf}{vbCrLf}Account is fully up to date for the current month."
                ' Equal counts mean every month through the current one is covered.
                MessageBox.Show(resultMsg, "Up To Date", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else
                ' Pending installments!
                Dim monthsToBePaid As Integer = currentMonthIndex - monthsPaid
                ' The first unpaid month follows directly after the paid ones. With 2 months paid
                ' from January it is March, and with 5 months due the range runs March to July.
                Dim firstMonthUnpaid As Date = openingMonthStart.AddMonths(monthsPaid)
                Dim lastMonthUnpaid As Date = firstMonthUnpaid.AddMonths(monthsToBePaid - 1)

                ' RULE: Max 6 months allowed
                If monthsToBePaid > 6 Then
                    ' More than six unpaid months stops the calculation, and no amount or fee is
                    ' shown.
                    MessageBox.Show($"Total months to be paid is {monthsToBePaid.ToString()} (more than maximum 6 months) and hence deposit could not be made.", "Default Limit Exceeded", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End If

                ' Calculate Default Fee (1% of the installment per delayed month, cumulative)
                Dim numDelayedMonths As Integer = 0
                ' Each unpaid month before the current month counts as delayed. The current month
                ' counts only when the account opened on or before the 15th and today is past the
                ' 15th. Example: opened 10-01-2024, 1 month paid, today 20-04-2024 gives February,
                ' March and April due. February and March are earlier months, and April qualifies
                ' because 10 <= 15 and 20 > 15, so 3 delayed months.
                For i As Integer = 0 To monthsToBePaid - 1
                    Dim unpaidMonth As Date = firstMonthUnpaid.AddMonths(i)
                    If unpaidMonth < currentMonthStart Then
                        numDelayedMonths += 1
                    ElseIf unpaidMonth = currentMonthStart AndAlso openingDate.Day <= 15 AndAlso today.Day > 15 Then
                        numDelayedMonths += 1
                    End If
                Next

                ' The fee unit is 1% of one instalment; for a 500 instalment that is 5.00.
                Dim defaultFeePerMonth As Decimal = monthlyInstallment * 0.01
                Dim totalDefaultFee As Decimal = 0D
                ' The fee grows with each delayed month: the m-th delayed month costs m units.
                ' Three delayed months at 5.00 give 5 + 10 + 15 = 30.00.
                For m As Integer = 1 To numDelayedMonths
                    totalDefaultFee += defaultFeePerMonth * m
                Next

                ' The amount due is the missed instalments only; the default fee is reported on
                ' its own line and not added in.
                Dim amountToBePaid As Decimal = monthsToBePaid * monthlyInstallment

                ' Formulate Pending Output
                If monthsPaid > 0 Then
                    resultMsg = $"Monthly deposit made upto {lastPaidMonth.ToString("MMM yyyy")}.{vbCrLf}"
                Else
                    resultMsg = $"No previous monthly deposits made.{vbCrLf}"
                End If

                resultMsg &= $"To be paid for {monthsToBePaid.ToString()} month(s) from {firstMonthUnpaid.ToString("MMMM yyyy")} to {lastMonthUnpaid.ToString("MMMM yyyy")}.{vbCrLf}{vbCrLf}" &
                            $"Total amount to be paid: Rs.{amountToBePaid.ToString("0.00")}{vbCrLf}" &
                            $"Default fee: Rs.{totalDefaultFee.ToString("0.00")}"

                MessageBox.Show(resultMsg, "Deposit Calculation Result", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            ' Catches anything not covered by the checks above, for example date arithmetic going
            ' past the supported range.
            MessageBox.Show("Error processing request: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Saves a new LOT folder path. It first requires at least one row in BOnamesck, then lets the
    ''' user browse, accepts only a folder named LOT, and upserts the path into SystemConfig.
    ''' Cancelling and choosing a wrong folder both raise exceptions whose text is shown by the
    ''' final Catch as a warning.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim bo As String = IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim csp As String = $"Data Source={bo};Version=3;"
        Using CN As New SQLiteConnection(csp)
            Try
                CN.Open()
                Dim configCheckSql As String = "SELECT COUNT(*) FROM BOnamesck;"
                Using cmdCheck As New SQLiteCommand(configCheckSql, CN)
                    ' Exit Sub inside the Using still disposes the connection before leaving.
                    If Convert.ToInt32(cmdCheck.ExecuteScalar()) = 0 Then
                        MessageBox.Show("No configuration data found. Please configure the BO names and details first.", "Configuration Missing", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                End Using
            Catch ex As Exception
                ' A missing database file or BOnamesck table ends up here, so the folder dialog is
                ' never shown.
                MessageBox.Show("Error checking configuration: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
        End Using
        Try
            Using fd As New FolderBrowserDialog()
                fd.Description = "Select LOT Folder"
                ' Starts the dialog at the saved folder only when that folder still exists on
                ' disk.
                If Not String.IsNullOrWhiteSpace(TextBox1.Text) AndAlso
             Directory.Exists(TextBox1.Text) Then
                    fd.SelectedPath = TextBox1.Text
                End If
                If fd.ShowDialog() <> DialogResult.OK Then
                    ' The exception is used only to carry the message to the Catch below; nothing
                    ' is saved.
                    Throw New Exception("Folder not selected")
                End If
                Dim selectedPath = fd.SelectedPath
                Dim folderInfo As New DirectoryInfo(selectedPath)
                ' DirectoryInfo.Name is the last path segment, compared without regard to case. So
                ' "D:\Data\lot" passes and "D:\LOT\2024" fails.
                If folderInfo.Name.ToUpper <> "LOT" Then
                    Throw New Exception("Please select LOT folder only")
                End If
                ' TextBox1 is set before the database write, so if the write fails the box shows
                ' the new path while SystemConfig keeps the old one until the next load.
                TextBox1.Text = selectedPath

                Using CN As New SQLiteConnection(csp)
                    CN.Open()
                    ' Insert-or-update on Key. SQLite accepts ON CONFLICT(Key) only when Key
                    ' carries a unique or primary key constraint, so there is at most one LOT row.
                    Dim sql = "INSERT INTO SystemConfig (Key, Value) VALUES ('LOT', @val) ON CONFLICT(Key) DO UPDATE SET Value = excluded.Value;"
                    Using cmd As New SQLiteCommand(sql, CN)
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
    ''' Starts the import, but only while no SOVouchers form is open, because a successful import
    ''' opens a new SOVouchers window and rewrites the tables it is built from.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' 1. Sabse pehle check karein ki koi naya form toh open nahi hai
        If Application.OpenForms.OfType(Of SOVouchers)().Any Then
            MsgBox("First close the SO Voucher Checking page and then try to import the data.", MsgBoxStyle.Exclamation)
            Return ' Yahan se hi wapis bhej dega, aage ka code nahi chalega
        End If
        ' The bar is made visible here and set to 30; ImportSOReport moves it from 35 to 100 and
        ' its Finally hides it again.
        ProgressBar1.Visible = True
        ProgressBar1.Value = 30
        ' 2. Agar koi form nahi khula hai, toh hi yahan aayega
        ImportSOReport()
    End Sub

    ''' <summary>
    ''' Ends every running process named EXCEL, including workbooks the user opened by hand, without
    ''' asking or saving.
    ''' </summary>
    Private Sub KillExcelProcesses()
        ' Excel processes ko check karega aur band kar dega
        Dim processes = Process.GetProcessesByName("EXCEL")
        For Each p In processes
            p.Kill()
        Next
    End Sub

    ''' <summary>
    ''' Full import pipeline. It finds the SOREPORT workbook in the LOT folder, checks the report
    ''' title, and replaces SOTranstemp with one row per numbered data line inside a transaction.
    ''' After committing, it runs the merge steps, assigns types and serial numbers, copies
    ''' everything to SOTrans and SOTrans1, and opens SOVouchers. The Finally block releases the
    ''' Excel COM objects and hides the progress bar on every path, including early returns.
    ''' </summary>
    Public Sub ImportSOReport()
        ProgressBar1.Value = 35
        Dim xlApp As Excel.Application = Nothing
        Dim xlWb As Excel.Workbook = Nothing
        Dim xlWs As Excel.Worksheet = Nothing

        Try
            Dim folderPath As String = TextBox1.Text.Trim()
            ' An early Return here still runs the Finally below; the Excel variables are still
            ' Nothing, so only the progress bar is hidden.
            If String.IsNullOrEmpty(folderPath) OrElse Not IO.Directory.Exists(folderPath) Then
                MsgBox("Invalid Folder Path", MsgBoxStyle.Critical) : Return
            End If

            ' Takes the first file matching *.xls* (.xls, .xlsx, .xlsm) whose name without
            ' extension is SOREPORT or SOREPORTT in any case. The enumeration order is not
            ' guaranteed, so if both names are present either one may be picked.
            Dim fPath As String = IO.Directory.EnumerateFiles(folderPath, "*.xls*").FirstOrDefault(
                Function(f) IO.Path.GetFileNameWithoutExtension(f).ToUpper = "SOREPORT" OrElse
                            IO.Path.GetFileNameWithoutExtension(f).ToUpper = "SOREPORTT")
            If String.IsNullOrEmpty(fPath) Then
                MsgBox("SOREPORT file not found", MsgBoxStyle.Critical)
                ProgressBar1.Visible = False
                Return
            End If

            Dim csp As String = "Data Source=" & IO.Path.Combine(Application.StartupPath, "SOLLAZA.db") & ";Version=3;"

            Using con As New SQLiteConnection(csp)
                con.Open()
                ' The transaction covers only clearing and refilling SOTranstemp. If reading the
                ' sheet fails part way, the rollback restores the previous staging rows.
                Using sqlTran = con.BeginTransaction()
                    ' Tracks whether Commit has run, so the Catch below never rolls back an
                    ' already committed transaction after a later merge step fails.
                    Dim committed As Boolean = False
                    Try
                        xlApp = New Excel.Application()
                        xlWb = xlApp.Workbooks.Open(fPath)
                        ' Only the first worksheet is read.
                        xlWs = xlWb.Sheets(1)

                        ' Validate report type (J3)
                        Dim j3 As String = If(xlWs.Range("J3").Value?.ToString().Trim(), "")
                        ' Cell J3 holds the report title; only the Today and Previous Day variants
                        ' of the detailed BRN report are accepted, ignoring case.
                        If Not (j3.Equals("Long Book Detailed report - BRN (Today)", StringComparison.OrdinalIgnoreCase) OrElse
                                j3.Equals("Long Book Detailed report - BRN (Previous Day)", StringComparison.OrdinalIgnoreCase)) Then
                            MessageBox.Show("Invalid Report. Please download Long Book Detailed report - BRN", "Error",
                                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ' This happens before the DELETE below, so rejecting a wrong report
                            ' leaves the existing staging rows untouched. The Finally releases
                            ' xlWs again, and releaseObject swallows any error from that second
                            ' call.
                            releaseObject(xlWs)
                            ProgressBar1.Visible = False
                            Return
                        End If

                        ' G11 se date nikaalo
                        LB1.Visible = True
                        Dim f11Val As Object = xlWs.Range("G11").Value
                        ' G11 holds the report date. It is stored as dd-MM-yyyy text in [Value
                        ' Date] on every row, so all staged rows share one date, and
                        ' TransferDataToSOTrans later relies on that. A G11 value that cannot be
                        ' converted to a date throws, and the import is rolled back.
                        Dim f11 As String = If(f11Val IsNot Nothing, Convert.ToDateTime(f11Val).ToString("dd-MM-yyyy"), "")
                        ' Last used row in column D, found by jumping up from the sheet's bottom
                        ' row; data below a gap in D is still reached because the search starts at
                        ' the bottom.
                        Dim lr As Integer = xlWs.Cells(xlWs.Rows.Count, "D").End(Excel.XlDirection.xlUp).Row

                        ' Purane temp data saaf karo
                        Dim cmdDelete As New SQLiteCommand("DELETE FROM SOTranstemp", con, sqlTran)
                        ' Runs inside the transaction, so the old staging rows come back if
                        ' anything later in the loop throws.
                        cmdDelete.ExecuteNonQuery()

                        Dim snoCounter As Integer = 1

                        For r As Integer = 1 To lr
                            ' ProgressBar logic (10 to 50)
                            Dim currentProgress = CInt((r / lr) * 40) + 10
                            ProgressBar1.Value = currentProgress
                            Dim sVal As Object = xlWs.Range("D" & r).Value
                            ' Only rows whose column D holds a number are data lines. Headings,
                            ' blank lines and text rows are skipped and take no serial number.
                            If sVal IsNot Nothing AndAlso IsNumeric(sVal) Then  ' <-- SECTION HEADER VALIDATION (D column must be numeric index)

                                ' Data extraction
                                Dim f1 As String = (xlWs.Range("E" & r).Value?.ToString() & "").Trim()
                                Dim f2 As String = (xlWs.Range("F" & r).Value?.ToString() & "").Trim()
                                Dim f4 As String = (xlWs.Range("H" & r).Value?.ToString() & "").Trim()
                                Dim f5 As String = If(xlWs.Range("I" & r).Value IsNot Nothing,
                                                      Convert.ToDateTime(xlWs.Range("I" & r).Value).ToString("dd-MM-yyyy"), "")
                                Dim f6 As String = (xlWs.Range("N" & r).Value?.ToString() & "").Trim()

                                ' Amounts are read with Val and CInt, so an empty cell becomes 0
                                ' and fractions are rounded half to even: 1500.5 becomes 1500 and
                                ' 1501.5 becomes 1502.
                                Dim c1 As Integer = CInt(Val(xlWs.Range("O" & r).Value))
                                Dim c2 As Integer = CInt(Val(xlWs.Range("P" & r).Value))
                                Dim c3 As Integer = CInt(Val(xlWs.Range("Q" & r).Value))
                                Dim w1 As Integer = CInt(Val(xlWs.Range("T" & r).Value))
                                Dim w2 As Integer = CInt(Val(xlWs.Range("W" & r).Value))
                                Dim w3 As Integer = CInt(Val(xlWs.Range("Y" & r).Value))

                                ' Deposits are the sum of columns O, P and Q; withdrawals are the
                                ' sum of T, W and Y.
                                Dim dep As Integer = c1 + c2 + c3
                                Dim wdl As Integer = w1 + w2 + w3
                                ' The type letter is D when any deposit is present, otherwise W
                                ' when any withdrawal is present, otherwise blank. A row with both
                                ' counts as D. UpdateTransTypeAndSerialNo later turns these
                                ' letters into words.
                                Dim tt As String = If(dep > 0, "D", If(wdl > 0, "W", ""))

                                ' 🔥 SNo as Integer (Sequential numbering)
                                Dim sql = "INSERT INTO SOTranstemp (SNo, [Account No], Scheme, [Tran ID], [Value Date], " &
                          "Tvaluedate, Remarks, C1, C2, C3, Deposit, W1, W2, W3, Wdl, [Trans Type], DI, Rebate, T1, T2) " &
                          "VALUES (@SNo, @AccNo, @Scheme, @TranID, @ValDate, @TValDate, @Rem, @C1, @C2, @C3, @Dep, @W1, @W2, @W3, @Wdl, @Type, 0, 0, 0, 0)"


                                Using cmd As New SQLiteCommand(sql, con, sqlTran)
                                    ' SNo numbers only the inserted rows, 1, 2, 3 in sheet order.
                                    ' MergeRDIPNRebate depends on this order to find neighbouring
                                    ' rows before UpdateTransTypeAndSerialNo renumbers them.
                                    cmd.Parameters.AddWithValue("@SNo", snoCounter)

                                    cmd.Parameters.AddWithValue("@AccNo", f1)
                                    cmd.Parameters.AddWithValue("@Scheme", f2)
                                    cmd.Parameters.AddWithValue("@TranID", f4)
                                    cmd.Parameters.AddWithValue("@ValDate", f11)
                                    cmd.Parameters.AddWithValue("@TValDate", f5)
                                    cmd.Parameters.AddWithValue("@Rem", f6)
                                    cmd.Parameters.AddWithValue("@C1", c1)
                                    cmd.Parameters.AddWithValue("@C2", c2)
                                    cmd.Parameters.AddWithValue("@C3", c3)
                                    cmd.Parameters.AddWithValue("@Dep", dep)
                                    cmd.Parameters.AddWithValue("@W1", w1)
                                    cmd.Parameters.AddWithValue("@W2", w2)
                                    cmd.Parameters.AddWithValue("@W3", w3)
                                    cmd.Parameters.AddWithValue("@Wdl", wdl)
                                    cmd.Parameters.AddWithValue("@Type", tt)
                                    cmd.ExecuteNonQuery()
                                End Using

                                ' Ab next number tayaar hai agli row ke liye
                                snoCounter += 1

                            End If ' <-- END SECTION HEADER VALIDATION
                        Next

                        ' The temp rows are committed here, before the merge steps, because each
                        ' of those steps opens its own connection to SOLLAZA.db and must see the
                        ' imported rows.
                        sqlTran.Commit()
                        committed = True

                        ' ProgressBar to 50 after Row loop - Merging logic
                        ProgressBar1.Value = 50

                        ' Critical functions
                        ProcessAllTransactions()

                        ' ProgressBar to 65 after first batch of merging
                        ProgressBar1.Value = 65

                        ' These steps throw on error. Since the staging rows are already
                        ' committed, an error skips the remaining steps and leaves SOTranstemp
                        ' partly merged. The later merges see only the rows that earlier steps
                        ' left, for example no INCOM rows and fewer cheque rows.
                        MergeClosureTransactions()
                        MergeRDIPNRebate()
                        ProcessChequeMerging()

                        ' ProgressBar to 80 after Cheque merging
                        ProgressBar1.Value = 80

                        ' Runs after cheque and closure merging because it only pairs accounts
                        ' left with exactly two rows.
                        ProcessECSMerging()
                        ' Renumbers SNo to close the gaps left by deleted rows, and sets Trans
                        ' Type and T2 for the voucher tables.
                        UpdateTransTypeAndSerialNo()

                        ' ProgressBar to 90 after Serial No and Transaction Type is assigned
                        ProgressBar1.Value = 90

                        ' Catches its own errors, so the voucher form below opens even when the
                        ' copy to SOTrans failed.
                        TransferDataToSOTrans()

                        ProgressBar1.Value = 100

                        Dim voucher As New SOVouchers() ' Naya form object banaya
                        voucher.Show()                  ' Usko display kiya

                    Catch ex As Exception
                        ' Rolls back only if the failure came while staging rows were being
                        ' written; the bare Throw keeps the original stack for the handler below.
                        If Not committed Then sqlTran.Rollback()
                        Throw
                    End Try
                End Using
            End Using
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Cleanup runs on every path: release the sheet, close the workbook without saving,
            ' quit Excel, and release each wrapper. The forced collection then lets the Excel
            ' process exit.
            releaseObject(xlWs)
            If xlWb IsNot Nothing Then
                xlWb.Close(False)
                releaseObject(xlWb)
            End If
            If xlApp IsNot Nothing Then
                xlApp.Quit()
                releaseObject(xlApp)
            End If
            GC.Collect()
            GC.WaitForPendingFinalizers()
            ProgressBar1.Visible = False
        End Try

    End Sub

    ''' <summary>
    ''' Releases a COM wrapper completely with FinalReleaseComObject and ignores any failure.
    ''' Setting obj to Nothing affects only this ByVal parameter; the caller's variable keeps its
    ''' reference.
    ''' </summary>
    Private Sub releaseObject(obj As Object)
        Try
            If obj IsNot Nothing AndAlso Marshal.IsComObject(obj) Then
                Marshal.FinalReleaseComObject(obj)
            End If
        Catch
        Finally
            obj = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Consolidates staging rows on one connection without a transaction, so each statement takes
    ''' effect at once and an error leaves the earlier steps applied. First it tags blank-account
    ''' RDIPN rows as 'Bulk RD' and fills their Tran ID, then folds duplicate Bulk RD rows into one
    ''' per Tran ID. Next it moves INCOM deposits into DI and INCOM withdrawals into RDI, and
    ''' deletes INCOM rows. Finally it merges deposit rows of the same account and scheme that share
    ''' a long number in their remarks.
    ''' </summary>
    Public Sub ProcessAllTransactions()
        Try
            Dim csp = $"Data Source={IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")};Version=3;"

            Using con As New SQLiteConnection(csp)
                con.Open()

                ' ------- BULK RD & TRAN ID SYNC LOGIC -------
                ' Step 1: Mark RDIPN with blank Account No as Bulk RD 
                Dim sql As String = "UPDATE SOTransTemp SET [Account No]='Bulk RD' WHERE Scheme='RDIPN' AND ([Account No] IS NULL OR [Account No]='')"
                Using cmd As New SQLiteCommand(sql, con)
                    cmd.ExecuteNonQuery()
                End Using

                ' Step 2: Extract Tran ID from Remarks (between '~' characters)
                sql = "UPDATE SOTransTemp " &
                      "SET [Tran ID] = TRIM(SUBSTR(Remarks, INSTR(Remarks,'~') + 1,CASE WHEN INSTR(SUBSTR(Remarks,INSTR(Remarks,'~')+1),'~')>0 THEN INSTR(SUBSTR(Remarks,INSTR(Remarks,'~')+1),'~')-1 " &
                      "ELSE LENGTH(Remarks) END))" &
                      " WHERE Scheme='RDIPN' AND ([Tran ID] IS NULL OR [Tran ID]='') AND Remarks LIKE '%~%'"
                ' Takes the text between the first and second '~' in Remarks. Example: "RD BULK
                ' ~TX4451~ JAN" becomes "TX4451"; with a single '~' it takes everything after it.
                ' Only RDIPN rows with a blank Tran ID are filled.
                Using cmd As New SQLiteCommand(sql, con)
                    cmd.ExecuteNonQuery()
                End Using

                ' Step 3: Merge RDIPN transactions matching Tran ID (NET DEPOSIT LOGIC)
                Dim dtRDIPN As New DataTable()
                ' rowid is selected so each row can be updated or deleted on its own, since staged
                ' rows need not have a unique key.
                Using da As New SQLiteDataAdapter(
                "SELECT rowid,* " & vbCrLf &
                " FROM SOTransTemp" & vbCrLf &
                " WHERE Scheme='RDIPN'" & vbCrLf &
                " AND [Account No]='Bulk RD'" & vbCrLf &
                " AND [Tran ID]<>''", con)
                    da.Fill(dtRDIPN)
                End Using

                ' Bulk RD rows sharing a trimmed Tran ID form one group, and only groups of two or
                ' more are merged.
                Dim groupedRDIPN = dtRDIPN.AsEnumerable().GroupBy(Function(r) r("Tran ID").ToString.Trim())
                For Each g In groupedRDIPN
                    If g.Count > 1 Then
                        ' The row with the largest Deposit is kept; on a tie, the stable sort
                        ' keeps the earliest row in fill order.
                        Dim originalIDToKeep As Long = CLng(g.OrderByDescending(Function(r) Val(r("Deposit"))).First()("rowid"))

                        Dim netDeposit As Integer = 0
                        Dim netWithdrawal As Integer = 0
                        Dim idsToDelete As New List(Of Long)
                        ' Example: a group with deposits 1000 and 200 and a 50 withdrawal keeps
                        ' the 1000 row, adds 200 to its DI and 50 to its Rebate, and deletes the
                        ' other two. A row with neither a deposit nor a withdrawal is left in
                        ' place.
                        For Each r In g
                            If CLng(r("rowid")) <> originalIDToKeep Then
                                Dim wdep As Integer = CInt(Val(r("Deposit")))
                                Dim wwdl As Integer = CInt(Val(r("Wdl")))

                                ' Deposit goes to DI, withdrawal goes to Rebate
                                If wdep > 0 Then
                                    netDeposit += wdep
                                    idsToDelete.Add(CLng(r("rowid")))
                                ElseIf wwdl > 0 Then
                                    netWithdrawal += wwdl
                                    idsToDelete.Add(CLng(r("rowid")))
                                End If
                            End If
                        Next

                        ' Adds to DI and Rebate instead of overwriting; IFNULL treats an empty
                        ' value as 0.
                        Using cmd As New SQLiteCommand("UPDATE SOTransTemp
         SET DI = IFNULL(DI,0) + @DI,
             Rebate = IFNULL(Rebate,0) + @Rebate
         WHERE rowid=@ID", con)
                            cmd.Parameters.AddWithValue("@DI", netDeposit)
                            cmd.Parameters.AddWithValue("@Rebate", netWithdrawal)
                            cmd.Parameters.AddWithValue("@ID", originalIDToKeep)
                            cmd.ExecuteNonQuery()
                        End Using

                        For Each tid In idsToDelete
                            Using cmd As New SQLiteCommand("DELETE FROM SOTransTemp
             WHERE rowid=@ID", con)
                                cmd.Parameters.AddWithValue("@ID", tid)
                                cmd.ExecuteNonQuery()
                            End Using
                        Next
                    End If
                Next

                ' Step 4: Merge INCOM transactions
                Dim dtInc As New DataTable()
                ' Each INCOM deposit is added to DI on every other non-Bulk RD row with the same
                ' Tran ID. If several rows share that Tran ID, each one gets the full amount; if
                ' none do, the amount is not carried anywhere once step 6 deletes the INCOM rows.
                Using da As New SQLiteDataAdapter("SELECT rowid,* FROM SOTransTemp WHERE Scheme='INCOM' AND Deposit>0", con)
                    da.Fill(dtInc)
                End Using

                For Each dr As DataRow In dtInc.Rows
                    Dim tID As String = dr("Tran ID").ToString.Trim()
                    Dim inc As Integer = CInt(Val(dr("Deposit")))

                    Using cmd As New SQLiteCommand(
                    "UPDATE SOTransTemp" & vbCrLf &
                    "                     SET DI = IFNULL(DI,0) + @DI" & vbCrLf &
                    "                     WHERE [Tran ID]=@TranID" & vbCrLf &
                    "                     AND Scheme<>'INCOM'" & vbCrLf &
                    "                     AND [Account No]<>'Bulk RD'", con)

                        cmd.Parameters.AddWithValue("@DI", inc)
                        cmd.Parameters.AddWithValue("@TranID", tID)
                        cmd.ExecuteNonQuery()
                    End Using
                Next

                ' Step 5: Extract Account No from Remarks of INCOM withdrawals
                Dim dtIWdl As New DataTable()
                Using da As New SQLiteDataAdapter(
                "SELECT rowid,* FROM SOTransTemp" & vbCrLf &
                "                 WHERE Scheme='INCOM'" & vbCrLf &
                "                 AND Wdl>0", con)
                    da.Fill(dtIWdl)
                End Using

                For Each dr As DataRow In dtIWdl.Rows
                    Dim [rem] As String = dr("Remarks").ToString
                    ' Despite its name, this holds the INCOM withdrawal amount.
                    Dim tIDStr As Integer = CInt(Val(dr("Wdl")))

                    ' Takes the first run of 6 to 18 digits as the account number. "TRF TO
                    ' 0012345678 INT" gives "0012345678", and a 20-digit run yields its first 18
                    ' digits.
                    Dim m = Regex.Match([rem], "\d{6,18}") ' Flexible match to extract Account No
                    If m.Success Then
                        Dim aNo As String = m.Value

                        ' Add the INCOM withdrawal to RDI of the original transaction
                        Using cmd As New SQLiteCommand(
"UPDATE SOTransTemp" & vbCrLf &
                         "                         SET RDI = IFNULL(RDI,0) + @RDI" & vbCrLf &
                         "                         WHERE [Account No]=@AccNo" & vbCrLf &
                         "                         AND Scheme<>'INCOM'" & vbCrLf &
                         "                         AND [Account No]<>'Bulk RD'", con)
                            cmd.Parameters.AddWithValue("@RDI", tIDStr)
                            cmd.Parameters.AddWithValue("@AccNo", aNo)
                            cmd.ExecuteNonQuery()
                        End Using
                    End If
                Next

                ' Step 6: Delete all INCOM entries
                Using cmd As New SQLiteCommand("DELETE FROM SOTransTemp" & vbCrLf &
                 "                 WHERE Scheme='INCOM'", con)

                    cmd.ExecuteNonQuery()
                End Using

                ' ------- CHEQUE THEN EXPNS LOGIC -------
                Dim dtAll As New DataTable()
                ' Loaded once and ordered by account; only rows with a deposit that are not Bulk
                ' RD take part in the pairwise merge below.
                Using da As New SQLiteDataAdapter("SELECT rowid,* FROM SOTransTemp" & vbCrLf &
                 "                 WHERE Deposit > 0" & vbCrLf &
                 "                 AND [Account No] <> 'Bulk RD'" & vbCrLf &
                 "                 ORDER BY [Account No]", con)
                    da.Fill(dtAll)
                End Using

                ' This compares every pair of deposit rows. Two rows merge only when account,
                ' scheme and the first 10 to 18 digit run in their remarks all match. dtAll is
                ' filled once and kept in step with each merge, so deleted rows are skipped in
                ' later comparisons within this loop.
                For i As Integer = 0 To dtAll.Rows.Count - 2
                    For j As Integer = i + 1 To dtAll.Rows.Count - 1
                        ' Rows filled by the adapter start as Unchanged, so Delete only marks them
                        ' Deleted and the i and j indexes stay valid. The RowState tests come
                        ' first because reading a Deleted row's fields throws.
                        Dim r1 As DataRow = dtAll.Rows(i)
                        Dim r2 As DataRow = dtAll.Rows(j)

                        ' Safety guard: Bulk RD se koi bhi merge nahi hoga
                        If r1.RowState <> DataRowState.Deleted AndAlso r2.RowState <> DataRowState.Deleted AndAlso
               r1("Account No").ToString <> "Bulk RD" AndAlso
               r2("Account No").ToString <> "Bulk RD" AndAlso
               r1("Account No").ToString = r2("Account No").ToString AndAlso
               r1("Scheme").ToString = r2("Scheme").ToString Then

                            Dim remark1 As String = r1("Remarks").ToString
                            Dim remark2 As String = r2("Remarks").ToString

                            Dim match1 = Regex.Match(remark1, "\d{10,18}")
                            Dim match2 = Regex.Match(remark2, "\d{10,18}")

                            ' Example: two SB rows of one account with remarks containing
                            ' 1234567890, deposits 500 and 300. The 500 row becomes 800 and the
                            ' 300 row is deleted.
                            If match1.Success AndAlso match2.Success AndAlso match1.Value = match2.Value Then
                                Dim d1 As Integer = CInt(Val(r1("Deposit")))
                                Dim d2 As Integer = CInt(Val(r2("Deposit")))

                                Dim sourceRow As DataRow
                                Dim targetRow As DataRow

                                ' The larger deposit keeps the row, and on a tie the earlier row
                                ' r1 is kept.
                                If d1 >= d2 Then
                                    sourceRow = r1
                                    targetRow = r2
                                Else
                                    sourceRow = r2
                                    targetRow = r1
                                End If

                                ' Add deposit to the source row (Wdl stays with its original row)
                                Using cmd As New SQLiteCommand(
                "UPDATE SOTransTemp" & vbCrLf &
                 "                                     SET Deposit=@Dep" & vbCrLf &
                 "                                     WHERE rowid=@ID", con)

                                    cmd.Parameters.AddWithValue("@Dep", d1 + d2)
                                    cmd.Parameters.AddWithValue("@ID", CLng(sourceRow("rowid")))
                                    cmd.ExecuteNonQuery()
                                End Using
                                ' Keeps the in-memory row equal to the database row, so a third
                                ' matching row adds onto 800, not 500.
                                sourceRow("Deposit") = d1 + d2

                                ' Delete the target row as it is fully merged
                                Using cmd As New SQLiteCommand("DELETE FROM SOTransTemp" & vbCrLf &
                 "                                     WHERE rowid=@ID", con)

                                    cmd.Parameters.AddWithValue("@ID", CLng(targetRow("rowid")))
                                    cmd.ExecuteNonQuery()
                                End Using
                                targetRow.Delete()
                            End If
                        End If
                    Next
                Next

            End Using

        Catch ex As Exception
            ' Errors are reported but not rethrown, which is why ImportSOReport goes on after a
            ' failure here.
            MsgBox("Error : " & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the voucher form on whatever SOTrans1 currently holds, without importing.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim voucher As New SOVouchers()
        voucher.Show()
    End Sub


    ''' <summary>
    ''' Shows the raw staging table in DataGridView1; Fill opens and closes the connection itself.
    ''' It uses BaseDirectory instead of StartupPath to find the database.
    ''' </summary>
    Private Sub LoadGridData()
        Dim appPath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SOLLAZA.db")
        Dim connectionString As String = $"Data Source={appPath};Version=3;"
        Try
            Using con As New SQLite.SQLiteConnection(connectionString)
                Dim queryText As String = "SELECT * FROM SOTransTemp"
                Using cmd As New SQLite.SQLiteDataAdapter(queryText, con)
                    Dim dt As New DataTable()
                    cmd.Fill(dt)
                    DataGridView1.DataSource = dt
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show("Error loading data: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Two passes over rows whose remarks mention CLOSURE, without error handling, so failures
    ''' reach ImportSOReport. Pass 1 collapses exact duplicate closure rows into one. Pass 2 adds
    ''' the withdrawal of a matching interest row into each closure row and deletes that interest
    ''' row.
    ''' </summary>
    Public Sub MergeClosureTransactions()

        Dim connectionString As String =
        "Data Source=" & IO.Path.Combine(Application.StartupPath, "SOLLAZA.db") & ";Version=3;"

        Using con As New SQLiteConnection(connectionString)
            con.Open()

            ' ===== STEP 1: DELETE DUPLICATE CLOSURE ROWS =====

            Dim dtAllClosure As New DataTable()

            Using da As New SQLiteDataAdapter(
            "SELECT rowid,* FROM SOTranstemp" & vbCrLf &
             "             WHERE UPPER(Remarks) LIKE '%CLOSURE%'", con)

                da.Fill(dtAllClosure)
            End Using

            ' The anonymous type with Key fields compares by value, so rows group only when
            ' account, scheme and the whole Remarks text are identical.
            Dim groupedClosures = dtAllClosure.AsEnumerable().
            GroupBy(Function(r) New With {
            Key .AccountNo = r("Account No").ToString(),
            Key .Scheme = r("Scheme").ToString(),
            Key .Remarks = r("Remarks").ToString()})

            For Each group In groupedClosures

                If group.Count > 1 Then

                    ' The first row in fill order takes the totals. Example: two identical closure
                    ' rows with Wdl 6000 and 4000 leave one row with Wdl 10000.
                    Dim originalRow As DataRow = group.First()
                    Dim totalDeposit As Integer = CInt(group.Sum(Function(r) Val(r("Deposit"))))
                    Dim totalWdl As Integer = CInt(group.Sum(Function(r) Val(r("Wdl"))))

                    Using cmd As New SQLiteCommand(
                    "UPDATE SOTranstemp" & vbCrLf &
                     "                     SET Deposit=@Dep," & vbCrLf &
                     "                         Wdl=@Wdl" & vbCrLf &
                     "                     WHERE rowid=@ID", con)

                        cmd.Parameters.AddWithValue("@Dep", totalDeposit)
                        cmd.Parameters.AddWithValue("@Wdl", totalWdl)
                        cmd.Parameters.AddWithValue("@ID", originalRow("rowid"))
                        cmd.ExecuteNonQuery()
                    End Using

                    For Each r As DataRow In group.Skip(1)
                        Using cmd As New SQLiteCommand(
                        "DELETE FROM SOTranstemp" & vbCrLf &
                         "                         WHERE rowid=@ID", con)

                            cmd.Parameters.AddWithValue("@ID", r("rowid"))
                            cmd.ExecuteNonQuery()
                        End Using
                    Next

                End If

            Next

            ' ===== STEP 2: MERGE INTEREST INTO CLOSURE =====

            Dim dt As New DataTable()

            ' Reloaded after pass 1, so the duplicates deleted there are not seen again.
            Using da As New SQLiteDataAdapter(
    "SELECT rowid,* FROM SOTranstemp" & vbCrLf &
     "             ORDER BY [Account No]", con)

                da.Fill(dt)
            End Using

            ' dt is not changed when rows are deleted, so deleted interest rows are tracked by
            ' rowid and skipped when later closure rows look for a partner.
            Dim removedIds As New HashSet(Of String)

            For Each row As DataRow In dt.Rows

                If row("Remarks").ToString().ToUpper().Contains("CLOSURE") Then

                    Dim accNo As String = row("Account No").ToString()
                    Dim scheme As String = row("Scheme").ToString()

                    For Each r2 As DataRow In dt.Rows

                        If row("rowid").ToString() <> r2("rowid").ToString() AndAlso
               Not removedIds.Contains(r2("rowid").ToString()) AndAlso
               r2("Account No").ToString() = accNo AndAlso
               r2("Scheme").ToString() = scheme Then

                            Dim rem2 As String = r2("Remarks").ToString().ToUpper()

                            ' The partner must be in the same account and scheme, with remarks
                            ' containing the account number and INTEREST. Example: closure Wdl
                            ' 10000 and "INTEREST CREDIT 123456" with Wdl 250 make the closure
                            ' 10250 and delete the interest row.
                            If rem2.Contains(accNo) AndAlso rem2.Contains("INTEREST") Then

                                ' Both values come from the snapshot taken before this pass, not
                                ' from the current table.
                                Dim rowCloIntWdl As Integer =
                        CInt(Val(row("Wdl")) +
                        Val(r2("Wdl")))

                                Using cmd As New SQLiteCommand(
                        "UPDATE SOTranstemp" & vbCrLf &
                         "                                 SET Wdl=@Wdl" & vbCrLf &
                         "                                 WHERE rowid=@ID", con)

                                    cmd.Parameters.AddWithValue("@Wdl", rowCloIntWdl)
                                    cmd.Parameters.AddWithValue(
                            "@ID", row("rowid"))
                                    cmd.ExecuteNonQuery()
                                End Using

                                Using cmd As New SQLiteCommand(
                        "DELETE FROM SOTranstemp" & vbCrLf &
                         "                                 WHERE rowid=@ID", con)

                                    cmd.Parameters.AddWithValue(
                            "@ID", r2("rowid"))
                                    cmd.ExecuteNonQuery()
                                End Using
                                removedIds.Add(r2("rowid").ToString())

                                ' Only the first matching interest row is folded into each closure
                                ' row.
                                Exit For

                            End If

                        End If

                    Next

                End If

            Next

        End Using

    End Sub
    ''' <summary>
    ''' In one transaction, sets the readable Trans Type and T2 for every staged row and then
    ''' renumbers SNo from 1. Any error rolls back both passes and is rethrown to ImportSOReport.
    ''' SNo follows the order in which the SELECT returned rows; that SELECT has no ORDER BY.
    ''' </summary>
    Public Sub UpdateTransTypeAndSerialNo()

        Dim connectionString As String =
        "Data Source=" & IO.Path.Combine(Application.StartupPath, "SOLLAZA.db") & ";Version=3;"

        Using con As New SQLite.SQLiteConnection(connectionString)

            con.Open()

            Using tran As SQLite.SQLiteTransaction = con.BeginTransaction()

                Try

                    Dim dtMaster As New DataTable()

                    Using da As New SQLite.SQLiteDataAdapter(
                "SELECT rowid, [Trans Type], Remarks, Wdl, RDI FROM SOTranstemp",
                con)
                        da.Fill(dtMaster)
                    End Using

                    ' ✅ Trans Type + T2 assign
                    Using cmd As New SQLite.SQLiteCommand(
                "UPDATE SOTranstemp SET [Trans Type]=@Type, T2=@T2 WHERE rowid=@ID",
                con)

                        ' The command is enlisted in the transaction and reused, with only the
                        ' parameter values changing for each row.
                        cmd.Transaction = tran
                        cmd.Parameters.Add("@Type", DbType.String)
                        cmd.Parameters.Add("@T2", DbType.Int32)
                        cmd.Parameters.Add("@ID", DbType.Int64)

                        For Each row As DataRow In dtMaster.Rows

                            Dim st As String =
                        row("Trans Type").ToString().Trim().ToUpper()

                            Dim [rem] As String =
                        row("Remarks").ToString().Trim().ToUpper()

                            Dim transType As String

                            ' D becomes Deposit. W becomes Closed when the remarks mention
                            ' CLOSURE, DR OPERATIVE or ECS, and Withdrawal otherwise. A blank
                            ' letter also becomes Withdrawal.
                            If st = "D" Then
                                transType = "Deposit"
                            ElseIf st = "W" AndAlso
                           ([rem].Contains("CLOSURE") OrElse
                            [rem].Contains("DR OPERATIVE") OrElse
                            [rem].Contains("ECS")) Then
                                transType = "Closed"
                            Else
                                transType = "Withdrawal"
                            End If

                            Dim wdlVal As Integer =
                        If(IsDBNull(row("Wdl")), 0, CInt(row("Wdl")))

                            Dim rdiVal As Integer =
                        If(IsDBNull(row("RDI")), 0, CInt(row("RDI")))

                            ' T2 is set only for rows that received RDI: Wdl 10000 with RDI 250
                            ' gives 10250, and RDI 0 gives T2 0.
                            Dim t2Val As Integer =
    If(rdiVal > 0, wdlVal + rdiVal, 0)


                            cmd.Parameters("@Type").Value = transType
                            cmd.Parameters("@T2").Value = t2Val
                            cmd.Parameters("@ID").Value = row("rowid")

                            cmd.ExecuteNonQuery()

                        Next

                    End Using

                    ' ✅ Serial No assign
                    Dim srNo As Integer = 1

                    Using cmdSNo As New SQLite.SQLiteCommand(
                    "UPDATE SOTranstemp SET SNo=@SNo WHERE rowid=@ID",
                    con)

                        cmdSNo.Transaction = tran
                        cmdSNo.Parameters.Add("@SNo", DbType.Int32)
                        cmdSNo.Parameters.Add("@ID", DbType.Int64)

                        ' Uses the same snapshot as the first pass, so each row gets the next
                        ' number and the deleted rows' gaps disappear.
                        For Each row As DataRow In dtMaster.Rows

                            cmdSNo.Parameters("@SNo").Value = srNo
                            cmdSNo.Parameters("@ID").Value = row("rowid")

                            cmdSNo.ExecuteNonQuery()

                            srNo += 1

                        Next

                    End Using

                    tran.Commit()

                Catch ex As Exception

                    tran.Rollback()
                    ' Rethrown so ImportSOReport reports the error and skips the copy step.
                    Throw ex

                End Try

            End Using

        End Using

    End Sub

    ''' <summary>
    ''' Publishes the staged rows. It reads the shared value date, deletes that date from SOTrans,
    ''' copies all staged rows in, then rebuilds SOTrans1 with only that date, all in one
    ''' transaction. Importing the same date again therefore replaces its rows instead of adding
    ''' duplicates. An empty staging table returns without a message.
    ''' </summary>
    Public Sub TransferDataToSOTrans()
        Dim appPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim csp As String = "Data Source=" & appPath & ";Version=3;"

        Try
            Using con As New SQLiteConnection(csp)
                con.Open()
                Dim processedDate As String = ""
                Using cmd As New SQLiteCommand("SELECT [Value Date] FROM SOTranstemp LIMIT 1", con)
                    ' Convert.ToString turns both no row and NULL into an empty string, which ends
                    ' the method at the next check.
                    processedDate = Convert.ToString(cmd.ExecuteScalar())
                End Using
                If String.IsNullOrEmpty(processedDate) Then Return
                Using tran As SQLiteTransaction = con.BeginTransaction()
                    Try

                        Using cmd As New SQLiteCommand("DELETE FROM SOTrans WHERE [Value Date] = @Date", con)
                            cmd.Transaction = tran
                            cmd.Parameters.AddWithValue("@Date", processedDate)
                            cmd.ExecuteNonQuery()
                        End Using

                        ' Tvaluedate bhi column list mein hai
                        Dim colsSOTrans As String = "SNo, [Account No], Scheme, [Tran ID], [Value Date], Remarks, Deposit, Wdl, [Trans Type], DI, Rebate, RDI, T1, T2,Tvaluedate"
                        ' The same explicit column list is used on both sides, so extra columns in
                        ' either table do not affect the copy.
                        Dim insertQuery As String = "INSERT INTO SOTrans (" & colsSOTrans & ") SELECT " & colsSOTrans & " FROM SOTranstemp;"

                        Using cmd As New SQLiteCommand(insertQuery, con)
                            cmd.Transaction = tran
                            cmd.ExecuteNonQuery()
                        End Using

                        ' SOTrans1 is emptied completely, so it only ever holds the most recently
                        ' published date.
                        Using cmd As New SQLiteCommand("DELETE FROM SOTrans1", con)
                            cmd.Transaction = tran
                            cmd.ExecuteNonQuery()
                        End Using

                        ' Tvaluedate bhi column list mein hai
                        Dim insertQuerySOTrans1 As String = "INSERT INTO SOTrans1 (" & colsSOTrans & ") SELECT " & colsSOTrans & " FROM SOTrans WHERE [Value Date] = @Date;"
                        Using cmd As New SQLiteCommand(insertQuerySOTrans1, con)
                            cmd.Transaction = tran
                            cmd.Parameters.AddWithValue("@Date", processedDate)
                            cmd.ExecuteNonQuery()
                        End Using

                        LB1.Visible = False

                        ' The label and progress bar are hidden before the commit, so a failed
                        ' commit leaves them hidden as well.
                        tran.Commit()
                        ProgressBar1.Visible = False
                        MsgBox("Use Enter button to display next voucher. Transactions fetched for the date: " & processedDate, MsgBoxStyle.Information)
                    Catch ex As Exception
                        ' Errors are shown here and not rethrown, so ImportSOReport still opens
                        ' the voucher form afterwards.
                        tran.Rollback()
                        MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical)
                    End Try
                End Using
            End Using
        Catch ex As Exception
            MsgBox("Database error: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Loads an earlier date from SOTrans back into SOTrans1 and opens the vouchers as a modal
    ''' dialog. The parsed date only checks the format; the trimmed text itself is matched, because
    ''' [Value Date] holds dd-MM-yyyy text. So "05-03-2024" matches stored rows, while "5-3-2024" is
    ''' rejected by the parse.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        Dim processedDate As String = TextBox2.Text.Trim()
        Dim parsedDate As DateTime

        If Not DateTime.TryParseExact(processedDate, New String() {"dd-MM-yyyy"}, CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, parsedDate) Then
            MessageBox.Show("Invalid date format. Please use DD-MM-YYYY.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim appPath As String = IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim csp As String = "Data Source=" & appPath & ";Version=3;"

        Try
            Using con As New SQLiteConnection(csp)
                con.Open()

                Using tran As SQLiteTransaction = con.BeginTransaction()
                    Dim committed As Boolean = False
                    Try
                        ' 1. SOTrans1 ko Saaf karein 
                        Dim deleteSOTrans1 As String = "DELETE FROM SOTrans1"
                        Using cmdDelSOTrans1 As New SQLiteCommand(deleteSOTrans1, con)
                            cmdDelSOTrans1.ExecuteNonQuery()
                        End Using

                        ' 2. SOTrans se selected date ka data fetch karke SOTrans1 mein daalein
                        Dim insertQuerySOTrans1 As String =
                        "INSERT INTO SOTrans1 " &
                        "SELECT * FROM SOTrans WHERE [Value Date] = @ValueDate"

                        Using cmdInsert As New SQLiteCommand(insertQuerySOTrans1, con)
                            ' Hamne DateTime se check kiya hai, lekin SQLite mein match string par hota hai. 

                            cmdInsert.Parameters.AddWithValue("@ValueDate", processedDate)
                            Dim count As Integer = cmdInsert.ExecuteNonQuery()

                            ' The commit comes before any dialog opens, so the database is not
                            ' kept locked while the voucher window is in use.
                            tran.Commit()
                            committed = True

                            If count > 0 Then
                                MessageBox.Show(count & " transactions fetched from DB.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Dim voucher As New SOVouchers()
                                ' ShowDialog blocks until the voucher window closes; it is then
                                ' disposed.
                                voucher.ShowDialog()
                                voucher.Dispose()
                            Else
                                MessageBox.Show("No transactions found in Master table for the date: " & processedDate, "Info", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If

                        End Using

                    Catch ex As Exception
                        ' The flag stops a second rollback when the failure comes after the
                        ' commit, for example while the dialog is shown.
                        If Not committed Then tran.Rollback()
                        Throw ex
                    End Try
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Repeats the Bulk RD tagging and Tran ID extraction of ProcessAllTransactions with a few
    ''' differences, and reports each count in a message box. Here an account made only of spaces
    ''' also counts as blank. Tran ID is overwritten on every Bulk RD row whose remarks contain '~',
    ''' even when it is already filled.
    ''' </summary>
    Public Sub UpdateBulkRDAndTranID()

        Dim connectionString As String = "Data Source=" & IO.Path.Combine(Application.StartupPath, "SOLLAZA.db") & ";Version=3;"

        Try
            Using con As New SQLiteConnection(connectionString)

                con.Open()

                ' ===============================
                ' 1 Mark RDIPN with blank Account No as Bulk RD
                ' ===============================

                Using cmd1 As New SQLiteCommand(
              "UPDATE SOTransTemp" & vbCrLf &
               "                 SET [Account No]='Bulk RD'" & vbCrLf &
               "                 WHERE Scheme='RDIPN'" & vbCrLf &
               "                 AND ([Account No] IS NULL" & vbCrLf &
               "                      OR TRIM([Account No])='')", con)

                    Dim rows1 As Integer = cmd1.ExecuteNonQuery()

                    ' rows1 is the number of rows changed by the update, not the total number of
                    ' Bulk RD rows.
                    MsgBox(rows1 & " rows marked as Bulk RD")

                End Using

                ' ===============================
                ' 2 Extract Tran ID between '~' in Remarks
                ' ===============================

                Using cmd2 As New SQLiteCommand(
  "UPDATE SOTransTemp" & vbCrLf &
           "                 SET [Tran ID] =" & vbCrLf &
           "                 TRIM(" & vbCrLf &
           "                 SUBSTR(" & vbCrLf &
           "                 Remarks," & vbCrLf &
           "                 INSTR(Remarks,'~') + 1," & vbCrLf &
           "                 CASE" & vbCrLf &
           "                   WHEN INSTR(" & vbCrLf &
           "                        SUBSTR(Remarks," & vbCrLf &
           "                               INSTR(Remarks,'~') + 1)," & vbCrLf &
           "                        '~') > 0" & vbCrLf &
           "                   THEN" & vbCrLf &
           "                     INSTR(" & vbCrLf &
           "                     SUBSTR(Remarks," & vbCrLf &
           "                            INSTR(Remarks,'~') + 1)," & vbCrLf &
           "                     '~') - 1" & vbCrLf &
           "                   ELSE" & vbCrLf &
           "                     LENGTH(Remarks)" & vbCrLf &
           "                 END))" & vbCrLf &
           "                 WHERE Scheme='RDIPN'" & vbCrLf &
           "                 AND [Account No]='Bulk RD'" & vbCrLf &
           "                 AND Remarks LIKE '%~%'", con)

                    Dim rows2 As Integer = cmd2.ExecuteNonQuery()

                    MsgBox(rows2 & " Tran IDs extracted")

                End Using


                ' ===============================
                ' DEBUG CHECK
                ' ===============================

                Dim checkCount As Integer = 0

                Using cmdCheck As New SQLiteCommand(
  "SELECT COUNT(*)" & vbCrLf &
           "                 FROM SOTransTemp" & vbCrLf &
           "                 WHERE Scheme='RDIPN'" & vbCrLf &
           "                 AND [Account No]='Bulk RD'", con)

                    ' Counts every Bulk RD RDIPN row, including rows tagged in earlier runs.
                    checkCount = Convert.ToInt32(cmdCheck.ExecuteScalar())

                End Using

                MsgBox("Bulk RD Rows Found : " & checkCount, MsgBoxStyle.Information)

            End Using

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)

        End Try

    End Sub


    ''' <summary>
    ''' Collapses repeated cheque rows. Rows whose remarks contain CHQ/ followed by digits are
    ''' grouped by account, scheme and cheque number. Each group's Wdl total is written onto its
    ''' first row in fill order, and the rest of the group is deleted. Example: two rows for
    ''' CHQ/004512 with Wdl 3000 and 2000 leave one row with 5000. Errors are not caught here and
    ''' reach ImportSOReport.
    ''' </summary>
    Public Sub ProcessChequeMerging()

        Dim connectionString As String = "Data Source=" & IO.Path.Combine(Application.StartupPath, "SOLLAZA.db") & ";Version=3;"

        Using con As New SQLiteConnection(connectionString)
            con.Open()

            ' Fetch all rows that involve Cheques to group them correctly
            Dim dt As New DataTable()
            ' SQLite's LIKE ignores ASCII case, so "chq/" rows are fetched too; the case-sensitive
            ' regex below then leaves them ungrouped.
            Using da As New SQLiteDataAdapter("SELECT rowid, [Account No], Scheme, Remarks, Wdl FROM SOTransTemp WHERE Remarks LIKE '%CHQ/%'", con)
                da.Fill(dt)
            End Using

            ' Logic: Multiple cheque entries for a single Cheque Number => Total details merge
            Dim grouped As New Dictionary(Of String, List(Of DataRow))
            For Each dr As DataRow In dt.Rows
                ' The cheque number is the digit run right after CHQ/; "CHQ/ABC" does not match
                ' and the row is left alone.
                Dim ma As Match = Regex.Match(dr("Remarks").ToString(), "CHQ/(\d+)")
                If ma.Success Then
                    Dim chqID As String = ma.Groups(1).Value
                    Dim key As String = dr("Account No").ToString() & "|" & dr("Scheme").ToString() & "|" & chqID
                    If Not grouped.ContainsKey(key) Then grouped.Add(key, New List(Of DataRow))
                    grouped(key).Add(dr)
                End If
            Next

            For Each key In grouped.Keys
                Dim list = grouped(key)
                If list.Count > 1 Then
                    ' The first row in fill order takes the total, whatever its amount; only Wdl
                    ' is summed, and the deleted rows' other columns are dropped.
                    Dim lowAmtRow As DataRow = list(0)
                    Dim smAmt As Integer = 0
                    For Each r In list
                        smAmt = CInt(smAmt + Val(r("Wdl")))
                    Next

                    Using cmd As New SQLiteCommand("UPDATE SOTransTemp SET Wdl=@Wdl WHERE rowid=@ID", con)
                        cmd.Parameters.AddWithValue("@Wdl", smAmt)
                        cmd.Parameters.AddWithValue("@ID", CLng(lowAmtRow("rowid")))
                        cmd.ExecuteNonQuery()
                    End Using

                    For i As Integer = 1 To list.Count - 1
                        Using cmd As New SQLiteCommand("DELETE FROM SOTransTemp WHERE rowid=@ID", con)
                            cmd.Parameters.AddWithValue("@ID", CLng(list(i)("rowid")))
                            cmd.ExecuteNonQuery()
                        End Using
                    Next
                End If
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Pairs an ECS withdrawal with a small related row on the same account. Rows are grouped by
    ''' trimmed account and scheme, ignoring case. In a group of exactly two, the larger withdrawal
    ''' must mention ECS and the other row's remarks must contain the account number. The smaller
    ''' amount is then stored as RDI on the larger row, and the smaller row is deleted. Example: Wdl
    ''' 5000 "ECS DR ..." and Wdl 120 "INT 12345" on account 12345 give RDI 120;
    ''' UpdateTransTypeAndSerialNo later makes T2 5120.
    ''' </summary>
    Public Sub ProcessECSMerging()

        Dim connectionString As String =
        "Data Source=" & IO.Path.Combine(Application.StartupPath, "SOLLAZA.db") & ";Version=3;"

        Using con As New SQLiteConnection(connectionString)

            con.Open()

            ' =======================================
            ' FETCH ALL ROWS (SORTED PROPERLY)
            ' =======================================

            Dim dt As New DataTable()

            Using da As New SQLiteDataAdapter(
            "SELECT rowid, [Account No], Scheme, Remarks, Wdl, RDI FROM SOTransTemp ORDER BY [Account No], Scheme", con)

                da.Fill(dt)
            End Using

            ' =======================================
            ' GROUP BY ACCOUNT + SCHEME (KEY SAFE)

            Dim grouped As New Dictionary(
            Of String, List(Of DataRow))

            For Each dr As DataRow In dt.Rows

                Dim acc As String =
            If(IsDBNull(dr("Account No")),
               "",
               dr("Account No").ToString()).Trim()

                Dim sch As String =
            If(IsDBNull(dr("Scheme")),
               "",
               dr("Scheme").ToString()).Trim()

                ' Rows with a blank account or scheme are never grouped, so they are never merged.
                If acc = "" OrElse sch = "" Then Continue For

                Dim key As String =
            acc.ToUpper() & "|" &
            sch.ToUpper()

                If Not grouped.ContainsKey(key) Then
                    grouped.Add(key,
                        New List(Of DataRow))
                End If

                grouped(key).Add(dr)

            Next

            ' =======================================
            ' PROCESS MERGE
            ' =======================================

            For Each key In grouped.Keys

                Dim list = grouped(key)

                ' Groups of one row, or of three or more, are left unchanged.
                If list.Count = 2 Then

                    Dim r1 As DataRow = list(0)
                    Dim r2 As DataRow = list(1)

                    Dim w1 As Decimal =
                Val(r1("Wdl"))

                    Dim w2 As Decimal =
                Val(r2("Wdl"))

                    Dim highRow As DataRow
                    Dim lowRow As DataRow

                    ' HIGHER WITHDRAWAL = ECS
                    If w1 >= w2 Then
                        highRow = r1
                        lowRow = r2
                    Else
                        highRow = r2
                        lowRow = r1
                    End If

                    Dim remHigh As String =
                If(IsDBNull(highRow("Remarks")),
                   "",
                   highRow("Remarks").ToString()).Trim().ToUpper()

                    Dim remLow As String =
                If(IsDBNull(lowRow("Remarks")),
                   "",
                   lowRow("Remarks").ToString()).Trim().ToUpper()

                    Dim acc2 As String =
                If(IsDBNull(highRow("Account No")),
                   "",
                   highRow("Account No").ToString()).Trim().ToUpper()

                    If remHigh.Contains("ECS") Then

                        If remLow.Contains(acc2) OrElse
                       remLow.Equals(acc2) Then

                            ' Each pair gets its own transaction, so the update and the delete
                            ' happen together or not at all.
                            Using tran As SQLiteTransaction =
                            con.BeginTransaction()

                                Try

                                    Using cmd As New SQLiteCommand(
                                    "UPDATE SOTransTemp SET RDI=@RDI WHERE rowid=@ID",
                                    con, tran)

                                        ' RDI is replaced with the smaller row's Wdl, not added
                                        ' to.
                                        cmd.Parameters.AddWithValue(
                                        "@RDI", lowRow("Wdl"))

                                        cmd.Parameters.AddWithValue(
                                        "@ID",
                                        Convert.ToInt64(highRow("rowid")))

                                        cmd.ExecuteNonQuery()
                                    End Using

                                    Using cmd2 As New SQLiteCommand(
                                    "DELETE FROM SOTransTemp WHERE rowid=@ID",
                                    con, tran)

                                        cmd2.Parameters.AddWithValue(
                                        "@ID",
                                        Convert.ToInt64(lowRow("rowid")))

                                        cmd2.ExecuteNonQuery()
                                    End Using

                                    tran.Commit()

                                Catch ex As Exception
                                    ' A failed pair is rolled back without a message and the loop
                                    ' moves on to the next group.
                                    tran.Rollback()
                                End Try

                            End Using

                        End If

                    End If

                End If

            Next

        End Using

    End Sub

    ''' <summary>
    ''' Opens the HelpVC form without blocking this one.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim voucher As New HelpVC()
        voucher.Show()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs)
        Dim voucher As New OMM()
        voucher.Show()
    End Sub

    ''' <summary>
    ''' Folds each EXPNS row into a neighbouring RDIPN row, using the import order held in SNo. The
    ''' EXPNS withdrawal is added to that RDIPN row's Rebate and the EXPNS row is deleted; an EXPNS
    ''' row with no RDIPN directly before or after it stays. Neighbours are judged on a snapshot, so
    ''' for two EXPNS rows in a row, the second sees the first as its previous row and not an RDIPN.
    ''' </summary>
    Public Sub MergeRDIPNRebate()

        Dim connectionString As String =
        "Data Source=" & IO.Path.Combine(Application.StartupPath, "SOLLAZA.db") & ";Version=3;"

        Using con As New SQLiteConnection(connectionString)

            con.Open()

            ' ===================================
            ' FETCH ALL ROWS (SEQUENCE BASED)

            Dim dt As New DataTable()

            Using da As New SQLiteDataAdapter(
            "SELECT rowid,* " & vbCrLf &
             "             FROM SOTransTemp" & vbCrLf &
             "             ORDER BY SNo", con)

                da.Fill(dt)
            End Using

            ' ===================================
            ' SCAN EXPNS ROWS

            For i As Integer = 0 To dt.Rows.Count - 1

                Dim row As DataRow =
            dt.Rows(i)

                If row("Scheme").ToString().Trim().
            ToUpper() = "EXPNS" Then

                    Dim nearestRDIPN As DataRow = Nothing

                    ' =========================================
                    ' PRIORITY 1 → PREVIOUS ROW CHECK (Always favors immediately preceding RDIPN)

                    If i > 0 AndAlso
               dt.Rows(i - 1)("Scheme").ToString().
               Trim().ToUpper() = "RDIPN" Then

                        nearestRDIPN = dt.Rows(i - 1)

                    End If

                    ' =========================================
                    ' PRIORITY 2 → NEXT ROW CHECK (Closest Tran ID if previous was not available)

                    If i < dt.Rows.Count - 1 AndAlso
               dt.Rows(i + 1)("Scheme").ToString().
               Trim().ToUpper() = "RDIPN" Then

                        ' When both neighbours are RDIPN, the next row wins only if its Tran ID
                        ' number is strictly closer. Example: previous S100, EXPNS S104, next S105
                        ' gives differences 4 and 1, so the next row gets the rebate. On equal
                        ' differences the previous row is kept.
                        If nearestRDIPN Is Nothing Then
                            nearestRDIPN = dt.Rows(i + 1)
                        Else

                            Dim expNum As Long =
                        ExtractTranNumber(row("Tran ID").ToString())

                            Dim prevNum As Long = ExtractTranNumber(dt.Rows(i - 1)("Tran ID").ToString())

                            Dim nextNum As Long = ExtractTranNumber(dt.Rows(i + 1)("Tran ID").ToString())

                            Dim diffPrev As Long =
                        Math.Abs(expNum - prevNum)

                            Dim diffNext As Long =
                        Math.Abs(expNum - nextNum)

                            If diffNext < diffPrev Then
                                nearestRDIPN = dt.Rows(i + 1)
                            End If

                        End If

                    End If

                    ' =========================================
                    ' MERGE REBATE

                    If nearestRDIPN IsNot Nothing Then
                        ' The rebate is the EXPNS row's withdrawal amount, rounded to a whole
                        ' number by CInt.
                        Dim rebateAmt As Integer =
                    CInt(Val(row("Wdl")))

                        ' 🔥 Directly UPDATE the existing Rebate value
                        Using upd As New SQLiteCommand(
"UPDATE SOTransTemp" & vbCrLf &
                         "                         SET Rebate = IFNULL(Rebate,0) + @Amt" & vbCrLf &
                         "                         WHERE rowid=@ID",
                        con)

                            upd.Parameters.AddWithValue(
                        "@Amt", rebateAmt)

                            upd.Parameters.AddWithValue(
                        "@ID",
                        CLng(nearestRDIPN("rowid")))

                            upd.ExecuteNonQuery()
                        End Using

                        ' =========================================
                        ' DELETE EXPNS ROW

                        Using del As New SQLiteCommand(
"DELETE FROM SOTransTemp" & vbCrLf &
                         "                         WHERE rowid=@ID",
                        con)

                            del.Parameters.AddWithValue(
                        "@ID",
                        CLng(row("rowid")))

                            del.ExecuteNonQuery()
                        End Using

                    End If

                End If

            Next

        End Using

    End Sub
    ''' <summary>
    ''' Keeps only the digits of a Tran ID and reads them as a number, so "S-10/23" gives 1023. A
    ''' Tran ID without digits gives 0. A digit run too long for Long throws an overflow, which
    ''' MergeRDIPNRebate passes on to ImportSOReport.
    ''' </summary>
    Private Function ExtractTranNumber(tranID As String) As Long

        Dim cleaned As String =
        System.Text.RegularExpressions.Regex.
        Replace(tranID, "[^\d]", "")

        If cleaned = "" Then
            Return 0
        End If

        Return CLng(cleaned)

    End Function

    ''' <summary>
    ''' Opens the OMM form without blocking this one.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim voucher As New OMM()
        voucher.Show()
    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button6_Click_1(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Setting Anchor after Dock clears the docking, because a WinForms control cannot be docked
    ''' and anchored at once. The panel therefore keeps its own size and is placed by hand. Example:
    ''' client width 1366 and panel width 1000 give Left = 366 \ 2 = 183. Top is clamped at 0 so a
    ''' panel taller than the window keeps its top edge visible; Left is not clamped.
    ''' </summary>
    Private Sub CenterPanel()

        ' Panel fill hoga parent

        Panel1.Dock = DockStyle.Fill

        ' Center manually maintain karo

        Panel1.Anchor = AnchorStyles.None

        Panel1.Left =
    (Me.ClientSize.Width - Panel1.Width) \ 2

        Panel1.Top =
    (Me.ClientSize.Height - Panel1.Height) \ 2

        If Panel1.Top < 0 Then
            Panel1.Top = 0
        End If

    End Sub

    ''' <summary>
    ''' Re-centres the panel each time the form is resized, including when it is maximised at load.
    ''' </summary>
    Private Sub SOV_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        CenterPanel()

    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub

    ''' <summary>
    ''' Button6 runs the deposit status calculator on the three input boxes.
    ''' </summary>
    Private Sub Button6_Click_2(sender As Object, e As EventArgs) Handles Button6.Click

        CalculateDepositStatus()

    End Sub

End Class
