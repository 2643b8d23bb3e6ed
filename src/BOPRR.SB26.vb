' Records SB26 receipts for a chosen office in the SQLite BOPR table and shows the SB26, SB28 and
' MS87 receipts of the selected offices in three grids. btn26_Click validates the form fields. It
' then checks BOPR for a duplicate, and for numbering continuity within the book or, for a new
' book, that the office's most recent book was completed. It checks BOPRC for a cancelled receipt,
' inserts the row and reloads the SB26 grid. Picking an office in one of the three combo boxes
' clears its book number box, pre-fills it from the office's latest receipt when that book still
' has room, and reloads its grid. Per-book limits come from TB26Max, TB28Max and TB87Max, falling
' back to 50, 50 and 100, and every query runs on the shared Conn connection.
Imports System.Data.SQLite
Imports System.Globalization

Partial Public Class BOPRR
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Saves one SB26 receipt after a chain of checks; each failed check shows a message and leaves
    ''' without writing, so the insert at the end runs only when every earlier step passes. Order
    ''' matters: the format checks make receiptNo, bookno and currentdate valid before the queries
    ''' use them. The duplicate check also runs before the sequence check, so a reused number is
    ''' reported with the date it was first used rather than as a continuity error.
    ''' </summary>
    Private Sub btn26_Click(sender As Object, e As EventArgs) Handles btn26.Click
        Try

            ' These are blank checks only; the fields are parsed further below. Whitespace-only
            ' input counts as missing because of Trim.
            If TB26.Text.Trim() = "" Then
                MsgBox("PR Type missing")
                Exit Sub
            End If

            If CBOffice1.Text.Trim() = "" Then
                MsgBox("Office missing")
                Exit Sub
            End If

            If TBdate1.Text.Trim() = "" Then
                MsgBox("Date missing")
                Exit Sub
            End If

            If TBRno1.Text.Trim() = "" Then
                MsgBox("Receipt No missing")
                Exit Sub
            End If

            If TBRBno1.Text.Trim() = "" Then
                MsgBox("Book No missing")
                Exit Sub
            End If

            If CBremarks1.Text.Trim() = "" Then
                MsgBox("Remarks missing")
                Exit Sub
            End If

            ' =========================
            ' BUSINESS LIMIT
            ' =========================

            Dim maxReceiptsPerBook As Integer
            ' A blank or non-numeric limit box silently falls back to 50 rather than stopping the
            ' save. LoadCurrentBookNo repeats the same fallback, so both agree on when a book is
            ' full.
            If Not Integer.TryParse(TB26Max.Text.Trim(), maxReceiptsPerBook) Then
                maxReceiptsPerBook = 50
            End If

            ' =========================
            ' DATE VALIDATION
            ' =========================

            Dim currentdate As Date

            ' Exact dd-MM-yyyy with the invariant culture, so a value typed without leading zeros
            ' fails here. The parsed currentdate is compared with the previous receipt's date
            ' further down.
            If Not Date.TryParseExact(
            TBdate1.Text.Trim(),
            "dd-MM-yyyy",
            CultureInfo.InvariantCulture,
            DateTimeStyles.None,
            currentdate) Then

                MsgBox("Invalid date format." & vbCrLf & "Use DD-MM-YYYY",
                   MsgBoxStyle.Exclamation)
                Exit Sub

            End If

            ' =========================
            ' RECEIPT VALIDATION
            ' =========================

            Dim receiptNo As Integer

            ' Receipt numbers must lie in 1..maxReceiptsPerBook; with the default limit of 50,
            ' both 0 and 51 are refused and 50 is accepted.
            If Not Integer.TryParse(TBRno1.Text.Trim(), receiptNo) Then
                MsgBox("Invalid Receipt Number")
                Exit Sub
            End If

            If receiptNo < 1 Then
                MsgBox("Receipt Number must be greater than zero.",
               MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            If receiptNo > maxReceiptsPerBook Then
                MsgBox("SB26 Receipt Number cannot exceed " &
               maxReceiptsPerBook,
               MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' =========================
            ' BOOK VALIDATION
            ' =========================

            Dim bookno As Integer

            ' The book number is only checked for being an integer; zero or negative values pass.
            If Not Integer.TryParse(TBRBno1.Text.Trim(), bookno) Then
                MsgBox("Invalid Book Number")
                Exit Sub
            End If

            ' =========================
            ' DUPLICATE RECEIPT CHECK
            ' =========================

            Dim dupQuery As String = "SELECT Date FROM BOPR
                          WHERE PRType=@PRType
                          AND BOName=@BOName
                          AND BookNo=@BookNo
                          AND PRNo=@PRNo"

            ' Any existing BOPR row with the same type, office, book and receipt number blocks the
            ' save, and its stored Date text is shown to the user. The office is matched on the
            ' trimmed combo text, the same value used in every query and in the insert.
            Using dupCmd As New SQLiteCommand(dupQuery, Conn)

                dupCmd.Parameters.AddWithValue("@PRType", "SB26")
                dupCmd.Parameters.AddWithValue("@BOName", CBOffice1.Text.Trim())
                dupCmd.Parameters.AddWithValue("@BookNo", bookno)
                dupCmd.Parameters.AddWithValue("@PRNo", receiptNo)

                Dim dupReader As SQLiteDataReader = dupCmd.ExecuteReader()

                If dupReader.Read() Then

                    MsgBox("Receipt No " & receiptNo &
                   " was already used on " &
                   dupReader("Date").ToString(),
                   MsgBoxStyle.Exclamation)

                    dupReader.Close()
                    Exit Sub

                End If

                dupReader.Close()

            End Using

            ' =========================
            ' FIRST RECEIPT CHECK
            ' =========================

            Dim existingCount As Integer = 0

            ' Counts the rows already in this office's book. A positive count selects the
            ' continuation rules below; zero selects the new-book rules.
            Dim cntQuery As String = "SELECT COUNT(*) FROM BOPR
                          WHERE PRType=@PRType
                          AND BOName=@BOName
                          AND BookNo=@BookNo"

            Using cntCmd As New SQLiteCommand(cntQuery, Conn)

                cntCmd.Parameters.AddWithValue("@PRType", "SB26")
                cntCmd.Parameters.AddWithValue("@BOName", CBOffice1.Text.Trim())
                cntCmd.Parameters.AddWithValue("@BookNo", bookno)

                existingCount = Convert.ToInt32(cntCmd.ExecuteScalar())

            End Using

            ' =========================
            ' SEQUENCE VALIDATION
            ' =========================

            If existingCount > 0 Then

                ' ===== Continue series of the current book =====

                Dim lastReceiptNo As Integer = 0
                Dim lastDate As String = ""

                ' The highest PRNo in the book is taken as the last receipt, regardless of date.
                ' The new number must be exactly one more: if the book holds receipts up to 17,
                ' only 18 is accepted, so gaps and back-filling are refused.
                Dim lastQuery As String = "SELECT PRNo, Date FROM BOPR
                               WHERE PRType=@PRType
                               AND BOName=@BOName
                               AND BookNo=@BookNo
                               ORDER BY PRNo DESC
                               LIMIT 1"

                Using lastCmd As New SQLiteCommand(lastQuery, Conn)

                    lastCmd.Parameters.AddWithValue("@PRType", "SB26")
                    lastCmd.Parameters.AddWithValue("@BOName", CBOffice1.Text.Trim())
                    lastCmd.Parameters.AddWithValue("@BookNo", bookno)

                    Using lastReader As SQLiteDataReader = lastCmd.ExecuteReader()

                        If lastReader.Read() Then
                            lastReceiptNo = Convert.ToInt32(lastReader("PRNo"))
                            lastDate = lastReader("Date").ToString()
                        End If

                    End Using

                End Using

                ' Check receipt sequence
                If receiptNo <> lastReceiptNo + 1 Then

                    ' Reached when receiptNo is not lastReceiptNo + 1; the message gives the
                    ' number the user should enter instead.
                    MsgBox("Previous Receipt No : " & lastReceiptNo &
                   vbCrLf &
                   "Expected Receipt No : " & (lastReceiptNo + 1),
                   MsgBoxStyle.Exclamation,
                   "Receipt Continuity Error")

                    Exit Sub

                End If

                ' Check date continuity
                Dim lastParsedDate As Date

                ' The stored Date is the dd-MM-yyyy text written by the insert; if it does not
                ' parse, the date order check is skipped and the save continues. A receipt on the
                ' same day as the previous one passes, because only a strictly earlier date is
                ' refused.
                If Date.TryParseExact(lastDate,
                              "dd-MM-yyyy",
                              CultureInfo.InvariantCulture,
                              DateTimeStyles.None,
                              lastParsedDate) Then

                    If currentdate < lastParsedDate Then

                        MsgBox("Receipt date cannot be earlier than previous receipt date (" & lastDate & ")",
                       MsgBoxStyle.Exclamation)

                        Exit Sub

                    End If

                End If

            Else

                ' ===== First entry for new book =====

                Dim prevBook As Integer = 0
                Dim prevReceipt As Integer = 0
                Dim hasPrevious As Boolean = False

                ' Finds the office's most recent SB26 receipt across all books. The dd-MM-yyyy
                ' text is reordered into yyyy-MM-dd with substr (year from position 7, month from
                ' 4, day from 1), so text sorting follows calendar order. PRNo DESC breaks ties on
                ' the same date.
                Dim prevQuery As String = "SELECT BookNo,PRNo FROM BOPR
                               WHERE PRType=@PRType
                               AND BOName=@BOName
                               ORDER BY substr(Date,7,4)||'-'||substr(Date,4,2)||'-'||substr(Date,1,2) DESC, PRNo DESC
                               LIMIT 1"

                Using prevCmd As New SQLiteCommand(prevQuery, Conn)

                    prevCmd.Parameters.AddWithValue("@PRType", "SB26")
                    prevCmd.Parameters.AddWithValue("@BOName", CBOffice1.Text.Trim())

                    Using prevReader As SQLiteDataReader = prevCmd.ExecuteReader()

                        If prevReader.Read() Then

                            hasPrevious = True

                            prevBook = Convert.ToInt32(prevReader("BookNo"))
                            prevReceipt = Convert.ToInt32(prevReader("PRNo"))

                        End If

                    End Using

                End Using

                ' When the office has no SB26 receipts at all, no book rules apply, and any
                ' receipt number within the limit starts the first book.
                If hasPrevious Then

                    ' An unfinished previous book blocks opening a new one. With limit 50 and a
                    ' latest receipt of 30 in book 4, the user is told that book 4 is incomplete
                    ' and that 31 is expected.
                    If prevReceipt < maxReceiptsPerBook Then

                        MsgBox("Previous receipt book " & prevBook &
                       " is not complete." & vbCrLf &
                       "Expected receipt is " & prevReceipt + 1,
                       MsgBoxStyle.Exclamation)

                        Exit Sub

                    End If

                    ' A full previous book requires the new book to start at 1. A previous receipt
                    ' above the current limit, which can occur if the limit box holds a smaller
                    ' value than before, meets neither condition and lets any number through.
                    If prevReceipt = maxReceiptsPerBook Then

                        If receiptNo <> 1 Then

                            MsgBox("Previous receipt book ended with Receipt No  " & maxReceiptsPerBook &
                           vbCrLf &
                           "New receipt book must start with Receipt No 1.",
                           MsgBoxStyle.Exclamation)

                            Exit Sub

                        End If

                    End If

                End If

            End If

            ' =========================
            ' CANCELLED RECEIPT CHECK
            ' =========================

            Dim isCancelled As Boolean = False

            ' BOPRC lists receipt numbers marked as cancelled. A listed receipt can only be saved
            ' with the remark Cancelled; unlisted receipts accept any remark, including Cancelled.
            Dim cancelQuery As String = "SELECT COUNT(*) FROM BOPRC
                                         WHERE PRType=@PRType
                                         AND BOName=@BOName
                                         AND BookNo=@BookNo
                                         AND PRNo=@PRNo"

            Using cancelCmd As New SQLiteCommand(cancelQuery, Conn)

                cancelCmd.Parameters.AddWithValue("@PRType", "SB26")
                cancelCmd.Parameters.AddWithValue("@BOName", CBOffice1.Text.Trim())
                cancelCmd.Parameters.AddWithValue("@BookNo", bookno)
                cancelCmd.Parameters.AddWithValue("@PRNo", receiptNo)

                isCancelled = Convert.ToInt32(cancelCmd.ExecuteScalar()) > 0

            End Using

            If isCancelled Then

                ' UCase makes the comparison case-insensitive, so cancelled and CANCELLED both
                ' pass; surrounding spaces were already removed by Trim.
                If UCase(CBremarks1.Text.Trim()) <> "CANCELLED" Then

                    MsgBox("Receipt No " & receiptNo &
                   " is marked as Cancelled." & vbCrLf &
                   "Remarks must be Cancelled.",
                   MsgBoxStyle.Exclamation)

                    Exit Sub

                End If

            End If

            ' =========================
            ' DATE CONVERT
            ' =========================

            Dim retiredate As String = TBdate1.Text.Trim()

            ' ParseExact cannot fail here, because the same trimmed text already passed
            ' TryParseExact with the same format.
            Dim dateObj As Date = Date.ParseExact(
                                        retiredate,
                                        "dd-MM-yyyy",
                                        CultureInfo.InvariantCulture)

            ' Date keeps the user's dd-MM-yyyy text, which the grids display and the sequence
            ' checks parse. Date1 gets the same day as yyyy-MM-dd, a form that sorts correctly as
            ' text.
            Dim sqliteDate As String = dateObj.ToString("yyyy-MM-dd")


            ' =========================
            ' INSERT RECORD
            ' =========================

            Dim query As String =
            "INSERT INTO BOPR
            (PRType, BOName, Date, Date1, PRNo, BookNo, Remarks)
            VALUES
            (@PRType, @BOName, @Date, @Date1, @PRNo, @BookNo, @Remarks)"

            ' The type is fixed to SB26 regardless of TB26's text, which is only checked for being
            ' non-blank.
            Using cmd As New SQLiteCommand(query, Conn)

                cmd.Parameters.AddWithValue("@PRType", "SB26")
                cmd.Parameters.AddWithValue("@BOName", CBOffice1.Text.Trim())
                cmd.Parameters.AddWithValue("@Date", retiredate)
                cmd.Parameters.AddWithValue("@Date1", sqliteDate)
                cmd.Parameters.AddWithValue("@PRNo", receiptNo)
                cmd.Parameters.AddWithValue("@BookNo", bookno)
                cmd.Parameters.AddWithValue("@Remarks", CBremarks1.Text.Trim())

                cmd.ExecuteNonQuery()

            End Using


            ' Reloads the grid so the new row appears and becomes the selected last receipt.
            LoadDgv26()


            MsgBox("SB26 Receipt saved successfully.", MsgBoxStyle.Information)

            ' Only the receipt number is cleared. Office, date and book number stay, so the next
            ' receipt in the same book can be typed straight away.
            TBRno1.Text = ""
            TBRno1.Focus()

            CBremarks1.SelectedIndex = 0

        Catch ex As Exception
            ' Any database or conversion exception is shown by its message text. Since the insert
            ' is the only write, a failure before it leaves BOPR unchanged.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Fills Dgv26 with the selected office's SB26 receipts in book-then-receipt order, appends one
    ''' blank row, and selects the last real receipt.
    ''' </summary>
    Private Sub LoadDgv26()

        Try

            ' Do not load until office is selected
            If CBOffice1.Text.Trim() = "" Then
                ' With no office chosen, the grid is emptied and no query runs.
                Dgv26.DataSource = Nothing
                Exit Sub
            End If

            ' The column aliases become the DataTable column names, so the blank row below must
            ' use the same names, including the spaces.
            Dim query As String =
            "SELECT 
            Date AS [Date],
            BookNo AS [Book No],
            PRNo AS [Receipt No],
            Remarks AS [Remarks]
         FROM BOPR
         WHERE PRType='SB26'
         AND BOName=@BOName
         ORDER BY BookNo ASC, PRNo ASC"

            Dim dt As New DataTable()

            Using da As New SQLiteDataAdapter(query, Conn)

                da.SelectCommand.Parameters.AddWithValue(
                "@BOName",
                CBOffice1.Text.Trim()
            )

                da.Fill(dt)

                ' The blank row is appended after the data. With AllowUserToAddRows off it is the
                ' grid's final row, which is why the selection below counts back two rows.
                Dim newRow As DataRow = dt.NewRow()

                newRow("Date") = DBNull.Value
                newRow("Book No") = DBNull.Value
                newRow("Receipt No") = DBNull.Value
                newRow("Remarks") = ""

                dt.Rows.Add(newRow)

                Dgv26.DataSource = dt

            End Using

            Dgv26.DataSource = dt

            With Dgv26

                ' These display settings are applied on every load, making the grid read-only with
                ' single full-row selection and no row headers.
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .ReadOnly = True
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                .RowHeadersVisible = False
                .DefaultCellStyle.Font = New Font("Segoe UI", 12, FontStyle.Regular)
                .ColumnHeadersDefaultCellStyle.Font = New Font("Segoe UI", 12, FontStyle.Bold)

            End With

            ' A row count above 1 means at least one real receipt besides the blank row. With
            ' three receipts the grid has four rows, so index 2, the third receipt, is selected,
            ' made current and scrolled to be the first displayed row.
            If Dgv26.Rows.Count > 1 Then

                Dim lastRowIndex As Integer = Dgv26.Rows.Count - 2

                Dgv26.ClearSelection()

                Dgv26.Rows(lastRowIndex).Selected = True

                Dgv26.CurrentCell = Dgv26.Rows(lastRowIndex).Cells(0)

                Dgv26.FirstDisplayedScrollingRowIndex = lastRowIndex

            End If

        Catch ex As Exception

            MsgBox("Error loading SB26 records." & vbCrLf & ex.Message,
               MsgBoxStyle.Critical)

        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as LoadDgv26, but for the SB28 receipts of the office in CBOffice2, shown in
    ''' Dgv28.
    ''' </summary>
    Private Sub LoadDgv28()

        Try

            If CBOffice2.Text.Trim() = "" Then
                Dgv28.DataSource = Nothing
                Exit Sub
            End If

            Dim query As String =
            "SELECT 
            Date AS [Date],
            BookNo AS [Book No],
            PRNo AS [Receipt No],
            Remarks AS [Remarks]
         FROM BOPR
         WHERE PRType='SB28'
         AND BOName=@BOName
         ORDER BY BookNo ASC, PRNo ASC"

            Dim dt As New DataTable()

            Using da As New SQLiteDataAdapter(query, Conn)

                da.SelectCommand.Parameters.AddWithValue(
                "@BOName",
                CBOffice2.Text.Trim()
            )

                da.Fill(dt)

                Dim newRow As DataRow = dt.NewRow()

                newRow("Date") = DBNull.Value
                newRow("Book No") = DBNull.Value
                newRow("Receipt No") = DBNull.Value
                newRow("Remarks") = ""

                dt.Rows.Add(newRow)

                Dgv28.DataSource = dt

            End Using

            Dgv28.DataSource = dt

            With Dgv28
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .ReadOnly = True
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                .DefaultCellStyle.Font = New Font("Segoe UI", 12, FontStyle.Regular)
                .ColumnHeadersDefaultCellStyle.Font = New Font("Segoe UI", 12, FontStyle.Bold)
                .RowHeadersVisible = False
            End With

            ' Selects the last real receipt, skipping the appended blank row, as LoadDgv26 does.
            If Dgv28.Rows.Count > 1 Then

                Dim lastRowIndex28 As Integer = Dgv28.Rows.Count - 2

                Dgv28.ClearSelection()

                Dgv28.Rows(lastRowIndex28).Selected = True

                Dgv28.CurrentCell = Dgv28.Rows(lastRowIndex28).Cells(0)

                Dgv28.FirstDisplayedScrollingRowIndex = lastRowIndex28

            End If


        Catch ex As Exception
            MsgBox("Error loading SB28 records." & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub
    ''' <summary>
    ''' Same pattern as LoadDgv26, but for the MS87 receipts of the office in CBOffice3, shown in
    ''' Dgv87.
    ''' </summary>
    Private Sub LoadDgv87()

        Try

            If CBOffice3.Text.Trim() = "" Then
                Dgv87.DataSource = Nothing
                Exit Sub
            End If

            Dim query As String =
            "SELECT 
            Date AS [Date],
            BookNo AS [Book No],
            PRNo AS [Receipt No],
            Remarks AS [Remarks]
         FROM BOPR
         WHERE PRType='MS87'
         AND BOName=@BOName
         ORDER BY BookNo ASC, PRNo ASC"

            Dim dt As New DataTable()

            Using da As New SQLiteDataAdapter(query, Conn)

                da.SelectCommand.Parameters.AddWithValue(
                "@BOName",
                CBOffice3.Text.Trim()
            )

                da.Fill(dt)

                Dim newRow As DataRow = dt.NewRow()

                newRow("Date") = DBNull.Value
                newRow("Book No") = DBNull.Value
                newRow("Receipt No") = DBNull.Value
                newRow("Remarks") = ""

                dt.Rows.Add(newRow)

                Dgv87.DataSource = dt

            End Using

            Dgv87.DataSource = dt

            With Dgv87
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .ReadOnly = True
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                .DefaultCellStyle.Font = New Font("Segoe UI", 12, FontStyle.Regular)
                .ColumnHeadersDefaultCellStyle.Font = New Font("Segoe UI", 12, FontStyle.Bold)
                .RowHeadersVisible = False
            End With

            If Dgv87.Rows.Count > 1 Then

                Dim lastRowIndex87 As Integer = Dgv87.Rows.Count - 2

                Dgv87.ClearSelection()

                Dgv87.Rows(lastRowIndex87).Selected = True

                Dgv87.CurrentCell = Dgv87.Rows(lastRowIndex87).Cells(0)

                Dgv87.FirstDisplayedScrollingRowIndex = lastRowIndex87

            End If


        Catch ex As Exception
            MsgBox("Error loading MS87 records." & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Changing the office clears the book number first, so a value from the previous office does
    ''' not remain when no current book is found. The grid reload then shows the new office's
    ''' receipts.
    ''' </summary>
    Private Sub CBOffice1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBOffice1.SelectedIndexChanged
        TBRBno1.Text = ""
        LoadCurrentBookNo()
        LoadDgv26()
        LoadDgvc26()
    End Sub
    ''' <summary>
    ''' Pre-fills TBRBno1 with the book of the office's most recent SB26 receipt, but only while
    ''' that book has room. The receipt is chosen by the same date-then-PRNo ordering that
    ''' btn26_Click uses for a new book. With limit 50, a latest receipt of 50 leaves the box empty
    ''' so the user must type a new book number, while 49 fills in the book. An office with no
    ''' receipts also leaves the box empty.
    ''' </summary>
    Private Sub LoadCurrentBookNo()

        Try

            TBRBno1.Clear()

            If CBOffice1.Text.Trim() = "" Then Exit Sub

            Dim maxReceiptsPerBook As Integer
            ' Uses the same limit box and fallback of 50 as btn26_Click, so the pre-filled book
            ' and the save rules agree on when a book is full.
            If Not Integer.TryParse(TB26Max.Text.Trim(), maxReceiptsPerBook) Then
                maxReceiptsPerBook = 50
            End If

            Dim query As String =
            "SELECT BookNo,PRNo FROM BOPR
         WHERE PRType='SB26'
         AND BOName=@BOName
         ORDER BY substr(Date,7,4)||'-'||substr(Date,4,2)||'-'||substr(Date,1,2) DESC, PRNo DESC
         LIMIT 1"

            Using cmd As New SQLiteCommand(query, Conn)

                cmd.Parameters.AddWithValue("@BOName", CBOffice1.Text.Trim())

                Using reader As SQLiteDataReader = cmd.ExecuteReader()

                    If reader.Read() Then

                        Dim bookno As Integer = Convert.ToInt32(reader("BookNo"))
                        Dim prno As Integer = Convert.ToInt32(reader("PRNo"))


                        If prno < maxReceiptsPerBook Then

                            TBRBno1.Text = bookno.ToString()
                        Else
                            TBRBno1.Clear()

                        End If

                    End If

                End Using

            End Using

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub
    ''' <summary>
    ''' SB28 counterpart of CBOffice1_SelectedIndexChanged, using CBOffice2, TBRBno2 and Dgv28.
    ''' </summary>
    Private Sub CBOffice2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBOffice2.SelectedIndexChanged
        TBRBno2.Text = ""
        LoadCurrentBookNo28()
        LoadDgv28()
        LoadDgvc28()
    End Sub
    ''' <summary>
    ''' MS87 version of LoadCurrentBookNo for CBOffice3 and TBRBno3; it reads TB87Max, with a
    ''' fallback limit of 100 rather than 50.
    ''' </summary>
    Private Sub LoadCurrentBookNo87()

        Try

            TBRBno3.Clear()

            If CBOffice3.Text.Trim() = "" Then Exit Sub

            Dim maxReceiptsPerBook As Integer
            If Not Integer.TryParse(TB87Max.Text.Trim(), maxReceiptsPerBook) Then
                maxReceiptsPerBook = 100
            End If

            Dim query As String =
            "SELECT BookNo,PRNo FROM BOPR
         WHERE PRType='MS87'
         AND BOName=@BOName
         ORDER BY substr(Date,7,4)||'-'||substr(Date,4,2)||'-'||substr(Date,1,2) DESC, PRNo DESC
         LIMIT 1"

            Using cmd As New SQLiteCommand(query, Conn)

                cmd.Parameters.AddWithValue("@BOName", CBOffice3.Text.Trim())

                Using reader As SQLiteDataReader = cmd.ExecuteReader()

                    If reader.Read() Then

                        Dim bookno As Integer = Convert.ToInt32(reader("BookNo"))
                        Dim prno As Integer = Convert.ToInt32(reader("PRNo"))


                        If prno < maxReceiptsPerBook Then

                            TBRBno3.Text = bookno.ToString()
                        Else
                            TBRBno3.Clear()

                        End If

                    End If

                End Using

            End Using

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub
    ''' <summary>
    ''' MS87 counterpart of CBOffice1_SelectedIndexChanged, using CBOffice3, TBRBno3 and Dgv87.
    ''' </summary>
    Private Sub CBOffice3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBOffice3.SelectedIndexChanged
        TBRBno3.Text = ""
        LoadCurrentBookNo87()
        LoadDgv87()
        LoadDgvc87()
    End Sub
    ''' <summary>
    ''' SB28 version of LoadCurrentBookNo for CBOffice2 and TBRBno2; it reads TB28Max, with a
    ''' fallback of 50.
    ''' </summary>
    Private Sub LoadCurrentBookNo28()

        Try

            TBRBno2.Clear()

            If CBOffice2.Text.Trim() = "" Then Exit Sub

            Dim maxReceiptsPerBook As Integer
            If Not Integer.TryParse(TB28Max.Text.Trim(), maxReceiptsPerBook) Then
                maxReceiptsPerBook = 50
            End If

            Dim query As String =
            "SELECT BookNo,PRNo FROM BOPR
         WHERE PRType='SB28'
         AND BOName=@BOName
         ORDER BY substr(Date,7,4)||'-'||substr(Date,4,2)||'-'||substr(Date,1,2) DESC, PRNo DESC
         LIMIT 1"

            Using cmd As New SQLiteCommand(query, Conn)

                cmd.Parameters.AddWithValue("@BOName", CBOffice2.Text.Trim())

                Using reader As SQLiteDataReader = cmd.ExecuteReader()

                    If reader.Read() Then

                        Dim bookno As Integer = Convert.ToInt32(reader("BookNo"))
                        Dim prno As Integer = Convert.ToInt32(reader("PRNo"))


                        If prno < maxReceiptsPerBook Then

                            TBRBno2.Text = bookno.ToString()
                        Else
                            TBRBno2.Clear()

                        End If

                    End If

                End Using

            End Using

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

End Class
