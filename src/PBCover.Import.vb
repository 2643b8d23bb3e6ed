' Reads a Long Book Detailed Report workbook through Excel interop, groups its transaction rows by
' reference number, and rewrites the BOnewacc table of the local SOLLAZA.db SQLite database with
' one row per account-holder transaction. The import handler checks its preconditions first: no
' BOVouchers form is open, the folder is valid, a REPORT or REPORTMIS file exists, and the
' database and BOFSI1 codes are present. It then reads the sheet into memory in one call and does
' every database write inside a single transaction. BO IDs not yet listed in BOnamesck are added
' with blank names and the user is sent to the BOdata form; otherwise TransferToMultiEntryTable1
' copies RICT accounts ending in N into MultiEntryTable1. ReleaseObject and a forced garbage
' collection in the Finally block free the Excel COM objects on every exit path.
Imports System.IO
Imports Microsoft.Office.Interop
Imports System.Data.SQLite
Imports System.Text.RegularExpressions

Partial Public Class PBCover
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole import on the UI thread. The window repaints only at the Application.DoEvents
    ''' calls placed between stages, which is what keeps the progress bar moving.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' Import BO New Acc Data 
        If Application.OpenForms.OfType(Of BOVouchers)().Any() Then
            MsgBox("First close the BO Voucher Checking page and then try to import the data.", MsgBoxStyle.Exclamation)
            Return
        End If
        ' These are declared outside the Try so the Finally block can close and release whichever
        ' of them were created, even when a later step throws or exits early.
        Dim excelApp As Excel.Application = Nothing
        Dim workbook As Excel.Workbook = Nothing
        Dim worksheet As Excel.Worksheet = Nothing

        Try
            ' Show ProgressBar1
            ProgressBar1.Visible = True
            ProgressBar1.Value = 5

            ' The folder comes from TextBox1. An empty or nonexistent path throws, and the Catch
            ' block turns that into an error message.
            Dim folderPath As String = TextBox1.Text.Trim()
            If String.IsNullOrEmpty(folderPath) OrElse Not Directory.Exists(folderPath) Then
                Throw New Exception("Invalid folder path")
            End If

            ' Takes the first .xls, .xlsx or similar file whose base name is REPORT or REPORTMIS,
            ' ignoring case. If both exist, the one used depends on the enumeration order.
            Dim boDetailedReportFile As String = Directory.EnumerateFiles(folderPath, "*.xls*") _
                .FirstOrDefault(Function(f) Path.GetFileNameWithoutExtension(f).Equals("REPORT", StringComparison.OrdinalIgnoreCase) OrElse
                                               Path.GetFileNameWithoutExtension(f).Equals("REPORTMIS", StringComparison.OrdinalIgnoreCase))

            If String.IsNullOrEmpty(boDetailedReportFile) Then
                Throw New Exception("BO Detailed Report file not found")
            End If
            ' The database must sit next to the executable. Its absence is reported through the
            ' same Catch path.
            Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
            If Not File.Exists(dbPath) Then Throw New Exception("SOLLAZA.db not found")


            ' Check if BOFSI1 table has data (New BO account code)
            If Not HasBOFSIData(dbPath) Then
                ' Resets the bar before the modal BOFSI dialog. Return then ends the import, so
                ' the user has to start it again after adding codes; Excel has not been created
                ' yet at this point.
                ProgressBar1.Value = 0
                ProgressBar1.Visible = False
                ' Show message to add BO new account code 
                MessageBox.Show("No BO new account office code found. Please add BO new account code using Config Button.", "BO Code Missing", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Automatically open BOFSI form
                Dim boFsiForm As New BOFSI()
                boFsiForm.ShowDialog()
                boFsiForm.Dispose()
                Return
            End If

            ProgressBar1.Value = 10
            Application.DoEvents()

            ' Excel is started only after all file and database checks pass, so those failure
            ' paths never create a COM object.
            excelApp = New Excel.Application()
            workbook = excelApp.Workbooks.Open(boDetailedReportFile)
            worksheet = workbook.Sheets(1)

            ' Cell L3 holds the report title. A missing value becomes an empty string, so the
            ' comparisons below simply fail instead of throwing.
            Dim sheetTitle As String = If(worksheet.Range("L3").Value?.ToString().Trim(), "")
            Dim sdpFound As Boolean = sheetTitle.Equals("Long Book Detailed Report - SDP & AO (Today)", StringComparison.OrdinalIgnoreCase)
            Dim isPreviousDayReport As Boolean = sheetTitle.Equals("Long Book Detailed Report - SDP & AO (Previous Day)", StringComparison.OrdinalIgnoreCase)

            ' Any other title stops the import. Exit Sub still runs the Finally block, so Excel is
            ' closed and released.
            If Not sdpFound AndAlso Not isPreviousDayReport Then
                MessageBox.Show("Report mismatch", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Define columns
            Dim DepositColumn As Integer = If(sdpFound, 21, 20)
            ' In the Today layout the amount columns sit one to the right of the Previous Day
            ' layout: deposits are in column 21 (U) versus 20 (T), and withdrawals in 25 (Y)
            ' versus 24 (X). Column 30 (AD) holds the company code in both layouts.
            Dim WithdrawalColumn As Integer = If(sdpFound, 25, 24)
            Dim ComapanyCodeColumn As Integer = 30

            ' Determine lastRow based on actual Excel usage
            Dim lastRow As Integer = worksheet.Cells(worksheet.Rows.Count, 3).End(Excel.XlDirection.xlUp).Row

            ' Load Excel data
            Dim dataArray As Object(,) = worksheet.Range(worksheet.Cells(1, 1), worksheet.Cells(lastRow, ComapanyCodeColumn)).Value
            'Get solid vendor codes
            Dim solid As String = If(worksheet.Range("G11").Value?.ToString().Trim(), "")
            ' Cell G11 supplies the SOLID. Without it the special row codes below cannot be built,
            ' so the import stops through the Catch block.
            If String.IsNullOrEmpty(solid) Then Throw New Exception("SOLID not found in cell G11.")

            ' Special row codes are built by appending fixed suffixes to the SOLID. For a SOLID S,
            ' a column F value of S followed by 0384 or SSA04 marks a DI row, and S followed by
            ' 0327 marks a rebate row, in the grouping loop further down.
            Dim solid0384 As String = solid & "0384"
            Dim solidSSA04 As String = solid & "SSA04"
            Dim solid0327 As String = solid & "0327"

            ProgressBar1.Value = 20
            Application.DoEvents()

            ' Build RefNo-to-row mapping
            Dim rowMapping As New Dictionary(Of String, List(Of Integer))()

            ' dataArray comes from a single Range.Value read from A1 to column 30 of the last row
            ' that has a value in column C, found by jumping up from the sheet bottom. Range.Value
            ' returns a 1-based array, so i is the Excel row number. Only rows whose column C
            ' parses as an integer count as data rows, which skips titles and headers.
            For i As Integer = 1 To lastRow
                Dim noValue As String = If(dataArray(i, 3)?.ToString(), "")
                If Integer.TryParse(noValue, New Integer) Then
                    Dim txType As String = If(dataArray(i, 5)?.ToString().Trim(), "")
                    Dim refNoRaw As String = If(dataArray(i, 13)?.ToString().Trim(), "")


                    ' For rows where column E != RICT, assign a temporary unique key to avoid duplicate grouping
                    Dim keyRefNo As String
                    ' RICT rows that share a RefNo in column M form one group. Every other row
                    ' gets a key such as ROW_57 that no other row can share, so it is processed on
                    ' its own. The second pass must derive keys the same way, or its dictionary
                    ' lookup fails.
                    If txType.Equals("RICT", StringComparison.OrdinalIgnoreCase) Then
                        keyRefNo = refNoRaw
                    Else
                        keyRefNo = "ROW_" & i
                    End If

                    ' A RICT row with a blank RefNo yields an empty key and is left out of the
                    ' map; the later pass skips it as well.
                    If Not String.IsNullOrEmpty(keyRefNo) Then
                        If Not rowMapping.ContainsKey(keyRefNo) Then
                            rowMapping.Add(keyRefNo, New List(Of Integer))
                        End If
                        rowMapping(keyRefNo).Add(i)
                    End If
                End If
            Next

            ' totalNewAccountsAdded numbers RICT inserts for the SNo column. depositCount counts
            ' every inserted row and decides whether the transaction is kept.
            Dim totalNewAccountsAdded As Integer = 0
            Dim depositCount As Integer = 0

            Dim connStr As String = $"Data Source={dbPath};Version=3;"

            ' Use HashSet to track processed RefNo
            Dim processedRefNos As New HashSet(Of String)()
            ' Declared outside the loop, so a row with an empty value date keeps the previous
            ' row's date. After the loop it holds the last date written, which the BOnamesck
            ' queries then filter on.
            Dim extractedDate As String = ""

            Using conn As New SQLiteConnection(connStr)
                conn.Open()

                Using transaction As SQLiteTransaction = conn.BeginTransaction()
                    ' Clear previous entries
                    Using clearCmd As New SQLiteCommand("DELETE FROM [BOnewacc]", conn, transaction)
                        ' The delete shares the transaction with the inserts. If nothing is
                        ' inserted, or an exception leaves the Using block before Commit, the old
                        ' BOnewacc rows are kept.
                        clearCmd.ExecuteNonQuery()
                    End Using

                    ' Prepare insert command
                    Dim insertQuery As String = "INSERT INTO [BOnewacc] ([SNo],[Type],[Account No],[Scheme],[Tran ID],[Value Date],[BO ID],[Deposit],[Wdl],[DI],[Rebate],[Trans Type],[RefNo]) VALUES (@SNO,@TYPE,@ACC,@SCHEME,@TRANID,@VDATE,@BOID,@DEP,@WDL,@DI,@REBATE,@TTYPE,@REFNO)"

                    ' One command is prepared and reused for every row; only the parameter values
                    ' change per insert.
                    Using insertCmd As New SQLiteCommand(insertQuery, conn, transaction)
                        ' Add parameters
                        insertCmd.Parameters.Add("@SNO", DbType.Object)         ' SNo will be either number or DBNull
                        insertCmd.Parameters.Add("@TYPE", DbType.String)
                        insertCmd.Parameters.Add("@ACC", DbType.String)
                        insertCmd.Parameters.Add("@SCHEME", DbType.String)
                        insertCmd.Parameters.Add("@TRANID", DbType.String)
                        insertCmd.Parameters.Add("@VDATE", DbType.String)
                        insertCmd.Parameters.Add("@BOID", DbType.String)
                        insertCmd.Parameters.Add("@DEP", DbType.Double)
                        insertCmd.Parameters.Add("@WDL", DbType.Double)
                        insertCmd.Parameters.Add("@DI", DbType.Double)
                        insertCmd.Parameters.Add("@REBATE", DbType.Double)
                        insertCmd.Parameters.Add("@TTYPE", DbType.String)
                        insertCmd.Parameters.Add("@REFNO", DbType.String)

                        For i As Integer = 1 To lastRow
                            ' The bar moves from 20 to 80 during this pass, updated every 25 rows
                            ' and at the last row. For example, row 50 of 200 gives 20 + 50/200 ×
                            ' 60 = 35.
                            If i Mod 25 = 0 OrElse i = lastRow Then
                                Dim barValue As Integer = 20 + CInt((CDbl(i) / lastRow) * 60)
                                ProgressBar1.Value = Math.Min(barValue, 80)
                                Application.DoEvents()
                            End If

                            Dim noValue As String = If(dataArray(i, 3)?.ToString().Trim(), "")
                            Dim srNumber As Integer
                            If Integer.TryParse(noValue, srNumber) Then
                                Dim txType As String = If(dataArray(i, 5)?.ToString().Trim(), "")
                                Dim refNoRaw As String = If(dataArray(i, 13)?.ToString().Trim(), "")
                                Dim refNoKey As String
                                If txType.Equals("RICT", StringComparison.OrdinalIgnoreCase) Then
                                    refNoKey = refNoRaw
                                Else
                                    refNoKey = "ROW_" & i
                                End If

                                ' Process only if refNoKey is unique or belongs to non-RICT transactions
                                If Not String.IsNullOrWhiteSpace(refNoKey) AndAlso Not processedRefNos.Contains(refNoKey) Then
                                    ' Marking the key at its first row means a RICT group is
                                    ' handled once, from its lowest row number. Later rows of the
                                    ' same group are skipped here because their amounts were
                                    ' already read through rowMapping.
                                    processedRefNos.Add(refNoKey)

                                    Dim schemeCode As String = If(dataArray(i, 9)?.ToString().Trim(), "")
                                    Dim valueDate As Object = dataArray(i, 15)

                                    ' Format date
                                    If TypeOf valueDate Is DateTime Then
                                        ' Real Excel dates and parseable text both become
                                        ' dd-MM-yyyy, the form the MultiEntryTable1 cleanup later
                                        ' slices with substr. Unparseable text is stored as it is.
                                        Dim vd As DateTime = CType(valueDate, DateTime)
                                        extractedDate = vd.ToString("dd-MM-yyyy")
                                    ElseIf valueDate IsNot Nothing Then
                                        Dim vd As DateTime
                                        If DateTime.TryParse(valueDate.ToString(), vd) Then
                                            extractedDate = vd.ToString("dd-MM-yyyy")
                                        Else
                                            extractedDate = valueDate.ToString().Trim()
                                        End If
                                    End If

                                    ' Initialize variables
                                    Dim assignedRowIndexes As List(Of Integer) = rowMapping(refNoKey)
                                    ' All rows of the group are scanned below.
                                    ' rowMapping(refNoKey) always exists because both passes build
                                    ' keys identically.
                                    Dim foundDeposit As Double = 0.0
                                    Dim foundWithdrawal As Double = 0.0
                                    Dim extractedAccHolderNo As String = ""
                                    Dim extractedBOName As String = ""
                                    Dim resultSolid As Double = 0.0
                                    Dim result0327 As Double = 0.0

                                    For Each rowIndex As Integer In assignedRowIndexes
                                        Dim rowCodeA As String = If(dataArray(rowIndex, 6)?.ToString().Trim(), "")
                                        Dim rawBOName As String = If(dataArray(rowIndex, 16)?.ToString().Trim(), "")


                                        Dim depositAmount As Double = 0
                                        Dim withdrawalAmount As Double = 0
                                        ' Thousands separators are stripped before parsing. A
                                        ' blank or non-numeric cell leaves the amount at 0 because
                                        ' TryParse fails.
                                        Double.TryParse(If(dataArray(rowIndex, DepositColumn)?.ToString(), "0").Replace(",", ""), depositAmount)
                                        Double.TryParse(If(dataArray(rowIndex, WithdrawalColumn)?.ToString(), "0").Replace(",", ""), withdrawalAmount)

                                        ' Rows coded SOLID+0384 or SOLID+SSA04 supply the DI
                                        ' amount from their deposit column, and SOLID+0327
                                        ' supplies the rebate from its withdrawal column. Any
                                        ' other code is taken as the account holder, and if a
                                        ' group holds several such rows, the last one scanned
                                        ' wins.
                                        If rowCodeA = solid0384 OrElse rowCodeA = solidSSA04 Then
                                            resultSolid = depositAmount
                                        ElseIf rowCodeA = solid0327 Then
                                            result0327 = withdrawalAmount
                                        Else
                                            'accHolderNo
                                            extractedAccHolderNo = rowCodeA
                                            extractedBOName = rawBOName

                                            foundDeposit = depositAmount
                                            foundWithdrawal = withdrawalAmount
                                        End If
                                    Next

                                    ' Determine transaction logic
                                    If Not String.IsNullOrWhiteSpace(extractedAccHolderNo) Then
                                        ' Only one direction is kept per record: a positive
                                        ' deposit clears the withdrawal; otherwise the deposit is
                                        ' forced to 0 and the row is later typed Withdrawal.
                                        ' Groups without an account-holder row insert nothing.
                                        If foundDeposit > 0 Then
                                            foundWithdrawal = 0
                                        Else
                                            foundDeposit = 0
                                        End If

                                        ' Extract BO ID from the BO name
                                        Dim boIdMatch As Match = Regex.Match(extractedBOName, "BO\d{11}")
                                        ' The BO ID is the first occurrence of BO followed by
                                        ' eleven digits in column P's name text. No match stores
                                        ' an empty string, which the BOnamesck queries exclude.
                                        Dim boId As String = If(boIdMatch.Success, boIdMatch.Value, "")
                                        ' Column 30 is read from row i, the group's first row, not
                                        ' from the row that supplied the account number.
                                        Dim solidVendorCode As String = If(dataArray(i, ComapanyCodeColumn)?.ToString().Trim(), "")

                                        ' SNo value: increment only if txType = RICT
                                        Dim snoVal As Object = DBNull.Value
                                        ' Interlocked.Increment returns the new value, so RICT
                                        ' records get 1, 2, 3 in sheet order while other types
                                        ' store NULL.
                                        If txType.Equals("RICT", StringComparison.OrdinalIgnoreCase) Then
                                            snoVal = Threading.Interlocked.Increment(totalNewAccountsAdded)
                                        End If

                                        ' Insert record
                                        insertCmd.Parameters("@SNO").Value = snoVal
                                        insertCmd.Parameters("@TYPE").Value = txType
                                        insertCmd.Parameters("@ACC").Value = extractedAccHolderNo
                                        insertCmd.Parameters("@SCHEME").Value = schemeCode
                                        ' Tran ID takes the raw column M reference, while the
                                        ' RefNo column receives the company code below.
                                        insertCmd.Parameters("@TRANID").Value = refNoRaw



                                        insertCmd.Parameters("@VDATE").Value = extractedDate
                                        insertCmd.Parameters("@BOID").Value = boId
                                        insertCmd.Parameters("@DEP").Value = foundDeposit
                                        insertCmd.Parameters("@WDL").Value = foundWithdrawal
                                        insertCmd.Parameters("@DI").Value = resultSolid
                                        insertCmd.Parameters("@REBATE").Value = result0327

                                        ' Mapped transaction types
                                        If foundDeposit > 0 Then
                                            insertCmd.Parameters("@TTYPE").Value = "Deposit"
                                        Else
                                            insertCmd.Parameters("@TTYPE").Value = "Withdrawal"
                                        End If

                                        ' Add Company Code
                                        insertCmd.Parameters("@REFNO").Value = solidVendorCode

                                        insertCmd.ExecuteNonQuery()
                                        depositCount += 1
                                    End If
                                End If
                            End If
                        Next

                        ' With nothing inserted, the transaction is rolled back, restoring the
                        ' deleted BOnewacc rows, and the import ends. Exit Sub still disposes the
                        ' command, transaction and connection and runs the Finally block.
                        If depositCount = 0 Then
                            transaction.Rollback()
                            ProgressBar1.Visible = False
                            MessageBox.Show("No transactions found in the file.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If

                        ProgressBar1.Value = 85
                        Application.DoEvents()

                        ' Get count once instead of repeatedly
                        Dim countQuery As String = $"SELECT COUNT(DISTINCT [BO ID]) FROM BOnewacc WHERE [Value Date] = @VDATE AND [BO ID] <> '' AND [BO ID] NOT IN (SELECT [Facility ID] FROM BOnamesck)"
                        ' Counts the distinct non-empty BO IDs dated extractedDate that have no
                        ' BOnamesck entry yet. The insert below uses the same filter, so this
                        ' count equals the number of rows it adds.
                        Dim recordCount As Integer = 0
                        Using cmdCount As New SQLiteCommand(countQuery, conn, transaction)
                            cmdCount.Parameters.AddWithValue("@VDATE", extractedDate)
                            recordCount = Convert.ToInt32(cmdCount.ExecuteScalar())
                        End Using

                        If recordCount > 0 Then
                            ' Duplicates removed: insert only when condition is satisfied.
                            Dim insertBOQuery As String = $"INSERT INTO BOnamesck ([Facility ID], [Name of the BO]) SELECT DISTINCT [BO ID], '' FROM BOnewacc WHERE [Value Date] = @VDATE AND [BO ID] <> '' AND [BO ID] NOT IN (SELECT [Facility ID] FROM BOnamesck)"
                            ' Each new BO ID gets a placeholder row with an empty name for the
                            ' user to fill in. NOT IN keeps IDs that are already listed from being
                            ' added twice.
                            Using cmdInsert As New SQLiteCommand(insertBOQuery, conn, transaction)
                                cmdInsert.Parameters.AddWithValue("@VDATE", extractedDate)
                                cmdInsert.ExecuteNonQuery()
                            End Using
                        End If

                        ProgressBar1.Value = 95
                        Application.DoEvents()
                        ' Commit happens before any dialog opens, so the BOnewacc and BOnamesck
                        ' changes are saved even when the user is sent to the BOdata form.
                        transaction.Commit()

                        ' Manually show BOdata form only if row count is > 0
                        If recordCount > 0 Then
                            ' In this branch the method ends after the BOdata dialog closes.
                            ' TransferToMultiEntryTable1 is not called and "Data copied." is not
                            ' shown.
                            ProgressBar1.Visible = False
                            ProgressBar1.Value = 0
                            MessageBox.Show($"Office name not available for {recordCount} offices. Please enter names.", "Missing Names", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Dim boDataForm As New BOdata()
                            boDataForm.ShowDialog()
                            boDataForm.Dispose()
                            Exit Sub
                        End If
                    End Using
                End Using
                conn.Close()
            End Using

            ProgressBar1.Value = 100

            ' Hide progress bar after completion
            ProgressBar1.Visible = False
            ' Reached only when every BO ID already had a name. TransferToMultiEntryTable1 reports
            ' its own errors and does not rethrow, so the success message below appears either
            ' way.
            TransferToMultiEntryTable1()
            MessageBox.Show("Data copied.", "Success")

        Catch ex As Exception
            ' Any exception from the checks, Excel or SQLite ends here with its message. An
            ' uncommitted transaction is rolled back as its Using block is left.
            ProgressBar1.Value = 0
            ' Hide progress bar in case of error
            ProgressBar1.Visible = False
            MessageBox.Show("Error: " & ex.Message, "Import Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Release order is sheet, then workbook, then application. Close(False) discards
            ' changes and Quit ends Excel, and each is wrapped so a failure there cannot stop the
            ' release calls.
            If worksheet IsNot Nothing Then
                ReleaseObject(worksheet)
                worksheet = Nothing
            End If

            If workbook IsNot Nothing Then
                Try : workbook.Close(False) : Catch : End Try
                ReleaseObject(workbook)
                workbook = Nothing
            End If

            If excelApp IsNot Nothing Then
                Try : excelApp.Quit() : Catch : End Try
                ReleaseObject(excelApp)
                excelApp = Nothing
            End If

            ' Forcing a collection and waiting for finalizers clears any remaining runtime
            ' wrappers, so the Excel process is not held open.
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try
    End Sub
    ' Checks if the BOFSI table has any records
    Private Function HasBOFSIData(dbPath As String) As Boolean
        ' Any failure, such as a missing BOFSI1 table or a locked database, reads as no codes,
        ' which sends the caller into the BOFSI setup dialog.
        Try
            Dim connStr As String = "Data Source=" & dbPath & ";Version=3;"
            Using conn As New SQLiteConnection(connStr)
                conn.Open()
                Dim query As String = "SELECT COUNT(*) FROM [BOFSI1];"
                Using cmd As New SQLiteCommand(query, conn)
                    Dim count As Integer = Convert.ToInt32(cmd.ExecuteScalar())
                    Return count > 0
                End Using
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Decrements the COM reference count of an interop object. Errors are swallowed so one failed
    ''' release does not stop the others, and GC.Collect runs after every call.
    ''' </summary>
    Private Sub ReleaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub
    Private Function ExecuteWithRetry(Of T)(action As Func(Of T)) As T
        Dim attempts As Integer = 0
        Do
            Try
                Return action.Invoke()
            Catch ex As System.Runtime.InteropServices.COMException When ex.ErrorCode = -2146777998
                attempts += 1
                If attempts >= 10 Then Throw
                Threading.Thread.Sleep(500)
            End Try
        Loop
    End Function
    ''' <summary>
    ''' Copies new-account RICT rows from BOnewacc into MultiEntryTable1 in one transaction. It
    ''' first clears the dates being imported and prunes rows older than three days, then inserts,
    ''' then fills blank BO names.
    ''' </summary>
    Public Sub TransferToMultiEntryTable1()
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        ' A missing database is reported here, and the method returns without touching the grid.
        If Not File.Exists(dbPath) Then
            MessageBox.Show("SOLLAZA.db database file not found.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        Dim connStr As String = $"Data Source={dbPath};Version=3;"

        Try
            Using connection As New SQLiteConnection(connStr)
                connection.Open()
                Using transaction As SQLiteTransaction = connection.BeginTransaction()
                    ' Step 1: Delete the previous record for that day; if there is no such record, do not clear the table.
                    Dim cleanupQuery As String = "DELETE FROM [MultiEntryTable1] WHERE [Date] IN (" &
                                                 "    SELECT DISTINCT [Value Date] " &
                                                 "    FROM [BOnewacc] " &
                                                 "    WHERE [Type] = 'RICT' AND [Account No] LIKE '%N' " &
                                                 "AND [Value Date] IS NOT NULL AND [Value Date] <> ''" &
                                                 ");"
                    ' Rows for any value date present in the new RICT accounts ending in N are
                    ' removed first, so re-importing the same day replaces its rows instead of
                    ' duplicating them. Dates not in BOnewacc are left alone.
                    Using cleanupCmd As New SQLiteCommand(cleanupQuery, connection, transaction)
                        cleanupCmd.ExecuteNonQuery()
                    End Using

                    ' Delete old records, maintain a cycle of the latest 3 days
                    Dim oldDataCleanupQuery As String = "DELETE FROM [MultiEntryTable1] " &
                                                        "WHERE [Date] IS NOT NULL AND [Date] <> '' " &
                                                        "AND date(substr([Date],7,4) || '-' || substr([Date],4,2) || '-' || substr([Date],1,2)) < date('now', '-3 days');"
                    ' The stored dd-MM-yyyy text is rearranged into yyyy-MM-dd for SQLite's
                    ' date(): substr 7,4 gives the year, 4,2 the month and 1,2 the day. Rows more
                    ' than three days before the current date, which SQLite takes in UTC, are
                    ' deleted. Text that does not fit this pattern yields NULL and is kept.
                    Using oldCleanupCmd As New SQLiteCommand(oldDataCleanupQuery, connection, transaction)
                        oldCleanupCmd.ExecuteNonQuery()
                    End Using

                    ' Step 2: Insert new account data into MultiEntryTable1.
                    Dim insertQuery As String = "INSERT INTO [MultiEntryTable1] " &
                                                "([SNo], [BO], [RefNo], [Amount], [NomNo], [AcctNo], [Remarks], [Date]) " &
                                                "SELECT " &
                                                "    CAST(TRIM(T.[Account No]) AS TEXT) AS [SNo], " &
                                                "    COALESCE(B.[BOname], '') AS [BO], " &
                                                "    COALESCE(T.[RefNo], '') AS [RefNo], " &
                                                "    CAST(T.[Deposit] AS TEXT) AS [Amount], " &
                                                "    '' AS [NomNo], " &
                                                "    '' AS [AcctNo], " &
                                                "    CASE " &
                                                "        WHEN UPPER(SUBSTR(T.[Scheme], 1, 2)) = 'SB' THEN 'SB' " &
                                                "        WHEN UPPER(SUBSTR(T.[Scheme], 1, 2)) = 'RD' THEN 'RD' " &
                                                "        WHEN UPPER(SUBSTR(T.[Scheme], 1, 2)) = 'SS' THEN 'SSA' " &
                                                "        WHEN UPPER(SUBSTR(T.[Scheme], 1, 2)) = 'TD' THEN 'TD' " &
                                                "        ELSE COALESCE(T.[Scheme], '') " &
                                                "    END AS [Remarks], " &
                                                "    COALESCE(T.[Value Date], '') AS [Date] " &
                                                "FROM [BOnewacc] T " &
                                                "LEFT JOIN [BOFSI1] B " &
                                                "ON TRIM(UPPER(T.[Account No])) = TRIM(UPPER(B.[BOcode])) " &
                                                "WHERE T.[Type] = 'RICT' AND T.[Account No] LIKE '%N'"
                    ' The insert takes only RICT rows whose account number ends in N. The account
                    ' number goes into SNo and the deposit into Amount. The first two scheme
                    ' letters map SB, RD and TD to themselves and SS to SSA, while other schemes
                    ' are copied whole. The BO name comes from a case- and space-insensitive match
                    ' on BOFSI1.BOcode.
                    Dim recordsAdded As Integer = 0
                    Using insertCmd As New SQLiteCommand(insertQuery, connection, transaction)
                        ' ExecuteNonQuery on INSERT ... SELECT returns the number of rows
                        ' inserted, which the success message reports.
                        recordsAdded = insertCmd.ExecuteNonQuery()
                    End Using

                    ' Step 3: Update missing values in the BO column using BOFSI1
                    Dim updateBoQuery As String = "UPDATE [MultiEntryTable1] " &
                                                      "SET [BO] = (SELECT B.[BOname] FROM [BOFSI1] B " &
                                                      "WHERE TRIM(UPPER(B.[BOcode])) = TRIM(UPPER([MultiEntryTable1].[SNo])) " &
                                                      "LIMIT 1) " &
                                                      "WHERE ([BO] IS NULL OR [BO] = '');"
                    ' Fills empty BO names anywhere in the table, including rows kept from earlier
                    ' days, by matching SNo to BOFSI1.BOcode. LIMIT 1 takes one name when several
                    ' codes match, and a row with no match is set to NULL.
                    Using updateBoCmd As New SQLiteCommand(updateBoQuery, connection, transaction)
                        updateBoCmd.ExecuteNonQuery()
                    End Using

                    transaction.Commit()
                    MessageBox.Show($"{recordsAdded} new account record(s) successfully transferred to MultiEntryTable1.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Using
                connection.Close()
            End Using
            ' Runs only after the commit succeeded. An exception anywhere above skips it and is
            ' shown by the Catch below instead of reaching the caller.
            Load50RowsToGrid()
        Catch ex As Exception
            MessageBox.Show("Error transferring data: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
