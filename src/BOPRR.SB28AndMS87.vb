' Records SB28 and MS87 receipts for an office and shows cancelled SB26, SB28 and MS87 receipts in
' grids, all through the connection Conn. Each save handler reads its own set of controls and
' validates the input. It then runs a chain of lookups against BOPR (receipt already used, book
' existence, last receipt in the book or latest receipt overall) and BOPRC (cancelled receipts),
' and only then inserts one BOPR row. A failed rule shows a message and leaves before that insert,
' which is the handler's only write. The cancelled-receipt loaders read BOPRC filtered by a fixed
' type and the office chosen in the matching combo box.
Imports System.Data.SQLite
Imports System.Globalization
Partial Public Class BOPRR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves one SB28 receipt from the second set of controls (CBOffice2, TBdate2, TBRno2, TBRBno2,
    ''' CBremarks2). Checks run from cheap to costly: empty fields, then parsing and range, then
    ''' database rules, so no query runs on unparsed input.
    ''' </summary>
    Private Sub btn28_Click(sender As Object, e As EventArgs) Handles btn28.Click
        Try

            ' Each required field is checked after trimming, so whitespace-only input counts as
            ' missing.
            If TB28.Text.Trim = "" Then
                MsgBox("PR Type missing")
                Exit Sub
            End If

            If CBOffice2.Text.Trim = "" Then
                MsgBox("Office missing")
                Exit Sub
            End If

            If TBdate2.Text.Trim = "" Then
                MsgBox("Date missing")
                Exit Sub
            End If

            If TBRno2.Text.Trim = "" Then
                MsgBox("Receipt No missing")
                Exit Sub
            End If

            If TBRBno2.Text.Trim = "" Then
                MsgBox("Book No missing")
                Exit Sub
            End If

            If CBremarks2.Text.Trim = "" Then
                MsgBox("Remarks missing")
                Exit Sub
            End If

            ' Get max receipt limit
            Dim maxReceipt As Integer
            ' An empty or non-numeric limit falls back to 50. A parsed value is used as is, so a
            ' limit of 0 rejects every receipt number in the range check below.
            If Not Integer.TryParse(TB28Max.Text.Trim(), maxReceipt) Then
                maxReceipt = 50 ' fallback default
            End If
            Dim receiptDate As Date
            ' The date must be exactly dd-MM-yyyy in the invariant culture: a single-digit day or
            ' month, or slashes instead of dashes, fails here. The parsed value is kept for the
            ' chronology check against the book's last receipt.
            If Not Date.TryParseExact(TBdate2.Text.Trim, "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, receiptDate) Then
                MsgBox("Invalid date format." & vbCrLf & "Use DD-MM-YYYY", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            Dim rcpNo As Integer
            If Not Integer.TryParse(TBRno2.Text.Trim, rcpNo) Then
                MsgBox("Invalid Receipt Number")
                Exit Sub
            End If

            ' Validate receipt number must be greater than zero
            If rcpNo < 1 Then
                MsgBox("Receipt Number must be greater than zero.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' Validate receipt number does not exceed maximum
            If rcpNo > maxReceipt Then
                ' With the fallback limit 50, receipt 51 stops here before any query runs.
                MsgBox("SB28 Receipt Number cannot exceed  " & maxReceipt, MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            Dim bookNo As Integer
            ' The book number has no range check, so any integer, including zero or a negative
            ' one, goes on to the lookups.
            If Not Integer.TryParse(TBRBno2.Text.Trim, bookNo) Then
                MsgBox("Invalid Book Number")
                Exit Sub
            End If


            ' A receipt number is unique per type, office and book. If a matching row exists, the
            ' stored date it was used on is shown and nothing is saved.
            Using checkCmd As New SQLiteCommand(
"SELECT Date FROM BOPR WHERE PRType=@PRType AND BOName=@BOName AND BookNo=@BookNo AND PRNo=@PRNo", Conn)

                checkCmd.Parameters.AddWithValue("@PRType", "SB28")
                checkCmd.Parameters.AddWithValue("@BOName", CBOffice2.Text.Trim)
                checkCmd.Parameters.AddWithValue("@BookNo", bookNo)
                checkCmd.Parameters.AddWithValue("@PRNo", rcpNo)

                ' The reader is closed explicitly on both the reject path and the continue path,
                ' so the connection is free for the next command.
                Dim rdr As SQLiteDataReader = checkCmd.ExecuteReader()

                If rdr.Read() Then
                    Dim usedDate As String = rdr("Date").ToString()

                    MsgBox(
            "Receipt No " & rcpNo &
            " was already used on " & usedDate,
            MsgBoxStyle.Exclamation
        )

                    rdr.Close()
                    Exit Sub
                End If

                rdr.Close()
            End Using

            ' The count only decides which sequence rule applies: continuing an existing book or
            ' opening a new one.
            Dim bookExists As Integer = 0
            Using bookCountCmd As New SQLiteCommand(
    "SELECT COUNT(*) FROM BOPR WHERE PRType=@PRType AND BOName=@BOName AND BookNo=@BookNo", Conn)

                bookCountCmd.Parameters.AddWithValue("@PRType", "SB28")
                bookCountCmd.Parameters.AddWithValue("@BOName", CBOffice2.Text.Trim)
                bookCountCmd.Parameters.AddWithValue("@BookNo", bookNo)

                bookExists = Convert.ToInt32(bookCountCmd.ExecuteScalar())
            End Using

            If bookExists > 0 Then

                ' Book already exists inside database
                ' Normal receipt sequence validation

                Dim lastReceiptNo As Integer = 0
                Dim lastReceiptDate As String = ""

                ' The highest PRNo in this book is taken as its last receipt, and the new number
                ' must be exactly one higher. Example: book 3 holds receipts up to 17, so only 18
                ' passes.
                Using lastReceiptCmd As New SQLiteCommand(
        "SELECT PRNo, Date FROM BOPR WHERE PRType=@PRType AND BOName=@BOName AND BookNo=@BookNo ORDER BY PRNo DESC LIMIT 1", Conn)

                    lastReceiptCmd.Parameters.AddWithValue("@PRType", "SB28")
                    lastReceiptCmd.Parameters.AddWithValue("@BOName", CBOffice2.Text.Trim)
                    lastReceiptCmd.Parameters.AddWithValue("@BookNo", bookNo)

                    Using rdrRcp As SQLiteDataReader = lastReceiptCmd.ExecuteReader()
                        If rdrRcp.Read() Then
                            lastReceiptNo = Convert.ToInt32(rdrRcp("PRNo"))
                            lastReceiptDate = rdrRcp("Date").ToString()
                        End If
                    End Using
                End Using

                ' Receipt continuity validation

                If Not rcpNo = lastReceiptNo + 1 Then
                    MsgBox(
                "Previous Receipt No : " & lastReceiptNo & vbCrLf &
                "Expected Receipt No : " & (lastReceiptNo + 1),
                MsgBoxStyle.Exclamation, "Receipt Continuity Error"
            )
                    Exit Sub
                End If

                ' Date validation

                Dim dtLastReceiptDate As Date

                ' The stored Date text is expected in dd-MM-yyyy form. If it does not parse, the
                ' chronology check is skipped and only continuity applies. An equal date passes,
                ' because only an earlier date is rejected.
                If Date.TryParseExact(lastReceiptDate, "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, dtLastReceiptDate) Then

                    ' Compare dates properly
                    If receiptDate < dtLastReceiptDate Then
                        MsgBox(
            "Receipt date cannot be earlier than previous receipt date (" & lastReceiptDate & ")",
            MsgBoxStyle.Exclamation
        )
                        Exit Sub
                    End If

                End If

            Else

                ' New Book Allowed ONLY if previous book completed
                ' Validation using latest DATE instead of BookNo
                Dim prevBookNo As Integer = 0
                Dim prevLastReceiptNo As Integer = 0
                Dim prevExists As Boolean = False

                ' Finds the office's most recent SB28 row across all books. substr takes
                ' characters 7-10, 4-5 and 1-2 of the dd-MM-yyyy text and joins them as
                ' yyyy-MM-dd, so the text sorts chronologically. PRNo breaks ties within the same
                ' day.
                Using prevCmd As New SQLiteCommand(
        "SELECT BookNo,PRNo FROM BOPR WHERE PRType=@PRType AND BOName=@BOName ORDER BY substr(Date,7,4)||'-'||substr(Date,4,2)||'-'||substr(Date,1,2) DESC, PRNo DESC LIMIT 1", Conn)

                    prevCmd.Parameters.AddWithValue("@PRType", "SB28")
                    prevCmd.Parameters.AddWithValue("@BOName", CBOffice2.Text.Trim)

                    Using rdrPrev As SQLiteDataReader = prevCmd.ExecuteReader()
                        If rdrPrev.Read() Then
                            prevExists = True
                            prevBookNo = Convert.ToInt32(rdrPrev("BookNo"))
                            prevLastReceiptNo = Convert.ToInt32(rdrPrev("PRNo"))
                        End If
                    End Using
                End Using

                ' With no earlier SB28 row for the office, any book number and any receipt number
                ' from 1 to the limit is accepted as the first entry.
                If prevExists Then

                    ' Previous book not completed
                    If prevLastReceiptNo < maxReceipt Then
                        ' Example with limit 50: if the latest row is book 3 receipt 42, opening
                        ' any new book is refused and 43 is named as the next receipt for book 3.
                        MsgBox(
            "Previous receipt book " & prevBookNo & " is not complete." & vbCrLf &
            "Expected receipt is " & (prevLastReceiptNo + 1),
            MsgBoxStyle.Exclamation
        )
                        Exit Sub
                    End If

                    ' Correct book completed - new book must start with 1
                    If prevLastReceiptNo = maxReceipt Then
                        ' Book 3 ending at 50 means the new book must begin at 1. If the latest
                        ' receipt is above the current limit, neither check fires and the new book
                        ' may start anywhere in range.
                        If Not rcpNo = 1 Then
                            MsgBox(
                "Previous receipt book ended with Receipt No  " & maxReceipt & vbCrLf &
                "New receipt book must start with Receipt No 1.",
                MsgBoxStyle.Exclamation
            )
                            Exit Sub
                        End If
                    End If

                End If


            End If

            ' Check cancelled receipt rule
            Dim isCancelled As Boolean = False
            ' BOPRC lists receipts marked as cancelled. A receipt found there may still be saved,
            ' but only with Cancelled as its remark.
            Using cancelCmd As New SQLiteCommand(
"SELECT COUNT(*) FROM BOPRC WHERE PRType=@PRType AND BOName=@BOName AND BookNo=@BookNo AND PRNo=@PRNo", Conn)

                cancelCmd.Parameters.AddWithValue("@PRType", "SB28")
                cancelCmd.Parameters.AddWithValue("@BOName", CBOffice2.Text.Trim)
                cancelCmd.Parameters.AddWithValue("@BookNo", bookNo)
                cancelCmd.Parameters.AddWithValue("@PRNo", rcpNo)

                isCancelled = Convert.ToInt32(cancelCmd.ExecuteScalar()) > 0
            End Using

            ' UCase makes the match case-insensitive. The rule works in one direction only: a
            ' receipt not in BOPRC may still be saved with the remark Cancelled.
            If isCancelled AndAlso UCase(CBremarks2.Text.Trim) <> "CANCELLED" Then
                MsgBox(
        "Receipt No " & rcpNo & " is marked as Cancelled." & vbCrLf &
        "Remarks must be Cancelled.",
        MsgBoxStyle.Exclamation
    )
                Exit Sub
            End If

            ' Convert date to DB format yyyy-MM-dd
            Dim inputDate As String = TBdate2.Text.Trim()
            ' ParseExact cannot fail here, because the same trimmed text already passed
            ' TryParseExact above. Both forms are stored: Date keeps the dd-MM-yyyy text that the
            ' lookups read, and Date1 holds the yyyy-MM-dd form.
            Dim dateValue As Date = Date.ParseExact(inputDate, "dd-MM-yyyy", CultureInfo.InvariantCulture)
            Dim dateDb As String = dateValue.ToString("yyyy-MM-dd")

            Using cmd As New SQLiteCommand(
        "INSERT INTO BOPR (PRType, BOName, Date, Date1, PRNo, BookNo, Remarks) VALUES (@PRType, @BOName, @Date, @Date1, @PRNo, @BookNo, @Remarks)", Conn)

                cmd.Parameters.AddWithValue("@PRType", "SB28")
                cmd.Parameters.AddWithValue("@BOName", CBOffice2.Text.Trim)
                cmd.Parameters.AddWithValue("@Date", inputDate)
                cmd.Parameters.AddWithValue("@Date1", dateDb)
                cmd.Parameters.AddWithValue("@PRNo", rcpNo)
                cmd.Parameters.AddWithValue("@BookNo", bookNo)
                cmd.Parameters.AddWithValue("@Remarks", CBremarks2.Text.Trim)

                ' Every earlier rule exits before reaching this point, so a row is written only
                ' after all checks pass.
                cmd.ExecuteNonQuery()
            End Using


            ' If the reload or the reset below throws, the row is already saved but only the error
            ' message is shown.
            LoadDgv28()


            MsgBox("SB28 Receipt saved successfully.",
                           MsgBoxStyle.Information)
            ' Only the receipt number is cleared, keeping office, date and book for the next
            ' receipt in sequence. Remarks go back to the first list item.
            TBRno2.Text = ""
            TBRno2.Focus()
            CBremarks2.SelectedIndex = 0


        Catch ex As Exception
            ' Any database or conversion error ends up here as a message; the handler never
            ' rethrows.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Saves one MS87 receipt with the same rule chain as btn28_Click. It reads the third set of
    ''' controls and uses MS87 in every query and in the insert.
    ''' </summary>
    Private Sub btn87_Click(sender As Object, e As EventArgs) Handles btn87.Click
        Try

            If TB87.Text.Trim = "" Then
                MsgBox("PR Type missing")
                Exit Sub
            End If

            If CBOffice3.Text.Trim = "" Then
                MsgBox("Office missing")
                Exit Sub
            End If

            If TBdate3.Text.Trim = "" Then
                MsgBox("Date missing")
                Exit Sub
            End If

            If TBRno3.Text.Trim = "" Then
                MsgBox("Receipt No missing")
                Exit Sub
            End If

            If TBRBno3.Text.Trim = "" Then
                MsgBox("Book No missing")
                Exit Sub
            End If

            If CBremarks3.Text.Trim = "" Then
                MsgBox("Remarks missing")
                Exit Sub
            End If

            ' Get max receipt limit
            Dim maxReceipt As Integer
            If Not Integer.TryParse(TB87Max.Text.Trim(), maxReceipt) Then
                ' The MS87 fallback limit is 100 rather than 50, so with TB87Max empty, receipts 1
                ' to 100 are allowed per book.
                maxReceipt = 100 ' fallback default
            End If
            Dim receiptDate As Date
            If Not Date.TryParseExact(TBdate3.Text.Trim, "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, receiptDate) Then
                MsgBox("Invalid date format." & vbCrLf & "Use DD-MM-YYYY", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            Dim rcpNo As Integer
            If Not Integer.TryParse(TBRno3.Text.Trim, rcpNo) Then
                MsgBox("Invalid Receipt Number")
                Exit Sub
            End If
            ' Validate receipt number must be greater than zero
            If rcpNo < 1 Then
                MsgBox("Receipt Number must be greater than zero.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' Validate receipt number does not exceed maximum
            If rcpNo > maxReceipt Then
                MsgBox("MS87 Receipt Number cannot exceed ." & maxReceipt, MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            Dim bookNo As Integer
            If Not Integer.TryParse(TBRBno3.Text.Trim, bookNo) Then
                MsgBox("Invalid Book Number")
                Exit Sub
            End If

            ' This duplicate check is scoped to MS87, this office and this book. The reader is
            ' closed on both paths before the next command.
            Using checkCmd As New SQLiteCommand(
"SELECT Date FROM BOPR WHERE PRType=@PRType AND BOName=@BOName AND BookNo=@BookNo AND PRNo=@PRNo", Conn)

                checkCmd.Parameters.AddWithValue("@PRType", "MS87")
                checkCmd.Parameters.AddWithValue("@BOName", CBOffice3.Text.Trim)
                checkCmd.Parameters.AddWithValue("@BookNo", bookNo)
                checkCmd.Parameters.AddWithValue("@PRNo", rcpNo)

                Dim rdr As SQLiteDataReader = checkCmd.ExecuteReader()

                If rdr.Read() Then
                    Dim usedDate As String = rdr("Date").ToString()

                    MsgBox(
            "Receipt No " & rcpNo &
            " was already used on " & usedDate,
            MsgBoxStyle.Exclamation
        )

                    rdr.Close()
                    Exit Sub
                End If

                rdr.Close()
            End Using


            Dim bookExists As Integer = 0
            Using bookCountCmd As New SQLiteCommand(
    "SELECT COUNT(*) FROM BOPR WHERE PRType=@PRType AND BOName=@BOName AND BookNo=@BookNo", Conn)

                bookCountCmd.Parameters.AddWithValue("@PRType", "MS87")
                bookCountCmd.Parameters.AddWithValue("@BOName", CBOffice3.Text.Trim)
                bookCountCmd.Parameters.AddWithValue("@BookNo", bookNo)

                bookExists = Convert.ToInt32(bookCountCmd.ExecuteScalar())
            End Using

            If bookExists > 0 Then

                ' Book already exists inside database
                ' Normal receipt sequence validation

                Dim lastReceiptNo As Integer = 0
                Dim lastReceiptDate As String = ""

                ' Example: if MS87 book 2 ends at receipt 64, only 65 is accepted, and its date
                ' must not be earlier than the date of receipt 64.
                Using lastReceiptCmd As New SQLiteCommand(
        "SELECT PRNo, Date FROM BOPR WHERE PRType=@PRType AND BOName=@BOName AND BookNo=@BookNo ORDER BY PRNo DESC LIMIT 1", Conn)

                    lastReceiptCmd.Parameters.AddWithValue("@PRType", "MS87")
                    lastReceiptCmd.Parameters.AddWithValue("@BOName", CBOffice3.Text.Trim)
                    lastReceiptCmd.Parameters.AddWithValue("@BookNo", bookNo)

                    Using rdrRcp As SQLiteDataReader = lastReceiptCmd.ExecuteReader()
                        If rdrRcp.Read() Then
                            lastReceiptNo = Convert.ToInt32(rdrRcp("PRNo"))
                            lastReceiptDate = rdrRcp("Date").ToString()
                        End If
                    End Using
                End Using

                ' Receipt continuity validation

                If Not rcpNo = lastReceiptNo + 1 Then
                    MsgBox(
                "Previous Receipt No : " & lastReceiptNo & vbCrLf &
                "Expected Receipt No : " & (lastReceiptNo + 1),
                MsgBoxStyle.Exclamation, "Receipt Continuity Error"
            )
                    Exit Sub
                End If

                ' Date validation

                Dim dtLastReceiptDate As Date

                If Date.TryParseExact(lastReceiptDate, "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, dtLastReceiptDate) Then

                    ' Compare dates properly
                    If receiptDate < dtLastReceiptDate Then
                        MsgBox(
            "Receipt date cannot be earlier than previous receipt date (" & lastReceiptDate & ")",
            MsgBoxStyle.Exclamation
        )
                        Exit Sub
                    End If

                End If

            Else

                ' New Book Allowed ONLY if previous book completed
                ' Validation using latest DATE instead of BookNo
                Dim prevBookNo As Integer = 0
                Dim prevLastReceiptNo As Integer = 0
                Dim prevExists As Boolean = False

                ' Takes the latest MS87 row for the office across all its books, ordered by the
                ' rebuilt yyyy-MM-dd date and then by PRNo.
                Using prevCmd As New SQLiteCommand(
        "SELECT BookNo,PRNo FROM BOPR WHERE PRType=@PRType AND BOName=@BOName ORDER BY substr(Date,7,4)||'-'||substr(Date,4,2)||'-'||substr(Date,1,2) DESC, PRNo DESC LIMIT 1", Conn)

                    prevCmd.Parameters.AddWithValue("@PRType", "MS87")
                    prevCmd.Parameters.AddWithValue("@BOName", CBOffice3.Text.Trim)

                    Using rdrPrev As SQLiteDataReader = prevCmd.ExecuteReader()
                        If rdrPrev.Read() Then
                            prevExists = True
                            prevBookNo = Convert.ToInt32(rdrPrev("BookNo"))
                            prevLastReceiptNo = Convert.ToInt32(rdrPrev("PRNo"))
                        End If
                    End Using
                End Using

                If prevExists Then

                    ' Previous book not completed
                    If prevLastReceiptNo < maxReceipt Then
                        ' With limit 100, a latest receipt of 99 blocks any new book and points
                        ' back to receipt 100.
                        MsgBox(
            "Previous receipt book " & prevBookNo & " is not complete." & vbCrLf &
            "Expected receipt is " & (prevLastReceiptNo + 1),
            MsgBoxStyle.Exclamation
        )
                        Exit Sub
                    End If

                    ' Correct book completed - new book must start with 1
                    If prevLastReceiptNo = maxReceipt Then
                        ' A completed book, whose last receipt equals the limit, forces the new
                        ' book to start at receipt 1.
                        If Not rcpNo = 1 Then
                            MsgBox(
                "Previous receipt book ended with Receipt No ." & maxReceipt & vbCrLf &
                "New receipt book must start with Receipt No 1.",
                MsgBoxStyle.Exclamation
            )
                            Exit Sub
                        End If
                    End If

                End If


            End If

            ' Check cancelled receipt rule
            Dim isCancelled As Boolean = False
            ' A cancelled MS87 receipt for this office, book and number requires the remark
            ' Cancelled.
            Using cancelCmd As New SQLiteCommand(
"SELECT COUNT(*) FROM BOPRC WHERE PRType=@PRType AND BOName=@BOName AND BookNo=@BookNo AND PRNo=@PRNo", Conn)

                cancelCmd.Parameters.AddWithValue("@PRType", "MS87")
                cancelCmd.Parameters.AddWithValue("@BOName", CBOffice3.Text.Trim)
                cancelCmd.Parameters.AddWithValue("@BookNo", bookNo)
                cancelCmd.Parameters.AddWithValue("@PRNo", rcpNo)

                isCancelled = Convert.ToInt32(cancelCmd.ExecuteScalar()) > 0
            End Using

            If isCancelled AndAlso UCase(CBremarks3.Text.Trim) <> "CANCELLED" Then
                MsgBox(
        "Receipt No " & rcpNo & " is marked as Cancelled." & vbCrLf &
        "Remarks must be Cancelled.",
        MsgBoxStyle.Exclamation
    )
                Exit Sub
            End If

            ' Convert date to DB format yyyy-MM-dd
            Dim inputDate As String = TBdate3.Text.Trim()
            ' This cannot fail, because the same text already passed TryParseExact earlier.
            Dim dateValue As Date = Date.ParseExact(inputDate, "dd-MM-yyyy", CultureInfo.InvariantCulture)
            Dim dateDb As String = dateValue.ToString("yyyy-MM-dd")

            Using cmd As New SQLiteCommand(
        "INSERT INTO BOPR (PRType, BOName, Date, Date1, PRNo, BookNo, Remarks) VALUES (@PRType, @BOName, @Date, @Date1, @PRNo, @BookNo, @Remarks)", Conn)

                cmd.Parameters.AddWithValue("@PRType", "MS87")
                cmd.Parameters.AddWithValue("@BOName", CBOffice3.Text.Trim)
                cmd.Parameters.AddWithValue("@Date", inputDate)
                cmd.Parameters.AddWithValue("@Date1", dateDb)
                cmd.Parameters.AddWithValue("@PRNo", rcpNo)
                cmd.Parameters.AddWithValue("@BookNo", bookNo)
                cmd.Parameters.AddWithValue("@Remarks", CBremarks3.Text.Trim)

                cmd.ExecuteNonQuery()
            End Using

            LoadDgv87()

            MsgBox("MS87 Receipt saved successfully.",
                           MsgBoxStyle.Information)
            ' Office, date and book are kept so the next MS87 receipt can be entered directly.
            TBRno3.Text = ""
            TBRno3.Focus()
            CBremarks3.SelectedIndex = 0

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub


    ''' <summary>
    ''' Shows cancelled SB26 receipts for the office in CBOffice1, sorted by book and then by
    ''' receipt. An empty office clears the grid instead of running a query.
    ''' </summary>
    Private Sub LoadDgvc26()
        Try

            If CBOffice1.Text.Trim = "" Then
                Dgvc26.DataSource = Nothing
                Exit Sub
            End If

            ' The type is fixed in the SQL text and only the office is a parameter. The column
            ' aliases become the grid's headers.
            Dim query As String =
            "SELECT BookNo AS [Book No], PRNo AS [Receipt No], Remarks AS [Remarks] FROM BOPRC WHERE PRType='SB26' AND BOName=@BOName ORDER BY BookNo ASC, PRNo ASC"

            Dim dt As New DataTable

            Using da As New SQLiteDataAdapter(query, Conn)
                da.SelectCommand.Parameters.AddWithValue("@BOName", CBOffice1.Text.Trim)
                da.Fill(dt)
            End Using

            ' Grid settings are reapplied after each bind, leaving the grid read-only with
            ' whole-row selection and no row headers.
            Dgvc26.DataSource = dt

            With Dgvc26
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .ReadOnly = True
                .DefaultCellStyle.Font = New Font("Segoe UI", 14)
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                .RowHeadersVisible = False
            End With

        Catch ex As Exception
            ' Failures are shown rather than thrown. If the fill fails, the grid keeps whatever it
            ' showed before.
            MsgBox("Error loading cancelled SB26 receipts." & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Works like LoadDgvc26, but for SB28 and the office in CBOffice2, which is the same office
    ''' control btn28_Click saves with.
    ''' </summary>
    Private Sub LoadDgvc28()
        Try

            If CBOffice2.Text.Trim = "" Then
                Dgvc28.DataSource = Nothing
                Exit Sub
            End If

            Dim query As String =
            "SELECT BookNo AS [Book No], PRNo AS [Receipt No], Remarks AS [Remarks] FROM BOPRC WHERE PRType='SB28' AND BOName=@BOName ORDER BY BookNo ASC, PRNo ASC"

            Dim dt As New DataTable

            Using da As New SQLiteDataAdapter(query, Conn)
                da.SelectCommand.Parameters.AddWithValue("@BOName", CBOffice2.Text.Trim)
                da.Fill(dt)
            End Using

            Dgvc28.DataSource = dt

            With Dgvc28
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .ReadOnly = True
                .DefaultCellStyle.Font = New Font("Segoe UI", 14)
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                .RowHeadersVisible = False
            End With

        Catch ex As Exception
            MsgBox("Error loading cancelled SB28 receipts." & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Works the same way for MS87, using CBOffice3, which is the same office control btn87_Click
    ''' saves with.
    ''' </summary>
    Private Sub LoadDgvc87()
        Try

            If CBOffice3.Text.Trim = "" Then
                Dgvc87.DataSource = Nothing
                Exit Sub
            End If

            Dim query As String =
            "SELECT BookNo AS [Book No], PRNo AS [Receipt No], Remarks AS [Remarks] FROM BOPRC WHERE PRType='MS87' AND BOName=@BOName ORDER BY BookNo ASC, PRNo ASC"

            Dim dt As New DataTable

            Using da As New SQLiteDataAdapter(query, Conn)
                da.SelectCommand.Parameters.AddWithValue("@BOName", CBOffice3.Text.Trim)
                da.Fill(dt)
            End Using

            Dgvc87.DataSource = dt

            With Dgvc87
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .ReadOnly = True
                .DefaultCellStyle.Font = New Font("Segoe UI", 14)
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                .RowHeadersVisible = False
            End With

        Catch ex As Exception
            MsgBox("Error loading cancelled MS87 receipts." & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
End Class
