Imports Xceed.Document.NET
Imports Xceed.Words.NET
Imports System.Data.SQLite
Imports System.Text.RegularExpressions
Imports System.Globalization

Partial Public Class SplEB
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Imports the selected export files in ordered steps: input checks, a once-a-day purge of
    ''' TempTrans, a header check of every file, then per-account aggregation, staging and stamping.
    ''' </summary>
    Private Sub btnImportTrans_Click(sender As Object, e As EventArgs) Handles btnImportTrans.Click
        Try
            ' 1. Validate Account Number input
            Dim acct As Long = 0
            ' The entered number is the upper bound for account numbers taken from the files.
            If Not Long.TryParse(TextBox1.Text.Trim(), acct) Then
                MsgBox("Enter the valid account number which was opened on or after March 11 of current year ", MsgBoxStyle.Exclamation, "Validation Error")
                Exit Sub
            End If

            ' 2. Validate that Working Financial Year (txtWorkingFY) is provided
            If String.IsNullOrWhiteSpace(txtWorkingFY.Text) Then
                MsgBox("Working Financial Year missing", MsgBoxStyle.Exclamation, "Validation Error")
                Exit Sub
            End If

            ' 3. Show the file picker with multi-select enabled
            Dim ofd As New OpenFileDialog() With {
            .Multiselect = True,
            .Filter = "Text Files (*.txt)|*.txt"
        }
            If ofd.ShowDialog() <> DialogResult.OK Then Exit Sub

            ' The database file sits next to the executable.
            Dim connString As String = $"Data Source={Application.StartupPath}\SOLLAZA.db;Version=3;"
            ' The stamp is compared as text. The same day yields the same string, and a new day
            ' forces a purge.
            Dim lastAppDate As String = DateTime.Now.ToString("dd-MM-yyyy") ' Database date match label

            Using conn As New SQLiteConnection(connString)
                conn.Open()

                ' 1. Setup Tstaus table with both column names if it doesn't exist yet
                Dim initTable As String = "CREATE TABLE IF NOT EXISTS Tstaus ([30001] TEXT, [30042] TEXT, LRstatus TEXT);"
                Using cmdInit As New SQLiteCommand(initTable, conn)
                    cmdInit.ExecuteNonQuery()
                End Using

                ' 2. Implement automatic data purge check for fresh staging cycles
                Dim isAppLaunchNewCycle As Boolean = False
                ' Tstaus holds a single row of stamps at rowid 1, with one text column per GL
                ' code. Each column is set to the day's date in dd-MM-yyyy form after an import of
                ' that type. The purge below runs only when neither value is today's date.
                Using checkCmd As New SQLiteCommand("SELECT [30001], [30042] FROM Tstaus WHERE rowid = 1", conn)
                    Using reader As SQLiteDataReader = checkCmd.ExecuteReader()
                        If reader.Read() Then
                            Dim recDt1 As String = reader("30001").ToString()
                            Dim recDt2 As String = reader("30042").ToString()

                            ' If neither column carries the current execution timestamp
                            If recDt1 <> lastAppDate AndAlso recDt2 <> lastAppDate Then
                                isAppLaunchNewCycle = True
                            End If
                        Else
                            ' No row 1 means no import has been stamped yet, so staging starts
                            ' fresh.
                            isAppLaunchNewCycle = True
                        End If
                    End Using
                End Using

                ' Execute data wipe clean if first import of current cycle
                If isAppLaunchNewCycle Then
                    lblStatus.Text = "Purging old transaction staging data..."
                    Application.DoEvents()
                    ' The purge runs at most once per day and is keyed on both stamps. A later
                    ' import on the same day adds to TempTrans instead of wiping it, which is how
                    ' SB and SSA files staged in separate runs end up together. It also runs
                    ' before the file checks below. A rejected batch therefore still leaves
                    ' TempTrans empty, and since the stamps are written only after a full import,
                    ' the next attempt purges again.
                    Using purgeCmd As New SQLiteCommand("DELETE FROM TempTrans;", conn)
                        purgeCmd.ExecuteNonQuery()
                    End Using
                End If
                conn.Close()
            End Using

            ' =========================================================================
            ' 4. PRE-FLIGHT CHECK: Validation of Headers (Metadata Checking)
            ' =========================================================================
            Dim hasProcessedType1 As Boolean = False ' Tracks if GL SbHead Code 30001 is verified
            Dim hasProcessedType2 As Boolean = False ' Tracks if GL SbHead Code 30042 is verified

            ' Every selected file is checked before any is parsed. One failing file stops the
            ' whole batch with nothing staged and no stamp written.
            For Each filePath In ofd.FileNames
                ' Read the entire text content of the file into memory to check the headers
                Dim allText As String = System.IO.File.ReadAllText(filePath).ToUpper()

                ' Verify the delivery channel SDP instruction keyword within the metadata header
                If Not (allText.Contains("DELIVERY CHANNEL") AndAlso allText.Contains("SDP")) Then
                    MsgBox($"Error: SDP Delivery Channel identifier not found in file: {System.IO.Path.GetFileName(filePath)}." & vbCrLf & vbCrLf &
                           "Please regenerate the file data in Finacle by entering 'SDP' in the Delivery Channel field.",
                           MsgBoxStyle.Critical, "Delivery Channel Verification Failed")
                    Exit Sub
                End If

                ' =========================================================================
                ' Extended Verification: SB and SSA Metadata Classifier Parsing (Array Support)
                ' =========================================================================
                Dim hasType1 As Boolean = Regex.IsMatch(allText, "GL SBHEAD CODE[^\d\r\n]*30001(?!\d)")
                ' A file containing both codes sets both flags.
                Dim hasType2 As Boolean = Regex.IsMatch(allText, "GL SBHEAD CODE[^\d\r\n]*30042(?!\d)")

                ' Validation Gate: Look for the required GL SBHEAD CODE metadata field entry
                If Not (hasType1 OrElse hasType2) Then
                    MsgBox($"Invalid File Error: '{System.IO.Path.GetFileName(filePath)}' does not contain a valid GL SbHead Code (30001 or 30042)." & vbCrLf & vbCrLf &
                           "Please regenerate the file in HFTR by entering 30001 for SB or 30042 for SSA.",
                           MsgBoxStyle.Critical, "Invalid File Structure")
                    Exit Sub
                End If

                ' Track execution flags set for final state tracking
                If hasType1 Then hasProcessedType1 = True
                ' These flags decide which Tstaus stamps are written at the end, and the report
                ' checks those stamps before it will run.
                If hasType2 Then hasProcessedType2 = True
            Next


            ' ===== In-Memory Frequency Dictionary Aggregation Layer =====
            Dim memoryCounters As New Dictionary(Of String, AccountTransaction)

            ' Setup progress tracker matching core file array size
            ProgressBar1.Minimum = 0
            ' The bar advances once per file, not per line.
            ProgressBar1.Maximum = ofd.FileNames.Length
            ProgressBar1.Value = 0
            lblStatus.Text = "Import Started"
            Application.DoEvents()

            ' Master Regex Design Pattern:
            Dim regexPattern As String = "^(\d{2}-\d{2}-\d{4}).*?(\d{10,12}).*?([\d,]+\.\d{2})"

            For Each file In ofd.FileNames
                Dim lines() As String = System.IO.File.ReadAllLines(file)
                For Each line In lines
                    ' Only lines carrying "/INR" are treated as transaction rows; other lines are
                    ' skipped before the pattern is tried.
                    If line.Contains("/INR") Then
                        ' The pattern takes the dd-MM-yyyy date at the very start of the line,
                        ' then the first run of 10 to 12 digits after it as the account, then the
                        ' first number with exactly two decimals as the amount. A line with the
                        ' date, then 1234567890, then 12,345.67 gives account 1234567890 and
                        ' amount 12345.67 once commas are stripped. A digit run longer than 12
                        ' still matches on its first 12 digits.
                        Dim match As Match = Regex.Match(line, regexPattern)
                        If match.Success Then
                            Dim transDate As String = match.Groups(1).Value.Trim()
                            Dim accNo As String = match.Groups(2).Value.Trim()
                            Dim transAmtRaw As String = match.Groups(3).Value.Trim().Replace(",", "")

                            Dim parsedAccNum As Long = 0
                            ' Only accounts numbered at or below the entered account are kept;
                            ' higher numbers are dropped. The dictionary key stays the matched
                            ' text, so "0123456789" and "00123456789" parse to the same number but
                            ' are counted as separate accounts.
                            If Long.TryParse(accNo, parsedAccNum) AndAlso parsedAccNum <= acct Then


                                ' CHECK BEFORE aggregation
                                If IsPassbookReceived(accNo) Then
                                    ' Accounts whose passbook is marked received for the working
                                    ' year are never staged, even when they have transactions. The
                                    ' lookup opens its own connection and runs once per matching
                                    ' line, not once per account.
                                    Continue For
                                End If


                                Dim parsedDate As Date
                                ' Lines whose date fails dd-MM-yyyy parsing are skipped and do not
                                ' count toward the account.
                                If Date.TryParseExact(transDate, "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, parsedDate) Then
                                    Dim parsedAmount As Double = 0
                                    ' An amount that fails to parse is kept as 0 rather than
                                    ' skipping the line.
                                    Double.TryParse(transAmtRaw, parsedAmount)
                                    If Not memoryCounters.ContainsKey(accNo) Then
                                        ' INITIAL ITEM INSERTION

                                        memoryCounters.Add(accNo, New AccountTransaction With {
                                        .AccountNo = accNo,
                                        .TransCount = 1,
                                        .LastDate = parsedDate,
                                        .TotalAmount = parsedAmount
                                    })
                                    Else
                                        ' EXISTING ACCOUNT INCREMENT AND LATEST DATE LOGIC

                                        Dim currentAggregation As AccountTransaction = memoryCounters(accNo)
                                        ' The count rises for every kept line, whether or not its
                                        ' date is the latest.
                                        currentAggregation.TransCount += 1

                                        ' Logic: If the new date is an exact match OR later, update date and overwrite total amount
                                        If parsedDate >= currentAggregation.LastDate Then
                                            ' Using >= means a later line with the same date also
                                            ' replaces the amount, so the last such line in file
                                            ' order wins. Two lines on the latest date with 100.00
                                            ' then 250.00 leave 250.00. File order follows the
                                            ' order of the names returned by the dialog.
                                            currentAggregation.LastDate = parsedDate
                                            currentAggregation.TotalAmount = parsedAmount
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                ProgressBar1.Value += 1
                lblStatus.Text = $"Processing File {ProgressBar1.Value} of {ProgressBar1.Maximum}"
                ProgressBar1.Refresh()
                Application.DoEvents()
            Next

            ' ===== Staging Database Insertion Execution Phase =====
            ' ===== Database Execution Routine: Write Collected Data to Staging Table =====
            If memoryCounters.Count > 0 Then
                ' When no line survived the filters nothing is staged, but the stamps below are
                ' still written.
                Using conn As New SQLiteConnection(connString)
                    conn.Open()
                    ' All inserts share one transaction. Either every account is staged or, if an
                    ' insert throws before Commit, none are.
                    Using transact As SQLiteTransaction = conn.BeginTransaction()

                        ' Structure SQL insert with targeted character column "No of Trans in this FY"
                        Dim sqlInsert As String = "INSERT OR REPLACE INTO TempTrans (" &
                            "AccountNo, " &
                            "[No of Trans in this FY], " &
                            "DLT, " &
                            "Amount, " &
                            "BOName, Name, Address, BAT, MDLT" &
                            ") SELECT @a, @c, @d, @amt, BOName, Name, Address, BAT, MDLT FROM MasterTable WHERE AccountNo = @a"

                        ' The SELECT pulls BOName, Name, Address, BAT and MDLT from MasterTable,
                        ' so an account missing from MasterTable inserts no row at all. OR REPLACE
                        ' overwrites an earlier row only where a unique constraint on TempTrans
                        ' conflicts.
                        Using cmdInsert As New SQLiteCommand(sqlInsert, conn, transact)
                            cmdInsert.Parameters.Add("@a", DbType.String)
                            cmdInsert.Parameters.Add("@c", DbType.Int32)
                            cmdInsert.Parameters.Add("@d", DbType.String)
                            cmdInsert.Parameters.Add("@amt", DbType.Double)

                            For Each val As AccountTransaction In memoryCounters.Values
                                cmdInsert.Parameters("@a").Value = val.AccountNo
                                cmdInsert.Parameters("@c").Value = val.TransCount
                                ' DLT is stored as dd-MM-yyyy text, the same form the report
                                ' prints, so sorting it as text does not give date order.
                                cmdInsert.Parameters("@d").Value = val.LastDate.ToString("dd-MM-yyyy")
                                cmdInsert.Parameters("@amt").Value = val.TotalAmount ' Assigns the latest overwritten amount
                                cmdInsert.ExecuteNonQuery()
                            Next
                        End Using
                        transact.Commit()
                    End Using
                End Using
            End If

            ' Update successfully processed type columns in tracking table
            ' ===== Metadata Health Tracking Table Updating Phase =====
            Using conn As New SQLiteConnection(connString)
                conn.Open()
                ' A stamp is written only for the GL codes seen in this batch; the other column
                ' keeps its earlier value.
                If hasProcessedType1 Then
                    Dim sqlUpdate1 As String = "UPDATE Tstaus SET [30001] = @dt WHERE rowid = 1;"
                    Using cmdUpdate1 As New SQLiteCommand(sqlUpdate1, conn)
                        cmdUpdate1.Parameters.AddWithValue("@dt", lastAppDate)
                        ' Zero rows updated means row 1 does not exist yet, so it is created with
                        ' only this column set.
                        If cmdUpdate1.ExecuteNonQuery() = 0 Then
                            Using cmdInsert1 As New SQLiteCommand("INSERT INTO Tstaus ([30001]) VALUES (@dt);", conn)
                                cmdInsert1.Parameters.AddWithValue("@dt", lastAppDate)
                                cmdInsert1.ExecuteNonQuery()
                            End Using
                        End If
                    End Using
                End If

                If hasProcessedType2 Then
                    Dim sqlUpdate2 As String = "UPDATE Tstaus SET [30042] = @dt WHERE rowid = 1;"
                    Using cmdUpdate2 As New SQLiteCommand(sqlUpdate2, conn)
                        cmdUpdate2.Parameters.AddWithValue("@dt", lastAppDate)
                        If cmdUpdate2.ExecuteNonQuery() = 0 Then
                            Using cmdInsert2 As New SQLiteCommand("INSERT INTO Tstaus ([30042]) VALUES (@dt);", conn)
                                cmdInsert2.Parameters.AddWithValue("@dt", lastAppDate)
                                cmdInsert2.ExecuteNonQuery()
                            End Using
                        End If
                    End Using
                End If
                conn.Close()
            End Using


            lblStatus.Text = "Import Completed"
            ProgressBar1.Value = ProgressBar1.Maximum
            MsgBox($"{memoryCounters.Count} Unique Account Balances Imported Successfully.", MsgBoxStyle.Information, "Process Finished")

        Catch ex As Exception
            ' Work already committed, including the purge and staged rows, stays in place when a
            ' later step throws.
            MsgBox($"Import Error: {ex.Message}", MsgBoxStyle.Critical, "System Runtime Error")
        End Try
    End Sub

    ''' <summary>
    ''' A passbook counts as received when the account's MasterTable row has a non-empty value in
    ''' the column GetFYColumn returns for the working year.
    ''' </summary>
    Private Function IsPassbookReceived(ByVal acc As String) As Boolean
        Try
            Dim fyColumn As String = GetFYColumn(txtWorkingFY.Text)
            Using conn As New SQLiteConnection("Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;")
                conn.Open()
                ' The column name cannot be a parameter, so it is joined into the SQL, with any
                ' "]" doubled to keep it inside the bracketed identifier.
                Dim sql As String = "SELECT COUNT(*)" & vbCrLf &
                                    "             FROM MasterTable" & vbCrLf &
                                    "             WHERE AccountNo=@a" & vbCrLf &
                                    "             AND" & vbCrLf &
                                    "             IFNULL([" & fyColumn.Replace("]", "]]") & "],'')<>''"
                Using cmd As New SQLiteCommand(sql, conn)
                    cmd.Parameters.AddWithValue("@a", acc)
                    Dim count As Integer = Convert.ToInt32(cmd.ExecuteScalar())
                    conn.Close()
                    Return count > 0
                End Using
            End Using
        Catch ex As Exception
            ' Any error, including a bad column name, is passed on to the caller.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Removes one staged account. Errors are ignored, so a missing table or row does not stop the
    ''' caller.
    ''' </summary>
    Private Sub DeleteTempAccount(ByVal acc As String)
        Try
            Using conn As New SQLiteConnection("Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;")
                conn.Open()
                Dim sql As String = "DELETE FROM TempTrans" & vbCrLf &
                                    "             WHERE AccountNo=@a"
                Using cmd As New SQLiteCommand(sql, conn)
                    cmd.Parameters.AddWithValue("@a", acc)
                    cmd.ExecuteNonQuery()
                End Using
                conn.Close()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes to one fixed file name in the temp folder, so each run replaces the previous report.
    ''' Lists amount, BAT and MDLT alongside the count and date.
    ''' </summary>
    Private Sub GenerateOfficeWiseWordReport1()
        ' 1. Establish target document location and standard path structures
        Dim tempDocPath As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "Office_Wise_Transaction_Report.docx")
        Dim connString As String = $"Data Source={Application.StartupPath}\SOLLAZA.db;Version=3;"

        lblStatus.Text = "Generating Word Document..."
        lblStatus2.Visible = True
        Application.DoEvents()

        Try
            ' Initialize DocX with explicit surface structure
            Using document As DocX = DocX.Create(tempDocPath, DocumentTypes.Document)
                document.PageLayout.Orientation = Xceed.Document.NET.Orientation.Landscape
                document.MarginTop = 36.0
                document.MarginBottom = 36.0
                document.MarginLeft = 36.0
                document.MarginRight = 36.0

                Using conn As New SQLiteConnection()
                    conn.ConnectionString = connString
                    conn.Open()

                    ' Extract unique branch segments mapped to current table allocations
                    Dim branchList As New List(Of String)
                    Using groupCmd As New SQLiteCommand()
                        groupCmd.Connection = conn
                        ' Rows with a NULL BOName are grouped as 'UNASSIGNED'. SQLite sorts NULL
                        ' first in ascending order, so that group comes first.
                        groupCmd.CommandText = "SELECT DISTINCT IFNULL(BOName, 'UNASSIGNED') FROM TempTrans ORDER BY BOName ASC"
                        Using bReader As SQLiteDataReader = groupCmd.ExecuteReader()
                            While bReader.Read()
                                branchList.Add(bReader.GetString(0))
                            End While
                        End Using
                    End Using

                    If branchList.Count = 0 Then
                        MsgBox("No data available in TempTrans to generate a report.", MsgBoxStyle.Exclamation)
                        ' Leaving here disposes the document before Save, so no report opens.
                        Exit Sub
                    End If

                    ' 2. Iterate data segments, generating classified matrix outputs per branch
                    For i As Integer = 0 To branchList.Count - 1
                        Dim currentBranchOriginal As String = branchList(i)

                        ' Cleanse the raw BOName before entering the heading title format
                        Dim cleanNameTemp As String = currentBranchOriginal.ToUpper().Replace(" BO", "").Trim()

                        ' Convert the cleaned string to title case (e.g., RUDRAPRAYAG -> Rudraprayag)
                        Dim cleanCase As String = New CultureInfo("en-US", False).TextInfo.ToTitleCase(cleanNameTemp.ToLower())

                        ' " BO" is stripped after upper-casing, so any case of the suffix is
                        ' removed before it is added back once here. ToTitleCase leaves
                        ' all-capital words unchanged, hence the ToLower first.
                        Dim customTitleStr As String = $"List of Passbooks not received for interest posting in Which transaction was made at {cleanCase} BO."


                        ' Insert compliance subject line layout heading matching current execution limits
                        Dim officeHeadingParaphr As Xceed.Document.NET.Paragraph = document.InsertParagraph(customTitleStr)
                        officeHeadingParaphr.Bold(True)
                        officeHeadingParaphr.FontSize(13)
                        Dim titleFont As New Xceed.Document.NET.Font("Arial")
                        officeHeadingParaphr.Font(titleFont)
                        officeHeadingParaphr.SpacingAfter(15)

                        ' Split query dataset streams by branch segment designations
                        Dim sqlSelectCommand As String = "SELECT AccountNo, Name, Address, " &
                                                         "[No of Trans in this FY], " &
                                                         "DLT, Amount, BAT, MDLT FROM TempTrans WHERE IFNULL(BOName, 'UNASSIGNED') = @office ORDER BY AccountNo ASC"

                        Using cmd As New SQLiteCommand()
                            cmd.Connection = conn
                            cmd.CommandText = sqlSelectCommand
                            ' The filter repeats the IFNULL from the branch query so the
                            ' 'UNASSIGNED' group matches NULL rows. A branch actually named
                            ' UNASSIGNED is merged with them.
                            cmd.Parameters.AddWithValue("@office", currentBranchOriginal)

                            Using da As New SQLiteDataAdapter()
                                da.SelectCommand = cmd
                                Dim dt As New DataTable()
                                da.Fill(dt)

                                ' Setup fixed structure table mapped to block matrices expanded to 8 columns
                                Dim reportTable As Xceed.Document.NET.Table = document.AddTable(dt.Rows.Count + 1, 8)
                                ' One extra row holds the header. Each branch came from TempTrans,
                                ' so it has at least one data row.
                                reportTable.Alignment = Xceed.Document.NET.Alignment.center
                                reportTable.Design = TableDesign.TableGrid

                                ' Draft table header components including explicit BAT and MDLT texts
                                Dim columnHeaders() As String = {"Account No", "Name", "Address", "Trans Count", "Last Date", "Amount", "BAT", "MDLT"}

                                For hIdx As Integer = 0 To columnHeaders.Length - 1
                                    Dim headerCellPara As Xceed.Document.NET.Paragraph = reportTable.Rows(0).Cells(hIdx).Paragraphs(0)
                                    headerCellPara.Append(columnHeaders(hIdx))
                                    headerCellPara.Bold(True)
                                    Dim cellFont As New Xceed.Document.NET.Font("Arial")
                                    headerCellPara.Font(cellFont)
                                    headerCellPara.FontSize(10)
                                Next
                                ' FIELD PLACEMENT: Mapping data arrays specifically to parameters "DLT" and "Amount"
                                For rIdx As Integer = 0 To dt.Rows.Count - 1
                                    Dim sourceRow As DataRow = dt.Rows(rIdx)

                                    reportTable.Rows(rIdx + 1).Cells(0).Paragraphs(0).Append(sourceRow("AccountNo").ToString())
                                    reportTable.Rows(rIdx + 1).Cells(1).Paragraphs(0).Append(sourceRow("Name").ToString())
                                    reportTable.Rows(rIdx + 1).Cells(2).Paragraphs(0).Append(sourceRow("Address").ToString())
                                    reportTable.Rows(rIdx + 1).Cells(3).Paragraphs(0).Append(sourceRow("No of Trans in this FY").ToString())

                                    ' Column 4 Explicitly targets the database DLT field variable
                                    reportTable.Rows(rIdx + 1).Cells(4).Paragraphs(0).Append(sourceRow("DLT").ToString())

                                    ' Column 5 strictly formats and targets the database Amount field variable
                                    Dim rawAmt As Double = 0
                                    ' Amount is parsed back from its text and shown with two
                                    ' decimals and group separators; a value that fails to parse
                                    ' prints 0.00.
                                    Double.TryParse(sourceRow("Amount").ToString(), rawAmt)
                                    reportTable.Rows(rIdx + 1).Cells(5).Paragraphs(0).Append(rawAmt.ToString("N2"))

                                    ' Columns 6 and 7 explicitly target text metrics from database properties BAT and MDLT
                                    reportTable.Rows(rIdx + 1).Cells(6).Paragraphs(0).Append(sourceRow("BAT").ToString())
                                    reportTable.Rows(rIdx + 1).Cells(7).Paragraphs(0).Append(sourceRow("MDLT").ToString())
                                Next
                                ' Alignment precision mapped across expanded columns sum
                                Dim widthStack() As Double = {100.0, 110.0, 210.0, 50.0, 65.0, 65.0, 50.0, 65.0}
                                ' Widths are set on every cell, header row included, and the index
                                ' guard skips columns a row does not have. These eight widths add
                                ' up to 715.
                                For rIdx As Integer = 0 To reportTable.Rows.Count - 1
                                    For cIdx As Integer = 0 To widthStack.Length - 1
                                        If cIdx < reportTable.Rows(rIdx).Cells.Count Then
                                            reportTable.Rows(rIdx).Cells(cIdx).Width = widthStack(cIdx)
                                        End If
                                    Next
                                Next

                                document.InsertTable(reportTable)
                            End Using
                        End Using

                        ' Insert explicit structural page shift operations between individual data blocks
                        If i < branchList.Count - 1 Then
                            ' Page breaks go only between branches, so the last table is not
                            ' followed by a blank page.
                            document.InsertParagraph("").InsertPageBreakAfterSelf()
                        End If
                    Next
                End Using

                document.Save() ' Save changes back completely to the disk structure
            End Using

            lblStatus2.Visible = False
            ' The finished file is then opened by whatever program the shell has registered for
            ' .docx.
            lblStatus.Text = ""

            ' Execute the file launch on the OS shell to view in current system software
            Process.Start(New ProcessStartInfo(tempDocPath) With {.UseShellExecute = True})

        Catch ex As Exception
            MsgBox("Error generating document file structure: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

#Region "New Module"
    ''' <summary>
    ''' Requires both the SB and SSA imports to have been stamped today before it builds the report.
    ''' The time-stamped file name gives each run its own file, so an earlier report still open does
    ''' not block saving. The files are left in the temp folder.
    ''' </summary>
    Private Sub GenerateOfficeWiseWordReport()
        ' Build unique filename structure avoids systems file lock collisions
        Dim dateSuffix As String = DateTime.Now.ToString("yyyyMMdd_HHmmss")
        Dim tempDocPath As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), $"Office_Wise_Transaction_Report_{dateSuffix}.docx")
        Dim connString As String = $"Data Source={Application.StartupPath}\SOLLAZA.db;Version=3;"

        lblStatus.Text = "Generating Word Document..."
        Application.DoEvents()

        Try
            ' Initialize DocX with explicit surface structure
            Using document As DocX = DocX.Create(tempDocPath, DocumentTypes.Document)
                document.PageLayout.Orientation = Xceed.Document.NET.Orientation.Landscape
                document.MarginTop = 36.0
                document.MarginBottom = 36.0
                document.MarginLeft = 36.0
                document.MarginRight = 36.0

                Using conn As New SQLiteConnection()
                    conn.ConnectionString = connString
                    conn.Open()

                    ' Must match the dd-MM-yyyy text the import writes into Tstaus.
                    Dim lastAppDate As String = DateTime.Now.ToString("dd-MM-yyyy")
                    Using checkTstausCmd As New SQLiteCommand()
                        checkTstausCmd.Connection = conn
                        checkTstausCmd.CommandText = "SELECT [30001], [30042] FROM Tstaus WHERE rowid = 1"

                        Using reader As SQLiteDataReader = checkTstausCmd.ExecuteReader()
                            If reader.Read() Then
                                Dim recDt1 As String = reader("30001").ToString()
                                Dim recDt2 As String = reader("30042").ToString()

                                ' Check 30001 register match criteria
                                If recDt1 <> lastAppDate Then
                                    ' The checks stop at the first stale stamp, so the SB message
                                    ' shows even when both are missing.
                                    MsgBox("Please import SB transactions file and then try.", MsgBoxStyle.Critical, "Import Validation Failed")
                                    Exit Sub
                                End If

                                ' Check 30042 register match criteria
                                If recDt2 <> lastAppDate Then
                                    MsgBox("Please import SSA transactions file and then try.", MsgBoxStyle.Critical, "Import Validation Failed")
                                    Exit Sub
                                End If
                            Else
                                ' Guard vector failure if row 1 parameters lack values completely
                                MsgBox("Please import SB transactions file and then try.", MsgBoxStyle.Critical, "Import Validation Failed")
                                Exit Sub
                            End If
                        End Using
                    End Using

                    ' Extract unique branch segments mapped to current table allocations
                    Dim branchList As New List(Of String)
                    Using groupCmd As New SQLiteCommand()
                        groupCmd.Connection = conn
                        groupCmd.CommandText = "SELECT DISTINCT IFNULL(BOName, 'UNASSIGNED') FROM TempTrans ORDER BY BOName ASC"
                        Using bReader As SQLiteDataReader = groupCmd.ExecuteReader()
                            While bReader.Read()
                                branchList.Add(bReader.GetString(0))
                            End While
                        End Using
                    End Using

                    If branchList.Count = 0 Then
                        MsgBox("No data available in TempTrans to generate a report.", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If

                    ' Iterate data segments, generating classified matrix outputs per branch
                    For i As Integer = 0 To branchList.Count - 1
                        Dim currentBranchOriginal As String = branchList(i)

                        ' Cleanse the raw BOName before entering the heading title format
                        Dim cleanNameTemp As String = currentBranchOriginal.ToUpper().Trim()
                        If cleanNameTemp.EndsWith(" BO") Then cleanNameTemp = cleanNameTemp.Substring(0, cleanNameTemp.Length - 3).Trim()

                        ' Convert the cleaned string to title case (e.g., RUDRAPRAYAG -> Rudraprayag)
                        Dim cleanCase As String = New CultureInfo("en-US", False).TextInfo.ToTitleCase(cleanNameTemp.ToLower())

                        Dim customTitleStr As String = $"List of Passbooks not received for interest posting in Which transaction was made at {cleanCase} BO."


                        ' Insert compliance subject line layout heading matching current execution limits
                        Dim officeHeadingParaphr As Xceed.Document.NET.Paragraph = document.InsertParagraph(customTitleStr)
                        officeHeadingParaphr.Bold(True)
                        officeHeadingParaphr.FontSize(13)
                        Dim titleFont As New Xceed.Document.NET.Font("Arial")
                        officeHeadingParaphr.Font(titleFont)
                        officeHeadingParaphr.SpacingAfter(15)

                        ' Split query dataset streams by branch segment designations
                        Dim sqlSelectCommand As String = "SELECT AccountNo, Name, Address, " &
                                                         "[No of Trans in this FY], " &
                                                         "DLT FROM TempTrans WHERE IFNULL(BOName, 'UNASSIGNED') = @office ORDER BY AccountNo ASC"

                        Using cmd As New SQLiteCommand()
                            cmd.Connection = conn
                            cmd.CommandText = sqlSelectCommand
                            cmd.Parameters.AddWithValue("@office", currentBranchOriginal)

                            Using da As New SQLiteDataAdapter()
                                da.SelectCommand = cmd
                                Dim dt As New DataTable()
                                da.Fill(dt)

                                ' Setup fixed structure table mapped to block matrices expanded to 6 columns
                                Dim reportTable As Xceed.Document.NET.Table = document.AddTable(dt.Rows.Count + 1, 6)
                                reportTable.Alignment = Xceed.Document.NET.Alignment.center
                                reportTable.Design = TableDesign.TableGrid
                                ' AutoFit is set before the explicit widths below are applied.
                                reportTable.AutoFit = AutoFit.Contents

                                ' Draft table header sequence with Serial Number included at index position 0
                                Dim columnHeaders() As String = {"S.No.", "Account No", "Name", "Address", "Trans Count", "DLT"}

                                For hIdx As Integer = 0 To columnHeaders.Length - 1
                                    Dim headerCellPara As Xceed.Document.NET.Paragraph = reportTable.Rows(0).Cells(hIdx).Paragraphs(0)
                                    headerCellPara.Append(columnHeaders(hIdx))
                                    headerCellPara.Bold(True)
                                    Dim cellFont As New Xceed.Document.NET.Font("Arial")
                                    headerCellPara.Font(cellFont)
                                    headerCellPara.FontSize(10)
                                Next

                                ' Iterate database rows to populate columns and blend multi-line addresses
                                ' FIELD PLACEMENT: Added Serial Number indexing sequences to data iterations
                                For rIdx As Integer = 0 To dt.Rows.Count - 1
                                    Dim sourceRow As DataRow = dt.Rows(rIdx)
                                    Dim rawAddress As String = sourceRow("Address").ToString()
                                    ' The address tail is collapsed to its pincode before
                                    ' printing.
                                    Dim fixedAddress As String = CleanAddress(rawAddress)

                                    ' Assign row identifier index count starting at serial number 1 (rIdx + 1)
                                    reportTable.Rows(rIdx + 1).Cells(0).Paragraphs(0).Append((rIdx + 1).ToString())

                                    ' Column assignments shifted over one index position to accommodate Serial No at column 0
                                    reportTable.Rows(rIdx + 1).Cells(1).Paragraphs(0).Append(sourceRow("AccountNo").ToString())
                                    reportTable.Rows(rIdx + 1).Cells(2).Paragraphs(0).Append(sourceRow("Name").ToString())
                                    reportTable.Rows(rIdx + 1).Cells(3).Paragraphs(0).Append(fixedAddress)
                                    reportTable.Rows(rIdx + 1).Cells(4).Paragraphs(0).Append(sourceRow("No of Trans in this FY").ToString())
                                    reportTable.Rows(rIdx + 1).Cells(5).Paragraphs(0).Append(sourceRow("DLT").ToString())
                                Next
                                ' Alignment precision mapped across expanded columns sum adjusted to new array layout parameter structure
                                Dim widthStack() As Double = {45.0, 115.0, 165.0, 215.0, 75.0, 105.0}
                                ' These six widths add up to 720; changing one changes the total
                                ' table width.
                                For rIdx As Integer = 0 To reportTable.Rows.Count - 1
                                    For cIdx As Integer = 0 To widthStack.Length - 1
                                        If cIdx < reportTable.Rows(rIdx).Cells.Count Then
                                            reportTable.Rows(rIdx).Cells(cIdx).Width = widthStack(cIdx)
                                        End If
                                    Next
                                Next

                                document.InsertTable(reportTable)
                            End Using
                        End Using

                        ' Insert explicit structural page shift operations between individual data blocks
                        If i < branchList.Count - 1 Then
                            document.InsertParagraph("").InsertPageBreakAfterSelf()
                        End If
                    Next
                End Using

                document.Save() ' Save changes back completely to the disk structure
            End Using

            lblStatus.Text = ""

            ' Execute the file launch on the OS shell to view in current system software asynchronous design path
            Process.Start(New ProcessStartInfo(tempDocPath) With {.UseShellExecute = True})

        Catch ex As Exception
            MsgBox("Error generating document file structure: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the last two comma-separated parts and a trailing six-digit pincode with the
    ''' pincode alone. "Main Road, Town, 123456" becomes "123456", and "House 5, Main Road, Town,
    ''' 123456" becomes "House 5,123456". An address that does not end in exactly six digits after a
    ''' comma, such as one ending in seven digits, comes back trimmed but otherwise unchanged. Null
    ''' or empty gives "".
    ''' </summary>
    Private Function CleanAddress(ByVal rawAddress As String) As String
        If String.IsNullOrEmpty(rawAddress) Then Return ""

        ' Regex Breakout Schema: [Header Field],[City],[Pincode Integer target field]$
        Dim regexPattern As String = "[^,]+,\s*[^,]+,\s*(\d{6})$"
        Dim replacement As String = "$1"

        Dim collapsedAddress As String = System.Text.RegularExpressions.Regex.Replace(rawAddress.Trim(), regexPattern, replacement)
        Return collapsedAddress
    End Function
#End Region
End Class
