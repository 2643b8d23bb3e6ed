' Keeps a cheque book stock register in a SQLite file named SOLLAZA.db in the application folder.
' A bulk receipt from the bank is split into fixed-size books: one Cheque_Bundles row is written,
' then one Cheque_Stock_Master row per book, all in one transaction. Issuing flips one AVAILABLE
' book to ISSUED against an account. Grids and the issue combo box are reloaded from those rows
' after each save. CreateChequeRegisterTables must have run before any save or load. Each database
' routine opens its own connection, except the combo box loader, which can borrow the caller's
' open one.
Imports System.Data.SQLite

Partial Public Class SBLOD
    Inherits System.Windows.Forms.Form

    Private Sub Button11_Click_1(sender As Object, e As EventArgs) Handles Button11.Click
        ExportTransferToExcel()
    End Sub
    Private Sub Button35_Click(sender As Object, e As EventArgs) Handles Button35.Click
        ExportFreezeToExcel()
    End Sub
    Private Sub Button61_Click(sender As Object, e As EventArgs) Handles Button61.Click
        MsgBox("Under Development. Will be available in next version")
    End Sub

    ''' <summary>
    ''' Both statements use IF NOT EXISTS, so repeated calls keep existing data and never alter a
    ''' table that already exists with other columns. Leaf numbers are TEXT so the zero-padded
    ''' strings written by SaveChequeReceipt keep their leading zeros. Any failure is only shown in
    ''' a message box, so callers cannot tell whether the tables now exist.
    ''' </summary>
    Public Sub CreateChequeRegisterTables()
        Dim connectionString As String = $"Data Source={Application.StartupPath}\SOLLAZA.db;Version=3;"

        Try
            Using conn As New SQLiteConnection(connectionString)
                conn.Open()

                ' 1. Master Receipt Ledger Table
                ' Keeps an immutable audit trail of every bulk cheque book delivery from the bank.
                Dim createReceiptLedger As String = "
                CREATE TABLE IF NOT EXISTS [Cheque_Bundles] (
                    [BundleID] INTEGER PRIMARY KEY AUTOINCREMENT,
                    [DateOfReceipt] TEXT NOT NULL,
                    [DateOfReceipt_ISO] TEXT,
                    [InvoiceNo] TEXT,
                    [ReceivedFrom] TEXT,
                    [StartLeafNo] TEXT NOT NULL,
                    [EndLeafNo] TEXT NOT NULL,
                    [LeavesPerBook] INTEGER NOT NULL,
                    [TotalBooks] INTEGER NOT NULL,
                    [ExtraField1] TEXT
                );"

                ' 2. Individual Book Master/Status Table
                ' Models exact sequential division limits while mapping status and account details.
                Dim createMasterTable As String = "
                CREATE TABLE IF NOT EXISTS [Cheque_Stock_Master] (
                    [BookID] INTEGER PRIMARY KEY AUTOINCREMENT,
                    [FromLeafNo] TEXT NOT NULL,
                    [ToLeafNo] TEXT NOT NULL,
                    [LeavesCount] INTEGER NOT NULL,
                    [Status] TEXT NOT NULL DEFAULT 'AVAILABLE',
                    [BundleID] INTEGER,
                    [AccountNo] TEXT,
                    [CIFNo] TEXT,
                    [IssuedDate] TEXT,
                    [IssuedDate_ISO] TEXT,
                    [ExtraField1] TEXT,
                    FOREIGN KEY([BundleID]) REFERENCES [Cheque_Bundles]([BundleID])
                );"

                ' Execute Queries
                Using cmdBundles As New SQLiteCommand(createReceiptLedger, conn)
                    cmdBundles.ExecuteNonQuery()
                End Using

                Using cmdMaster As New SQLiteCommand(createMasterTable, conn)
                    cmdMaster.ExecuteNonQuery()
                End Using

                conn.Close()

            End Using
        Catch ex As Exception
            MsgBox("Error creating Cheque Book tables: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    Private Sub Button47_Click(sender As Object, e As EventArgs) Handles Button47.Click
        SaveChequeReceipt()
    End Sub
    ''' <summary>
    ''' Validates the date, leaf range and book size, then records the receipt. For example, 000101
    ''' to 000200 with 50 leaves per book gives 100 leaves and 2 books, 000101-000150 and
    ''' 000151-000200. Each failed check focuses the offending control and returns before any
    ''' database work.
    ''' </summary>
    Private Sub SaveChequeReceipt()
        ' 1. Get and Format Date (tbb11)
        Dim rawReceiptDate As String = Me.tbb11.Text.Trim()
        Dim receiptDateISO As String = ""
        Dim parsedReceiptDate As DateTime

        ' Validate Receipt Date
        If Not DateTime.TryParseExact(rawReceiptDate, "dd-MM-yyyy",
                              System.Globalization.CultureInfo.InvariantCulture,
                              System.Globalization.DateTimeStyles.None,
                              parsedReceiptDate) Then
            MsgBox("Please enter a valid Date of Receipt in DD-MM-YYYY format.", MsgBoxStyle.Exclamation, "Invalid Date")
            Me.tbb11.Focus()
            Return
        End If

        ' Comparing only the Date parts drops the time of day, so today's date passes and only
        ' later days are rejected.
        If parsedReceiptDate.Date > DateTime.Now.Date Then
            MsgBox("Date of Receipt cannot be a future date!", MsgBoxStyle.Exclamation, "Invalid Date")
            Me.tbb11.Focus()
            Return
        End If
        ' The yyyy-MM-dd copy sorts correctly as text, which LoadChequeRegisterToGrid relies on
        ' when it orders by DateOfReceipt_ISO; the typed dd-MM-yyyy text is stored separately for
        ' display.
        receiptDateISO = parsedReceiptDate.ToString("yyyy-MM-dd")

        ' 2. Get and Validate Leaves Range (tbb14 & tbb15)
        Dim fromLeaf As String = Me.tbb14.Text.Trim()
        Dim toLeaf As String = Me.tbb15.Text.Trim()

        Dim fromLeafNum As Long
        Dim toLeafNum As Long
        ' The numbers are parsed only for arithmetic; the typed strings, with any leading zeros,
        ' are what go into the bundle row.
        If Not Long.TryParse(fromLeaf, fromLeafNum) OrElse Not Long.TryParse(toLeaf, toLeafNum) Then
            MsgBox("From Leaf No (tbb14) and To Leaf No (tbb15) must be valid numbers!", MsgBoxStyle.Exclamation, "Validation Error")
            Me.tbb14.Focus()
            Return
        End If

        ' Equal values pass here, but a one-leaf range then fails the divisibility check, because
        ' 1 Mod 10, 20 or 50 is never 0.
        If toLeafNum < fromLeafNum Then
            MsgBox("To Cheque Leaf Number must be greater than or equal to From Cheque Leaf Number!", MsgBoxStyle.Exclamation, "Validation Error")
            Me.tbb15.Focus()
            Return
        End If

        ' 3. Get and Validate Leaves Per Book selection (cbb11: 10, 20, or 50)
        Dim leavesPerBook As Integer
        ' Only 10, 20 or 50 pass, even if free text is typed into the combo box.
        If Not Integer.TryParse(Me.cbb11.Text.Trim(), leavesPerBook) OrElse Not (leavesPerBook = 10 OrElse leavesPerBook = 20 OrElse leavesPerBook = 50) Then
            MsgBox("Please select or enter a valid Leaves Per Book option in cbb11 (10, 20, or 50).", MsgBoxStyle.Exclamation, "Validation Error")
            Me.cbb11.Focus()
            Return
        End If

        ' 4. Compute Division and Sizing Check dynamically
        Dim totalLeavesCount As Long = (toLeafNum - fromLeafNum) + 1
        ' For example, 1001 to 1095 is 95 leaves, and 95 Mod 20 = 15, so the receipt is rejected
        ' before anything is written.
        If totalLeavesCount Mod leavesPerBook <> 0 Then
            MsgBox($"Total leaves ({totalLeavesCount}) is not evenly divisible by {leavesPerBook} leaves per book!", MsgBoxStyle.Exclamation, "Range Error")
            Me.tbb15.Focus() ' Guide focus back to range correction
            Return
        End If

        ' Setup dynamic metrics
        Dim numericLength As Integer = fromLeaf.Length
        ' This integer division is exact because the Mod check above has already passed.
        Dim totalBooks As Integer = CInt(totalLeavesCount \ leavesPerBook)

        ' 5. Optional Metadata Fields
        Dim invoiceNo As String = Me.tbb12.Text.Trim()
        Dim receivedFrom As String = Me.tbb13.Text.Trim()

        ' 6. Database Insertion Logic
        Dim dbConnectionString As String = $"Data Source={Application.StartupPath}\SOLLAZA.db;Version=3;"

        ' One transaction covers the bundle row and all its books, so a failure partway leaves
        ' neither.
        Using dbConn As New SQLiteConnection(dbConnectionString)
            dbConn.Open()
            Using trans As SQLiteTransaction = dbConn.BeginTransaction()
                Try
                    ' A. Insert into Receipt Bundle Ledger
                    Dim queryBundle As String = "
                    INSERT INTO Cheque_Bundles (DateOfReceipt, DateOfReceipt_ISO, InvoiceNo, ReceivedFrom, StartLeafNo, EndLeafNo, LeavesPerBook, TotalBooks) 
                    VALUES (@Date, @DateISO, @Inv, @RecFrom, @StartL, @EndL, @LPerB, @TotB); 
                    SELECT last_insert_rowid();"

                    Dim bundleID As Long
                    Using cmdBundle As New SQLiteCommand(queryBundle, dbConn, trans)
                        cmdBundle.Parameters.AddWithValue("@Date", rawReceiptDate)
                        cmdBundle.Parameters.AddWithValue("@DateISO", receiptDateISO)
                        cmdBundle.Parameters.AddWithValue("@Inv", invoiceNo)
                        cmdBundle.Parameters.AddWithValue("@RecFrom", receivedFrom)
                        cmdBundle.Parameters.AddWithValue("@StartL", fromLeaf)
                        cmdBundle.Parameters.AddWithValue("@EndL", toLeaf)
                        cmdBundle.Parameters.AddWithValue("@LPerB", leavesPerBook)
                        cmdBundle.Parameters.AddWithValue("@TotB", totalBooks)

                        ' INSERT and SELECT last_insert_rowid() run as one batch on the same
                        ' connection. ExecuteScalar returns the first column of the first result
                        ' row, which is the new BundleID that links the book rows below.
                        bundleID = Convert.ToInt64(cmdBundle.ExecuteScalar())
                    End Using

                    ' B. Loop and Insert individual break-down rows into Cheque_Stock_Master table
                    Dim queryMaster As String = "
                    INSERT INTO Cheque_Stock_Master (FromLeafNo, ToLeafNo, LeavesCount, Status, BundleID) 
                    VALUES (@FromL, @ToL, @LCount, 'AVAILABLE', @BundleID);"

                    ' One command is reused for every book. Only @FromL and @ToL change per pass;
                    ' @LCount and @BundleID are the same for the whole bundle.
                    Using cmdMaster As New SQLiteCommand(queryMaster, dbConn, trans)
                        cmdMaster.Parameters.Add("@FromL", DbType.String)
                        cmdMaster.Parameters.Add("@ToL", DbType.String)
                        cmdMaster.Parameters.AddWithValue("@LCount", leavesPerBook)
                        cmdMaster.Parameters.AddWithValue("@BundleID", bundleID)

                        Dim currentStartLeaf As Long = fromLeafNum
                        ' Each pass covers leavesPerBook consecutive leaves and starts one past
                        ' the previous end. For 000101 with 50 leaves: pass 1 writes
                        ' 000101-000150, and pass 2 starts at 151 and writes 000151-000200.
                        For b As Integer = 1 To totalBooks
                            Dim currentEndLeaf As Long = currentStartLeaf + leavesPerBook - 1
                            Dim fromStr As String = currentStartLeaf.ToString.PadLeft(numericLength, "0"c)
                            Dim toStr As String = currentEndLeaf.ToString.PadLeft(numericLength, "0"c)

                            cmdMaster.Parameters("@FromL").Value = fromStr
                            cmdMaster.Parameters("@ToL").Value = toStr
                            cmdMaster.ExecuteNonQuery()

                            ' Increment pointer to process next iteration step
                            currentStartLeaf = currentEndLeaf + 1
                        Next
                    End Using

                    ' Commit changes
                    trans.Commit()

                    ' Refresh parent grids if active in current transaction layout scope
                    LoadChequeMasterToGrid(dgvCqmaster)

                    MsgBox($"Successfully received {totalBooks} Cheque Books ({leavesPerBook} leaves each)!", MsgBoxStyle.Information, "Success")

                    ' Clear primary fields for fresh entry inputs
                    Me.tbb12.Clear()
                    Me.tbb13.Clear()
                    Me.tbb14.Clear()
                    Me.tbb15.Clear()
                    ' tbb11 and cbb11 are left as they are, so the same date and book size carry
                    ' over to the next receipt.
                    Me.tbb11.Focus()

                Catch ex As Exception
                    ' Rolling back discards the bundle row and any book rows already inserted in
                    ' this call.
                    trans.Rollback()
                    MsgBox("Error saving cheque book receipt: " & ex.Message, MsgBoxStyle.Critical, "Database Error")
                End Try
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Fills the grid with one row per book, ordered by FromLeafNo. Because FromLeafNo is TEXT the
    ''' order is by characters, so "10" sorts before "9" unless the numbers share a width. Missing
    ''' account numbers and issue dates are shown as '-'. Errors are shown in a message box and not
    ''' thrown.
    ''' </summary>
    Public Sub LoadChequeMasterToGrid(dgv As DataGridView)
        Dim connectionString As String = $"Data Source={Application.StartupPath}\SOLLAZA.db;Version=3;"

        ' Build queries directly constructing a unified unique id combination
        Dim query As String = "
        SELECT 
            ROW_NUMBER() OVER (ORDER BY m.FromLeafNo ASC) AS [S.No],
            (m.FromLeafNo || ' - ' || m.ToLeafNo) AS [Cheque Book Range],
            m.LeavesCount AS [Leaves],
            m.Status AS [Status],
            COALESCE(m.AccountNo, '-') AS [Account No],
            COALESCE(m.IssuedDate, '-') AS [Issue Date]
        FROM Cheque_Stock_Master m
        ORDER BY m.FromLeafNo ASC;"

        Using conn As New SQLiteConnection(connectionString)
            Try
                Dim adapter As New SQLiteDataAdapter(query, conn)
                Dim dt As New DataTable()
                ' Fill opens the closed connection itself and closes it again afterwards.
                adapter.Fill(dt)
                dgv.DataSource = dt
            Catch ex As Exception
                MsgBox("Error loading Cheque Master Register: " & ex.Message, MsgBoxStyle.Critical, "Master Error")
            End Try
        End Using
    End Sub
    Private Sub Button45_Click(sender As Object, e As EventArgs) Handles Button45.Click 'Button Save Cheque Issue
        SaveChequeIssue()
    End Sub
    ''' <summary>
    ''' Validates the issue date, the selected book and the account number, then checks the book's
    ''' status and leaf continuity before updating. No transaction is used. The UPDATE's own Status
    ''' = 'AVAILABLE' condition makes it change nothing if the book stopped being AVAILABLE after
    ''' the check.
    ''' </summary>
    Private Sub SaveChequeIssue()
        ' 1. Get Issue Date from the textbox (tbb16)
        Dim rawIssueDate As String = Me.tbb16.Text.Trim()
        Dim issueDateISO As String = ""
        Dim parsedIssueDate As DateTime

        If Not DateTime.TryParseExact(rawIssueDate, "dd-MM-yyyy",
                              System.Globalization.CultureInfo.InvariantCulture,
                              System.Globalization.DateTimeStyles.None,
                              parsedIssueDate) Then
            MsgBox("Please enter a valid Date of Issue in DD-MM-YYYY format.", MsgBoxStyle.Exclamation, "Invalid Date")
            Me.tbb16.Focus()
            Return
        End If

        If parsedIssueDate.Date > DateTime.Now.Date Then
            MsgBox("Date of Issue cannot be a future date!", MsgBoxStyle.Exclamation, "Invalid Date")
            Me.tbb16.Focus()
            Return
        End If
        issueDateISO = parsedIssueDate.ToString("yyyy-MM-dd")

        ' 2. Get Selected Cheque Book ID from the ComboBox (cbb12)
        If Me.cbb12.SelectedValue Is Nothing OrElse String.IsNullOrWhiteSpace(Me.cbb12.Text) Then
            MsgBox("Please select a Cheque Book from the dropdown.", MsgBoxStyle.Exclamation, "Validation Error")
            Me.cbb12.Focus()
            Return
        End If

        Dim selectedBookID As Long
        ' SelectedValue holds the BookID, because LoadAvailableChequeBooksToComboBox sets
        ' ValueMember to BookID.
        If Not Long.TryParse(Me.cbb12.SelectedValue.ToString(), selectedBookID) Then
            MsgBox("Invalid Cheque Book selected!", MsgBoxStyle.Exclamation, "Validation Error")
            Me.cbb12.Focus()
            Return
        End If

        ' 3. Get and Validate Account Number from textbox (tbb17)
        Dim accountNumber As String = Me.tbb17.Text.Trim()
        ' Exactly 10 or exactly 12 digits pass, so 11 digits fail. In .NET, \d also matches
        ' non-ASCII decimal digits.
        If Not System.Text.RegularExpressions.Regex.IsMatch(accountNumber, "^\d{10}$|^\d{12}$") Then
            MsgBox("Account Number must be exactly 10 or 12 digits long.", MsgBoxStyle.Exclamation, "Validation Error")
            Me.tbb17.Focus()
            Return
        End If

        ' 4. Connect and Validate Inventory Status & Sequence Continuity
        Dim connectionString As String = $"Data Source={Application.StartupPath}\SOLLAZA.db;Version=3;"

        Using conn As New SQLiteConnection(connectionString)
            conn.Open()

            ' A. Verify the selected book is currently AVAILABLE
            Dim scheduledFromLeaf As String = ""
            Dim queryStatus As String = "SELECT Status, FromLeafNo FROM Cheque_Stock_Master WHERE BookID = @BookID;"
            Using cmdStatus As New SQLiteCommand(queryStatus, conn)
                cmdStatus.Parameters.AddWithValue("@BookID", selectedBookID)
                Using reader As SQLiteDataReader = cmdStatus.ExecuteReader()
                    If reader.Read() Then
                        ' ToUpper lets a lowercase "available" pass this check. The UPDATE below
                        ' compares case-sensitively with 'AVAILABLE', so such a row would then
                        ' update 0 rows and show the failure message.
                        Dim currentStatus As String = reader("Status").ToString().ToUpper()
                        scheduledFromLeaf = reader("FromLeafNo").ToString()

                        If currentStatus <> "AVAILABLE" Then
                            MsgBox($"Selected Cheque Book is not available! Current status: {currentStatus}", MsgBoxStyle.Exclamation, "Stock Error")
                            Me.cbb12.Focus()
                            ' Returning here disposes the reader, the command and the connection
                            ' through their Using blocks.
                            Return
                        End If
                    Else
                        MsgBox("Selected Cheque Book record was not found in database!", MsgBoxStyle.Critical, "Stock Error")
                        Me.cbb12.Focus()
                        Return
                    End If
                End Using
            End Using

            ' B. Perform Sequence Checking / Continuity Validation
            Dim queryLastLeaf As String = "SELECT MAX(ToLeafNo) FROM Cheque_Stock_Master WHERE Status IN ('ISSUED', 'DAMAGED', 'DIVERTED');"
            Using cmdLast As New SQLiteCommand(queryLastLeaf, conn)
                Dim resultObj = cmdLast.ExecuteScalar()

                ' With no matching rows MAX returns NULL, which arrives as DBNull, so the first
                ' issue ever skips the continuity check.
                If resultObj IsNot DBNull.Value AndAlso resultObj IsNot Nothing Then
                    Dim lastUsedLeaf As String = resultObj.ToString()
                    Dim lastNum As Long, scheduledNum As Long

                    ' If numeric math values execute parsing safeguard metrics
                    If Long.TryParse(lastUsedLeaf, lastNum) AndAlso Long.TryParse(scheduledFromLeaf, scheduledNum) Then
                        Dim expectedStartNum As Long = lastNum + 1

                        ' Example: the last used leaf is 000150 and the selected book starts at
                        ' 000201. The expected start is 151, and 201 > 151, so the user is asked
                        ' to confirm. A book starting below the expected leaf raises no warning.
                        If scheduledNum > expectedStartNum Then
                            ' Gap discovery warning dialog prompt
                            Dim continuityResult As MsgBoxResult = MsgBox($"Continuity is missing! The last processed leaf was {lastUsedLeaf}. Expected next starting leaf is {expectedStartNum.ToString().PadLeft(scheduledFromLeaf.Length, "0"c)}. Do you want to proceed with book starting at {scheduledFromLeaf}?",
                                                                          MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Sequence Warning")

                            If continuityResult = MsgBoxResult.No Then
                                Me.cbb12.Focus()
                                Return ' Abort operation on user disapproval
                            End If
                        End If
                    End If
                End If
            End Using

            ' 5. Update Status, Account No, and Issue Date inside Cheque_Stock_Master
            Dim queryUpdate As String = "
            UPDATE Cheque_Stock_Master 
            SET Status = 'ISSUED', 
                AccountNo = @AccNo, 
                IssuedDate = @IssuedDate, 
                IssuedDate_ISO = @IssuedDateISO 
            WHERE BookID = @BookID AND Status = 'AVAILABLE';"

            Using cmdUpdate As New SQLiteCommand(queryUpdate, conn)
                cmdUpdate.Parameters.AddWithValue("@AccNo", accountNumber)
                cmdUpdate.Parameters.AddWithValue("@IssuedDate", rawIssueDate)
                cmdUpdate.Parameters.AddWithValue("@IssuedDateISO", issueDateISO)
                cmdUpdate.Parameters.AddWithValue("@BookID", selectedBookID)

                Dim rowsUpdated = cmdUpdate.ExecuteNonQuery()
                ' 0 rows means the book was no longer AVAILABLE, or no longer exists, by the time
                ' the UPDATE ran.
                If rowsUpdated > 0 Then
                    MsgBox($"Cheque Book ({Me.cbb12.Text}) issued successfully!", MsgBoxStyle.Information, "Success")
                Else
                    MsgBox("Failed to update cheque book record. Please try again.", MsgBoxStyle.Critical, "Error")
                    Return
                End If
            End Using

            ' 6. Clean Setup Components upon matching issue saving executions
            ' Reload available cheque books list inside combobox (marks issued book as unavailable)
            LoadAvailableChequeBooksToComboBox(conn)

            ' Re-fetch and refresh active data mapping tracking rows immediately inside grid screens
            LoadChequeRegisterToGrid(dgvCqreg)

            ' Clean up inputs for immediate sequential processing capabilities
            Me.tbb17.Clear()
            ' The issue date stays in tbb16, and the reloaded combo box selects the first
            ' available range in FromLeafNo order, so the next issue needs only an account number.
            Me.tbb17.Focus()
        End Using
    End Sub
    ''' <summary>
    ''' When a connection is passed in, the caller keeps ownership and it is left open. Otherwise
    ''' the routine opens its own connection and closes it in the Finally block. Unlike the grid
    ''' loaders, errors here propagate to the caller.
    ''' </summary>
    Private Sub LoadAvailableChequeBooksToComboBox(Optional openConnection As SQLiteConnection = Nothing)
        Dim conn As SQLiteConnection = openConnection
        Dim shouldCloseOnExit As Boolean = False

        ' If this subroutine is called standalone (not from inside an existing connection scope), manage connection lifespan
        If conn Is Nothing Then
            Dim connectionString As String = $"Data Source={Application.StartupPath}\SOLLAZA.db;Version=3;"
            conn = New SQLiteConnection(connectionString)
            conn.Open()
            shouldCloseOnExit = True
        End If

        Try
            Dim dt As New DataTable()

            ' Query to fetch BookID and concatenated Cheque Range string fields matching available books only
            Dim query As String = "
            SELECT BookID, 
                   (FromLeafNo || ' - ' || ToLeafNo) AS BookRange 
            FROM Cheque_Stock_Master 
            WHERE Status = 'AVAILABLE' 
            ORDER BY FromLeafNo ASC;"

            Using adapter As New SQLiteDataAdapter(query, conn)
                adapter.Fill(dt)
            End Using

            ' Reconfigure combobox configurations safely to prepare for ComboBox dataset source definitions
            Me.cbb12.DataSource = Nothing
            Me.cbb12.Items.Clear()

            ' With no available books the combo box stays unbound, so SelectedValue is Nothing and
            ' SaveChequeIssue stops at its selection check.
            If dt.Rows.Count > 0 Then
                Me.cbb12.DataSource = dt
                Me.cbb12.DisplayMember = "BookRange" ' Override text to show hyphenated leaf range mapping
                Me.cbb12.ValueMember = "BookID"      ' Map underlying internal values to BookID metrics tracking identifiers
                ' Selecting index 0 preselects the first available book in FromLeafNo text order.
                Me.cbb12.SelectedIndex = 0
            Else
                ' If there are absolutely no available cheque books remaining in the vault stock
                Me.cbb12.Text = ""
            End If

        Finally
            ' Safely teardown local database object instance if not passed via outer wrapper variables
            If shouldCloseOnExit AndAlso conn IsNot Nothing Then
                conn.Close()
                conn.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Combines one row per receipt bundle, adding its TotalBooks, with one row per book whose
    ''' status is ISSUED, DAMAGED, DIVERTED or RETURNED, each subtracting 1, into a running balance.
    ''' The window functions use the outer ORDER BY, so S.No and Balance follow the displayed order.
    ''' Putting TransType 1 first on the same date counts a receipt before that day's issues. For
    ''' example, 10 books received and two issued on one date show balances 10, 9, 8. In SQLite,
    ''' rows with a NULL IssuedDate_ISO sort ahead of all dated rows.
    ''' </summary>
    Public Sub LoadChequeRegisterToGrid(dgv As DataGridView)
        Dim connectionString As String = $"Data Source={Application.StartupPath}\SOLLAZA.db;Version=3;"

        ' Constructed query to compute a running net balance of books across transactions
        ' Sequence Ordering guarantee: Orders by ISO Date, then prioritizes Receipts (TransType 1) before Issues (TransType 2)
        Dim query As String = "
        SELECT 
            ROW_NUMBER() OVER (
                ORDER BY T.TransDate_ISO ASC, T.TransType ASC, T.SortLeaf ASC
            ) AS [S.No],
            T.TransDate AS [Date],
            T.ChequeRangeDisplay AS [Cheque Book Range],
            COALESCE(T.AccountNo, '-') AS [Account No / Invoice No],
            COALESCE(T.ReceivedFrom, '-') AS [Received From / Office],
            T.ReceivedBooks AS [Quantity Received (Books)],
            T.IssuedBooks AS [Issued (Books)],
            SUM(T.ReceivedBooks - T.IssuedBooks) OVER (
                ORDER BY T.TransDate_ISO ASC, T.TransType ASC, T.SortLeaf ASC
                ROWS BETWEEN UNBOUNDED PRECEDING AND CURRENT ROW
            ) AS [Balance (Books)]
        FROM (
            -- 1. RECEIPT TRANSACTIONS (Priority = 1, appears first on same date)
            SELECT 
                DateOfReceipt AS TransDate,
                DateOfReceipt_ISO AS TransDate_ISO,
                1 AS TransType,
                StartLeafNo AS SortLeaf,
                (StartLeafNo || '-' || EndLeafNo || ' (' || LeavesPerBook || 'L)') AS ChequeRangeDisplay,
                InvoiceNo AS AccountNo,
                ReceivedFrom,
                TotalBooks AS ReceivedBooks,
                0 AS IssuedBooks
            FROM Cheque_Bundles

            UNION ALL

            -- 2. ISSUE TRANSACTIONS (Priority = 2)
            SELECT 
                m.IssuedDate AS TransDate,
                m.IssuedDate_ISO AS TransDate_ISO,
                2 AS TransType,
                m.FromLeafNo AS SortLeaf,
                (m.FromLeafNo || '-' || m.ToLeafNo) AS ChequeRangeDisplay,
                m.AccountNo,
                '-' AS ReceivedFrom,
                0 AS ReceivedBooks,
                1 AS IssuedBooks
            FROM Cheque_Stock_Master m
            WHERE m.Status IN ('ISSUED', 'DAMAGED', 'DIVERTED', 'RETURNED')
        ) T
        ORDER BY T.TransDate_ISO ASC, T.TransType ASC, T.SortLeaf ASC;"

        Using conn As New SQLiteConnection(connectionString)
            Try
                ' The adapter opens and closes the connection itself during Fill.
                Dim adapter As New SQLiteDataAdapter(query, conn)
                Dim dt As New DataTable()
                adapter.Fill(dt)
                dgv.DataSource = dt
            Catch ex As Exception
                MsgBox("Error loading Cheque Register: " & ex.Message, MsgBoxStyle.Critical, "Report Error")
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Prepares and shows the ATM register panel: it loads its data, hides the other panels and
    ''' centres GroupBox11. Centring uses GroupBox9's size. For example, a 1200-pixel-wide client
    ''' area and an 800-pixel-wide GroupBox9 give x = 200. Math.Max keeps x at least 0 and y at
    ''' least topOffset (60).
    ''' </summary>
    Private Sub Button44_Click(sender As Object, e As EventArgs) Handles Button44.Click

        LoadCbb1WithNextReceipt()
        CreateATMRegisterTables()
        LoadATMReceiptsToGrid(DgvAtm1)
        LoadCbb2StatusOptions()
        LoadRegisterToGrid(Nothing)
        CenterPanel2()
        ' With the form as parent, each group box's Location is measured in the form's client
        ' area, not in its design-time container.
        GroupBox1.Parent = Me
        GroupBox3.Parent = Me
        GroupBox9.Parent = Me
        GroupBox11.Parent = Me
        GroupBox3.Visible = False
        GroupBox1.Visible = False
        GroupBox9.Visible = False
        GroupBox19.Visible = False

        ' Compute center coordinates using ClientSize to avoid design-time Size mismatches
        Dim topOffset As Integer = 60
        Dim centerX As Integer = Math.Max(0, (Me.ClientSize.Width - Me.GroupBox9.Width) \ 2)
        Dim centerY As Integer = Math.Max(topOffset, (Me.ClientSize.Height - Me.GroupBox9.Height) \ 2)

        Me.GroupBox11.Location = New Point(centerX, centerY)
        Me.GroupBox11.BringToFront()
        Me.GroupBox11.Visible = True
        ' Raises Button36's Click so its handler runs as though the user had clicked it.
        Button36.PerformClick()
    End Sub

    Private Sub Button34_Click(sender As Object, e As EventArgs)
        SaveATMReceipt()
    End Sub
    ''' <summary>
    ''' Refreshes both cheque grids, hides the other panels, centres GroupBox21 using GroupBox9's
    ''' size with the same 0 and 60 minimums as Button44, then raises Button48's Click.
    ''' </summary>
    Private Sub Button43_Click(sender As Object, e As EventArgs) Handles Button43.Click
        LoadChequeMasterToGrid(dgvCqmaster)
        LoadChequeRegisterToGrid(dgvCqreg)
        GroupBox21.Parent = Me
        GroupBox1.Visible = False
        GroupBox3.Visible = False
        GroupBox9.Visible = False
        GroupBox11.Visible = False
        Dim centerX As Integer = Math.Max(0, (Me.ClientSize.Width - Me.GroupBox9.Width) \ 2)
        Dim centerY As Integer = Math.Max(60, (Me.ClientSize.Height - Me.GroupBox9.Height) \ 2)
        Me.GroupBox21.Location = New Point(centerX, centerY)
        Me.GroupBox21.BringToFront()
        Me.GroupBox21.Visible = True
        Button48.PerformClick()
    End Sub

End Class
