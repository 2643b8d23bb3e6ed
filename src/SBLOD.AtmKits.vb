' Records bundles of ATM card kits received into a local SQLite stock database, issues single kits
' from that stock, shows a running register, reverses the latest issue and exports the register.
' SaveATMReceipt writes one ATM_Bundles row plus one AVAILABLE ATM_Stock_Master row per kit.
' LoadCbb1WithNextReceipt then offers the AVAILABLE kits in CBB1, and SaveATMStockIssue changes
' one kit's status and issue details. LoadRegisterToGrid merges bundles and processed kits into
' one dated ledger with a running balance, and DeleteLastIssuedRow puts the newest issue back to
' AVAILABLE. All methods open their own connection to the database file in the application's
' startup folder, and all of them rely on kit numbers being stored as zero-padded 11-digit text.
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.IO
Imports System.Data.SQLite
Imports System.Globalization
Imports Xceed.Words.NET
Imports Xceed.Document.NET

Partial Public Class SBLOD
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the five receipt fields, then parses the date and the kit range and rejects any
    ''' range that touches existing stock. In one transaction it writes the bundle row and one stock
    ''' row per kit, then refreshes the receipts grid and CBB1. Example: From 100 To 104 stores a
    ''' bundle with Quantity 5 and kits "00000000100" through "00000000104".
    ''' </summary>
    Private Sub SaveATMReceipt()
        ' 1. Validation of Mandatory Fields
        If String.IsNullOrWhiteSpace(TBB1.Text) OrElse
           String.IsNullOrWhiteSpace(TBB2.Text) OrElse
           String.IsNullOrWhiteSpace(TBB3.Text) OrElse
           String.IsNullOrWhiteSpace(TBB4.Text) OrElse
           String.IsNullOrWhiteSpace(TBB5.Text) Then
            ' The message is shown once, then focus moves to the first empty field in form order.
            ' Each one-line If runs both Focus and Exit Sub only when its own field is empty, so
            ' exactly one field receives focus.
            MsgBox("All fields are mandatory! Please fill in Date of Receipt, Invoice No, Received From, From Kit No, and To Kit No.", MsgBoxStyle.Exclamation, "Validation Error")
            If String.IsNullOrWhiteSpace(TBB1.Text) Then TBB1.Focus() : Exit Sub
            If String.IsNullOrWhiteSpace(TBB2.Text) Then TBB2.Focus() : Exit Sub
            If String.IsNullOrWhiteSpace(TBB3.Text) Then TBB3.Focus() : Exit Sub
            If String.IsNullOrWhiteSpace(TBB4.Text) Then TBB4.Focus() : Exit Sub
            If String.IsNullOrWhiteSpace(TBB5.Text) Then TBB5.Focus() : Exit Sub
        End If

        ' 2. Extract Dates
        Dim rawDate As String = TBB1.Text.Trim()
        ' Two forms of the date are kept: the typed text for display, and an ISO copy that the
        ' register query sorts on.
        Dim isoDate As String = ""
        Dim dt As DateTime

        ' Parse DD-MM-YYYY
        If Not DateTime.TryParseExact(rawDate, "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, dt) Then
            MsgBox("Please enter a valid Date of Receipt in DD-MM-YYYY format (e.g., 08-10-2026).", MsgBoxStyle.Exclamation, "Invalid Date")
            TBB1.Focus()
            Exit Sub
        End If

        ' Future date check
        If dt.Date > DateTime.Now.Date Then
            MsgBox("Date of Receipt cannot be a future date!", MsgBoxStyle.Exclamation, "Invalid Date")
            TBB1.Focus()
            Exit Sub
        End If

        ' Convert to ISO format for SQL sortability: YYYY-MM-DD
        isoDate = dt.ToString("yyyy-MM-dd")

        ' 3. Numeric Conversion & Kit Range Calculation
        Dim fromKit As Long, toKit As Long
        ' Both kit numbers must parse as Long. If either one fails, focus goes to the From field.
        If Not Long.TryParse(TBB4.Text.Trim(), fromKit) OrElse Not Long.TryParse(TBB5.Text.Trim(), toKit) Then
            MsgBox("From Kit No and To Kit No must be valid numbers!", MsgBoxStyle.Exclamation, "Validation Error")
            TBB4.Focus()
            Exit Sub
        End If

        ' Equal bounds are allowed and give a one-kit bundle.
        If toKit < fromKit Then
            MsgBox("To Kit Number must be greater than or equal to From Kit Number!", MsgBoxStyle.Exclamation, "Validation Error")
            TBB5.Focus()
            Exit Sub
        End If

        ' Construct full 11-digit Kit Numbers with zero-padding
        Dim fromNoStr As String = fromKit.ToString("D11")
        ' D11 pads to at least 11 digits, e.g. 4567 becomes "00000004567". Equal-width text sorts
        ' like the number, which the BETWEEN and MAX queries on KitNo depend on.
        Dim toNoStr As String = toKit.ToString("D11")
        ' The count includes both ends: 100 to 104 gives 104 - 100 + 1 = 5.
        Dim totalKits As Long = CLng(toKit - fromKit + 1)

        Dim invoiceText As String = TBB2.Text.Trim()
        Dim receivedFromText As String = TBB3.Text.Trim()

        ' Each method in this file builds the same connection string and opens its own short-lived
        ' connection.
        Dim connStr As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
        Using conn As New SQLiteConnection(connStr)
            conn.Open()

            ' --- CHECK FOR DUPLICATE OR OVERLAPPING RANGES IN STOCK MASTER ---
            Dim checkSql As String = "SELECT COUNT(*) FROM ATM_Stock_Master WHERE KitNo BETWEEN @FromNo AND @ToNo;"
            ' Any existing kit inside the new range blocks the whole receipt, whatever its status.
            ' Example: kits 103 to 110 exist and the new range is 100 to 104, so the count is 2
            ' and nothing is saved.
            Using checkCmd As New SQLiteCommand(checkSql, conn)
                checkCmd.Parameters.Add("@FromNo", DbType.String).Value = fromNoStr
                checkCmd.Parameters.Add("@ToNo", DbType.String).Value = toNoStr

                ' COUNT(*) always returns one row, so the scalar is never null here.
                Dim overlapCount As Integer = Convert.ToInt32(checkCmd.ExecuteScalar())
                If overlapCount > 0 Then
                    MsgBox("Kit range " & fromNoStr & " to " & toNoStr & " overlaps with " & overlapCount & " kit(s) already registered in stock!", MsgBoxStyle.Critical, "Duplicate Range Error")
                    TBB4.Focus()
                    ' Leaving from inside the Using blocks disposes both the command and the
                    ' connection.
                    Exit Sub
                End If
            End Using

            ' --- BEGIN DATABASE TRANSACTION ---
            Using trans As SQLiteTransaction = conn.BeginTransaction()
                ' The bundle insert and every kit insert share this transaction, so a failure
                ' part-way leaves neither a bundle without kits nor kits without a bundle.
                Try
                    ' A. Save to ATM_Bundles (Tracking physical bundles)
                    Dim bundleId As Long = 0
                    ' The command holds two statements. last_insert_rowid() runs on the same
                    ' connection right after the insert, and ExecuteScalar returns it as the new
                    ' bundle's id.
                    Dim insertBundleSql As String = "
                INSERT INTO ATM_Bundles (DateOfReceipt, DateOfReceipt_ISO, InvoiceNo, ReceivedFrom, FromNo, ToNo, Quantity, ExtraField1) 
                VALUES (@Date, @DateISO, @Inv, @RecFrom, @FromNo, @ToNo, @Qty, NULL); 
                SELECT last_insert_rowid();"

                    Using bundleCmd As New SQLiteCommand(insertBundleSql, conn, trans)
                        ' The typed date is stored next to its ISO copy so the register can show
                        ' the original text yet sort correctly.
                        bundleCmd.Parameters.Add("@Date", DbType.String).Value = rawDate
                        bundleCmd.Parameters.Add("@DateISO", DbType.String).Value = isoDate
                        bundleCmd.Parameters.Add("@Inv", DbType.String).Value = invoiceText
                        bundleCmd.Parameters.Add("@RecFrom", DbType.String).Value = receivedFromText
                        bundleCmd.Parameters.Add("@FromNo", DbType.String).Value = fromNoStr
                        bundleCmd.Parameters.Add("@ToNo", DbType.String).Value = toNoStr
                        bundleCmd.Parameters.Add("@Qty", DbType.Int64).Value = totalKits

                        ' Every stock row written below carries this id as its BundleID.
                        bundleId = Convert.ToInt64(bundleCmd.ExecuteScalar())
                    End Using

                    ' B. Save all individual kit numbers to ATM_Stock_Master (Initializing stock as AVAILABLE)
                    Dim insertStockSql As String = "
                INSERT INTO ATM_Stock_Master (KitNo, Status, BundleID, ExtraField1) 
                VALUES (@KitNo, 'AVAILABLE', @BundleID, NULL);"

                    ' One command is reused for all kits, and only the KitNo parameter value
                    ' changes on each pass. All rows become visible together at Commit.
                    Using stockCmd As New SQLiteCommand(insertStockSql, conn, trans)
                        Dim kitNoParam As SQLiteParameter = stockCmd.Parameters.Add("@KitNo", DbType.String)
                        stockCmd.Parameters.Add("@BundleID", DbType.Int64).Value = bundleId

                        ' The loop includes both bounds and writes one row per kit, so a range of
                        ' 1,000 kits runs 1,000 inserts inside the transaction.
                        For i As Long = fromKit To toKit
                            kitNoParam.Value = i.ToString("D11")
                            stockCmd.ExecuteNonQuery()
                        Next
                    End Using

                    ' Commit everything
                    trans.Commit()

                    ' --- DYNAMIC GRID REFRESH ---
                    ' Update DgvAtm1 with the new bundle receipt
                    LoadATMReceiptsToGrid(DgvAtm1)

                    ' Reached only after Commit and the grid reload. LoadATMReceiptsToGrid catches
                    ' and reports its own errors.
                    MsgBox("Successfully saved " & totalKits & " ATM Kits to stock!", MsgBoxStyle.Information, "Success")

                    ' Clear inputs
                    TBB1.Clear()
                    TBB2.Clear()
                    TBB3.Clear()
                    TBB4.Clear()
                    TBB5.Clear()
                    ' Reloads CBB1 so the newly received kits can be chosen for issue straight
                    ' away.
                    LoadCbb1WithNextReceipt()
                    TBB1.Focus()

                Catch ex As Exception
                    ' Undoes the bundle row and any stock rows already inserted in this
                    ' transaction.
                    trans.Rollback()
                    MsgBox("Error saving ATM receipt: " & ex.Message, MsgBoxStyle.Critical, "Save Error")
                End Try
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Lists one row per bundle, newest first by BundleID, and shows "-" where InvoiceNo or
    ''' ReceivedFrom is null. On error the message is shown and the grid keeps its previous data.
    ''' </summary>
    Public Sub LoadATMReceiptsToGrid(dgv As DataGridView)
        Dim connStr As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"

        ' Fetch records sorted by BundleID descending to show the most recent batches at the top
        Dim sql As String = "
        SELECT 
            BundleID AS [Bundle ID],
            DateOfReceipt AS [Date of Receipt],
            COALESCE(InvoiceNo, '-') AS [Invoice No],
            COALESCE(ReceivedFrom, '-') AS [Received From],
            FromNo AS [From Kit No],
            ToNo AS [To Kit No],
            Quantity AS [Quantity]
        FROM ATM_Bundles
        ORDER BY BundleID DESC;"

        Try
            Using conn As New SQLiteConnection(connStr)
                conn.Open()
                Using adapter As New SQLiteDataAdapter(sql, conn)
                    Dim dtAtmBundles As New DataTable()
                    adapter.Fill(dtAtmBundles)

                    ' Bind to the DataGridView
                    dgv.DataSource = dtAtmBundles

                    ' These grid settings are applied again on every load, not only once.
                    dgv.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                    dgv.AllowUserToAddRows = False
                    dgv.ReadOnly = True

                End Using
            End Using
        Catch ex As Exception
            MsgBox("Error loading ATM Receipts to grid: " & ex.Message, MsgBoxStyle.Critical, "Database Error")
        End Try
    End Sub
    ''' <summary>
    ''' Passes the click straight on to SaveATMStockIssue.
    ''' </summary>
    Private Sub Button31_Click(sender As Object, e As EventArgs)
        SaveATMStockIssue()
    End Sub

    ''' <summary>
    ''' Validates the issue date, kit number, account number and CIF ID, and checks that the kit
    ''' exists and is AVAILABLE. It warns on a forward gap in the issue sequence, then updates the
    ''' kit row with the chosen status and details and refreshes CBB1 and the register.
    ''' </summary>
    Private Sub SaveATMStockIssue()
        ' 1. Validation of Mandatory Fields
        If String.IsNullOrWhiteSpace(TBB6.Text) OrElse
           String.IsNullOrWhiteSpace(CBB1.Text) OrElse
           String.IsNullOrWhiteSpace(TBB7.Text) OrElse
           String.IsNullOrWhiteSpace(TBB8.Text) Then

            MsgBox("All fields (Date, Kit No, Account No, and CIF ID) are mandatory!", MsgBoxStyle.Exclamation, "Validation Error")
            ' Same pattern as the receipt form: one message, then focus on the first empty field
            ' in order.
            If String.IsNullOrWhiteSpace(TBB6.Text) Then TBB6.Focus() : Exit Sub
            If String.IsNullOrWhiteSpace(CBB1.Text) Then CBB1.Focus() : Exit Sub
            If String.IsNullOrWhiteSpace(TBB7.Text) Then TBB7.Focus() : Exit Sub
            If String.IsNullOrWhiteSpace(TBB8.Text) Then TBB8.Focus() : Exit Sub
        End If

        ' 2. Parse and Validate Date of Issue
        Dim rawDate As String = TBB6.Text.Trim()
        Dim isoDate As String = ""
        Dim dt As DateTime

        If Not DateTime.TryParseExact(rawDate, "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, dt) Then
            MsgBox("Please enter a valid Date of Issue in DD-MM-YYYY format.", MsgBoxStyle.Exclamation, "Invalid Date")
            TBB6.Focus()
            Exit Sub
        End If

        ' Comparing dates only allows issues dated today.
        If dt.Date > DateTime.Now.Date Then
            MsgBox("Date of Issue cannot be a future date!", MsgBoxStyle.Exclamation, "Invalid Date")
            TBB6.Focus()
            Exit Sub
        End If

        ' The ISO copy puts this issue at the right place in the register's date ordering.
        isoDate = dt.ToString("yyyy-MM-dd")

        ' 2.5. Numeric Validation for Kit Number
        If Not Long.TryParse(CBB1.Text.Trim(), 0) Then
            MsgBox("Kit Number must be a valid numeric value.", MsgBoxStyle.Exclamation, "Validation Error")
            CBB1.Focus()
            Exit Sub
        End If

        ' Zero-pad the raw input to match the standard 11-digit kit format
        Dim parsedKit As Long = Long.Parse(CBB1.Text.Trim())
        ' Typed text may lack leading zeros, so it is re-padded to match the stored key, e.g.
        ' "4567" becomes "00000004567".
        Dim selectedKit As String = parsedKit.ToString("D11")

        ' 2.8. Parse and validate Account Number (10 or 12 digits)
        Dim accountText As String = TBB7.Text.Trim()
        ' Each alternative is anchored at both ends, so only 10 or 12 digits pass; 11 digits or
        ' any non-digit is rejected.
        If Not System.Text.RegularExpressions.Regex.IsMatch(accountText, "^\d{10}$|^\d{12}$") Then
            MsgBox("Account Number must be exactly 10 or 12 digits long.", MsgBoxStyle.Exclamation, "Validation Error")
            TBB7.Focus()
            Exit Sub
        End If

        ' 2.9. Parse and validate CIF ID (9 digits exactly)
        Dim cifText As String = TBB8.Text.Trim()
        ' Exactly nine digits; leading zeros count and are stored as typed.
        If Not System.Text.RegularExpressions.Regex.IsMatch(cifText, "^\d{9}$") Then
            MsgBox("CIF ID must be exactly 9 digits long.", MsgBoxStyle.Exclamation, "Validation Error")
            TBB8.Focus()
            Exit Sub
        End If

        ' 3. Dynamic Status Selection from CBB2
        Dim selectedStatus As String = If(CBB2.SelectedItem IsNot Nothing, CBB2.SelectedItem.ToString().Trim().ToUpper(), "ISSUED")
        ' With nothing selected in CBB2, or with a blank item, the status falls back to ISSUED.
        ' Otherwise the selected item is stored upper-cased.
        If String.IsNullOrWhiteSpace(selectedStatus) Then selectedStatus = "ISSUED"

        Dim connStr As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
        Using conn As New SQLiteConnection(connStr)
            conn.Open()

            ' --- 4. Sequence Checking Logic ---
            ' A. Ensure the selected Kit is currently AVAILABLE
            Dim checkStatusSql As String = "SELECT Status FROM ATM_Stock_Master WHERE KitNo = @KitNo;"
            ' There are three outcomes: no row means the kit is not in stock, any status other
            ' than AVAILABLE (compared case-insensitively) blocks the issue, and otherwise the
            ' issue continues.
            Using checkCmd As New SQLiteCommand(checkStatusSql, conn)
                checkCmd.Parameters.Add("@KitNo", DbType.String).Value = selectedKit
                Dim result = checkCmd.ExecuteScalar()

                ' ExecuteScalar returns Nothing when no row matches. A row with a NULL Status
                ' returns DBNull, whose text is empty, so it falls into the not-available branch.
                If result Is Nothing Then
                    MsgBox("Kit Number " & selectedKit & " does not exist in stock master!", MsgBoxStyle.Critical, "Stock Error")
                    CBB1.Focus()
                    Exit Sub
                ElseIf result.ToString().ToUpper() <> "AVAILABLE" Then
                    MsgBox("Kit Number " & selectedKit & " is not available! Current status: " & result.ToString(), MsgBoxStyle.Exclamation, "Stock Error")
                    CBB1.Focus()
                    Exit Sub
                End If
            End Using

            ' B. Find the last processed Kit number (Issued, Damaged, Diverted or Returned) to enforce a sequence
            Dim lastKitSql As String = "SELECT MAX(KitNo) FROM ATM_Stock_Master WHERE Status IN ('ISSUED', 'DAMAGED', 'DIVERTED', 'RETURNED');"
            ' MAX over the padded text gives the numerically highest processed kit. With no
            ' processed kits the result is NULL, and the sequence check is skipped.
            Using seqCmd As New SQLiteCommand(lastKitSql, conn)
                Dim lastKitObj As Object = seqCmd.ExecuteScalar()
                If lastKitObj IsNot DBNull.Value AndAlso lastKitObj IsNot Nothing Then
                    Dim lastKitVal As Long
                    If Long.TryParse(lastKitObj.ToString(), lastKitVal) Then
                        Dim expectedNextKit As Long = lastKitVal + 1
                        ' Only forward gaps trigger the prompt. Example: last processed
                        ' 00000000104 gives expected 105; choosing 107 asks for confirmation,
                        ' while 105 or an earlier available kit such as 102 passes silently.
                        If parsedKit > expectedNextKit Then
                            Dim missingKit As String = expectedNextKit.ToString("D11")
                            Dim reply = MsgBox("Continuity is missing! The last processed kit was " & lastKitObj.ToString() &
                                               ". Expected next kit is " & missingKit &
                                               ". Do you want to proceed with Kit " & selectedKit & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Sequence Warning")
                            If reply = MsgBoxResult.No Then
                                CBB1.Focus()
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End Using

            ' --- 5. Update the Kit in Stock Master with all Issue details ---
            Dim updateSql As String = "
            UPDATE ATM_Stock_Master 
            SET Status = @Status, 
                AccountNo = @AccNo, 
                CIFNo = @CIF, 
                IssuedDate = @IssuedDate, 
                IssuedDate_ISO = @IssuedDateISO 
            WHERE KitNo = @KitNo AND Status = 'AVAILABLE';"

            ' The WHERE clause repeats the AVAILABLE condition, so a kit whose status changed
            ' after the check above is not overwritten and affectedRows comes back 0.
            Using updateCmd As New SQLiteCommand(updateSql, conn)
                updateCmd.Parameters.Add("@Status", DbType.String).Value = selectedStatus
                updateCmd.Parameters.Add("@AccNo", DbType.String).Value = accountText
                updateCmd.Parameters.Add("@CIF", DbType.String).Value = cifText
                updateCmd.Parameters.Add("@IssuedDate", DbType.String).Value = rawDate
                updateCmd.Parameters.Add("@IssuedDateISO", DbType.String).Value = isoDate
                updateCmd.Parameters.Add("@KitNo", DbType.String).Value = selectedKit

                ' ExecuteNonQuery returns the number of rows changed: 1 for a matching available
                ' kit, otherwise 0.
                Dim affectedRows As Integer = updateCmd.ExecuteNonQuery()
                If affectedRows > 0 Then
                    MsgBox("Kit " & selectedKit & " successfully marked as " & selectedStatus & "!", MsgBoxStyle.Information, "Saved")
                Else
                    MsgBox("Failed to update kit record. Please try again.", MsgBoxStyle.Critical, "Error")
                    ' On failure the form fields are left as they are so the user can retry.
                    Exit Sub
                End If
            End Using

            ' Refresh UI components after successful update
            LoadCbb1WithNextReceipt()          ' Refresh available list
            ' Called without an argument, so it redraws DataGridView3.
            LoadRegisterToGrid()               ' Redraw register grid

            ' Clean fields
            TBB7.Clear()
            ' The date and status stay filled for the next issue. CBB1 has just been reloaded and
            ' now shows the lowest available kit.
            TBB8.Clear()
            TBB7.Focus()

        End Using
    End Sub

    ''' <summary>
    ''' Builds the ledger from two sources: one receipt row per bundle (received = Quantity) and one
    ''' row per processed kit (issued = 1, whatever its status). Rows are ordered by ISO date, with
    ''' receipts before issues on the same date, then by kit. Balance is a running sum of received
    ''' minus issued in that same order. Example: a 5-kit receipt on 01-10-2026 and two issues on
    ''' 02-10-2026 give balances 5, 4, 3.
    ''' </summary>
    Public Sub LoadRegisterToGrid(Optional dgv As DataGridView = Nothing)
        ' Default to DataGridView3 if called without an argument
        If dgv Is Nothing Then dgv = DataGridView3
        ' Passing no grid targets DataGridView3.
        Dim connStr As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"

        ' Sorts chronologically by date (TransDate_ISO), then Type, then KitNo
        Dim sql As String = "
        SELECT 
            ROW_NUMBER() OVER (
                ORDER BY T.TransDate_ISO ASC, T.TransType ASC, T.KitNoSort ASC
            ) AS [S.No],
            T.TransDate AS [Date],
            T.KitNoDisplay AS [Kit No],
            COALESCE(T.AccountNo, '-') AS [Account No / Invoice No],
            COALESCE(T.CIFNo, '-') AS [CIF No / Received From],
            T.ReceivedQty AS [Quantity Received],
            T.IssuedQty AS [Issued],
            SUM(T.ReceivedQty - T.IssuedQty) OVER (
                ORDER BY T.TransDate_ISO ASC, T.TransType ASC, T.KitNoSort ASC
                ROWS BETWEEN UNBOUNDED PRECEDING AND CURRENT ROW
            ) AS [Balance]
        FROM (
            SELECT 
                DateOfReceipt AS TransDate,
                DateOfReceipt_ISO AS TransDate_ISO,
                1 AS TransType,
                FromNo AS KitNoSort,
                (PRINTF('%011d', CAST(FromNo AS INTEGER)) || '-' || PRINTF('%011d', CAST(ToNo AS INTEGER))) AS KitNoDisplay,
                InvoiceNo AS AccountNo,
                ReceivedFrom AS CIFNo,
                Quantity AS ReceivedQty,
                0 AS IssuedQty
            FROM ATM_Bundles

            UNION ALL

            SELECT 
                m.IssuedDate AS TransDate,
                m.IssuedDate_ISO AS TransDate_ISO,
                2 AS TransType,
                m.KitNo AS KitNoSort,
                PRINTF('%011d', CAST(m.KitNo AS INTEGER)) AS KitNoDisplay,
                m.AccountNo,
                m.CIFNo,
                0 AS ReceivedQty,
                1 AS IssuedQty
            FROM ATM_Stock_Master m
            WHERE m.Status IN ('ISSUED', 'DAMAGED', 'DIVERTED', 'RETURNED')
        ) T
        ORDER BY T.TransDate_ISO ASC, T.TransType ASC, T.KitNoSort ASC;"

        Try
            Using conn As New SQLiteConnection(connStr)
                conn.Open()
                Using adapter As New SQLiteDataAdapter(sql, conn)
                    Dim dtRegister As New DataTable()
                    adapter.Fill(dtRegister)

                    ' Bind Data to Grid
                    dgv.DataSource = dtRegister

                    ' Styling parameters
                    dgv.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                    dgv.AllowUserToAddRows = False
                    dgv.ReadOnly = True
                    ' Whole-row selection keeps the highlighted last row readable as one entry.
                    dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect

                    ' Select and scroll to the last row automatically
                    If dgv.Rows.Count > 0 Then
                        ' The last row holds the latest balance. It is selected and scrolled into
                        ' view, and DeleteLastIssuedRow reads this same last row.
                        Dim lastRowIndex As Integer = dgv.Rows.Count - 1
                        dgv.ClearSelection()
                        dgv.Rows(lastRowIndex).Selected = True
                        dgv.FirstDisplayedScrollingRowIndex = lastRowIndex
                    End If
                End Using
            End Using
        Catch ex As Exception
            MsgBox("Error loading register data: " & ex.Message, MsgBoxStyle.Critical, "Database Error")
        End Try
    End Sub

    ''' <summary>
    ''' Fills CBB1 with every AVAILABLE kit in ascending order, which is numeric order because all
    ''' keys have the same padded width, and selects the lowest one. With none available it blanks
    ''' the text and shows a message. It is called after each receipt, issue and delete.
    ''' </summary>
    Public Sub LoadCbb1WithNextReceipt()
        Dim connStr As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"

        ' Fetch only kit numbers marked as 'AVAILABLE', sorted properly
        Dim sql As String = "SELECT KitNo FROM ATM_Stock_Master WHERE Status = 'AVAILABLE' ORDER BY KitNo ASC;"

        Try
            Using conn As New SQLiteConnection(connStr)
                conn.Open()
                Using adapter As New SQLiteDataAdapter(sql, conn)
                    Dim dtKits As New DataTable()
                    adapter.Fill(dtKits)

                    ' Drop binding connections to reset the combo box safely
                    CBB1.DataSource = Nothing
                    ' The binding is cleared before Items.Clear because a bound ComboBox does not
                    ' allow its Items collection to be changed.
                    CBB1.Items.Clear()

                    If dtKits.Rows.Count > 0 Then
                        ' Display and value both use KitNo, so CBB1.Text is the padded kit number
                        ' that SaveATMStockIssue re-parses.
                        CBB1.DataSource = dtKits
                        CBB1.DisplayMember = "KitNo"
                        CBB1.ValueMember = "KitNo"
                        ' Automatically selects the lowest available kit number in the list
                        CBB1.SelectedIndex = 0
                    Else
                        ' The text is blanked so an old kit number is not left behind when stock
                        ' is empty.
                        CBB1.Text = ""
                        MsgBox("No available ATM kits in stock!", MsgBoxStyle.Information, "Stock Empty")
                    End If
                End Using
            End Using
        Catch ex As Exception
            MsgBox("Error loading available kit numbers: " & ex.Message, MsgBoxStyle.Critical, "Database Error")
        End Try
    End Sub

    ' Loads the status options into the Status ComboBox
    Public Sub LoadCbb2StatusOptions()
        ' The list is rebuilt from scratch, so calling this again does not duplicate items.
        Try
            CBB2.DataSource = Nothing
            CBB2.Items.Clear()
            ' These four values match the IN lists in the sequence check and the register query,
            ' so a kit saved with any of them counts as issued in the balance.
            CBB2.Items.AddRange(New Object() {"ISSUED", "RETURNED", "DAMAGED", "DIVERTED"})
            If CBB2.Items.Count > 0 Then CBB2.SelectedIndex = 0
        Catch ex As Exception
            MsgBox("Error loading status options: " & ex.Message, MsgBoxStyle.Critical, "UI Error")
        End Try
    End Sub
    ''' <summary>
    ''' Works only on the grid's last row, which is the latest entry in the register's date, type
    ''' and kit order. It allows only single-kit issue rows, puts that kit back to AVAILABLE and
    ''' clears its issue fields, then reloads CBB1 and the grid. It depends on the register's
    ''' "Issued" and "Kit No" column names.
    ''' </summary>
    Private Sub DeleteLastIssuedRow(dgv As DataGridView)
        If dgv.Rows.Count = 0 OrElse dgv.DataSource Is Nothing Then
            MsgBox("The register grid is empty!", MsgBoxStyle.Exclamation, "Delete Action")
            Exit Sub
        End If

        ' Get the index of the last populated row (prevents errors with newly added empty rows)
        Dim rowIndex As Integer = dgv.Rows.Count - 1
        ' Skips the placeholder new row for grids that allow adding rows. The register grid sets
        ' AllowUserToAddRows to False.
        If dgv.Rows(rowIndex).IsNewRow Then
            rowIndex -= 1
        End If

        If rowIndex >= 0 Then
            Dim selectedRow As DataGridViewRow = dgv.Rows(rowIndex)
            Dim qtyIssued As Integer = 0

            ' The Issued column is 0 on receipt rows and 1 on issue rows.
            If selectedRow.Cells("Issued").Value IsNot DBNull.Value Then
                qtyIssued = Convert.ToInt32(selectedRow.Cells("Issued").Value)
            End If

            ' Receipt rows show "from-to" in Kit No, and issue rows show a single padded number.
            Dim deletedKitNo As String = selectedRow.Cells("Kit No").Value.ToString().Trim()

            ' --- DELETION RESTRICTION LOGIC ---
            ' If the Issued Quantity is 1, it implies it is a 1-kit Issue entry.
            ' Otherwise it's an ATM Kit Receipt/Bundle (display format includes "-"), which cannot be deleted directly.
            If qtyIssued <> 1 OrElse deletedKitNo.Contains("-") Then
                ' Either test alone marks the row as a receipt, so a bundle row is refused even if
                ' its Issued value were 1.
                MsgBox("The last entry in the grid is a RECEIPT (Bundle Entry) and cannot be deleted using this function. Only ISSUE entries can be deleted.", MsgBoxStyle.Critical, "Delete Restricted")
                Exit Sub
            End If

            ' Normalise to the 11-digit Kit No
            Dim rawKitText As String = deletedKitNo
            Dim rawKitVal As Long
            ' Re-pads the number to 11 digits. Text that does not parse is used unchanged and will
            ' simply match no row.
            If Long.TryParse(rawKitText, rawKitVal) Then
                rawKitText = rawKitVal.ToString("D11")
            End If

            Dim confirm As MsgBoxResult = MsgBox("Are you sure you want to delete the last issue entry (Kit No: " & rawKitText & ")?" &
                              vbCrLf & "This will reset its status back to AVAILABLE in stock.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete")

            If confirm = MsgBoxResult.No Then Exit Sub

            Dim connStr As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
            Try
                Using conn As New SQLiteConnection(connStr)
                    conn.Open()

                    ' Matches on KitNo alone and clears every issue field. The kit therefore
                    ' reappears in CBB1 and drops out of the register, since AVAILABLE is not in
                    ' the register's status list.
                    Dim resetSql As String = "
            UPDATE ATM_Stock_Master 
            SET Status = 'AVAILABLE', 
                AccountNo = NULL, 
                CIFNo = NULL, 
                IssuedDate = NULL, 
                IssuedDate_ISO = NULL 
            WHERE KitNo = @KitNo;"

                    Using resetCmd As New SQLiteCommand(resetSql, conn)
                        resetCmd.Parameters.Add("@KitNo", DbType.String).Value = rawKitText
                        Dim affectedRows As Integer = resetCmd.ExecuteNonQuery()

                        If affectedRows > 0 Then
                            MsgBox("Kit No " & rawKitText & " has been successfully reset to AVAILABLE stock.", MsgBoxStyle.Information, "Delete Success")

                            ' Dynamically refresh components
                            LoadCbb1WithNextReceipt()
                            ' Redraws the same grid the row was taken from, so the new last row
                            ' can be deleted next.
                            LoadRegisterToGrid(dgv)
                        Else
                            MsgBox("Failed to delete record from database.", MsgBoxStyle.Critical, "Error")
                        End If
                    End Using
                End Using
            Catch ex As Exception
                MsgBox("Error deleting last issue entry: " & ex.Message, MsgBoxStyle.Critical, "Database Error")
            End Try
        End If
    End Sub

    Private Sub GroupBox19_Enter(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Deletes from DataGridView3, the grid LoadRegisterToGrid fills by default.
    ''' </summary>
    Private Sub Button30_Click(sender As Object, e As EventArgs)
        DeleteLastIssuedRow(DataGridView3)
    End Sub
    ''' <summary>
    ''' Exports the ATM register to an Excel file.
    ''' </summary>
    Public Sub ExportATMRegisterToExcel()
        ' This query is identical to the one in LoadRegisterToGrid, so the exported numbering and
        ' balances match the screen. A change to one query needs the same change in the other.
        Dim sql As String = "
        SELECT 
            ROW_NUMBER() OVER (
                ORDER BY T.TransDate_ISO ASC, T.TransType ASC, T.KitNoSort ASC
            ) AS [S.No],
            T.TransDate AS [Date],
            T.KitNoDisplay AS [Kit No],
            COALESCE(T.AccountNo, '-') AS [Account No / Invoice No],
            COALESCE(T.CIFNo, '-') AS [CIF No / Received From],
            T.ReceivedQty AS [Quantity Received],
            T.IssuedQty AS [Issued],
            SUM(T.ReceivedQty - T.IssuedQty) OVER (
                ORDER BY T.TransDate_ISO ASC, T.TransType ASC, T.KitNoSort ASC
                ROWS BETWEEN UNBOUNDED PRECEDING AND CURRENT ROW
            ) AS [Balance]
        FROM (
            SELECT 
                DateOfReceipt AS TransDate,
                DateOfReceipt_ISO AS TransDate_ISO,
                1 AS TransType,
                FromNo AS KitNoSort,
                (PRINTF('%011d', CAST(FromNo AS INTEGER)) || '-' || PRINTF('%011d', CAST(ToNo AS INTEGER))) AS KitNoDisplay,
                InvoiceNo AS AccountNo,
                ReceivedFrom AS CIFNo,
                Quantity AS ReceivedQty,
                0 AS IssuedQty
            FROM ATM_Bundles

            UNION ALL

            SELECT 
                m.IssuedDate AS TransDate,
                m.IssuedDate_ISO AS TransDate_ISO,
                2 AS TransType,
                m.KitNo AS KitNoSort,
                PRINTF('%011d', CAST(m.KitNo AS INTEGER)) AS KitNoDisplay,
                m.AccountNo,
                m.CIFNo,
                0 AS ReceivedQty,
                1 AS IssuedQty
            FROM ATM_Stock_Master m
            WHERE m.Status IN ('ISSUED', 'DAMAGED', 'DIVERTED', 'RETURNED')
        ) T
        ORDER BY T.TransDate_ISO ASC, T.TransType ASC, T.KitNoSort ASC;"

        ExportTableToExcel("ATM Register", sql, "ATM Card Register", "ATM_Register")
    End Sub
    ''' <summary>
    ''' Wired to Button32 through its Handles clause.
    ''' </summary>
    Private Sub Button32_Click(sender As Object, e As EventArgs) Handles Button32.Click
        ExportATMRegisterToExcel()
    End Sub

End Class
