' Builds a letter that lists, for each office, how many passbooks are still pending, and imports
' transaction inquiry text files into TransMade. Both letter generators get their rows from
' GetConsolidatedPendingData. That method counts MasterTable accounts whose financial-year column
' is empty, up to the cutoff typed in TextBox1. The letter is written as HTML and handed to the
' shell to open. ProcessAndTransferData first clears TransMade rows that MasterTable already marks
' as received. It then parses the chosen files into per-account totals and merges them inside one
' transaction. All database work shares the form's conn. The financial-year column name is always
' built the same way: "FY_" plus the year text with "-" turned into "_".
Imports System.Data.SQLite
Imports System.IO

Partial Public Class SplEB
    Inherits System.Windows.Forms.Form

#Region "IP Pending Submissions Logic"

    ''' <summary>
    ''' Writes the plain HTML form of the letter to a fixed file on the desktop, so each run
    ''' replaces the previous file. The file is saved with an .xls extension and opened by whatever
    ''' program the shell links to that extension.
    ''' </summary>
    Public Sub GenerateIPSubmissionReport()
        Try
            ' The rows depend on the current cbReportFY and TextBox1 values, read inside
            ' GetConsolidatedPendingData.
            Dim dtConsol As DataTable = GetConsolidatedPendingData()
            Dim grandTotal As Integer = 0

            ' The file name has no timestamp, unlike the Word version, so each run replaces the
            ' earlier file.
            Dim desktopPath As String = System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "IP_Consolidated_Report.xls")
            Dim sbHtml As New System.Text.StringBuilder()

            sbHtml.AppendLine("<html><head><meta charset='utf-8'><style>")
            sbHtml.AppendLine("@page { size: portrait; margin: 2cm; }")
            sbHtml.AppendLine("body { font-family: 'Times New Roman', serif; font-size: 12pt; width: 17cm; margin: auto; }")
            sbHtml.AppendLine("table { border-collapse: collapse; width: 100%; margin-top: 15px; }")
            sbHtml.AppendLine("th, td { border: 1px solid black; padding: 8px; text-align: left; }")
            sbHtml.AppendLine(".center { text-align: center; }")
            sbHtml.AppendLine(".bold { font-weight: bold; }")
            sbHtml.AppendLine(".no-border { border: none !important; }")
            sbHtml.AppendLine("</style></head><body>")

            sbHtml.AppendLine("<div>From,</div>")
            sbHtml.AppendLine("<div>The Sub Postmaster,</div>")
            sbHtml.AppendLine("<div>________________ Sub Post Office.</div>")
            sbHtml.AppendLine("<br><br>")
            sbHtml.AppendLine("<div>To,</div>")
            sbHtml.AppendLine("<div>The Inspector Posts,</div>")
            sbHtml.AppendLine("<div>________________ Sub Division.</div>")
            sbHtml.AppendLine("<br><br>")
            sbHtml.AppendLine("<div style='overflow: auto;'>")
            sbHtml.AppendLine("<span style='float: left;'>Letter No: SO/MISC/PB Not received</span>")
            ' The date is the machine's current date at generation time, formatted day/month/year.
            sbHtml.AppendLine("<span style='float: right;'>Dated: " & DateTime.Now.ToString("dd/MM/yyyy") & "</span>")
            sbHtml.AppendLine("</div><br>")
            sbHtml.AppendLine("<div class='center bold' style='text-decoration: underline;'>")
            sbHtml.AppendLine("Subject: Submission of list of Passbooks not received for interest posting -reg.</div><br>")
            sbHtml.AppendLine("<p>This is regarding the submission of the list of passbooks not received for interest posting. The consolidation table is provided below:</p>")
            sbHtml.AppendLine("<table>")
            sbHtml.AppendLine("<tr style='background-color: #eeeeee;'>")
            sbHtml.AppendLine("<th style='width: 15%;' class='center'>S.No</th>")
            sbHtml.AppendLine("<th style='width: 55%;'>Office Name</th>")
            sbHtml.AppendLine("<th style='width: 30%;' class='center'>No of PBs Pending</th></tr>")

            ' GetConsolidatedPendingData always returns a table, never Nothing. After a fetch
            ' error the table is empty, and the letter then shows only a grand total of 0.
            If dtConsol IsNot Nothing AndAlso dtConsol.Rows.Count > 0 Then
                For i As Integer = 0 To dtConsol.Rows.Count - 1
                    ' PendingCount comes from SQL COUNT, so it converts cleanly. For example, rows
                    ' with 4 and 7 give a grand total of 11.
                    Dim count As Integer = Convert.ToInt32(dtConsol.Rows(i)("PendingCount"))
                    grandTotal += count
                    sbHtml.AppendLine("<tr>")
                    ' The serial number is the row position plus one, so it follows the
                    ' alphabetical office order from the query.
                    sbHtml.AppendLine("<td class='center'>" & (i + 1) & "</td>")
                    sbHtml.AppendLine("<td>" & dtConsol.Rows(i)("BOName").ToString() & "</td>")
                    sbHtml.AppendLine("<td class='center'>" & count & "</td>")
                    sbHtml.AppendLine("</tr>")
                Next
            End If

            sbHtml.AppendLine("<tr class='bold'>")
            ' An empty borderless first cell lines the total up under the count column; the Word
            ' version uses colspan instead.
            sbHtml.AppendLine("<td class='no-border'></td><td style='text-align: right;'>GRAND TOTAL:</td>")
            sbHtml.AppendLine("<td class='center'>" & grandTotal & "</td></tr>")
            sbHtml.AppendLine("</table>")
            sbHtml.AppendLine("<div style='margin-top: 50px; float: right; text-align: center;'>")
            sbHtml.AppendLine("Sub Postmaster<br>________________ PO</div>")
            sbHtml.AppendLine("</body></html>")

            ' Any write or launch failure, such as the file being open elsewhere, is reported by
            ' the Catch below.
            System.IO.File.WriteAllText(desktopPath, sbHtml.ToString())
            Process.Start(New ProcessStartInfo(desktopPath) With {.UseShellExecute = True})
        Catch ex As Exception
            MsgBox("Error applying modifications: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns one row per office with the number of accounts not yet marked for the selected year.
    ''' The same query feeds both letter versions.
    ''' </summary>
    Private Function GetConsolidatedPendingData() As DataTable
        ' For year text "A-B" the column becomes FY_A_B. Removing "]" keeps the text from closing
        ' the bracketed column name in the SQL.
        Dim configVal As String = "FY_" & cbReportFY.Text.Replace("-", "_").Replace("]", "")
        Dim accLimit As Long = 0
        ' If TextBox1 is not a whole number, TryParse leaves accLimit at 0, so only accounts
        ' casting to 0 or less are counted.
        Long.TryParse(TextBox1.Text.Trim(), accLimit)

        Dim dt As New DataTable()
        ' An account is pending when its year column is NULL or empty. CAST makes the cutoff
        ' compare numbers rather than text, and SQLite casts text with no leading digits to 0.
        ' COUNT(AccountNo) skips NULL account numbers. Offices come back sorted A to Z.
        Dim sqlQuery As String = "SELECT [BOName], COUNT(AccountNo) AS PendingCount " &
                                 "FROM [MasterTable] " &
                                 "WHERE ([" & configVal & "] IS NULL OR [" & configVal & "] = '') " &
                                 "AND CAST(AccountNo AS INTEGER) <= " & accLimit & " " &
                                 "GROUP BY [BOName] ORDER BY [BOName] ASC"
        Try
            Using cmd As New SQLiteCommand(sqlQuery, conn)
                Using da As New SQLiteDataAdapter(cmd)
                    ' Fill opens and closes the connection itself if it is closed.
                    da.Fill(dt)
                End Using
            End Using
        Catch ex As Exception
            ' On failure the error is shown and the empty table is still returned, so callers
            ' carry on with no rows.
            MsgBox("Database Fetch Error: " & ex.Message)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Builds the Word form of the letter with From and To addresses read from SystemConfig. It is
    ''' saved as a timestamped .doc under the Letters folder next to the executable, so earlier
    ''' letters are kept. Button6 runs this version.
    ''' </summary>
    Public Sub GenerateIPSubmissionReportWord()
        ' The notice is modal, so nothing is generated until the user closes it.
        MsgBox("Letter will be generated in MS Word.", MsgBoxStyle.Information)
        Try
            Dim consolidatedData As DataTable = GetConsolidatedPendingData()
            Dim grandTotal As Integer = 0

            ' =========================================================
            ' FETCH ALL SIGNATURE ADDRESSING CONFIG DATA
            ' =========================================================
            Dim fromName1 As String = ""
            ' Any key missing from SystemConfig leaves its line blank in the letter rather than
            ' failing.
            Dim fromName2 As String = ""
            Dim fromName3 As String = ""
            Dim toName1 As String = ""
            Dim toName2 As String = ""
            Dim toName3 As String = ""

            ' Only the six address keys are read. The Select Case below ignores anything else, and
            ' if a key appears twice, the last row read wins.
            Dim configSql As String = "SELECT Key,Value FROM SystemConfig WHERE Key IN ('From1','From2','From3','To1','To2','To3')"

            ' ExecuteReader needs conn already open. It is not opened here, so a closed connection
            ' lands in the Catch at the end.
            Using cmd As New SQLiteCommand(configSql, conn)
                Using reader As SQLiteDataReader = cmd.ExecuteReader()
                    While reader.Read()
                        ' Keys and values are trimmed so stray spaces in SystemConfig do not stop
                        ' a match or show in the letter.
                        Select Case reader("Key").ToString().Trim()
                            Case "From1" : fromName1 = reader("Value").ToString().Trim()
                            Case "From2" : fromName2 = reader("Value").ToString().Trim()
                            Case "From3" : fromName3 = reader("Value").ToString().Trim()
                            Case "To1" : toName1 = reader("Value").ToString().Trim()
                            Case "To2" : toName2 = reader("Value").ToString().Trim()
                            Case "To3" : toName3 = reader("Value").ToString().Trim()
                        End Select
                    End While
                End Using
            End Using

            Dim lettersDir As String = System.IO.Path.Combine(Application.StartupPath, "Letters")
            ' CreateDirectory is only reached when the folder is missing; the existing folder is
            ' reused otherwise.
            If Not Directory.Exists(lettersDir) Then Directory.CreateDirectory(lettersDir)
            ' The seconds-level timestamp gives each run its own file unless two runs happen
            ' within the same second.
            Dim docPath As String = System.IO.Path.Combine(lettersDir, "IP_Consolidated_Report_" & DateTime.Now.ToString("ddMMyyyy_HHmmss") & ".doc")
            Dim sbHtml As New System.Text.StringBuilder()

            ' ========================================================================================
            ' WORD COMPATIBLE HTML CSS FORMATTING
            ' ========================================================================================
            sbHtml.AppendLine("<html><head><style>")
            sbHtml.AppendLine("@page { size:A4 portrait; margin:2.5cm; margin-top:0.1cm; }")
            sbHtml.AppendLine("body { font-family:'Times New Roman'; font-size:12pt; }")
            sbHtml.AppendLine(".header-title { font-size:14pt; font-weight:bold; text-align:center; margin-top:0px; margin-bottom:2px; }")
            ' The fixed layout makes the column widths set in the header row hold even when office
            ' names are long; word-wrap breaks such names inside the cell.
            sbHtml.AppendLine("table { border-collapse:collapse; width:100%; table-layout:fixed; margin-top:5px; }")
            sbHtml.AppendLine("th,td { border:1px solid black; padding:0px 4px; line-height:1.1; vertical-align:middle; word-wrap:break-word; }")
            sbHtml.AppendLine(".center { text-align:center; }")
            sbHtml.AppendLine(".bold { font-weight:bold; }")
            sbHtml.AppendLine("</style></head><body>")

            ' --- MAIN HEADER ---
            sbHtml.AppendLine("<div class='header-title'>DEPARTMENT OF POSTS, INDIA</div>")
            sbHtml.AppendLine("<hr style='border:1px solid black; margin-bottom:20px;'>")

            ' --- FROM BLOCK ---
            sbHtml.AppendLine("<div>From,<br />" & fromName1 & "<br />" & fromName2 & "<br />" & fromName3 & "</div>")
            sbHtml.AppendLine("<div style='height:8px'></div>")

            ' --- TO BLOCK ---
            sbHtml.AppendLine("<div>To,<br />" & toName1 & "<br />" & toName2 & "<br />" & toName3 & "</div>")

            ' --- LETTER NO (LEFT) AND DATE (RIGHT) ---
            sbHtml.AppendLine("<table style='border:none; margin-bottom:15px;'>")
            ' A borderless two-cell table puts the letter number on the left and the date on the
            ' right. The HTML version does this with floated spans.
            sbHtml.AppendLine("<tr>")
            sbHtml.AppendLine("<td style='border:none; padding:0;'>")
            sbHtml.AppendLine("Letter No: SO/MISC/Non Receipt of PBs")
            sbHtml.AppendLine("</td>")
            sbHtml.AppendLine("<td style='border:none; padding:0; text-align:right;'>")
            sbHtml.AppendLine("Dated : " & DateTime.Now.ToString("dd/MM/yyyy"))
            sbHtml.AppendLine("</td>")
            sbHtml.AppendLine("</tr>")
            sbHtml.AppendLine("</table>")

            ' --- SUBJECT BLOCK ---
            sbHtml.AppendLine("<div class='center bold' style='text-decoration:underline; margin-bottom:15px;'>")
            sbHtml.AppendLine("Subject: Submission of list of Passbooks not received for interest posting - reg.")
            sbHtml.AppendLine("</div>")

            ' --- BODY TEXT ---
            sbHtml.AppendLine("<p>Sir,</p>")
            sbHtml.AppendLine("<p style='text-align:justify;'>")
            sbHtml.AppendLine("This is regarding submission of list of passbooks not received for interest posting from Branch Post Offices. The list of passbooks not received from BOs for annual interest posting is attached herewith and the consolidated summary of number of passbooks not received is provided below for your kind information and necessary action.")
            sbHtml.AppendLine("</p>")

            ' --- Data Table Structure ---
            sbHtml.AppendLine("<table>")
            sbHtml.AppendLine("<tr style='background-color:#f2f2f2;'>")
            sbHtml.AppendLine("<th style='width:10%;' class='center'>S.No</th>")
            sbHtml.AppendLine("<th style='width:55%;'>Office Name</th>")
            sbHtml.AppendLine("<th style='width:35%;' class='center'>No of PBs not Received</th>")
            sbHtml.AppendLine("</tr>")

            ' The same pending rows as the HTML version are used, but office names are upper-cased
            ' here.
            If consolidatedData IsNot Nothing AndAlso consolidatedData.Rows.Count > 0 Then
                For i As Integer = 0 To consolidatedData.Rows.Count - 1
                    Dim itemCount As Integer = Convert.ToInt32(consolidatedData.Rows(i)("PendingCount"))
                    grandTotal += itemCount
                    sbHtml.AppendLine("<tr>")
                    sbHtml.AppendLine("<td class='center'>" & (i + 1) & "</td>")
                    sbHtml.AppendLine("<td>" & consolidatedData.Rows(i)("BOName").ToString().ToUpper() & "</td>")
                    sbHtml.AppendLine("<td class='center'>" & itemCount & "</td>")
                    sbHtml.AppendLine("</tr>")
                Next
            End If

            sbHtml.AppendLine("<tr class='bold'>")
            ' colspan 2 lets the label span the serial and office columns so the total sits under
            ' the counts.
            sbHtml.AppendLine("<td colspan='2' style='text-align:right;'>")
            sbHtml.AppendLine("GRAND TOTAL :")
            sbHtml.AppendLine("</td>")
            sbHtml.AppendLine("<td class='center'>" & grandTotal & "</td>")
            sbHtml.AppendLine("</tr>")
            sbHtml.AppendLine("</table>")

            sbHtml.AppendLine("<br>")

            ' --- FOOTER: ENCLOSURE (LEFT) & SIGNATURE (RIGHT) ---
            sbHtml.AppendLine("<table style='border:none;width:100%;margin-top:10px;'>")
            sbHtml.AppendLine("<tr style='border:none;'>")

            ' LEFT COLUMN: ENCLOSURE NOTICE
            sbHtml.AppendLine("<td style='border:none;width:50%;text-align:left;'>")
            ' The enclosure note sits in the left half of a borderless footer table, and the
            ' signature sits in the right half.
            sbHtml.AppendLine("<p style='font-weight:bold;margin:0;'>DA : As Above</p>")
            sbHtml.AppendLine("</td>")

            ' RIGHT COLUMN: SIGNATURE BLOCK
            sbHtml.AppendLine("<td style='border:none;width:50%;text-align:center;'>")
            sbHtml.AppendLine("<div style='text-align: right; margin-top: 40px;'>")
            ' The empty top-bordered div draws a 150px signature line above the sender lines.
            sbHtml.AppendLine("<div style='border-top: 1px solid black; display: inline-block; width: 150px;'></div>")
            ' Only From1 and From2 appear under the signature; From3 is used in the address block
            ' only.
            sbHtml.AppendLine("<div>" & fromName1 & "</div>")
            sbHtml.AppendLine("<div>" & fromName2 & "</div>")
            sbHtml.AppendLine("</div>")
            sbHtml.AppendLine("</td>")

            sbHtml.AppendLine("</tr>")
            sbHtml.AppendLine("</table>")
            sbHtml.AppendLine("</body></html>")

            ' Any error from here or from the config read is shown as a critical message, and no
            ' file is left open.
            System.IO.File.WriteAllText(docPath, sbHtml.ToString())
            Process.Start(New ProcessStartInfo(docPath) With {.UseShellExecute = True})
        Catch ex As Exception
            MsgBox("Report Generation Error : " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Button6 produces the Word letter.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        GenerateIPSubmissionReportWord()
    End Sub
#End Region

#Region "FY Transaction Data Processing Engine"

    ''' <summary>
    ''' Runs in three stages that must come in this order. It validates the cutoff and working year,
    ''' deletes TransMade rows already marked received, then merges totals from the chosen files.
    ''' The cleanup runs even if the user then cancels the file dialog.
    ''' </summary>
    Public Sub ProcessAndTransferData()
        Dim cutOffAccount As Long = 0
        ' Unlike the report, a non-numeric cutoff stops the import here instead of falling back to
        ' 0.
        If Not Long.TryParse(TextBox1.Text.Trim(), cutOffAccount) Then
            MsgBox("Please enter a valid numeric cutoff in TextBox1.")
            Return
        End If

        ' The working year comes from txtWorkingFY, not cbReportFY, so the import and the report
        ' can point at different year columns.
        Dim workingFY As String = txtWorkingFY.Text.Trim()
        If String.IsNullOrEmpty(workingFY) Then
            MsgBox("Please enter a valid Working FY.")
            Return
        End If

        ' Built the same way as in GetConsolidatedPendingData, so "A-B" becomes FY_A_B.
        Dim configVal As String = "FY_" & workingFY.Replace("-", "_").Replace("]", "")

        ' ==============================================================================
        ' PRE-IMPORT CLEANUP: REMOVE RECEIVED ACCOUNTS FROM TRANSMADE
        ' ==============================================================================
        Try
            lblStatus.Text = "Running pre-import table cleanup..."
            ' DoEvents lets the status label repaint before the blocking SQL runs on the UI
            ' thread.
            Application.DoEvents()

            ' Removes every TransMade row whose account has a non-empty value in the year column
            ' of MasterTable. Only accounts still pending for the year stay tracked.
            Dim cleanupSql As String = "DELETE FROM [TransMade] " &
                                       "WHERE AccountNo IN (" &
                                       "SELECT tm.AccountNo " &
                                       "FROM [TransMade] tm " &
                                       "INNER JOIN [MasterTable] m ON tm.AccountNo = m.AccountNo " &
                                       "WHERE m.[" & configVal & "] IS NOT NULL AND m.[" & configVal & "] <> ''" &
                                       ")"

            ' This is the only place in the file that opens conn. The later BeginTransaction
            ' relies on it being open.
            If conn.State <> ConnectionState.Open Then conn.Open()
            Using cmd As New SQLiteCommand(cleanupSql, conn)
                ' The delete runs outside the later transaction, so it stays in effect even if the
                ' merge is rolled back.
                Dim removedCount As Integer = cmd.ExecuteNonQuery()
                If removedCount > 0 Then
                    Console.WriteLine($"{removedCount} received records cleared out of TransMade.")
                End If
            End Using
        Catch ex As Exception
            MsgBox("Database Cleanup Error: " & ex.Message, MsgBoxStyle.Critical)
            ' A cleanup failure stops the import before any file is read.
            Return
        End Try
        ' ==============================================================================

        Using ofd As New OpenFileDialog()
        ' Several inquiry files can be chosen at once, and they all feed one set of totals.
        ofd.Multiselect = True
        ofd.Filter = "Text Files (*.txt)|*.txt"
        ofd.Title = "Select Transaction Inquiry Reports"

        If ofd.ShowDialog() = DialogResult.OK Then
            Try
                lblStatus.Text = "Parsing File Rows..."
                Application.DoEvents()

                ' In-memory accumulator keyed by account number
                Dim filteredTransactions As New Dictionary(Of String, AccountTransaction)()

                ' Each file is read fully into memory. Lines that don't match the pattern, such as
                ' headers or footers, are skipped silently.
                For Each strFile As String In ofd.FileNames
                    Dim lines As String() = File.ReadAllLines(strFile)

                    For Each line In lines
                        ' Captures transaction date, account number and amount
                        Dim match = System.Text.RegularExpressions.Regex.Match(line, "^(\d{2}-\d{2}-\d{4})\s+\S+/\s+\d+/T\s+(\d+)\s*/INR\s+.*?\s+([\d,]+\.\d{2})")

                        If match.Success Then
                            Dim accNo As String = match.Groups(2).Value.Trim()
                            Dim accNoNumeric As Long = 0
                            Dim transDateStr As String = match.Groups(1).Value.Trim()
                            ' Commas are stripped first because Val stops at the first comma.
                            ' "1,250.00" would otherwise give 1 instead of 1250.
                            Dim amountVal As Double = Val(match.Groups(3).Value.Replace(",", ""))

                            ' Accounts above the cutoff, and account numbers too large for Long,
                            ' are dropped here.
                            If Long.TryParse(accNo, accNoNumeric) AndAlso accNoNumeric <= cutOffAccount Then
                                Dim currentFileDate As DateTime

                                ' A date that doesn't parse exactly drops the whole line, amount
                                ' included.
                                If DateTime.TryParseExact(transDateStr, "dd-MM-yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, currentFileDate) Then
                                    ' The key is the account number as written in the file, so the
                                    ' same number with different leading zeros makes separate
                                    ' entries.
                                    If Not filteredTransactions.ContainsKey(accNo) Then
                                        ' First transaction seen for this account
                                        filteredTransactions.Add(accNo, New AccountTransaction() With {
                                            .AccountNo = accNo,
                                            .TransCount = 1,
                                            .LastDate = currentFileDate,
                                            .TotalAmount = amountVal
                                        })
                                    Else
                                        ' Accumulate count, latest date and amount
                                        With filteredTransactions(accNo)
                                            ' For example, three lines for one account with
                                            ' 100.00, 50.00 and 25.00 give TransCount 3 and
                                            ' TotalAmount 175.00.
                                            .TransCount += 1
                                            ' Lines can come in any order across files, so only a
                                            ' later date replaces LastDate.
                                            If currentFileDate > .LastDate Then
                                                .LastDate = currentFileDate
                                            End If
                                            .TotalAmount += amountVal
                                        End With
                                    End If
                                End If
                            End If
                        End If
                    Next
                Next

                ' Nothing in the database changes when no line qualified. The Finally below still
                ' resets the status label.
                If filteredTransactions.Count = 0 Then
                    MsgBox("No matching transaction records found in the selected files.", MsgBoxStyle.Exclamation)
                    Return
                End If

                lblStatus.Text = "Merging and Syncing Database Records..."
                Application.DoEvents()

                ' ==============================================================================
                ' MERGE ROWS INTO TRANSMADE
                ' ==============================================================================
                Using sqlTrans As SQLiteTransaction = conn.BeginTransaction()
                    ' Every update and insert below shares sqlTrans, so a failure on any account
                    ' undoes the whole merge.
                    Try
                        ' 1. Look up an existing row for the account
                        Dim selectSql As String = "SELECT [No of Trans in this FY], DLT, Amount FROM [TransMade] WHERE AccountNo = @acc LIMIT 1"

                        ' 2. Update an existing row
                        Dim updateSql As String = "UPDATE [TransMade] " &
                                                  "SET [No of Trans in this FY] = @cnt, DLT = @dlt, Amount = @amt " &
                                                  "WHERE AccountNo = @acc"

                        ' 3. Insert a new row with details taken from MasterTable
                        Dim insertSql As String = "INSERT INTO [TransMade] (AccountNo, [No of Trans in this FY], DLT, BOName, Name, Address, Amount) " &
                                                  "SELECT @acc, @cnt, @dlt, m.BOName, m.Name, m.Address, @amt " &
                                                  "FROM [MasterTable] m " &
                                                  "WHERE m.AccountNo = @acc AND (m.[" & configVal & "] IS NULL OR m.[" & configVal & "] = '') " &
                                                  "LIMIT 1"

                        ' Each account costs one lookup followed by one update or insert.
                        For Each tranRecord As AccountTransaction In filteredTransactions.Values
                            Dim recordExists As Boolean = False
                            Dim existingCount As Integer = 0
                            Dim existingDate As String = ""
                            Dim existingAmt As Double = 0

                            ' Check whether the account is already tracked
                            Using cmd As New SQLiteCommand(selectSql, conn, sqlTrans)
                                cmd.Parameters.AddWithValue("@acc", tranRecord.AccountNo)
                                Using reader As SQLiteDataReader = cmd.ExecuteReader()
                                    If reader.Read() Then
                                        recordExists = True
                                        ' NULL columns in the stored row count as 0, empty, or
                                        ' 0.0, so the new values still merge.
                                        existingCount = If(reader.IsDBNull(0), 0, reader.GetInt32(0))
                                        existingDate = If(reader.IsDBNull(1), "", reader.GetString(1))
                                        existingAmt = If(reader.IsDBNull(2), 0, Convert.ToDouble(reader.GetValue(2)))
                                    End If
                                End Using
                            End Using

                            If recordExists Then
                                ' ACCOUNT ALREADY TRACKED: add counts and amounts
                                Dim updatedCount As Integer = existingCount + tranRecord.TransCount
                                Dim updatedAmount As Double = existingAmt + tranRecord.TotalAmount
                                Dim latestDateToSave As DateTime = tranRecord.LastDate

                                ' Keep the later of the stored and the new date
                                Dim storedDateConv As DateTime
                                ' If the stored DLT is empty or not in dd-MM-yyyy form, the parse
                                ' fails and the newest date from the files is saved instead.
                                If DateTime.TryParseExact(existingDate, "dd-MM-yyyy", Nothing, Globalization.DateTimeStyles.None, storedDateConv) Then
                                    If storedDateConv > latestDateToSave Then
                                        latestDateToSave = storedDateConv
                                    End If
                                End If

                                Using updCmd As New SQLiteCommand(updateSql, conn, sqlTrans)
                                    updCmd.Parameters.AddWithValue("@cnt", updatedCount)
                                    ' Saving in dd-MM-yyyy matches the format parsed above, so the
                                    ' next import can compare against it.
                                    updCmd.Parameters.AddWithValue("@dlt", latestDateToSave.ToString("dd-MM-yyyy"))
                                    updCmd.Parameters.AddWithValue("@amt", updatedAmount)
                                    updCmd.Parameters.AddWithValue("@acc", tranRecord.AccountNo)
                                    updCmd.ExecuteNonQuery()
                                End Using
                            Else
                                ' NEW ACCOUNT: insert with details from MasterTable
                                Using singleCmd As New SQLiteCommand(insertSql, conn, sqlTrans)
                                    singleCmd.Parameters.AddWithValue("@acc", tranRecord.AccountNo)
                                    singleCmd.Parameters.AddWithValue("@cnt", tranRecord.TransCount)
                                    ' New rows take their office, name and address from
                                    ' MasterTable in the insert's SELECT.
                                    singleCmd.Parameters.AddWithValue("@dlt", tranRecord.LastDate.ToString("dd-MM-yyyy"))
                                    singleCmd.Parameters.AddWithValue("@amt", tranRecord.TotalAmount)
                                    singleCmd.ExecuteNonQuery()
                                End Using
                            End If
                        Next

                        ' The merge is committed only after every account has been written.
                        sqlTrans.Commit()
                        MsgBox("Transaction files processed and synced into TransMade cleanly.", MsgBoxStyle.Information)
                    Catch dbEx As Exception
                        ' The rollback undoes the merge only; the earlier cleanup delete stays.
                        sqlTrans.Rollback()
                        MsgBox("Database Write Error: " & dbEx.Message, MsgBoxStyle.Critical)
                    End Try
                End Using

            Catch ex As Exception
                MsgBox("Error reading file logs: " & ex.Message, MsgBoxStyle.Critical)
            Finally
                ' The label is reset whatever the outcome, including the early Return when no
                ' records matched.
                lblStatus.Text = "Ready"
            End Try
        End If
        End Using
    End Sub

#End Region

End Class
