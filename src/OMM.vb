' Shows bank-office transactions from a SQLite database file beside the executable, lets the user
' copy a selected transaction into the OMM or OMMN table, and writes RTF letters from those two
' tables. The two search routines fill DgvData from BOTrans or SOTrans under the same column
' names, so the transfer handlers can read the selected row by column name whichever source was
' loaded last. Each transfer inserts one row and then refreshes its own lower grid: OMgrid for OMM
' and DgvMAP for OMMN. Certificates are built as RTF text in code from OMM, while MAP letters fill
' placeholders in a template file, one copy per OMMN withdrawal row. Each method opens and
' disposes its own connection, and the class keeps no fields, so the only state shared between
' calls is the grids' data sources.
Imports System.Data.SQLite
Imports System.IO

Public Class OMM

    ' =====================================
    ' DESIGN / UI
    ' =====================================

    Private Sub OMM_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Maximizing first lets CenterPanel measure the maximized client area. The Resize handler
        ' re-centres the panel later as well.
        Me.WindowState = FormWindowState.Maximized
        CenterPanel()
        ' Full-row, single selection means SelectedRows(0) is the one transaction that the
        ' transfer handlers copy.
        DgvData.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DgvData.MultiSelect = False
        RefreshOMGrid()
        RefreshOMMNGrid()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        RefreshGrid()
    End Sub

    ' =====================================
    ' GRID / DATA HANDLING
    ' =====================================

    Sub RefreshGrid()
        ' Both text boxes are optional filters. When both are blank, every BOTrans row with a
        ' non-empty BO ID is listed.
        Dim acc As String = TBAcc.Text.Trim()
        Dim dateVal As String = TBDate.Text.Trim()
        Dim dbPath As String = "Data Source=" & Path.Combine(Application.StartupPath, "SOLLAZA.db") & ";Version=3;"

        ' Each SystemConfig subquery is cross joined, so each key must have exactly one row. A
        ' missing key gives zero result rows, and a repeated key repeats every transaction. In
        ' SQLite, || yields NULL if any part is NULL, so a BO ID with no BOnamesck match leaves
        ' Office ID, Designation and Office Name empty.
        Dim query As String = "SELECT BT.[Account No], BT.[Tran ID], BT.[Value Date], " &
                              "BN.[Name of the BO] AS [Office ID], " &
                              "('BPM,' || BN.[Name of the BO]) AS [Designation], " &
                              "IFNULL(BT.Deposit,0) AS Deposit, IFNULL(BT.Wdl,0) AS Wdl, BT.[Trans Type], " &
                              "(BN.[Name of the BO] || ' a/w ' || SC2.Value || '-' || SC1.Value) AS [Office Name] " &
                              "FROM BOTrans AS BT " &
                              "LEFT JOIN BOnamesck AS BN ON BT.[BO ID] = BN.[Facility ID] " &
                              "CROSS JOIN (SELECT Value FROM SystemConfig WHERE Key = 'From2') AS SC2 " &
                              "CROSS JOIN (SELECT Value FROM SystemConfig WHERE Key = 'SOLID') AS SC1 " &
                              "WHERE BT.[BO ID] IS NOT NULL AND BT.[BO ID] <> ''"

        Dim filters As New List(Of String)
        Dim params As New Dictionary(Of String, Object)

        If Not String.IsNullOrEmpty(acc) Then
            filters.Add("BT.[Account No] = @Acc")
            params.Add("@Acc", acc)
        End If
        If Not String.IsNullOrEmpty(dateVal) Then
            Dim parsedDate As DateTime
            ' The text is only checked against dd-MM-yyyy. The original string, not the parsed
            ' DateTime, is bound, so it matches only if Value Date is stored as text in that same
            ' form.
            If DateTime.TryParseExact(dateVal, "dd-MM-yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, parsedDate) Then
                filters.Add("BT.[Value Date] = @Date")
                params.Add("@Date", dateVal)
            Else
                MsgBox("Invalid Date Format. Please use DD-MM-YYYY.", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If

        ' The base query already has a WHERE clause, so the extra filters are joined with AND.
        If filters.Count > 0 Then query &= " AND " & String.Join(" AND ", filters)

        Try
            Using conn As New SQLiteConnection(dbPath)
                Using cmd As New SQLiteCommand(query, conn)
                    For Each kvp In params
                        cmd.Parameters.AddWithValue(kvp.Key, kvp.Value)
                    Next
                    ' The adapter opens and closes the connection itself during Fill. That is why
                    ' no explicit Open is needed here.
                    Dim adapter As New SQLiteDataAdapter(cmd)
                    Dim dt As New DataTable()
                    adapter.Fill(dt)

                    ' With an empty result the grid is unbound, so a transfer attempted afterwards
                    ' sees no selected row and stops.
                    If dt.Rows.Count > 0 Then
                        DgvData.DataSource = dt
                        DgvData.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
                    Else
                        DgvData.DataSource = Nothing
                        MsgBox("No records found matching your criteria.", MsgBoxStyle.Information)
                    End If
                End Using
            End Using
        Catch ex As Exception
            MsgBox("Error refreshing grid: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If DgvData.SelectedRows.Count = 0 Then
            MsgBox("Please select a transaction to transfer.", MsgBoxStyle.Critical) : Exit Sub
        End If
        ' InputBox returns an empty string on Cancel, so the empty check below also handles a
        ' cancelled prompt.
        Dim omNum As String = InputBox("Enter OM Number:", "Transfer Record")

        If Not String.IsNullOrEmpty(omNum) Then
            ' Cells are read by the column aliases that RefreshGrid and RefreshGridSO both
            ' produce. A DBNull cell turns into an empty string through ToString. No duplicate
            ' check is made here, unlike TransferToOMMN.
            Dim row As DataGridViewRow = DgvData.SelectedRows(0)
            Dim dbPath As String = "Data Source=" & Path.Combine(Application.StartupPath, "SOLLAZA.db") & ";Version=3;"

            Try
                Using conn As New SQLiteConnection(dbPath)
                    conn.Open()
                    Dim insertQuery As String = "INSERT INTO OMM (OMNo, AcctNo, [Tran ID], [Value Date], [Office ID], Designation, Deposit, Wdl, [Trans Type], [Office Name]) " &
                                                "VALUES (@OMNo, @AcctNo, @TranID, @ValDate, @SOID, @Desig, @Dep, @Wdl, @TransType, @OffName)"
                    Using cmd As New SQLiteCommand(insertQuery, conn)
                        cmd.Parameters.AddWithValue("@OMNo", omNum)
                        cmd.Parameters.AddWithValue("@AcctNo", row.Cells("Account No").Value.ToString())
                        cmd.Parameters.AddWithValue("@TranID", row.Cells("Tran ID").Value.ToString())
                        cmd.Parameters.AddWithValue("@ValDate", row.Cells("Value Date").Value.ToString())
                        cmd.Parameters.AddWithValue("@SOID", row.Cells("Office ID").Value.ToString())
                        cmd.Parameters.AddWithValue("@Desig", row.Cells("Designation").Value.ToString())
                        cmd.Parameters.AddWithValue("@Dep", row.Cells("Deposit").Value.ToString())
                        cmd.Parameters.AddWithValue("@Wdl", row.Cells("Wdl").Value.ToString())
                        cmd.Parameters.AddWithValue("@TransType", row.Cells("Trans Type").Value.ToString())
                        cmd.Parameters.AddWithValue("@OffName", row.Cells("Office name").Value.ToString())
                        cmd.ExecuteNonQuery()
                    End Using
                End Using
                ' Runs only after the insert succeeds. Because RefreshOMGrid has no handler of its
                ' own, an error while reloading is reported by the Catch below.
                RefreshOMGrid()
                MsgBox("Record transferred successfully!", MsgBoxStyle.Information)
            Catch ex As Exception
                MsgBox("Error transferring data: " & ex.Message, MsgBoxStyle.Critical)
            End Try
        End If
    End Sub

    Sub RefreshOMGrid()
        ' Has no Try block, so a database error propagates to the caller: the form's Load handler
        ' or the Button2 handler.
        Dim dbPath As String = "Data Source=" & Path.Combine(Application.StartupPath, "SOLLAZA.db") & ";Version=3;"
        Using conn As New SQLiteConnection(dbPath)
            Dim da As New SQLiteDataAdapter("SELECT * FROM OMM", conn)
            Dim dt As New DataTable()
            da.Fill(dt)
            OMgrid.DataSource = dt
        End Using
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        RefreshGridSO()
    End Sub

    Sub RefreshGridSO()
        Dim acc As String = TBAcc.Text.Trim()
        Dim dateVal As String = TBDate.Text.Trim()
        Dim dbPath As String = "Data Source=" & Path.Combine(Application.StartupPath, "SOLLAZA.db") & ";Version=3;"

        ' Builds the SO-side equivalent of RefreshGrid, with the same column names. Wdl here is
        ' the withdrawal plus RDI, each NULL counted as 0; for example, Wdl 500 with RDI 100 gives
        ' 600. Office ID, Designation and Office name come only from SystemConfig, so they are the
        ' same on every row.
        Dim query As String = "SELECT ST.[Account No], ST.[Tran ID], ST.[Value Date], " &
                              "SC2.Value AS [Office ID], (SC3.Value || ',' || SC2.Value) AS [Designation], " &
                              "IFNULL(ST.Deposit,0) AS Deposit, (IFNULL(ST.Wdl,0) + IFNULL(ST.RDI,0)) AS [Wdl], " &
                              "ST.[Trans Type], (SC2.Value || '-' || SC1.Value) AS [Office name] " &
                              "FROM SOTrans AS ST " &
                              "CROSS JOIN (SELECT Value FROM SystemConfig WHERE Key = 'From2') AS SC2 " &
                              "CROSS JOIN (SELECT Value FROM SystemConfig WHERE Key = 'SOLID') AS SC1 " &
                              "CROSS JOIN (SELECT Value FROM SystemConfig WHERE Key = 'From4') AS SC3 "

        Dim filters As New List(Of String)
        Dim params As New Dictionary(Of String, Object)

        If Not String.IsNullOrEmpty(acc) Then
            filters.Add("ST.[Account No] = @Acc")
            params.Add("@Acc", acc)
        End If
        If Not String.IsNullOrEmpty(dateVal) Then
            Dim parsedDate As DateTime
            If DateTime.TryParseExact(dateVal, "dd-MM-yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, parsedDate) Then
                filters.Add("ST.[Value Date] = @Date")
                params.Add("@Date", dateVal)
            Else
                MsgBox("Invalid Date Format. Please use DD-MM-YYYY.", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If

        ' This query has no base WHERE, so the first filter must open one.
        If filters.Count > 0 Then query &= " WHERE " & String.Join(" AND ", filters)

        Try
            Using conn As New SQLiteConnection(dbPath)
                Using cmd As New SQLiteCommand(query, conn)
                    For Each kvp In params
                        cmd.Parameters.AddWithValue(kvp.Key, kvp.Value)
                    Next
                    Dim adapter As New SQLiteDataAdapter(cmd)
                    Dim dt As New DataTable()
                    adapter.Fill(dt)
                    If dt.Rows.Count > 0 Then
                        DgvData.DataSource = dt
                        DgvData.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
                    Else
                        DgvData.DataSource = Nothing
                        MsgBox("No records found in SOTrans for the given criteria.", MsgBoxStyle.Information)
                    End If
                End Using
            End Using
        Catch ex As Exception
            MsgBox("Error loading SOTrans data: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' Routes the selected row to the OMMN (MAP) table; Button2 sends it to OMM instead.
        TransferToOMMN()
    End Sub

    Sub ClearOMandOMMNData()
        ' Only Yes proceeds. With a Yes/No dialog, anything other than No continues to the
        ' deletes.
        If MessageBox.Show("Are you sure you want to delete ALL data? This cannot be undone.", "Confirm Deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then Exit Sub
        Dim dbPath As String = "Data Source=" & Path.Combine(Application.StartupPath, "SOLLAZA.db") & ";Version=3;"
        Try
            Using conn As New SQLiteConnection(dbPath)
                conn.Open()
                ' Both deletes run in one transaction, so either both tables are emptied or
                ' neither is.
                Using tran As SQLiteTransaction = conn.BeginTransaction()
                    Try
                        Dim cmd1 As New SQLiteCommand("DELETE FROM OMM", conn, tran)
                        cmd1.ExecuteNonQuery()
                        Dim cmd2 As New SQLiteCommand("DELETE FROM OMMN", conn, tran)
                        cmd2.ExecuteNonQuery()
                        tran.Commit()
                    Catch ex As Exception
                        ' The exception is rethrown after the rollback so the outer Catch reports
                        ' it and the grids are not refreshed.
                        tran.Rollback()
                        Throw ex
                    End Try
                End Using
            End Using
            RefreshOMGrid()
            RefreshOMMNGrid()
            MsgBox("All data from OMM and OMMN tables deleted successfully.", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("Error deleting data: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ClearOMandOMMNData()
    End Sub

    ' =====================================
    ' COC / COP Functionality
    ' =====================================

    Private Function BuildCertificate(dr As SQLiteDataReader) As String
        ' Reads one OMM row from the open reader and returns an RTF fragment, without the document
        ' braces, for one certificate.
        Dim omNo As String = dr("OMNo").ToString()
        Dim acctNo As String = dr("AcctNo").ToString()
        Dim tranID As String = dr("Tran ID").ToString()
        Dim valDate As String = dr("Value Date").ToString()

        Dim office As String = dr("Office Name").ToString()
        Dim solName As String = office
        Dim solID As String = ""
        ' Office Name is expected as "name-id"; the split keeps the first two dash-separated
        ' parts. For example, "Alpha a/w Beta-123" gives solName "Alpha a/w Beta" and solID "123".
        ' Without a dash, the whole text is the name and the ID stays empty.
        If office.Contains("-") Then
            solName = office.Split("-"c)(0).Trim()
            solID = office.Split("-"c)(1).Trim()
        End If

        Dim designation As String = dr("Designation").ToString()

        Dim amount As Decimal
        Dim certTitle As String
        Dim paraText As String

        ' A positive Deposit makes a credit certificate; otherwise the Wdl amount is used for a
        ' payment certificate. A row with Deposit 0 and Wdl 750 therefore prints "Rs. 750.00"
        ' under CERTIFICATE OF PAYMENT.
        If Convert.ToDecimal(dr("Deposit")) > 0 Then
            amount = Convert.ToDecimal(dr("Deposit"))
            certTitle = "CERTIFICATE OF CREDIT"
            paraText = "deposits of account transactions"
        Else
            amount = Convert.ToDecimal(dr("Wdl"))
            certTitle = "CERTIFICATE OF PAYMENT"
            paraText = "withdrawals / closure of account transactions"
        End If

        ' Convert.ToInt64 rounds the decimal to a whole number before it is put into words. For
        ' example, 1234.60 prints as 1,234.60 in figures but "One Thousand Two Hundred and Thirty
        ' Five" in words.
        Return "\pard\ql\b OM Number : " & omNo & "\b0\par\par " &
           "\pard\qc\b " & certTitle & "\b0\par\par\par " &
           "\pard\qj\sl360\slmult1 This is to certify that the transaction ID No. " & tranID &
           " in Account No. " & acctNo & " for Rs. " & amount.ToString("N2") &
           " (Rupees " & NumberToWords(Convert.ToInt64(amount)) & " Only) on " &
           valDate & " carried out at " & solName & " (SOL ID-" & solID &
           ") is genuine and all the checks as prescribed in various rules " &
           "related to the " & paraText & " have been carried out.\par\par\par " &
           "\pard\ql Date Stamp\par\pard\qr " & designation & "\par\par"
    End Function

    ''' <summary>
    ''' Spells a non-negative whole number using the lakh/crore grouping, recursing on the quotient
    ''' and the remainder of each scale. For example, 125000 becomes NumberToWords(1) &amp; " Lakh "
    ''' &amp; NumberToWords(25000), which gives "One Lakh Twenty Five Thousand". A negative number
    ''' would index units below zero and throw.
    ''' </summary>
    Private Function NumberToWords(number As Long) As String
        If number = 0 Then Return "Zero"
        Dim units() = {"", "One", "Two", "Three", "Four", "Five", "Six", "Seven", "Eight", "Nine",
"Ten", "Eleven", "Twelve", "Thirteen", "Fourteen", "Fifteen", "Sixteen", "Seventeen",
"Eighteen", "Nineteen"}
        Dim tens() = {"", "", "Twenty", "Thirty", "Forty", "Fifty", "Sixty", "Seventy", "Eighty", "Ninety"}
        If number < 20 Then Return units(CInt(number))
        If number < 100 Then Return tens(CInt(number \ 10)) & If(number Mod 10 > 0, " " & NumberToWords(number Mod 10), "")
        ' "and" is placed only after Hundred. For example, 345 gives "Three Hundred and Forty
        ' Five", while 1005 gives "One Thousand Five".
        If number < 1000 Then Return units(CInt(number \ 100)) & " Hundred" & If(number Mod 100 > 0, " and " &
NumberToWords(number Mod 100), "")
        If number < 100000 Then Return NumberToWords(number \ 1000) & " Thousand" &
            If(number Mod 1000 > 0, " " & NumberToWords(number Mod 1000), "")
        If number < 10000000 Then Return NumberToWords(number \ 100000) & " Lakh" & If(number Mod 100000 > 0, " " &
NumberToWords(number Mod 100000), "")
        ' Anything of a crore or more recurses on the crore count. For example, 250000000 gives
        ' "Twenty Five Crore". Large counts are therefore themselves spelled in lakhs, such as
        ' "One Lakh Crore".
        Return NumberToWords(number \ 10000000) & " Crore" & If(number Mod 10000000 > 0, " " &
NumberToWords(number Mod 10000000), "")
    End Function

    Private Sub GenerateCOCandCOP()
        Try
            Dim outputDir As String = Path.Combine(Application.StartupPath, "Letters")
            If Not Directory.Exists(outputDir) Then Directory.CreateDirectory(outputDir)
            ' The file name carries the time to the second, so two runs within the same second
            ' write to the same path and the second overwrites the first.
            Dim outputPath As String = Path.Combine(outputDir, "COC_COP_" & DateTime.Now.ToString("ddMMyyyy_HHmmss") & ".rtf")

            Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
            Dim connStr As String = "Data Source=" & dbPath & ";Version=3;"
            ' The document opening is written here and the closing brace after the loop, so each
            ' BuildCertificate fragment sits inside a single RTF document.
            Dim finalRtf As String = "{\rtf1\ansi "
            Dim certCount As Integer = 0

            Using conn As New SQLiteConnection(connStr)
                conn.Open()
                Dim count As Integer
                Using cmdCount As New SQLiteCommand("SELECT COUNT(*) FROM OMM", conn)
                    count = Convert.ToInt32(cmdCount.ExecuteScalar())
                End Using
                ' Exit Sub inside the Using still disposes the connection, and no file is created
                ' when OMM is empty.
                If count = 0 Then
                    MessageBox.Show("No records available for certificate generation.", "Information", MessageBoxButtons.OK,
               MessageBoxIcon.Information)
                    Exit Sub
                End If

                Dim query As String = "SELECT * FROM OMM ORDER BY OMNo"
                Using cmd As New SQLiteCommand(query, conn)
                    Using dr As SQLiteDataReader = cmd.ExecuteReader()
                        While dr.Read()
                            Dim certContent As String = BuildCertificate(dr)
                            ' Certificates are laid out two per page. Index 0 is written as is,
                            ' odd indices follow a run of blank paragraphs on the same page, and
                            ' even indices start a new page. For example, five rows give pages
                            ' holding 0–1, 2–3 and 4.
                            If certCount = 0 Then
                                finalRtf &= certContent
                            Else
                                If certCount Mod 2 = 0 Then
                                    finalRtf &= "\page "
                                Else
                                    finalRtf &= "\par\par\par\par\par\par\par\par\par\par\par "
                                End If
                                finalRtf &= certContent
                            End If
                            certCount += 1
                        End While
                    End Using
                End Using
            End Using

            finalRtf &= "}"
            ' Encoding.ASCII writes any non-ASCII character as '?', so the data is expected to be
            ' plain ASCII.
            File.WriteAllText(outputPath, finalRtf, System.Text.Encoding.ASCII)
            ' UseShellExecute opens the RTF in whatever program the system associates with that
            ' file type.
            Process.Start(New ProcessStartInfo(outputPath) With {.UseShellExecute = True})
            MessageBox.Show(certCount & " Certificates generated successfully.", "Success", MessageBoxButtons.OK,
       MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        GenerateCOCandCOP()
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        GenerateMAP()
    End Sub

    ' =====================================
    ' MAP Table Handling (OMMN)
    ' =====================================

    Sub TransferToOMMN()
        If DgvData.SelectedRows.Count = 0 Then
            MsgBox("Please select a transaction to transfer.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Dim row As DataGridViewRow = DgvData.SelectedRows(0)
        ' The Tran ID is read first because it drives the duplicate check before anything is asked
        ' of the user.
        Dim tranID As String = row.Cells("Tran ID").Value.ToString()

        Dim dbPath As String = "Data Source=" & Path.Combine(Application.StartupPath, "SOLLAZA.db") & ";Version=3;"

        Try
            Using conn As New SQLiteConnection(dbPath)
                conn.Open()

                ' Prevent duplicate transfer based on Tran ID
                Dim checkQuery As String = "SELECT COUNT(*) FROM OMMN WHERE [Tran ID] = @TranID"
                Using checkCmd As New SQLiteCommand(checkQuery, conn)
                    checkCmd.Parameters.AddWithValue("@TranID", tranID)
                    Dim exists As Integer = Convert.ToInt32(checkCmd.ExecuteScalar())
                    If exists > 0 Then
                        MsgBox("This transaction has already been transferred!", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If
                End Using

                ' Validate transaction type
                Dim tType As String = row.Cells("Trans Type").Value.ToString().Trim()
                ' Accepts any type beginning with W in any case, or exactly "Closed". For example,
                ' "Withdrawal" and "wdl" pass, while "Deposit" is refused.
                If Not (tType.StartsWith("W", StringComparison.OrdinalIgnoreCase) OrElse
                   tType.Equals("Closed", StringComparison.OrdinalIgnoreCase)) Then
                    MsgBox("Access Denied: Only Withdrawal or Closed transactions allowed.", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                ' Prompt for OM Number
                Dim omNum As String = InputBox("Enter OM Number:", "Transfer Record")
                ' An empty result, which includes Cancel, abandons the transfer before the BAT
                ' prompt.
                If String.IsNullOrEmpty(omNum) Then Exit Sub

                ' Prompt for BAT Value
                Dim batValue As String = InputBox("Enter BAT Value:", "Transfer Record")
                Dim bat As Double = 0
                ' Double.TryParse uses the current culture. A blank entry or Cancel fails to
                ' parse, so BAT is required and may be 0 only if typed.
                If Not Double.TryParse(batValue, bat) Then
                    MsgBox("Invalid BAT value.", MsgBoxStyle.Information)
                    Exit Sub
                End If

                ' Insert record into OMMN table
                Dim insertQuery As String = "INSERT INTO OMMN (OMNo, AcctNo, [Tran ID], [Value Date], [Office ID], " &
                                        "Designation, Deposit, Wdl, [Trans Type], [Office Name], BAT) " &
                                        "VALUES (@OMNo, @AcctNo, @TranID, @ValDate, @SOID, @Desig, @Dep, @Wdl, @TransType, @OffName, @BAT)"
                Using cmd As New SQLiteCommand(insertQuery, conn)
                    cmd.Parameters.AddWithValue("@OMNo", omNum)
                    cmd.Parameters.AddWithValue("@AcctNo", row.Cells("Account No").Value.ToString())
                    cmd.Parameters.AddWithValue("@TranID", tranID)
                    cmd.Parameters.AddWithValue("@ValDate", row.Cells("Value Date").Value.ToString())
                    cmd.Parameters.AddWithValue("@SOID", row.Cells("Office ID").Value.ToString())
                    cmd.Parameters.AddWithValue("@Desig", row.Cells("Designation").Value.ToString())
                    ' Val reads only the leading numeric part and gives 0 for empty text, so
                    ' amounts are stored as numbers here. Button2, in contrast, binds them as
                    ' strings.
                    cmd.Parameters.AddWithValue("@Dep", Val(row.Cells("Deposit").Value.ToString()))
                    cmd.Parameters.AddWithValue("@Wdl", Val(row.Cells("Wdl").Value.ToString()))
                    cmd.Parameters.AddWithValue("@TransType", tType)
                    cmd.Parameters.AddWithValue("@OffName", row.Cells("Office name").Value.ToString())
                    cmd.Parameters.AddWithValue("@BAT", bat)

                    ' The grid is refreshed and success reported only when the insert affected a
                    ' row.
                    If cmd.ExecuteNonQuery() > 0 Then
                        RefreshOMMNGrid()
                        MsgBox("Record transferred to MAP Table successfully!", MsgBoxStyle.Information)
                    End If
                End Using
            End Using

        Catch ex As Exception
            MsgBox("Error transferring data: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Sub RefreshOMMNGrid()
        ' Unlike RefreshOMGrid, failures here are caught and shown, so the form still loads when
        ' OMMN cannot be read.
        Dim dbPath As String = "Data Source=" & Path.Combine(Application.StartupPath, "SOLLAZA.db") & ";Version=3;"
        Try
            Using conn As New SQLiteConnection(dbPath)
                Dim query As String = "SELECT * FROM OMMN"
                Using da As New SQLiteDataAdapter(query, conn)
                    Dim dt As New DataTable()
                    da.Fill(dt)
                    DgvMAP.DataSource = dt
                End Using
            End Using
        Catch ex As Exception
            MsgBox("Error refreshing MAP grid: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ' =====================================
    ' MAP Generation
    ' =====================================

    Private Function BuildMAP(TemplateText As String, dr As SQLiteDataReader, SOHO As String) As String
        ' Fills one copy of the MAP template from the current OMMN row. Value Date supplies both
        ' <<APPDATE>> and <<WDLDATE>>, and Wdl supplies both <<WDLAMOUNT>> and <<WITHDRAWN>>.
        ' Amounts use N2 in the current culture; for example, 1234.5 becomes "1,234.50" under the
        ' en-US group separator.
        Return TemplateText _
            .Replace("<<OMNO>>", dr("OMNo").ToString()) _
            .Replace("<<SOHO>>", SOHO) _
            .Replace("<<OFFICEID>>", dr("Office ID").ToString()) _
            .Replace("<<ACCOUNTNO>>", dr("AcctNo").ToString()) _
            .Replace("<<APPDATE>>", dr("Value Date").ToString()) _
            .Replace("<<WDLAMOUNT>>",
             Convert.ToDecimal(dr("Wdl")).ToString("N2")) _
            .Replace("<<WDLDATE>>", dr("Value Date").ToString()) _
            .Replace("<<WITHDRAWN>>",
             Convert.ToDecimal(dr("Wdl")).ToString("N2")) _
            .Replace("<<BAT>>",
             Convert.ToDecimal(dr("BAT")).ToString("N2")) _
            .Replace("<<DESIGNATION>>", dr("Designation").ToString())
    End Function


    Private Sub GenerateMAP()
        Try
            Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
            Dim connStr As String = "Data Source=" & dbPath & ";Version=3;"
            ' The template is read whole as text, so its placeholders must appear literally in the
            ' RTF source, not split by formatting codes.
            Dim mapFile As String = Path.Combine(Application.StartupPath, "supporting_files", "MAP.rtf")
            If Not File.Exists(mapFile) Then
                MessageBox.Show("MAP.rtf not found.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim templateText As String = File.ReadAllText(mapFile)
            Dim finalContent As String = ""
            Dim count As Integer = 0

            Using conn As New SQLiteConnection(connStr)
                conn.Open()
                ' Uses the same Wdl > 0 filter as the main query, so the early exit fires exactly
                ' when no page would be produced.
                Using cmdCount As New SQLiteCommand("SELECT COUNT(*) FROM OMMN WHERE Wdl > 0", conn)
                    If Convert.ToInt32(cmdCount.ExecuteScalar()) = 0 Then
                        MessageBox.Show("No withdrawal records available.", "Information", MessageBoxButtons.OK,
                   MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End Using

                Dim soHO As String = ""
                Using cmdSO As New SQLiteCommand("SELECT Value FROM SystemConfig WHERE [Key]='From2'", conn)
                    Dim res = cmdSO.ExecuteScalar()
                    ' ExecuteScalar returns Nothing when no row matches, and <<SOHO>> is then
                    ' replaced with an empty string.
                    If res IsNot Nothing Then soHO = res.ToString()
                End Using

                Dim query As String = "SELECT * FROM OMMN WHERE Wdl > 0 ORDER BY OMNo"
                Using cmd As New SQLiteCommand(query, conn)
                    Using dr As SQLiteDataReader = cmd.ExecuteReader()
                        While dr.Read()
                            Dim pageContent As String = BuildMAP(templateText, dr, soHO)
                            ' The first page keeps the template's full RTF header. Each later page
                            ' is spliced into that single document rather than appended as a
                            ' second one.
                            If count = 0 Then
                                finalContent = pageContent
                            Else
                                ' Drops the document's closing brace so the next page lands inside
                                ' it. The brace is written back at the end of each pass, so after
                                ' every pass finalContent is a complete document.
                                finalContent = finalContent.TrimEnd()
                                If finalContent.EndsWith("}") Then finalContent = finalContent.Substring(0,
finalContent.Length - 1)

                                finalContent &= "\page "
                                ' The header is taken as everything up to the first space after
                                ' "\viewkind". If that marker is not found, or is at index 0, the
                                ' whole page, header included, is appended.
                                Dim headerEndIndex As Integer = pageContent.IndexOf("\viewkind")
                                If headerEndIndex > 0 Then
                                    headerEndIndex = pageContent.IndexOf(" ", headerEndIndex)
                                    If headerEndIndex > 0 Then pageContent = pageContent.Substring(headerEndIndex + 1)
                                End If
                                pageContent = pageContent.Trim()
                                If pageContent.EndsWith("}") Then pageContent = pageContent.Substring(0, pageContent.Length - 1)

                                finalContent &= pageContent & "}"
                            End If
                            count += 1
                        End While
                    End Using
                End Using
            End Using

            Dim outputDir As String = Path.Combine(Application.StartupPath, "Letters")
            If Not Directory.Exists(outputDir) Then Directory.CreateDirectory(outputDir)
            Dim outputPath As String = Path.Combine(outputDir, "MAP_" & DateTime.Now.ToString("ddMMyyyy_HHmmss") & ".rtf")
            ' The merged text is written with Encoding.Default, not the ASCII used for
            ' certificates.
            File.WriteAllText(outputPath, finalContent, System.Text.Encoding.Default)

            Process.Start(New ProcessStartInfo(outputPath) With {.UseShellExecute = True})
            MessageBox.Show(count.ToString() & " MAP(s) generated successfully.", "Success", MessageBoxButtons.OK,
                MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' =====================================
    ' CENTER PANEL
    ' =====================================

    Private Sub CenterPanel()
        ' Setting Anchor after Dock clears the Fill docking in WinForms, leaving the panel at its
        ' own size so it can be positioned by hand.
        Panel1.Dock = DockStyle.Fill
        Panel1.Anchor = AnchorStyles.None
        ' Integer division centres the panel. For example, a client width of 1366 and a panel
        ' width of 1000 give Left = 183. Only Top is clamped at 0, so a panel taller than the form
        ' stays at the top while a wider one can get a negative Left.
        Panel1.Left = (Me.ClientSize.Width - Panel1.Width) \ 2
        Panel1.Top = (Me.ClientSize.Height - Panel1.Height) \ 2
        If Panel1.Top < 0 Then Panel1.Top = 0
    End Sub

    Private Sub OMM_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        CenterPanel()
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub
End Class
