' Imports two CSV exports into a local SQLite database, cleans them, lists the Silent table in
' DgvTempAddress, and produces merged letters, a bulk booking CSV and an Excel sheet from that
' list. On load the form creates the Silent table if needed, binds the grid and office combo, and
' copies sender details from SystemConfig into hidden text boxes that letter generation later uses
' as a fallback. Button7 fills Last Balance and Button5 fills Silent, looking up each account's BO
' Name in Last Balance first, so importing Last Balance before Silent changes the office names
' Silent receives. After an import or deletion, ReassignSerialNumbers renumbers SNo in rowid order
' and LoadSilentData rebinds the grid, which the filter, letter and export handlers then read.
' Each database method opens its own short-lived connection to SOLLAZA.db in the application's
' startup folder.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.SQLite
Imports System.Globalization
Imports System.Text
''' <summary>
''' Form class whose handlers share only the controls and the database file; no record data is kept
''' in fields between calls, so each handler re-reads what it needs from SQLite or from
''' DgvTempAddress.
''' </summary>
Public Class Silent
    Public conStr As String = "Data Source=YourDatabase.db;Version=3;"
    ''' <summary>
    ''' Runs the setup in a fixed order: the table must exist before LoadSilentData queries it, and
    ''' the progress bar and busy labels start hidden because the import and export handlers switch
    ''' them on and off themselves.
    ''' </summary>
    Private Sub Silent_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' CREATE TABLE IF NOT EXISTS makes this repeatable on every load; on a fresh database file
        ' it is what keeps the SELECT in LoadSilentData from failing on a missing table.
        CreateSilentTable()
        pProgressBar1.Visible = False
        LB1.Visible = False
        LB2.Visible = False
        LoadSilentData()
        LoadWorkingFY()
        ' The three boxes stay hidden but still hold the values LoadWorkingFY writes into them;
        ' btnGenerateLetters reads them only when its own SystemConfig query leaves a field empty.
        TBdesignation.Visible = False
        TBOffice.Visible = False
        TBPincode.Visible = False
    End Sub
    ''' <summary>
    ''' Copies the sender designation, office name and pincode from SystemConfig into the hidden
    ''' text boxes. Each setting has two keys (for example Designation and From1) and whichever
    ''' non-empty value the reader returns first wins. The query has no ORDER BY, so when both keys
    ''' are filled, the row order SQLite returns decides which one is used.
    ''' </summary>
    Private Sub LoadWorkingFY()
        Try
            ' 1. Construct the absolute path to the database file
            Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")

            ' 2. Build the connection string
            Dim cs As String = "Data Source=" & dbPath & ";Version=3;Journal Mode=WAL;"

            ' 3. Use a 'Using' block to automatically close and dispose the connection
            Using conn As New SQLiteConnection(cs)
                ' The inner Try catches query and read errors with a settings message, while the
                ' outer Catch only sees failures to build or open the connection, so the two error
                ' titles tell the two cases apart.
                conn.Open()

                Try
                    ' Query to get the required settings. Note: [Key] is a reserved keyword, so it is in brackets.
                    Dim sql As String = "SELECT [Key], Value FROM SystemConfig WHERE [Key] IN ('CutoffAccount', 'Designation', 'OfficeName', 'Pincode', 'From1', 'From2', 'From3')"

                    Using cmd As New SQLiteCommand(sql, conn)
                        Using rdr As SQLiteDataReader = cmd.ExecuteReader()

                            ' Initialize/Clear variables (Set to Empty String "" if no record is found)
                            TBdesignation.Text = ""
                            TBOffice.Text = ""
                            TBPincode.Text = ""

                            ' Read data and assign to variables, keeping the first value found
                            While rdr.Read()
                                Dim key As String = rdr("Key").ToString()
                                Dim val As String = rdr("Value").ToString().Trim()

                                Select Case key
                                    Case "Designation", "From1"
                                        If String.IsNullOrEmpty(TBdesignation.Text) Then
                                            TBdesignation.Text = val
                                        End If

                                    Case "OfficeName", "From2"
                                        If String.IsNullOrEmpty(TBOffice.Text) Then
                                            TBOffice.Text = val
                                        End If

                                    Case "Pincode", "From3"
                                        If String.IsNullOrEmpty(TBPincode.Text) Then
                                            TBPincode.Text = val
                                        End If

                                End Select
                            End While

                        End Using
                    End Using

                Catch ex As Exception
                    MessageBox.Show("Error loading settings: " & ex.Message, "Configuration Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            End Using

        Catch ex As Exception
            MsgBox("Loading Error: " & ex.Message, vbCritical + vbOKOnly, "Configuration Load Error")
        End Try
    End Sub

    ''' <summary>
    ''' Empties both Last Balance and Silent after a Yes/No prompt whose default button is No, so
    ''' pressing Enter cancels. The table definitions remain; only rows are removed.
    ''' </summary>
    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"

        ' 1. Confirmation dialogue box
        Dim response = MessageBox.Show("Are you sure you want to permanently DELETE ALL records from the Last Balance and Silent tables?",
                                       "Confirm Delete All", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)

        If response = DialogResult.Yes Then
            Try
                ' 2. Show the busy/waiting label
                LB1.Visible = True

                Using conn As New SQLiteConnection(connectionString)
                    conn.Open()

                    ' 3. Begin transaction to wipe both tables safely
                    Using transaction = conn.BeginTransaction()

                        ' Delete all records from 'Last Balance'
                        Dim recordsDeleted As Integer = 0
                        ' Both deletes run inside one transaction, so either both tables are
                        ' emptied or, if the second delete throws, the uncommitted transaction is
                        ' rolled back when it is disposed and neither table loses rows.
                        ' ExecuteNonQuery returns the row count used in the message.
                        Using cmdLast As New SQLiteCommand("DELETE FROM [Last Balance]", conn, transaction)
                            recordsDeleted = cmdLast.ExecuteNonQuery()
                        End Using

                        ' Delete all records from 'Silent'
                        Dim recordsDeleted2 As Integer = 0
                        Using cmdDel As New SQLiteCommand("DELETE FROM [Silent]", conn, transaction)
                            recordsDeleted2 = cmdDel.ExecuteNonQuery()
                        End Using

                        ' Commit comes before the UI reset and message, so the success text is
                        ' only shown once both deletes are durable.
                        transaction.Commit()

                        ' 4. Reset UI elements
                        If pProgressBar1 IsNot Nothing Then pProgressBar1.Value = 0
                        LB1.Visible = False

                        ' 5. Calculate combined total and notify user
                        Dim totalRecordsDeleted As Integer = recordsDeleted + recordsDeleted2
                        MessageBox.Show($"Successfully wiped both tables clean.{vbCrLf}{totalRecordsDeleted} total records removed ({recordsDeleted} from Last Balance, {recordsDeleted2} from Silent).",
                                        "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' Reloading rebinds the now empty grid and rebuilds the office combo with
                        ' only the ALL entry.
                        LoadSilentData()

                    End Using
                End Using

            Catch ex As Exception
                ' Turn off busy label on error
                LB1.Visible = False
                MessageBox.Show("An error occurred while wiping the database tables: " & ex.Message,
                                "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Imports a Last Balance CSV into the [Last Balance] table. Each parsed record is padded to 23
    ''' fields, realigned if the account column is empty, filtered by serial number and account
    ''' number, cleaned (name, address, date, BO name) and inserted. Rows that fail any check are
    ''' skipped silently, and the final count reports only inserted rows.
    ''' </summary>
    Private Sub Button7_Click_1(sender As Object, e As EventArgs) Handles Button7.Click
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"

        Try
            ' 1. File Selection
            Dim ofdLastBalance As New OpenFileDialog()
            ofdLastBalance.Filter = "CSV Files (*.csv)|*.csv"
            ofdLastBalance.Title = "Select Last Balance CSV File"

            If ofdLastBalance.ShowDialog() <> DialogResult.OK Then Return

            ' The chosen file is copied next to itself under a fixed name and all reading is done
            ' on the copy. The copy is deleted only on the success path; after an error it stays
            ' in that folder and File.Copy with overwrite True replaces it on the next run.
            Dim sourceFilePath As String = Path.Combine(Path.GetDirectoryName(ofdLastBalance.FileName), "temp_final_fix.csv")
            File.Copy(ofdLastBalance.FileName, sourceFilePath, True)

            ' 2. Setup Progress Bar
            Dim totalLines As Integer = File.ReadLines(sourceFilePath).Count()
            pProgressBar1.Visible = True
            pProgressBar1.Minimum = 0
            ' The maximum is the physical line count, while the loop advances once per parsed
            ' record; a quoted field spanning lines makes one record cover several lines, so the
            ' value stays at or below this maximum and never throws.
            pProgressBar1.Maximum = totalLines
            pProgressBar1.Value = 0
            LB1.Visible = True

            Dim importCountB As Integer = 0
            Dim rowCounter As Integer = 0
            ' The current culture drives ToTitleCase for names, addresses and BO names and also
            ' the DateTime.TryParse of the DLT column, so results depend on the machine's regional
            ' settings.
            Dim tInfo = CultureInfo.CurrentCulture

            Using connection As New SQLiteConnection(connectionString)
                connection.Open()
                Using transaction = connection.BeginTransaction()

                    ' The statement fills 9 columns of Last Balance from fixed positions in the
                    ' CSV: 0 serial, 1 account, 3 name, 5 CIF, 12 address, 14 balance, 15 DLT, 16
                    ' status and 22 BO name.
                    Dim insertLB As String = "INSERT INTO [Last Balance] ([S.NO],[Acc no],[Name],[CIF Id],[Address],[BAT],[DLT],[Status],[BO Name]) VALUES (@SNO,@ACC,@NAME,@CIF,@ADDR,@BAT,@DLT,@STATUS,@BO)"

                    Using cmd As New SQLiteCommand(insertLB, connection)
                        ' Parameter setup
                        cmd.Parameters.Add("@SNO", DbType.Int32)
                        cmd.Parameters.Add("@ACC", DbType.String)
                        cmd.Parameters.Add("@NAME", DbType.String)
                        cmd.Parameters.Add("@CIF", DbType.String)
                        cmd.Parameters.Add("@ADDR", DbType.String)
                        cmd.Parameters.Add("@BAT", DbType.Double)
                        cmd.Parameters.Add("@DLT", DbType.String)
                        cmd.Parameters.Add("@STATUS", DbType.String)
                        cmd.Parameters.Add("@BO", DbType.String)

                        ' TextFieldParser with quoted fields handles commas and line breaks inside
                        ' quotes, so an address containing commas arrives as one field.
                        Using parser As New TextFieldParser(sourceFilePath)
                            parser.TextFieldType = FieldType.Delimited
                            parser.SetDelimiters(",")
                            parser.HasFieldsEnclosedInQuotes = True

                            While Not parser.EndOfData
                                rowCounter += 1

                                ' Update UI
                                pProgressBar1.Value = rowCounter
                                ' Calling DoEvents only every 100 records keeps the window
                                ' repainting and the progress bar moving without paying the
                                ' message-pump cost on every row.
                                If rowCounter Mod 100 = 0 Then Application.DoEvents()

                                Dim fields = parser.ReadFields()

                                ' Check structure before parsing
                                If fields IsNot Nothing AndAlso fields.Length >= 3 Then

                                    ' Resize to 23 columns if necessary
                                    If fields.Length < 23 Then
                                        ' Short records are padded to 23 entries (indexes 0 to 22)
                                        ' so the fixed indexes used below, up to 22, never go out
                                        ' of range; the new slots start as Nothing and are set to
                                        ' empty strings. Records with 23 or more fields are left
                                        ' as they are, and records with fewer than 3 fields never
                                        ' reach this point.
                                        ReDim Preserve fields(22)
                                        For p = 0 To 22
                                            If fields(p) Is Nothing Then fields(p) = ""
                                        Next
                                    End If

                                    ' --- RECORD VALIDATION ---
                                    ' If Col 0 (S.No) is data, but Col 1 (Acc No) is empty, but Col 2 (Name) is data, then SHIFT IS REQUIRED.
                                    If Not String.IsNullOrWhiteSpace(fields(0)) AndAlso
                                       String.IsNullOrWhiteSpace(fields(1)) AndAlso
                                       Not String.IsNullOrWhiteSpace(fields(2)) Then

                                        ' SHIFT: Move all data from Index 2 onwards left by one position (To Index 1 onwards)
                                        For k = 1 To fields.Length - 2
                                            ' Realigns a record whose account column is empty but
                                            ' whose name column is filled: every value from index
                                            ' 2 onwards moves one place left. Example: {"5", "",
                                            ' "123456789", "x", ...} becomes {"5", "123456789",
                                            ' "x", ...}. The last slot keeps its old value, so the
                                            ' final two entries end up equal.
                                            fields(k) = fields(k + 1)
                                        Next
                                    End If

                                    Dim serialNo As Integer
                                    ' Only records whose first column parses as an integer after
                                    ' removing thousands separators are imported, which skips
                                    ' header, title and total lines; "1,024" becomes 1024.
                                    If Integer.TryParse(fields(0).Trim().Replace(",", ""), serialNo) Then

                                        ' 1. Account Number
                                        Dim rawAcc = fields(1).Trim().Replace("""", "").Replace(",", "")
                                        Dim exAcc As Double
                                        ' Restores account numbers that a spreadsheet saved in
                                        ' exponent form: "1.23457E+11" parses as a Double and
                                        ' prints with F0 as "123457000000". Precision already lost
                                        ' in the exponent form cannot be recovered here.
                                        If rawAcc.Contains("E+") AndAlso Double.TryParse(rawAcc, exAcc) Then rawAcc = exAcc.ToString("F0")
                                        ' Adds one leading zero to 8, 9 and 11 digit values. A 9
                                        ' digit value becomes 10 digits and passes the check
                                        ' below, an 11 digit value becomes 12, but an 8 digit
                                        ' value becomes 9 and is still skipped by the length test.
                                        If rawAcc.Length = 8 Or rawAcc.Length = 9 Or rawAcc.Length = 11 Then
                                            rawAcc = "0" & rawAcc
                                        End If

                                        ' A record is inserted only when the account is numeric
                                        ' and at least 10 characters long; everything below runs
                                        ' only for such records.
                                        If IsNumeric(rawAcc) AndAlso rawAcc.Length >= 10 Then

                                            ' 2. Date Logic
                                            Dim dltRaw = fields(15).Trim()
                                            Dim finalDLT = dltRaw
                                            Dim d15 As DateTime
                                            ' A parseable date is rewritten as dd/MM/yyyy; a value
                                            ' containing "#" is replaced by the text "Check
                                            ' Original"; anything else is stored exactly as read.
                                            If DateTime.TryParse(dltRaw, d15) Then
                                                finalDLT = d15.ToString("dd/MM/yyyy")
                                            ElseIf dltRaw.Contains("#") Then
                                                finalDLT = "Check Original"
                                            End If

                                            ' 3. Name Cleaning
                                            Dim rawName = fields(3).Trim()
                                            ' Lower-casing first lets ToTitleCase change
                                            ' all-capital names, which it otherwise leaves
                                            ' unchanged: "RAM KUMAR" becomes "Ram Kumar".
                                            Dim finalName = tInfo.TextInfo.ToTitleCase(rawName.ToLower())

                                            ' 4. Address Cleaning & duplication removal
                                            Dim rawAddr = fields(12).Trim()
                                            ' Line breaks inside the quoted address field become
                                            ' spaces so the stored address is one line; CRLF is
                                            ' replaced first so it does not produce two spaces,
                                            ' and stray LF or CR are then handled separately.
                                            rawAddr = rawAddr.Replace(Environment.NewLine, " ").Replace(vbLf, " ").Replace(vbCr, " ")

                                            ' Clean corrupted consecutive commas
                                            ' Keep applying the replacement until no double commas remain (handles ",," or ",,,")
                                            While rawAddr.Contains(",,")
                                                ' The loop is needed because one Replace pass turns
                                                ' ",,," into ",," only; repeating until none remain
                                                ' collapses any run of commas to one.
                                                rawAddr = rawAddr.Replace(",,", ",")
                                            End While

                                            ' Enhance separation (Change , to , )
                                            rawAddr = rawAddr.Replace(",", ", ")

                                            ' Cleanup: Final pass to remove any double spaces created by the replace operation
                                            While rawAddr.Contains("  ")
                                                ' Trace: "12,,Main st,\nTown" becomes "12,Main st,
                                                ' Town", then "12, Main st,  Town" after adding
                                                ' spaces, then "12, Main st, Town" here; the final
                                                ' Trim removes leading or trailing commas and
                                                ' spaces.
                                                rawAddr = rawAddr.Replace("  ", " ")
                                            End While

                                            ' Final trim of separators
                                            rawAddr = rawAddr.Trim().Trim(",").Trim()

                                            ' Apply Title Case Capitalization and Specific Word Capitalization
                                            Dim finalAddr = tInfo.TextInfo.ToTitleCase(rawAddr.ToLower())
                                            ' After title casing, each regex rewrites the relation
                                            ' marker, in any letter case, followed by optional
                                            ' spaces and a letter, as the upper-case marker, one
                                            ' space and the upper-cased letter: "W/oram" becomes
                                            ' "W/O Ram".
                                            finalAddr = Regex.Replace(finalAddr, "(?i)W/O\s*([A-Za-z])", Function(m) "W/O " & m.Groups(1).Value.ToUpper())
                                            finalAddr = Regex.Replace(finalAddr, "(?i)S/O\s*([A-Za-z])", Function(m) "S/O " & m.Groups(1).Value.ToUpper())
                                            finalAddr = Regex.Replace(finalAddr, "(?i)D/O\s*([A-Za-z])", Function(m) "D/O " & m.Groups(1).Value.ToUpper())

                                            ' Uppercase the standalone word 'So'
                                            finalAddr = finalAddr.Replace(" So,", " SO, ")
                                            ' These Replace calls match the exact title-cased word
                                            ' " So" between spaces or before a comma and turn it
                                            ' into "SO"; the comma form also adds a space after
                                            ' the comma, and the EndsWith test below covers the
                                            ' case where the word is last.
                                            finalAddr = finalAddr.Replace(" So ", " SO ")
                                            ' Adds spacing after " St,"
                                            finalAddr = finalAddr.Replace(" St,", " St, ")
                                            ' Ensures the string ENDS with SO if it's technically the last word
                                            If finalAddr.EndsWith(" So") Then finalAddr = finalAddr.Substring(0, finalAddr.Length - 3) & " SO"

                                            ' 5. FINAL POSTCODE CLEANUP: Keep pincode at the end and remove any mid-string duplication
                                            Dim lastComma = finalAddr.LastIndexOf(",")
                                            ' When the address has at least two commas, the
                                            ' segment between the second-to-last and the last
                                            ' comma is removed. "A, B, 600001, 600001" becomes "A,
                                            ' B, 600001", but "Street, Town, 600001" also becomes
                                            ' "Street, 600001", because this step checks position
                                            ' only, not content.
                                            If lastComma > 0 Then
                                                Dim prevComma = finalAddr.LastIndexOf(",", lastComma - 1)
                                                If prevComma > 0 Then
                                                    finalAddr = finalAddr.Substring(0, prevComma) & finalAddr.Substring(lastComma)
                                                End If
                                            End If

                                            ' 6. Prepare and Insert Record
                                            Dim rawBO = fields(22).Trim()
                                            ' The BO name is title-cased and the whole word "So"
                                            ' is raised to "SO" by the word-boundary regex, so
                                            ' "TOWN SO" is stored as "Town SO".
                                            Dim finalBO As String = Regex.Replace(tInfo.TextInfo.ToTitleCase(rawBO.ToLower()), "\bSo\b", "SO")

                                            cmd.Parameters("@SNO").Value = serialNo
                                            cmd.Parameters("@ACC").Value = rawAcc
                                            cmd.Parameters("@NAME").Value = finalName
                                            cmd.Parameters("@CIF").Value = fields(5).Trim()
                                            cmd.Parameters("@ADDR").Value = finalAddr
                                            Dim bv As Double = 0
                                            ' TryParse leaves bv at 0 when the balance is blank or
                                            ' not a number, so such rows are stored with a 0
                                            ' balance rather than being skipped.
                                            Double.TryParse(fields(14).Replace(",", ""), bv)
                                            cmd.Parameters("@BAT").Value = bv
                                            cmd.Parameters("@DLT").Value = finalDLT
                                            cmd.Parameters("@STATUS").Value = fields(16).Trim()
                                            cmd.Parameters("@BO").Value = finalBO

                                            cmd.ExecuteNonQuery()
                                            importCountB += 1
                                        End If
                                    End If
                                End If
                            End While
                        End Using
                    End Using
                    ' Commit is reached only after the whole file has been read; any exception
                    ' before this point goes to the outer Catch without committing.
                    transaction.Commit()
                End Using
                connection.Close()
            End Using

            pProgressBar1.Visible = False
            LB1.Visible = False
            ' The temporary copy is removed only here, after a successful commit.
            If File.Exists(sourceFilePath) Then File.Delete(sourceFilePath)
            MessageBox.Show("Import finished successfully. Adress Data for " & importCountB & " accounts  with clean names and spaced addresses copied.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            pProgressBar1.Visible = False
            LB1.Visible = False
            MessageBox.Show("An unexpected error occurred during import: " & ex.Message, "Import Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Creates the Silent table if it does not exist. Every column is TEXT, so Balance and SNo must
    ''' be CAST when compared or sorted numerically elsewhere, and AccountNo is the primary key that
    ''' lets INSERT OR REPLACE in the Silent import keep one row per account.
    ''' </summary>
    Private Sub CreateSilentTable()

        Try
            ' 1. Get the path to the database in the application's startup folder
            Dim strPath As String = Application.StartupPath & "\SOLLAZA.db"

            ' 2. Set the connection string to read the database (ReadWrite is needed for CREATE)
            Dim connStr As String = "Data Source=" & strPath & ";Version=3;"

            ' 3. Open the connection
            Using cnn As New SQLiteConnection(connStr)
                ' This method opens its own connection and errors are shown with MsgBox only, so
                ' Silent_Load continues to LoadSilentData even if creation failed.
                cnn.Open()

                ' 4. Define the SQL command to create the new 'Silent' table
                Dim createTableQuery As String = "CREATE TABLE IF NOT EXISTS ""Silent"" (" _
                                                & """SNo"" TEXT, " _
                                                & """AccountNo"" TEXT, " _
                                                & """Type"" TEXT, " _
                                                & """BOName"" TEXT, " _
                                                & """Name"" TEXT, " _
                                                & """Address"" TEXT, " _
                                                & """Balance"" TEXT, " _
                                                & """DLT"" TEXT, " _
                                                & """Pincode"" TEXT, " _
                                                & """T2"" TEXT, " _
                                                & """T3"" TEXT, " _
                                                & """SOLLAZA Sign"" TEXT, " _
                                                & "PRIMARY KEY(""AccountNo""));"

                ' 5. Execute the command
                Using cmd As New SQLiteCommand(createTableQuery, cnn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            MsgBox("Error creating table: " & ex.Message, vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Imports a Silent accounts CSV whose layout is found from the file itself. Lines containing
    ''' "Sol Id/Set Id" set the current office name, lines containing "Account Number" or "Sl. No"
    ''' rebuild the column map, and other lines are data rows read by header name. Afterwards
    ''' ReassignSerialNumbers and LoadSilentData refresh SNo and the grid.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' 1. DB Path and Connection String
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"

        Try
            ' 2. File Selection
            Dim ofdSilent As New OpenFileDialog()
            ofdSilent.Filter = "CSV Files (*.csv)|*.csv"
            ofdSilent.Title = "Select Silent Accounts CSV File"

            If ofdSilent.ShowDialog() <> DialogResult.OK Then Exit Sub

            ' Create a temporary copy to allow opening the source file even if locked by Excel
            Dim sourceFilePath As String = Path.Combine(Path.GetDirectoryName(ofdSilent.FileName), "temp_silent_import.csv")
            ' The copy is deleted only on the success path; after an error it remains and the next
            ' run overwrites it.
            File.Copy(ofdSilent.FileName, sourceFilePath, True)

            ' 3. Setup Progress Bar
            Dim totalLines As Integer = File.ReadLines(sourceFilePath).Count()
            pProgressBar1.Visible = True
            pProgressBar1.Minimum = 0
            pProgressBar1.Maximum = totalLines
            pProgressBar1.Value = 0
            LB1.Visible = True

            Dim importCount2 As Integer = 0
            Dim currentRow As Integer = 0
            Dim iSno As Integer = 1
            Dim currentBOName As String = ""

            ' Address building logic
            Dim tInfo = CultureInfo.CurrentCulture
            ' Maps header text to column index, compared without regard to case. It stays empty
            ' until the first header line, so data rows before any header are skipped by the Sl.
            ' No check.
            Dim columnMap As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

            ' --- BOName LOOKUP MAP: Pre-load data for mapping ---
            ' Create a Dictionary to store Account No (Acc no) and BOName from the Last Balance table.
            Dim accountToBOMap As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

            Using connection As New SQLiteConnection(connectionString)
                connection.Open()

                ' --- DB READ LOGIC START ---
                ' Pre-load account number and BO Name data from the Last Balance table
                Dim selectQuery As String = "SELECT [Acc no], [BO Name] FROM [Last Balance] WHERE [Acc no] IS NOT NULL AND [BO Name] IS NOT NULL AND [BO Name] <> ''"
                ' Preloads account-to-BO Name pairs from Last Balance so each Silent row can take
                ' its office from there. Account numbers stored with padding by the Last Balance
                ' import match the padded numbers produced below; the first row seen for an
                ' account wins.
                Using selectCmd As New SQLiteCommand(selectQuery, connection)
                    Using reader As SQLiteDataReader = selectCmd.ExecuteReader()
                        While reader.Read()
                            Dim accNo As String = reader("Acc no").ToString().Trim()
                            Dim boName As String = reader("BO Name").ToString().Trim()
                            ' Keep the first entry for duplicate account numbers (if any exist)
                            If Not String.IsNullOrEmpty(accNo) AndAlso Not accountToBOMap.ContainsKey(accNo) Then
                                accountToBOMap(accNo) = boName
                            End If
                        End While
                    End Using
                End Using
                ' --- DB READ LOGIC END ---

                Using transaction = connection.BeginTransaction()
                    ' INSERT OR REPLACE with AccountNo as primary key means a repeated account
                    ' replaces the earlier row. SQLite does this by deleting the old row and
                    ' inserting a new one, so the account moves to a new rowid and is renumbered
                    ' by its last position in the file.
                    Dim insertQuery As String = "INSERT OR REPLACE INTO [Silent] ([SNo], [AccountNo], [Type], [BOName], [Name], [Address], [Balance], [DLT], [Pincode], [T2], [T3], [SOLLAZA Sign]) " &
                                                "VALUES (@SNo, @AccountNo, @Type, @BOName, @Name, @Address, @Balance, @DLT, @Pincode, @T2, @T3, @SOLLAZA);"

                    Using cmd As New SQLiteCommand(insertQuery, connection, transaction)
                        cmd.Parameters.Add("@SNo", DbType.String)
                        cmd.Parameters.Add("@AccountNo", DbType.String)
                        cmd.Parameters.Add("@Type", DbType.String)
                        cmd.Parameters.Add("@BOName", DbType.String)
                        cmd.Parameters.Add("@Name", DbType.String)
                        cmd.Parameters.Add("@Address", DbType.String)
                        cmd.Parameters.Add("@Balance", DbType.String)
                        cmd.Parameters.Add("@DLT", DbType.String)
                        cmd.Parameters.Add("@Pincode", DbType.String)
                        cmd.Parameters.Add("@T2", DbType.String)
                        cmd.Parameters.Add("@T3", DbType.String)
                        cmd.Parameters.Add("@SOLLAZA", DbType.String)

                        Using parser As New TextFieldParser(sourceFilePath)
                            parser.TextFieldType = FieldType.Delimited
                            parser.SetDelimiters(",")
                            parser.HasFieldsEnclosedInQuotes = True

                            ' Each iteration handles one parsed record, which may be an office
                            ' header, a column header or a data row; progress and DoEvents follow
                            ' the same scheme as the Last Balance import.
                            While Not parser.EndOfData
                                currentRow += 1
                                pProgressBar1.Value = currentRow
                                If currentRow Mod 100 = 0 Then Application.DoEvents()

                                Dim line = parser.ReadFields()
                                ' ReadFields returns Nothing for lines it cannot return as fields;
                                ' such records and empty ones are skipped before any header check.
                                If line Is Nothing OrElse line.Length = 0 Then Continue While

                                ' Joining the fields lets the header tests search for a label
                                ' anywhere in the record without knowing which column holds it.
                                Dim lineText = String.Join(",", line)

                                ' --- DYNAMIC BOName LOGIC ---
                                If lineText.Contains("Sol Id/Set Id") Then
                                    ' Reassign currentBOName with the string ending with 'SO', 'HO' or 'BO'
                                    For Each cell In line
                                        ' The first cell ending in SO, HO or BO (any case) becomes
                                        ' the current office, title-cased, and is used for
                                        ' following data rows until the next such line; if no cell
                                        ' matches, the previous office name stays.
                                        If cell.Trim().EndsWith("SO", StringComparison.OrdinalIgnoreCase) OrElse
                                           cell.Trim().EndsWith("HO", StringComparison.OrdinalIgnoreCase) OrElse
                                           cell.Trim().EndsWith("BO", StringComparison.OrdinalIgnoreCase) Then
                                            currentBOName = tInfo.TextInfo.ToTitleCase(cell.Trim().ToLower())
                                            Exit For
                                        End If
                                    Next
                                    Continue While
                                ElseIf lineText.Contains("Account Number") OrElse lineText.Contains("Sl. No") Then
                                    ' A new header line replaces the whole map, so files with
                                    ' repeated header blocks are read by the latest layout;
                                    ' duplicate header names keep their first column.
                                    columnMap.Clear()
                                    For i = 0 To line.Length - 1
                                        Dim headerName = line(i).Trim()
                                        If Not String.IsNullOrEmpty(headerName) AndAlso Not columnMap.ContainsKey(headerName) Then
                                            columnMap(headerName) = i
                                        End If
                                    Next
                                    Continue While
                                End If
                                ' --- END Header Check ---

                                Dim recordNo As Integer
                                ' CRITICAL RECORD VALIDATION: Record must start with a valid Serial Number (Sl. No)
                                If columnMap.ContainsKey("Sl. No") AndAlso columnMap("Sl. No") < line.Length AndAlso Integer.TryParse(line(columnMap("Sl. No")).Trim().Replace(",", ""), recordNo) Then

                                    ' --- SCIENTIFIC NOTATION EXPANSION AND LEADING ZERO ADDITION (Silent) ---
                                    Dim accNo As String = GetFieldValue(line, columnMap, "Account Number").Replace("""", "").Replace(",", "").Trim()

                                    ' Convert Ex AccNo (if exists)
                                    Dim exAcc As Double
                                    ' Reached only for rows whose Sl. No column parses as an
                                    ' integer. As in the Last Balance import, an exponent form
                                    ' such as "1.23457E+11" is expanded with F0 before padding.
                                    If accNo.Contains("E+") AndAlso Double.TryParse(accNo, exAcc) Then accNo = exAcc.ToString("F0")

                                    ' Add zero in the beginning if account number length is 8, 9 or 11
                                    If accNo.Length = 8 OrElse accNo.Length = 9 OrElse accNo.Length = 11 Then
                                        accNo = "0" & accNo
                                    End If

                                    ' Padding and the length test match the Last Balance import,
                                    ' so an account number here has the same text as its key in
                                    ' accountToBOMap.
                                    If IsNumeric(accNo) AndAlso accNo.Length >= 10 Then
                                        Dim rawName = GetFieldValue(line, columnMap, "Account Name")
                                        Dim accName = tInfo.TextInfo.ToTitleCase(rawName.ToLower())
                                        ' The balance is stored as text with thousands separators
                                        ' removed, e.g. "1,250.50" becomes "1250.50";
                                        ' DeleteRecordsBelowBalance later casts it to REAL.
                                        Dim accBal As String = GetFieldValue(line, columnMap, "Account Balance").Replace(",", "").Trim()

                                        ' --- Address Cleaning & duplication removal ---
                                        Dim adrLine1 = GetFieldValue(line, columnMap, "Address Line")
                                        ' GetFieldValue returns an empty string when the file has
                                        ' no City column, which skips the append below.
                                        Dim adrCity = GetFieldValue(line, columnMap, "City")

                                        ' CRITICAL CLEANING: Remove all newlines and multiple spaces BEFORE concatenation
                                        adrLine1 = adrLine1.Replace(Environment.NewLine, " ").Replace(vbLf, " ").Replace(vbCr, " ")
                                        ' Same cleaning as the Last Balance address: collapse
                                        ' comma runs, add a space after each comma, collapse
                                        ' double spaces and trim commas from both ends.
                                        While adrLine1.Contains(",,")
                                            adrLine1 = adrLine1.Replace(",,", ",")
                                        End While

                                        adrLine1 = adrLine1.Replace(",", ", ")

                                        While adrLine1.Contains("  ")
                                            adrLine1 = adrLine1.Replace("  ", " ")
                                        End While
                                        adrLine1 = adrLine1.Trim().Trim(","c).Trim()

                                        ' Apply Title Case Capitalization and Specific Word Capitalization
                                        Dim completeAddr = tInfo.TextInfo.ToTitleCase(adrLine1.ToLower())
                                        completeAddr = Regex.Replace(completeAddr, "(?i)W/O\s*([A-Za-z])", Function(m) "W/O " & m.Groups(1).Value.ToUpper())
                                        completeAddr = Regex.Replace(completeAddr, "(?i)S/O\s*([A-Za-z])", Function(m) "S/O " & m.Groups(1).Value.ToUpper())
                                        completeAddr = Regex.Replace(completeAddr, "(?i)D/O\s*([A-Za-z])", Function(m) "D/O " & m.Groups(1).Value.ToUpper())

                                        ' Append City
                                        If Not String.IsNullOrEmpty(adrCity) Then
                                            ' The city is title-cased and added after the cleaned
                                            ' address line without comma cleaning of its own.
                                            completeAddr &= ", " & tInfo.TextInfo.ToTitleCase(adrCity.ToLower())
                                        End If

                                        ' Holds the trimmed Pin Code column and is written to the
                                        ' Pincode column.
                                        Dim stdate As String = GetFieldValue(line, columnMap, "Pin Code").Trim()

                                        Dim finalBOName As String = ""
                                        ' An office name found in Last Balance takes priority;
                                        ' otherwise the office from the most recent "Sol Id/Set
                                        ' Id" line is used, which is an empty string if none has
                                        ' been seen.
                                        If accountToBOMap.ContainsKey(accNo) Then
                                            finalBOName = accountToBOMap(accNo)
                                        Else
                                            finalBOName = currentBOName
                                        End If

                                        ' --- RECORD INSERTION ---
                                        cmd.Parameters("@SNo").Value = iSno.ToString()
                                        ' SNo gets a running count here, but ReassignSerialNumbers
                                        ' rewrites every SNo after the import, so these values are
                                        ' only temporary.
                                        cmd.Parameters("@AccountNo").Value = accNo
                                        cmd.Parameters("@Type").Value = "SB"
                                        cmd.Parameters("@BOName").Value = finalBOName
                                        cmd.Parameters("@Name").Value = accName
                                        cmd.Parameters("@Address").Value = completeAddr
                                        cmd.Parameters("@Balance").Value = accBal
                                        ' DLT, T2, T3 and SOLLAZA Sign are written as NULL for
                                        ' every imported row, and Type is always "SB".
                                        cmd.Parameters("@DLT").Value = DBNull.Value
                                        cmd.Parameters("@Pincode").Value = stdate
                                        cmd.Parameters("@T2").Value = DBNull.Value
                                        cmd.Parameters("@T3").Value = DBNull.Value
                                        cmd.Parameters("@SOLLAZA").Value = DBNull.Value

                                        cmd.ExecuteNonQuery()
                                        importCount2 += 1
                                        iSno += 1
                                    End If
                                End If
                            End While
                        End Using
                    End Using
                    ' If any row throws before this commit, the transaction is disposed
                    ' uncommitted and rolled back, so no row from this file is kept.
                    transaction.Commit()
                End Using
                connection.Close()
            End Using

            pProgressBar1.Visible = False
            LB1.Visible = False
            If File.Exists(sourceFilePath) Then File.Delete(sourceFilePath)

            ' Reassign Serial Numbers right after import is complete
            ReassignSerialNumbers()

            ' Renumbering runs before the reload so the grid, and the letters and CSV built from
            ' it, show serials 1..n in rowid order.
            LoadSilentData()


            MessageBox.Show($"Import finished successfully. Imported {importCount2} accounts into the Silent table.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            pProgressBar1.Visible = False
            LB1.Visible = False
            MessageBox.Show("An unexpected error occurred during import: " & ex.Message, "Import Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ' --- Helper Function: GetFieldValue ---
    Private Function GetFieldValue(fields As String(), map As Dictionary(Of String, Integer), colName As String) As String
        ' Returns the trimmed field for a header name, or an empty string when the header was
        ' never mapped or the row has fewer fields than the mapped index.
        If map.ContainsKey(colName) AndAlso map(colName) < fields.Length Then
            Return fields(map(colName)).Trim()
        End If
        Return String.Empty
    End Function

    ' -----------------------------------------------------------------------------------------
    '  Reassign Serial Numbers
    '  Logic: Numbers all rows of Silent in rowid order and updates the SNo column 1, 2, 3...
    ' -----------------------------------------------------------------------------------------
    Private Sub ReassignSerialNumbers()

        ' Sets SNo to 1, 2, 3... following rowid order; rowids 3, 7 and 8 become SNo 1, 2 and 3.
        ' There is no Try here, so errors surface in the caller's catch block.
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"

        Using connection As New SQLiteConnection(connectionString)
            connection.Open()

            ' Use a Common Table Expression (CTE) with ROW_NUMBER() for efficiency
            Dim query As String = "WITH Sequenced AS (" &
                                  "    SELECT rowid AS CurrentRowId, " &
                                  "ROW_NUMBER() OVER (ORDER BY rowid) AS NewSNo " &
                                  "    FROM [Silent]" &
                                  ") " &
                                  "UPDATE [Silent] " &
                                  "SET [SNo] = (SELECT NewSNo FROM Sequenced WHERE Sequenced.CurrentRowId = [Silent].rowid);"

            ' The correlated subquery looks up each row's new number by rowid from the numbered
            ' CTE, so every row of Silent is updated in one statement.
            Using cmd As New SQLiteCommand(query, connection)
                cmd.ExecuteNonQuery()
            End Using

            connection.Close()
        End Using
    End Sub
    ' -----------------------------------------------------------------------------------------
    '  Loads data into DgvTempAddress.
    '  Ensures CBOffice1 name doesn't default to column text and handles empty fields.
    ' -----------------------------------------------------------------------------------------
    Private Sub LoadSilentData()

        ' 1. Get the connection string
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        ' Rebinds the grid to all Silent rows and rebuilds the office combo. It is the common
        ' refresh after imports, deletions and choosing ALL in the filter.
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"

        Try
            Using connection As New SQLiteConnection(connectionString)
                connection.Open()

                ' Query to fetch all records from the Silent table, ordered numerically by SNo.
                ' Returns 8 columns, using BOName AS OfficeName
                Dim query As String = "SELECT [SNo], [AccountNo], [Type], [BOName] AS [OfficeName], [Name], [Address], [Balance], [Pincode] FROM [Silent] ORDER BY CAST([SNo] AS INTEGER) ASC"

                ' --- DGV POPULATION ---
                Dim dt As New DataTable()
                ' Rows are sorted by SNo cast to INTEGER because SNo is TEXT; without the cast
                ' "10" would sort before "2".
                Using da As New SQLiteDataAdapter(query, connection)
                    da.Fill(dt)
                End Using

                ' Bind to the original DataGridView control
                DgvTempAddress.DataSource = dt

                ' Configure the OfficeName column header text
                If DgvTempAddress.Columns.Contains("OfficeName") Then
                    ' BOName is aliased to OfficeName in the query, so the grid column is named
                    ' OfficeName, and btnGenerateLetters reads that name before trying BOName.
                    DgvTempAddress.Columns("OfficeName").HeaderText = "OfficeName"
                End If

                ' --- CBOFFICE1 POPULATION ---
                ' Fetch distinct office names from the 'Silent' table for the combo box
                Dim officeQuery As String = "SELECT DISTINCT [BOName] FROM [Silent] WHERE [BOName] IS NOT NULL AND [BOName] <> '' ORDER BY [BOName] ASC"
                ' Only distinct, non-empty office names go into the combo, sorted alphabetically.
                Dim officeDT As New DataTable()

                ' Using a new temporary table to populate the combo box cleanly
                Using da_office As New SQLiteDataAdapter(officeQuery, connection)
                    da_office.Fill(officeDT)
                End Using

                ' Add "ALL" option and explicitly name the required column 'BOName'
                Dim allRow As DataRow = officeDT.NewRow()
                ' The ALL row is added by hand at index 0 so it is always first, above the
                ' alphabetically sorted names; LoadDataByOffice and Button4 treat the text ALL as
                ' "no filter".
                allRow("BOName") = "ALL" ' Explicitly assign to the 'BOName' column
                officeDT.Rows.InsertAt(allRow, 0) ' Insert the "ALL" row at index 0

                CBOffice1.DataSource = officeDT
                CBOffice1.DisplayMember = "BOName" ' This ensures the box only shows the name
                CBOffice1.ValueMember = "BOName"   ' Explicitly state the value column
                ' Selecting index 0 after each rebuild means every refresh returns the filter to
                ' ALL.
                CBOffice1.SelectedIndex = 0 ' Select the "ALL" option by default

                connection.Close()
            End Using

        Catch ex As Exception
            MessageBox.Show("Error loading Silent table data: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The button only delegates; validation, confirmation and refresh happen in
        ' DeleteRecordsBelowBalance.
        DeleteRecordsBelowBalance()
    End Sub

    ' -----------------------------------------------------------------------------------------
    '  SUBROUTINE: Deletes records from Silent table where balance is less than the entered value.
    ' -----------------------------------------------------------------------------------------
    Private Sub DeleteRecordsBelowBalance()

        ' 1. Validate user input
        Dim balanceThreshold As Decimal
        ' Accepts only thresholds from 0 to 500 inclusive; text that is not a number or is outside
        ' that range stops here before any prompt or database call.
        If Not Decimal.TryParse(TBbalance.Text.Trim(), balanceThreshold) OrElse
           balanceThreshold < 0 OrElse balanceThreshold > 500 Then

            MessageBox.Show("Please enter a valid balance amount between 0 and 500.",
                            "Invalid Input", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TBbalance.Focus()
            Exit Sub
        End If

        ' 2. Ask for confirmation before deleting data
        If MessageBox.Show($"Are you sure you want to delete all records from the Silent table with a balance below {balanceThreshold:N2}?",
                            "Confirm Deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

            Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
            Dim connectionString As String = $"Data Source={dbPath};Version=3;"

            Try
                Dim rowsAffected As Integer = 0

                Using connection As New SQLiteConnection(connectionString)
                    connection.Open()

                    ' Delete records from Silent table where Balance (stored as TEXT) is less than the threshold
                    Dim deleteQuery As String = "DELETE FROM [Silent] WHERE CAST([Balance] AS REAL) < @Threshold;"

                    ' Balance is TEXT, so the cast is needed for a numeric comparison. With a
                    ' threshold of 100, "99.5" is deleted and "100" is kept; in SQLite a blank or
                    ' non-numeric balance casts to 0, so such rows are deleted whenever the
                    ' threshold is above 0.
                    Using cmd As New SQLiteCommand(deleteQuery, connection)
                        ' Use parameterized query for security and stability
                        cmd.Parameters.AddWithValue("@Threshold", balanceThreshold)

                        rowsAffected = cmd.ExecuteNonQuery()
                    End Using

                    connection.Close()
                End Using

                MessageBox.Show($"{rowsAffected} record(s) deleted successfully.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' Update SNo and reload data
                ReassignSerialNumbers()
                ' Renumbering after deletion closes the gaps left by deleted rows before the grid
                ' is rebound.
                LoadSilentData()

            Catch ex As Exception
                MessageBox.Show("Error deleting records: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

    End Sub
    ' -----------------------------------------------------------------------------------------
    '  SUBROUTINE: Filters the Silent table data based on the selected office name in CBOffice1.
    ' -----------------------------------------------------------------------------------------
    Private Sub LoadDataByOffice()

        ' 1. Check if CBOffice1 is initialized and has a valid selection
        If CBOffice1.SelectedIndex = -1 OrElse CBOffice1.Text.Trim().Equals("ALL", StringComparison.OrdinalIgnoreCase) Then
            ' If no selection or it was changed to 'ALL', reload all data and exit.
            LoadSilentData()
            ' No selection or the ALL entry falls back to the full reload, which also rebuilds the
            ' combo and selects ALL again.
            Exit Sub
        End If

        ' Filters the grid to one office. The chosen name is compared exactly with BOName, unlike
        ' the Excel export, which also accepts prefix matches.
        Dim selectedOffice As String = CBOffice1.Text.Trim()

        ' 2. Set up connection string 
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"

        ' 3. Build and execute the filtered query
        Try
            Using connection As New SQLiteConnection(connectionString)
                connection.Open()

                ' SQL Query to filter by BOName and re-rank the S.No for display (ROW_NUMBER)
                ' Returns 8 columns, using BOName AS OfficeName
                Dim query As String = "WITH FilteredData AS (" & _
                                       "    SELECT ROW_NUMBER() OVER (ORDER BY CAST([SNo] AS INTEGER) ASC) AS [SNo], " & _
                                       "           [AccountNo], [Type], [BOName] AS [OfficeName], " & _
                                       "           [Name], [Address], [Balance], [Pincode] " & _
                                       "    FROM [Silent] " & _
                                       "    WHERE [BOName] = @OfficeName " & _
                                       ") " & _
                                       "SELECT [SNo], [AccountNo], [Type], [OfficeName], [Name], [Address], [Balance], [Pincode] " & _
                                       "FROM FilteredData ORDER BY [SNo] ASC;"

                ' Fill a new data table
                Dim dtFiltered As New DataTable()
                ' ROW_NUMBER replaces SNo in the result only, numbering the office's rows 1..n in
                ' stored SNo order; the table itself is unchanged, but letters and the booking CSV
                ' use these display numbers.
                Using da As New SQLiteDataAdapter(query, connection)
                    da.SelectCommand.Parameters.AddWithValue("@OfficeName", selectedOffice)
                    da.Fill(dtFiltered)
                End Using

                ' Assign new data source
                DgvTempAddress.DataSource = dtFiltered

                ' Adjust headers after setting the new data source
                If DgvTempAddress.Columns.Contains("OfficeName") Then
                    DgvTempAddress.Columns("OfficeName").HeaderText = "OfficeName"
                End If

                connection.Close()
            End Using

        Catch ex As Exception
            MessageBox.Show("Error filtering data by office: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Applies the office currently chosen in CBOffice1 to the grid.
        LoadDataByOffice()
    End Sub

    ''' <summary>
    ''' Builds one RTF file containing a letter for each row currently in DgvTempAddress, opens it,
    ''' writes a matching bulk booking CSV and records today's date in SplErrorBook. Because it
    ''' reads the grid rather than the table, an office filter or deletion shown on screen decides
    ''' which letters are produced.
    ''' </summary>
    Private Sub btnGenerateLetters_Click(sender As Object, e As EventArgs) Handles btnGenerateLetters.Click
        Dim connectionString As String = "Data Source=" & Path.Combine(Application.StartupPath, "SOLLAZA.db") & ";Version=3;"

        ' =====================================================================
        ' 1. DATA PREPARATION: Bridging DLTs
        ' =====================================================================
        Using conn As New SQLiteConnection(connectionString)
            conn.Open()

            ' Fixes the MDLT logic in the database before we read it
            Dim updateMDLTQuery As String = "UPDATE TempTrans SET MDLT = DLT WHERE (MDLT IS NULL OR TRIM(MDLT) = '') AND (DLT IS NOT NULL AND TRIM(DLT) <> '')"
            ' Copies DLT into MDLT in TempTrans wherever MDLT is empty and DLT is filled. This
            ' block sits before the Try, so an exception here leaves the handler without the
            ' messages shown below.
            Using cmd As New SQLiteCommand(updateMDLTQuery, conn)
                cmd.ExecuteNonQuery()
            End Using

            Dim selectQuery As String = "SELECT rowid, DLT, MDLT FROM TempTrans"
            Using cmd As New SQLiteCommand(selectQuery, conn)
            End Using
        End Using

        ' =====================================================================
        ' 2. CONFIGURATION: Fetch Profile Data
        ' =====================================================================
        Try
            ' Sender details are read again from SystemConfig with the same key pairs and
            ' first-value rule as LoadWorkingFY.
            Dim designation As String = ""
            Dim office As String = ""
            Dim pincode As String = ""

            ' Fetch System Config values
            Using conn As New SQLiteConnection(connectionString)
                conn.Open()

                Dim sql As String = "SELECT [Key], Value FROM SystemConfig WHERE [Key] IN ('Designation', 'OfficeName', 'Pincode', 'From1', 'From2', 'From3')"

                Using cmd As New SQLiteCommand(sql, conn)
                    Using rdr As SQLiteDataReader = cmd.ExecuteReader()
                        While rdr.Read()
                            Dim rawKey As String = rdr("Key").ToString()
                            Dim rawValue As String = rdr("Value").ToString().Trim()

                            Select Case rawKey
                                Case "Designation", "From1"
                                    If String.IsNullOrEmpty(designation) Then designation = rawValue
                                Case "OfficeName", "From2"
                                    If String.IsNullOrEmpty(office) Then office = rawValue
                                Case "Pincode", "From3"
                                    If String.IsNullOrEmpty(pincode) Then pincode = rawValue
                            End Select
                        End While
                    End Using
                End Using
            End Using

            ' Fallback to text boxes if DB fields empty
            If String.IsNullOrEmpty(designation) Then designation = TBdesignation.Text.Trim()
            ' Text box values are used only for fields the query left empty; all three must be
            ' non-empty to continue.
            If String.IsNullOrEmpty(office) Then office = TBOffice.Text.Trim()
            If String.IsNullOrEmpty(pincode) Then pincode = TBPincode.Text.Trim()

            ' Validation
            If designation = "" OrElse office = "" OrElse pincode = "" Then
                MsgBox("System Config or Office Profile details are incomplete.", vbExclamation, "Validation Error")
                Exit Sub
            End If

            ' =====================================================================
            ' 3. TEMPLATE LOADING
            ' =====================================================================

            Dim templatePath As String = Path.Combine(Application.StartupPath, "supporting_files", "Template1.rtf")

            ' The template must be in the supporting_files subfolder of the startup folder;
            ' nothing is written when it is missing.
            If Not File.Exists(templatePath) Then
                MsgBox("Template1.rtf not found in supporting_files folder.")
                Exit Sub
            End If

            ' =====================================================================
            ' 4. OUTPUT FILE PATH
            ' =====================================================================
            Dim timestamp As String = DateTime.Now.ToString("dd_MM_yyyy_HHmmss")
            ' The Letters folder is created on first use; both the letters file and the booking
            ' CSV go there.
            Dim lettersFolder As String = Path.Combine(Application.StartupPath, "Letters")
            If Not Directory.Exists(lettersFolder) Then Directory.CreateDirectory(lettersFolder)

            ' The timestamp in the name, to the second, gives each run its own file; despite the
            ' variable name, the file written is RTF.
            Dim pdfPath As String = Path.Combine(lettersFolder, "Letters to depositors_" & timestamp & ".rtf")
            Dim recordCount As Integer = 0

            lblLetter.Text = "Generating letters..."
            Application.DoEvents()

            ' =====================================================================
            ' 5. MAIL MERGE (Template 1 -> Main Output File)
            ' =====================================================================
            Using combinedRtb As New RichTextBox()
                ' Two hidden RichTextBox controls do the merging: templateRtb holds one filled
                ' letter at a time and combinedRtb collects them all.
                Using templateRtb As New RichTextBox()

                    ' --- LOOP THROUGH DGV ---
                    For Each row As DataGridViewRow In DgvTempAddress.Rows
                        ' The new-row placeholder of an editable grid has no data and is skipped.
                        If Not row.IsNewRow Then

                            ' --- Fetch Values from DGV ---

                            ' Name
                            Dim nm As String = GetCellValue(row, "Name")
                            ' Address
                            Dim addr As String = GetCellValue(row, "Addres")
                            ' GetCellValue returns an empty string for a column the grid does not
                            ' have, so the "Addres" lookup yields nothing and the "Address" column
                            ' from LoadSilentData is then used.
                            If String.IsNullOrEmpty(addr) Then addr = GetCellValue(row, "Address")

                            ' Postcode
                            Dim pin As String = GetCellValue(row, "Pincode")
                            ' Balance
                            Dim bal As String = GetCellValue(row, "Balance")
                            ' Account No
                            Dim accNo As String = GetCellValue(row, "AccountNo")

                            ' S.No (Serial Number from DGV)
                            Dim snoSerial As String = GetCellValue(row, "SNO")

                            ' --- BLOCK FOR <<SNO>> ---
                            ' Falls back to other serial column names, then to the row number
                            If String.IsNullOrEmpty(snoSerial) Then
                                ' With the grid from LoadSilentData the SNo column is found first;
                                ' the other names and the 1-based row position are used only if it
                                ' is missing or empty.
                                snoSerial = GetCellValue(row, "SerialNo")
                                If String.IsNullOrEmpty(snoSerial) Then snoSerial = GetCellValue(row, "S_No")
                                If String.IsNullOrEmpty(snoSerial) Then
                                    snoSerial = (DgvTempAddress.Rows.IndexOf(row) + 1).ToString() ' Use row index
                                End If
                            End If

                            ' Office Name from the DGV, falling back to BOName
                            Dim officeNameDGV As String = GetCellValue(row, "OfficeName")
                            ' The OfficeName column comes from the BOName alias in the grid
                            ' queries; BOName is tried for grids without that alias.
                            If String.IsNullOrEmpty(officeNameDGV) Then officeNameDGV = GetCellValue(row, "BOName")


                            ' Format Amount
                            Dim cleanAmt = bal
                            Dim amtDouble As Decimal = 0
                            ' A parseable balance is rounded to a whole number: "2471.6" becomes
                            ' "2472" and the placeholder text becomes ".2472/-"; a value that does
                            ' not parse is used as it is.
                            If Decimal.TryParse(bal, amtDouble) Then
                                cleanAmt = amtDouble.ToString("F0")
                            End If

                            ' Build String: ".2472/-"
                            Dim finalAmountString As String = "." & cleanAmt & "/-"

                            ' --- Merge into Template 1 ---
                            lblLetter.Text = "Processing: " & accNo
                            Application.DoEvents()

                            ' The template is reloaded for every row so each letter starts from
                            ' fresh placeholders; otherwise the first letter's values would
                            ' already have replaced them.
                            templateRtb.LoadFile(templatePath, RichTextBoxStreamType.RichText)

                            ' <<SNO>> is replaced with the serial number from the DGV.
                            ReplaceRTFText(templateRtb, "<<SNO>>", snoSerial)

                            ' Replace Placeholders for other fields
                            ReplaceRTFText(templateRtb, "<<NAME>>", nm)
                            ' <<ADDRESS>> replaces the address from DGV 
                            ReplaceRTFText(templateRtb, "<<ADDRESS>>", addr)
                            ' Each ReplaceRTFText call changes every occurrence of its
                            ' placeholder; <<PINCODE1>> is the recipient's pincode, while
                            ' <<PINCODE>> below is the sender's.
                            ReplaceRTFText(templateRtb, "<<PINCODE1>>", pin)

                            ' Inject the manually built String for the Amount placeholder.
                            ReplaceRTFText(templateRtb, "<<AMOUNT>>", finalAmountString)

                            ' <<OFFICE NAME>> with a space takes the row's office, while
                            ' <<OFFICENAME>> without a space takes the sender office from
                            ' configuration.
                            ReplaceRTFText(templateRtb, "<<TODAY>>", DateTime.Today.ToString("dd/MM/yyyy"))
                            ReplaceRTFText(templateRtb, "<<ACCOUNTNO>>", accNo)
                            ReplaceRTFText(templateRtb, "<<OFFICE NAME>>", officeNameDGV)
                            ReplaceRTFText(templateRtb, "<<DESIGNATION>>", designation)
                            ReplaceRTFText(templateRtb, "<<OFFICENAME>>", office)
                            ReplaceRTFText(templateRtb, "<<PINCODE>>", pincode)

                            ' --- APPEND TO MAIN DOC ---
                            combinedRtb.Select(combinedRtb.TextLength, 0)
                            ' Putting the caret at the end before appending keeps the letters in
                            ' grid order; a form-feed character goes between letters but not
                            ' before the first.
                            If recordCount > 0 Then combinedRtb.SelectedText = Chr(12)
                            ' Assigning SelectedRtf inserts the filled letter with its formatting
                            ' rather than as plain text.
                            combinedRtb.SelectedRtf = templateRtb.Rtf

                            recordCount += 1
                        End If
                    Next

                End Using

                ' Leaving here also disposes combinedRtb through the Using block, and no file is
                ' written.
                If recordCount = 0 Then
                    lblLetter.Text = "No records found."
                    MsgBox("No records found in DgvTempAddress.")
                    Exit Sub
                End If

                ' --- INJECT MARGINS ---
                Dim rtfContent As String = combinedRtb.Rtf
                If rtfContent.StartsWith("{\rtf1") Then
                    ' "{\rtf1" is 6 characters, so the margin control words are inserted right
                    ' after the RTF header; 720 twips is half an inch on each side, as RTF uses
                    ' 1440 twips per inch.
                    rtfContent = rtfContent.Insert(6, "\margl720\margr720\margt720\margb720")
                End If

                ' The file is written with ASCII encoding, so any character above 127 left
                ' unescaped in the RTF text becomes "?".
                File.WriteAllText(pdfPath, rtfContent, System.Text.Encoding.ASCII)

            End Using
            ' =====================================================================
            ' 6. COMPLETION

            lblLetter.Text = recordCount & " letters generated in Letter Folder."
            ' Auto-open output
            Dim openLetterPsi As New ProcessStartInfo(pdfPath) With {
                .UseShellExecute = True
            }
            ' UseShellExecute makes Windows open the file in the application associated with .rtf.
            Process.Start(openLetterPsi)

            MsgBox(recordCount & " letters generated successfully and saved in Letter Folder!", vbInformation, "Success")

            ' =====================================================================
            ' 7. GENERATE BULK BOOKING CSV FROM DgvTempAddress
            ' =====================================================================

            ' 1. Define Filename & Path
            Dim fileName As String = "Bulk_Booking_Data_" & DateTime.Now.ToString("ddMMyyyy_HHmmss") & ".csv"

            ' Application Startup Path\Letters
            Dim destinationFolder As String = lettersFolder

            ' Safety Check
            If String.IsNullOrWhiteSpace(destinationFolder) Then
                ' The folder path comes from lettersFolder, which was built and created above.
                MessageBox.Show("Destination folder path (LettersFolder) is not defined.", _
                                "Export Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Ensure folder exists
            If Not Directory.Exists(destinationFolder) Then Directory.CreateDirectory(destinationFolder)

            ' The CSV name uses its own timestamp format, so it can differ from the letters file
            ' name by the seconds spent generating.
            Dim csvFilePath As String = Path.Combine(destinationFolder, fileName)

            ' 2. Generate CSV
            Try
                ' UTF8 encoding is crucial for proper character handling, including the '=' sign strings.
                Using writer As StreamWriter = New StreamWriter(csvFilePath, False, System.Text.Encoding.UTF8)

                    ' Write Header
                    writer.WriteLine("S.No,AccountNo,Name,Address,Pincode")

                    ' Write Data Row by Row
                    Dim rowCount As Integer = 0
                    ' Rows are visited in the same grid order as the letters, so each CSV serial
                    ' matches the <<SNO>> printed on the corresponding letter. The account number
                    ' is written as ="..." so a spreadsheet keeps it as text with leading zeros,
                    ' and the other text fields are quoted.
                    For Each row As DataGridViewRow In DgvTempAddress.Rows
                        If Not row.IsNewRow Then

                            ' 1. Get S.No value (trying logical names)
                            Dim snoSerial As String = GetCellValue(row, "SNO")
                            ' The fallback chain differs slightly from the letter loop, but both
                            ' read SNo first, and the grid from LoadSilentData has that column.
                            If String.IsNullOrEmpty(snoSerial) Then snoSerial = GetCellValue(row, "S.No")
                            If String.IsNullOrEmpty(snoSerial) Then snoSerial = GetCellValue(row, "SerialNo")
                            If String.IsNullOrEmpty(snoSerial) Then
                                snoSerial = (DgvTempAddress.Rows.IndexOf(row) + 1).ToString() ' Use row number if no ID column found
                            End If

                            ' 2. Get AccountNo and escape quotes
                            Dim accNoDisplay As String = GetCellValue(row, "AccountNo").Replace("""", """""") ' Clean any existing quotes in the account number

                            ' Prepending ="..." to the AccountNo makes Excel treat it explicitly as a string formula.
                            Dim accNoCSV As String = $"=""{accNoDisplay}"""

                            ' Get and sanitize other data fields
                            Dim nameVal As String = GetCellValue(row, "Name").Replace("""", """""")
                            ' Embedded double quotes are doubled, the CSV convention, so a name or
                            ' address containing quotes stays one field.
                            Dim addrVal As String = GetCellValue(row, "Address")
                            If String.IsNullOrEmpty(addrVal) Then addrVal = GetCellValue(row, "Addres")
                            addrVal = addrVal.Replace("""", """""")
                            Dim pinVal As String = GetCellValue(row, "Pincode").Replace("""", """""")

                            ' Write the full row: No, AccountNo, Name, Address, Pincode (with AccountNo quoted and prepended with =)
                            writer.WriteLine($"{snoSerial},{accNoCSV},""{nameVal}"",""{addrVal}"",""{pinVal}""")
                            rowCount += 1
                        End If
                    Next

                    ' Force a flush to write all data to disk before the final MessageBox shows
                    writer.Flush()

                    ' Both messages are shown while the writer is still open; Flush above has
                    ' already written the data, and closing happens when the Using ends.
                    MessageBox.Show("CSV generated successfully with " & rowCount & " records in:" & vbCrLf & csvFilePath,
                                    "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    MessageBox.Show("Please use the address data for booking bulk letters if required. Serial number in the letters and Bulk booking data will be same.",
                                    "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Using
            Catch ex As Exception

                MessageBox.Show("Failed to generate CSV file." & vbCrLf & vbCrLf & "Error Details: " & ex.Message,
                               "Export Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            ' =====================================================================
            ' 8. LOG COMPLETION (SuccessPath)
            ' =====================================================================
            Try
                Using conn As New SQLiteConnection(connectionString)
                    conn.Open()

                    ' 1. UPDATE the existing metadata entry with today's date
                    Dim updateQuery As String = "UPDATE SplErrorBook SET LRStatus = @todayDate WHERE rowid = (SELECT MIN(rowid) FROM SplErrorBook)"

                    ' Stores today's date in LRStatus of the SplErrorBook row with the lowest
                    ' rowid; when the update changes no rows because the table is empty, the
                    ' insert below creates the first row.
                    Using updateCmd As New SQLiteCommand(updateQuery, conn)
                        updateCmd.Parameters.AddWithValue("@todayDate", DateTime.Today.ToString("dd/MM/yyyy"))

                        Dim rowsAffected As Integer = updateCmd.ExecuteNonQuery()

                        ' Check if the initial UPDATE succeeded (i.e., if the table was seeded correctly)
                        If rowsAffected = 0 Then
                            ' 2. Fallback: INSERT a new entry (if the table was unexpectedly empty)
                            Dim insertQuery As String = "INSERT INTO SplErrorBook (LRStatus) VALUES (@todayDate)"
                            ' Only LRStatus is supplied; any other SplErrorBook columns get their
                            ' defaults or NULL.
                            Using insertCmd As New SQLiteCommand(insertQuery, conn)
                                insertCmd.Parameters.AddWithValue("@todayDate", DateTime.Today.ToString("dd/MM/yyyy"))
                                insertCmd.ExecuteNonQuery()
                            End Using
                        End If
                    End Using
                End Using

            Catch ex As Exception
                ' This catch block is purely for the database log failure.
                MsgBox("Letters generated, but failed to log run date in database: " & ex.Message, vbExclamation, "Log Warning")
            End Try


        Catch ex As Exception
            ' The label shows "Error" for failures anywhere in config, template or letter
            ' generation; CSV and log failures have their own catch blocks and do not reach here.
            lblLetter.Text = "Error"
            MsgBox("Generation Error: " & ex.Message, vbCritical, "System Error")
        End Try
    End Sub

    ' --- Helper Function to safely get cell value from DataGridViewRow ---
    Private Function GetCellValue(row As DataGridViewRow, columnName As String) As String
        ' Returns the trimmed cell text, or an empty string when the row is detached from a grid,
        ' the column does not exist or the cell value is Nothing; a DBNull value gives its
        ' ToString result, which is an empty string.
        If row.DataGridView IsNot Nothing AndAlso row.DataGridView.Columns.Contains(columnName) Then
            Dim cell = row.Cells(columnName)
            If cell IsNot Nothing AndAlso cell.Value IsNot Nothing Then
                Return cell.Value.ToString().Trim()
            End If
        End If
        Return ""
    End Function
    Public Sub ReplaceRTFText(ByVal rtb As RichTextBox, ByVal findText As String, ByVal replaceText As String)
        ' Replaces every occurrence of findText through the selection so the surrounding RTF
        ' formatting is kept. Find without MatchCase ignores letter case, and -1 means not found.
        Dim pos As Integer = rtb.Find(findText)
        While pos <> -1
            rtb.Select(pos, findText.Length)
            rtb.SelectedText = replaceText
            ' The next search starts after the inserted text, so a replacement that contains the
            ' placeholder is not matched again. Example: "<<NAME>>" at position 10 replaced by
            ' "Abcd" resumes the search at 14.
            pos = rtb.Find(findText, pos + replaceText.Length, RichTextBoxFinds.None)
        End While
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' Exports Silent rows for the chosen office, or all rows, to a new Excel workbook through
        ' COM, writing a serial column and then the 8 queried columns. The workbook is left open
        ' and visible; COM references are released in Finally.
        Dim excelApp As Excel.Application = Nothing
        Dim excelWb As Excel.Workbook = Nothing
        Dim sheet1 As Excel.Worksheet = Nothing

        Try
            Me.Cursor = Cursors.WaitCursor
            Dim selectedOffice As String = ""

            ' 1. Capture text from ComboBox
            If CBOffice1.SelectedItem IsNot Nothing Then
                ' GetItemText returns the display text of the bound DataRow, meaning the BOName
                ' value, rather than the row object's type name.
                selectedOffice = CBOffice1.GetItemText(CBOffice1.SelectedItem).Trim()
            Else
                selectedOffice = CBOffice1.Text.Trim()
            End If

            ' 2. Initialize memory-only datatable
            Dim dt1 As New DataTable()
            Dim dbPath1 As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
            ' Added WAL mode for faster concurrent I/O processing
            Dim connString As String = "Data Source=" & dbPath1 & ";Version=3;Journal Mode=WAL;"

            ' 3. Build parameterized query (Silent table, 8 columns)
            Dim query As String = "SELECT AccountNo, Type, BOName AS [OfficeName], Name, Address, Balance, DLT, Pincode " &
                                  "FROM Silent "

            If Not String.IsNullOrEmpty(selectedOffice) AndAlso Not selectedOffice.Equals("ALL", StringComparison.OrdinalIgnoreCase) Then
                ' Rows match when BOName equals the choice ignoring case and outer spaces, or when
                ' it starts with the choice; "Town SO" also matches "Town SO Extension". A % or _
                ' inside the office name acts as a LIKE wildcard.
                query &= "WHERE LOWER(TRIM(BOName)) = LOWER(TRIM(@BOName)) OR LOWER(BOName) LIKE LOWER(@BONameLike) "
            End If
            ' Sorting by rowid gives import order, which after ReassignSerialNumbers is also
            ' stored SNo order.
            query &= "ORDER BY rowid ASC"

            ' Fill datatable
            Using conn As New SQLiteConnection(connString)
                Using cmd As New SQLiteCommand(query, conn)
                    If Not String.IsNullOrEmpty(selectedOffice) AndAlso Not selectedOffice.Equals("ALL", StringComparison.OrdinalIgnoreCase) Then
                        cmd.Parameters.AddWithValue("@BOName", selectedOffice)
                        cmd.Parameters.AddWithValue("@BONameLike", selectedOffice & "%")
                    End If
                    Using da As New SQLiteDataAdapter(cmd)
                        da.Fill(dt1) ' Populating memory datatable
                    End Using
                End Using
            End Using

            ' The check runs before Excel is started, so an empty result never launches Excel.
            If dt1.Rows.Count = 0 Then
                MsgBox("There are no records in the Silent table matching office: '" & selectedOffice & "'.", vbExclamation + vbOKOnly, "Export Aborted")
                Exit Sub
            End If

            ' Initialize excel and wait label
            LB2.Visible = True
            excelApp = New Excel.Application()
            excelWb = excelApp.Workbooks.Add()
            ' Sheets(1) is the first sheet of the new workbook; it is renamed so the export is
            ' identifiable.
            sheet1 = excelWb.Sheets(1)
            sheet1.Name = "Silent Data" ' <<< RENAMED SHEET NAME

            ' 4. Write Headers (all 9 columns)
            Dim headers() As String = {"S.No", "Account No", "Type", "OfficeName", "Name", "Address", "Balance", "DLT", "Pincode"}
            For colIdx As Integer = 0 To headers.Length - 1
                ' Excel rows and columns are 1-based: headers go in row 1 and data starts in row
                ' 2, which is why targetRow is row_i + 2.
                sheet1.Cells(1, colIdx + 1) = headers(colIdx)
                Dim hCell As Excel.Range = sheet1.Cells(1, colIdx + 1)
                hCell.Font.Bold = True
                hCell.Interior.Color = ColorTranslator.ToOle(Color.LightGray)
                hCell.Borders.LineStyle = Excel.XlLineStyle.xlContinuous
            Next

            ' 5. Insert rows from memory
            For row_i As Integer = 0 To dt1.Rows.Count - 1
                ' Column 1 gets a fresh serial from 1 for this export, independent of stored SNo;
                ' data columns start at Excel column 2.
                Dim targetRow As Integer = row_i + 2

                ' ALWAYS populate S.No starting from 1 for the current filtered view
                sheet1.Cells(targetRow, 1) = (row_i + 1).ToString()
                CType(sheet1.Cells(targetRow, 1), Excel.Range).Borders.LineStyle = Excel.XlLineStyle.xlContinuous

                ' Loop through all 8 data columns (AccountNo... Pincode) and set them starting at Excel column 2
                For colIdx As Integer = 0 To dt1.Columns.Count - 1
                    ' Every cell is written one by one through COM; the leading apostrophe makes
                    ' Excel store the value as text, keeping account numbers and pincodes from
                    ' losing leading zeros or turning into numbers.
                    Dim cellValue As String = dt1.Rows(row_i)(colIdx).ToString()

                    ' Prepend a single quote to force text formatting and preserve leading zeros
                    sheet1.Cells(targetRow, colIdx + 2) = "'" & cellValue
                    ' Add borders to cell
                    CType(sheet1.Cells(targetRow, colIdx + 2), Excel.Range).Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                Next
            Next

            ' Set column widths for 9 total columns
            CType(sheet1.Columns(1), Excel.Range).ColumnWidth = 10  ' S.No
            CType(sheet1.Columns(2), Excel.Range).ColumnWidth = 18  ' AccountNo
            CType(sheet1.Columns(3), Excel.Range).ColumnWidth = 10  ' Type
            CType(sheet1.Columns(4), Excel.Range).ColumnWidth = 20  ' OfficeName
            CType(sheet1.Columns(5), Excel.Range).ColumnWidth = 25  ' Name
            CType(sheet1.Columns(6), Excel.Range).ColumnWidth = 35  ' Address
            CType(sheet1.Columns(7), Excel.Range).ColumnWidth = 15  ' Balance
            CType(sheet1.Columns(8), Excel.Range).ColumnWidth = 12  ' DLT
            CType(sheet1.Columns(9), Excel.Range).ColumnWidth = 12  ' Pincode

            ' Clear UI indicators
            LB2.Visible = False
            ' Excel is made visible only after all writing succeeds, and the error path uses this
            ' flag to decide whether the workbook is closed.
            excelApp.Visible = True
            MsgBox("Silent table data exported successfully!", vbInformation + vbOKOnly, "Export Complete")

        Catch ex As Exception
            If excelApp IsNot Nothing Then
                Try
                    ' A workbook not yet shown to the user is closed without saving and Excel
                    ' quits; failures during this cleanup are ignored so the original error
                    ' message is still shown.
                    If Not excelApp.Visible Then
                        If excelWb IsNot Nothing Then excelWb.Close(False)
                        excelApp.Quit()
                    End If
                Catch
                End Try
            End If
            MsgBox("Excel Driver Interruption: " & ex.Message, vbCritical + vbOKOnly, "Export Failure")
        Finally
            ' Finally restores the cursor on every path and releases the sheet, workbook and
            ' application references in that order, so a visible Excel instance stays open while
            ' this form holds no references to it.
            Me.Cursor = Cursors.Default
            ' Clean up memory references explicitly to avoid background Excel processes
            If sheet1 IsNot Nothing AndAlso Runtime.InteropServices.Marshal.IsComObject(sheet1) Then Runtime.InteropServices.Marshal.ReleaseComObject(sheet1) : sheet1 = Nothing
            If excelWb IsNot Nothing AndAlso Runtime.InteropServices.Marshal.IsComObject(excelWb) Then Runtime.InteropServices.Marshal.ReleaseComObject(excelWb) : excelWb = Nothing
            If excelApp IsNot Nothing AndAlso Runtime.InteropServices.Marshal.IsComObject(excelApp) Then Runtime.InteropServices.Marshal.ReleaseComObject(excelApp) : excelApp = Nothing
        End Try
    End Sub
End Class
