' Imports a Last Balance CSV of account names and addresses and an HVW text report of high-value
' transactions into the local SQLite database SOLLAZA.db, then turns the staged transactions into
' numbered memo rows. Button5_Click checks the report header and stages the matching lines in
' BOHVWTemp. It fills depositor details from Last Balance and TempAddress and office names from
' BOnamesck, and sends any gaps either to the BOdata form or to the DgvTempAddress grid that
' tempsave_Click saves. Button6_Click requires every staged column to be filled, copies the rows
' into BOHVW with memo numbers for the financial year, and empties BOHVWTemp in the same
' transaction. BOHVWTemp is the state these handlers share, so the import, including any manual
' address entry, must finish before generation, and both handlers refuse to run while the address
' grid is visible.
Imports System.Data.SQLite
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.ComponentModel
Imports System.Threading
Imports System.Globalization

Public Class BOHVW
    ''' <summary>
    ''' Connection string for SOLLAZA.db in the application's startup folder, the same file every
    ''' handler below opens through its own local connection; this object is created with the form
    ''' and is not opened here.
    ''' </summary>
    Dim con As New SQLiteConnection("Data Source=" & IO.Path.Combine(Application.StartupPath, "SOLLAZA.db") & ";Version=3;")

    ''' <summary>
    ''' Runs when the form loads: maximizes and centres the layout, hides the staging grids, the
    ''' save button, the progress bar and LB1 so only the main controls show, then checks that
    ''' BOnamesck holds at least one row.
    ''' </summary>
    Private Sub BOHVW_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        CenterPanel()
        ' 1. Hide temporary grid and progress elements on initial load
        tempsave.Visible = False
        DgvTempAddress.Visible = False
        dgvImportedData.Visible = False
        pProgressBar1.Visible = False
        LB1.Visible = False

        ' 2. Setup database connection string
        Dim dbPath As String = IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = $"Data Source={dbPath};Version=3;"

        ' 3. Database configuration check matching your SQLite structure
        Using conn As New SQLiteConnection(connStr)
            Try
                conn.Open()
                Dim checkQuery As String = "SELECT COUNT(*) FROM BOnamesck;"
                Using cmd As New SQLiteCommand(checkQuery, conn)
                    Dim count As Integer = Convert.ToInt32(cmd.ExecuteScalar())

                    ' If table is empty, show warning
                    If count = 0 Then
                        ' An empty BOnamesck only raises a warning and the form stays open;
                        ' Button5_Click can still register office IDs there later and open BOdata
                        ' for their names.
                        MessageBox.Show("No configuration data found. Please configure the BO names first.",
                                       "Configuration Missing",
                                       MessageBoxButtons.OK, MessageBoxIcon.Warning)

                        LB1.Visible = False
                    End If
                End Using
            Catch ex As Exception
                MessageBox.Show("Error checking configuration: " & ex.Message,
                                "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Any failure in the check, such as a missing BOnamesck table or an unreadable
                ' database file, closes the form instead of leaving it open without its
                ' configuration table.
                Me.Close()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Loads a Last Balance CSV into the [Last Balance] table. The chosen file is copied to
    ''' temp_final_fix.csv beside it, overwriting any earlier copy, and each record is normalised
    ''' and inserted while one transaction is open. The copy is deleted only when the import
    ''' completes; if an exception is caught, the copy stays on disk and the error text is shown.
    ''' Name and address are stored as trimmed text with no further cleaning, unlike the two CSV
    ''' importers further down.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Try
            ' 1. Prompt the user to select the Last Balance CSV
            Dim ofd As New OpenFileDialog With {
            .Filter = "CSV Files (*.csv)|*.csv",
            .Title = "Select Last Balance CSV File"
        }
            If ofd.ShowDialog() <> DialogResult.OK Then Exit Sub

            Dim tempPath As String = IO.Path.Combine(IO.Path.GetDirectoryName(ofd.FileName), "temp_final_fix.csv")
            IO.File.Copy(ofd.FileName, tempPath, True)

            ' 2. Count Lines for Progress Bar
            Dim totalLines As Integer = IO.File.ReadLines(tempPath).Count
            ' Maximum is the physical line count, while the loop advances one step per parsed
            ' record; the parser skips blank lines and a quoted field spanning lines folds several
            ' lines into one record, so Value stays within Maximum.
            pProgressBar1.Visible = True
            pProgressBar1.Minimum = 0
            pProgressBar1.Maximum = totalLines
            pProgressBar1.Value = 0
            LB1.Visible = True

            Dim dbPath As String = IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
            Dim connStr As String = "Data Source=" & dbPath & ";Version=3;"

            Dim insertCount As Integer = 0
            Dim progressCounter As Integer = 0 ' <-- Track loop iterations here

            Using conn As New SQLiteConnection(connStr)
                conn.Open()
                ' The inserts run while this transaction is open on the connection and are
                ' committed together below. If an exception escapes first, the transaction is
                ' disposed without a commit and rolled back, so Last Balance receives none of the
                ' file.
                Using transaction As SQLiteTransaction = conn.BeginTransaction()
                    Dim insertSql As String = "INSERT INTO [Last Balance] ([S.NO],[Acc no],[Name],[CIF Id],[Address],[BAT],[DLT],[Status],[BO Name]) VALUES (@SNO,@ACC,@NAME,@CIF,@ADDR,@BAT,@DLT,@STATUS,@BO)"

                    Using cmd As New SQLiteCommand(insertSql, conn)
                        cmd.Parameters.Add("@SNO", DbType.Int32)
                        cmd.Parameters.Add("@ACC", DbType.String)
                        cmd.Parameters.Add("@NAME", DbType.String)
                        cmd.Parameters.Add("@CIF", DbType.String)
                        cmd.Parameters.Add("@ADDR", DbType.String)
                        cmd.Parameters.Add("@BAT", DbType.Double)
                        cmd.Parameters.Add("@DLT", DbType.String)
                        cmd.Parameters.Add("@STATUS", DbType.String)
                        cmd.Parameters.Add("@BO", DbType.String)


                        Using parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(tempPath)
                            parser.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
                            parser.SetDelimiters(",")
                            ' Fields wrapped in quotes are read as single values, so a comma
                            ' inside a quoted address does not split the record into extra
                            ' columns.
                            parser.HasFieldsEnclosedInQuotes = True

                            While Not parser.EndOfData
                                ' Update progress dynamically
                                progressCounter += 1
                                pProgressBar1.Value = progressCounter

                                ' The loop runs on the UI thread, so DoEvents every 100 records
                                ' lets the form repaint the progress bar during a long import; it
                                ' also processes any other window messages waiting at that moment.
                                If progressCounter Mod 100 = 0 Then Application.DoEvents()

                                Dim row As String() = parser.ReadFields()

                                ' Records with fewer than three fields are skipped. Shorter
                                ' records that pass are padded so that index 22, the highest
                                ' column read below, exists.
                                If row Is Nothing OrElse row.Length < 3 Then Continue While
                                If row.Length < 23 Then ReDim Preserve row(22)

                                ' A present serial number, a blank second field and a filled third
                                ' field mark a record shifted right by one column, so fields from
                                ' index 1 onward move left one place. For example ["7", "",
                                ' "0123456789", "NAME", ...] becomes ["7", "0123456789", "NAME",
                                ' ...]; the final slot keeps its old value because nothing is
                                ' copied into it.
                                If Not String.IsNullOrWhiteSpace(row(0)) AndAlso
                                   String.IsNullOrWhiteSpace(row(1)) AndAlso
                                   Not String.IsNullOrWhiteSpace(row(2)) Then

                                    For i As Integer = 1 To row.Length - 2
                                        row(i) = row(i + 1)
                                    Next
                                End If
                                Dim slNo As Integer
                                ' Only records whose first field is a whole number after removing
                                ' thousands commas are imported; a record whose first field is
                                ' text, such as a column heading, fails this parse and is skipped.
                                If Not Integer.TryParse(row(0).Trim().Replace(",", ""), slNo) Then Continue While

                                ' Account numbers are cleaned in three steps: quotes and commas
                                ' are removed; a value in scientific notation such as
                                ' "1.23456789E+11" is expanded through Double to "123456789000";
                                ' then a length of 8, 9 or 11 gets one leading zero. The check
                                ' below keeps only numeric values of at least 10 characters, so
                                ' "123456789" becomes "0123456789" and is kept, while "12345678"
                                ' becomes "012345678" and is skipped.
                                Dim accNo As String = row(1).Trim().Replace("""", "").Replace(",", "")
                                Dim accNoDbl As Double
                                If accNo.Contains("E+") AndAlso Double.TryParse(accNo, accNoDbl) Then
                                    accNo = accNoDbl.ToString("F0")
                                End If
                                If accNo.Length() = 8 Or accNo.Length() = 9 Or accNo.Length() = 11 Then
                                    accNo = "0" & accNo
                                End If
                                If Not IsNumeric(accNo) OrElse accNo.Length < 10 Then Continue While

                                ' DLT is stored as text: a value the current culture parses as a
                                ' date is rewritten as dd/MM/yyyy, text containing '#' becomes
                                ' "Check Original", and anything else, blank included, is kept as
                                ' read.
                                Dim dltRaw As String = row(15).Trim()
                                Dim dltParsed As DateTime
                                Dim cleanedDlt As String = dltRaw
                                If DateTime.TryParse(dltRaw, dltParsed) Then
                                    cleanedDlt = dltParsed.ToString("dd/MM/yyyy")
                                ElseIf dltRaw.Contains("#") Then
                                    cleanedDlt = "Check Original"
                                End If

                                ' These typed assignments are discarded by the Clear below;
                                ' AddWithValue then binds the same values again, and that second
                                ' set is what the insert runs with.
                                cmd.Parameters("@SNO").Value = slNo
                                cmd.Parameters("@ACC").Value = accNo
                                cmd.Parameters("@NAME").Value = row(3).Trim()
                                cmd.Parameters("@CIF").Value = row(5).Trim()
                                cmd.Parameters("@ADDR").Value = row(12).Trim()
                                ' TryParse sets bat to zero when the field is blank or not a
                                ' number, so BAT falls back to 0; commas are removed first, so
                                ' "1,234.50" gives 1234.5.
                                Dim bat As Double = 0.0
                                Double.TryParse(row(14).Replace(",", ""), bat)
                                cmd.Parameters("@BAT").Value = bat
                                cmd.Parameters("@DLT").Value = cleanedDlt
                                cmd.Parameters("@STATUS").Value = row(16).Trim()
                                cmd.Parameters("@BO").Value = row(22).Trim()

                                ' Reset parameters and execute
                                cmd.Parameters.Clear()
                                cmd.CommandText = insertSql
                                cmd.Parameters.AddWithValue("@SNO", slNo)
                                cmd.Parameters.AddWithValue("@ACC", accNo)
                                cmd.Parameters.AddWithValue("@NAME", row(3).Trim())
                                cmd.Parameters.AddWithValue("@CIF", row(5).Trim())
                                cmd.Parameters.AddWithValue("@ADDR", row(12).Trim())
                                cmd.Parameters.AddWithValue("@BAT", bat)
                                cmd.Parameters.AddWithValue("@DLT", cleanedDlt)
                                cmd.Parameters.AddWithValue("@STATUS", row(16).Trim())
                                cmd.Parameters.AddWithValue("@BO", row(22).Trim())

                                cmd.ExecuteNonQuery()
                                insertCount += 1
                            End While
                        End Using
                    End Using
                    ' Commit all inserted rows
                    transaction.Commit()
                End Using
                conn.Close()
            End Using

            ' Hide progress components when done
            pProgressBar1.Visible = False
            LB1.Visible = False

            ' The temporary copy is removed only on this success path.
            If IO.File.Exists(tempPath) Then IO.File.Delete(tempPath)
            MessageBox.Show($"Import finished successfully. {insertCount} no of name and address copied.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred during import: " & ex.Message, "Import Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Deletes every row of [Last Balance] after a Yes answer; MessageBoxDefaultButton.Button2
    ''' makes No the default, so pressing Enter cancels. The count shown is what ExecuteNonQuery
    ''' reports. TempAddress, BOHVWTemp and BOHVW are not touched, so later account lookups find no
    ''' Last Balance match until a CSV is imported again.
    ''' </summary>
    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click

        ' 1. Set up database paths and connection strings
        Dim dbPath As String = IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = $"Data Source={dbPath};Version=3;"

        ' 2. Prompt the user for a serious confirmation because this action is destructive
        If MessageBox.Show("Are you sure you want to permanently DELETE ALL records from the Last Balance table?" & vbCrLf &
                           ".",
                           "Confirm Delete All",
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Warning,
                           MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

            ' 3. Define the SQL command to delete every row in the table
            Dim deleteSql As String = "DELETE FROM [Last Balance]"

            Try
                LB1.Visible = True
                Using conn As New SQLiteConnection(connStr)
                    conn.Open()

                    ' Execute the deletion query
                    Using cmd As New SQLiteCommand(deleteSql, conn)
                        Dim rowsWiped As Integer = cmd.ExecuteNonQuery()

                        ' Reset progress bar values just in case it was active earlier
                        If pProgressBar1 IsNot Nothing Then pProgressBar1.Value = 0
                        LB1.Visible = False

                        MessageBox.Show("Successfully wiped the table clean." & vbCrLf &
                                        $"{rowsWiped} records removed.",
                                        "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Using
                End Using
            Catch ex As Exception
                MessageBox.Show("An error occurred while wiping the database table: " & ex.Message,
                                "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Reads the whole file and tests four header patterns in a fixed order: delivery channel SDP,
    ''' GL SbHead Code 30001, Part Tran Type D, and a Tran Amt Low equal to the configured HVW
    ''' amount. The first test that fails shows its own message and returns False, so the user sees
    ''' one reason at a time. \s+ accepts any run of whitespace around the colon. GetHVWAmount opens
    ''' the passed connection if it is closed and leaves it open for the caller.
    ''' </summary>
    Private Function ValidateHFTRFile(filePath As String, con As SQLiteConnection) As Boolean
        Dim hvwamount As String = GetHVWAmount(con)
        Dim fileContent As String = IO.File.ReadAllText(filePath)

        ' Check for Delivery Channel
        If Not fileContent.Contains("Delivery Channel : SDP") Then
            MessageBox.Show("Invalid Delivery Channel")
            Return False
        End If

        ' Check for GL SbHead Code
        If Not Regex.IsMatch(fileContent, "GL SbHead Code\s+:\s+30001") Then
            MessageBox.Show("Invalid GL SbHead Code")
            Return False
        End If

        ' Check for Part Tran Type
        If Not Regex.IsMatch(fileContent, "Part Tran Type\s+:\s+D") Then
            MessageBox.Show("Invalid Part Tran Type")
            Return False
        End If

        ' Check for Tran Amt Low
        If Not Regex.IsMatch(fileContent, "Tran Amt Low\s+:\s+" & hvwamount) Then
            MessageBox.Show("Invalid HVW Amount")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns the HVWAmount value from SystemConfig as trimmed text, opening the given connection
    ''' first only when its state is Closed; the connection is then left open for the caller. A
    ''' missing row or a NULL value returns "10000". The result is compared as text by the header
    ''' checks, not as a number.
    ''' </summary>
    Private Function GetHVWAmount(dbConn As SQLiteConnection) As String
        If dbConn.State = ConnectionState.Closed Then dbConn.Open()

        ' Fetch the value mapped under Key = 'HVWAmount' from your existing SystemConfig table
        Dim query As String = "SELECT [Value] FROM [SystemConfig] WHERE [Key] = 'HVWAmount'"

        Using cmd As New SQLiteCommand(query, dbConn)
            Dim result As Object = cmd.ExecuteScalar()
            If result IsNot Nothing AndAlso Not IsDBNull(result) Then
                ' The value is returned as trimmed text. The header checks look for it as text,
                ' so it must be written the way the HFTR file prints it.
                Return result.ToString().Trim()
            End If
        End Using

        ' Default fallback threshold if the row is missing from configuration(Last Resort coding)
        Return "10000"
    End Function

    ''' <summary>
    ''' Fills missing office names in BOHVWTemp from BOnamesck by matching [BO ID] to [Facility ID],
    ''' then collects each distinct BO ID still without a name and, if any exist, opens BOdata
    ''' modally with those IDs pre-entered in the first column of its dgvOffices grid. Both
    ''' statements run on the caller's connection and transaction, which this method neither commits
    ''' nor rolls back. A name already stored as an empty string is not refilled, because the update
    ''' targets only NULL, but that ID is still listed as missing.
    ''' </summary>
    Public Sub UpdateBONamesAndValidate(conn As SQLiteConnection, trans As SQLiteTransaction)

        ' 1. Update Office Names (Handles the standard BOnamesck lookup)
        Dim sqlUpdateNames As String = "UPDATE BOHVWTemp SET [Name of the BO] = (    SELECT B.[Name of the BO]     FROM BOnamesck B     WHERE B.[Facility ID] = BOHVWTemp.[BO ID]) WHERE [Name of the BO] IS NULL;"

        Using cmdUpdate As New SQLiteCommand(sqlUpdateNames, conn, trans)
            cmdUpdate.ExecuteNonQuery()
        End Using

        ' 2. Isolate missing offices
        Dim missingFacilities As New List(Of String)()
        Dim sqlFindMissing As String = "SELECT DISTINCT [BO ID] FROM BOHVWTemp WHERE [Name of the BO] IS NULL OR [Name of the BO] = '';"

        Using cmdFind As New SQLiteCommand(sqlFindMissing, conn, trans)
            Using reader As SQLiteDataReader = cmdFind.ExecuteReader()
                While reader.Read()
                    ' Convert to string to account for both TEXT and INTEGER formats in SOLLAZA.db
                    missingFacilities.Add(reader("BO ID").ToString())
                End While
            End Using
        End Using

        ' 3. Jump to Form2 (BOdata) if offices are missing names
        If missingFacilities.Count > 0 Then
            MessageBox.Show("Office name not available for " & missingFacilities.Count & " offices. Please enter names.",
                            "Missing Names", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Dim boForm As New BOdata()
            Dim localHandle = boForm.Handle ' Guarantees Windows controls map instantly

            ' Add the missing BO IDs to Form2's DataGridView programmatically
            For Each facilityID As String In missingFacilities
                ' Rows.Add returns the index of the new row, which is then used to write the
                ' facility ID into column 0; adding rows this way requires the grid to have no
                ' DataSource bound.
                Dim rowIndex As Integer = boForm.dgvOffices.Rows.Add()
                boForm.dgvOffices.Rows(rowIndex).Cells(0).Value = facilityID
            Next
            boForm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Scans at most the first 40 lines and sets one flag per header item, each found by plain
    ''' substring tests on a single line, so a label and its expected value must share a line. With
    ''' an amount of "10000", a line reading "Tran Amt Low : 10000.00" passes. The scan stops once
    ''' all four flags are set. On failure the message lists every missing item, not just the first,
    ''' and any read error is shown and reported as False.
    ''' </summary>
    Public Function ValidateHVWFileHeader(filePath As String, dbConn As SQLiteConnection) As Boolean
        ' 1. Fetch the authoritative context amount threshold from SystemConfig table
        Dim hvwamount As String = GetHVWAmount(dbConn)

        ' 2. Define local flags to monitor text header presence
        Dim isAmountValid As Boolean = False
        Dim isPartTransTypeValid As Boolean = False
        Dim isGLCodeValid As Boolean = False
        Dim isDeliveryChannelValid As Boolean = False

        Try
            ' Open file stream with UTF-8 encoding to cleanly support multilingual characters
            Using sr As New IO.StreamReader(filePath)
                Dim line As String
                ' Peek returns -1 at the end of the stream, so a file shorter than 40 lines ends
                ' the loop before the cap.
                Dim lineCount As Integer = 0

                ' Search through the leading header segments of the file
                While sr.Peek() >= 0 AndAlso lineCount < 40
                    line = sr.ReadLine()
                    lineCount += 1

                    ' Check criteria explicitly using the dynamic hvwamount threshold
                    If line.Contains("Tran Amt Low") AndAlso line.Contains(hvwamount) Then
                        isAmountValid = True
                    End If

                    If line.Contains("Part Tran Type") AndAlso line.Contains("D") Then
                        isPartTransTypeValid = True
                    End If

                    If line.Contains("GL SbHead Code") AndAlso line.Contains("30001") Then
                        isGLCodeValid = True
                    End If

                    If line.Contains("Delivery Channel") AndAlso line.Contains("SDP") Then
                        isDeliveryChannelValid = True
                    End If

                    ' Terminate search early once all prerequisites match
                    If isAmountValid AndAlso isPartTransTypeValid AndAlso isGLCodeValid AndAlso isDeliveryChannelValid Then
                        Exit While
                    End If
                End While
            End Using

            ' 3. Check if all flags successfully validated the file schema
            If isAmountValid AndAlso isPartTransTypeValid AndAlso isGLCodeValid AndAlso isDeliveryChannelValid Then
                Return True
            Else
                ' Log detailed failure breakdown warning parameters to the users
                Dim warningDetails As String = "File verification failed due to mismatching configurations:" & vbCrLf

                If Not isAmountValid Then warningDetails &= " - Expected 'Tran Amt Low' to match SystemConfig value: " & hvwamount & vbCrLf
                If Not isPartTransTypeValid Then warningDetails &= " - Expected 'Part Tran Type' to be: D" & vbCrLf
                If Not isGLCodeValid Then warningDetails &= " - Expected 'GL SbHead Code' to be: 30001" & vbCrLf
                If Not isDeliveryChannelValid Then warningDetails &= " - Expected 'Delivery Channel' to be: SDP" & vbCrLf

                MessageBox.Show(warningDetails, "File Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

        Catch ex As Exception
            MessageBox.Show("Error occurred while validating the file: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills depositor name and address in BOHVWTemp from [Last Balance] by account number, fills
    ''' office names from BOnamesck, then registers every BO ID still without a name in BOnamesck
    ''' with an empty name and opens BOdata. Everything runs on the caller's connection and
    ''' transaction, so the placeholder rows become permanent only if the caller commits. Unlike
    ''' UpdateBONamesAndValidate, the BOdata form is created without any rows added from here.
    ''' </summary>
    Private Sub ExecuteCrossReferenceLookups(conn As SQLiteConnection, trans As SQLiteTransaction)

        ' 1. Update Facility Depositor Account details from Last Balance table
        Dim sqlUpdateCustomer As String = "UPDATE BOHVWTemp SET [Name of the Depositor] = (SELECT L.[Name] FROM [Last Balance] L WHERE L.[Acc No] = BOHVWTemp.[Account Number]),     [Address] = (SELECT L.[Address] FROM [Last Balance] L WHERE L.[Acc No] = BOHVWTemp.[Account Number]) WHERE [Name of the Depositor] IS NULL;"

        ' Each column has its own correlated subquery on the account number; an account with no
        ' Last Balance row leaves both columns NULL, and only rows whose depositor name is still
        ' NULL are touched, so names filled earlier are kept.
        Using cmdCust As New SQLiteCommand(sqlUpdateCustomer, conn, trans)
            cmdCust.ExecuteNonQuery()
        End Using

        ' 2. Update Office Names (Handles the BOnamesck lookup)
        Dim sqlUpdateOffices As String = "UPDATE BOHVWTemp SET [Name of the BO] = (SELECT B.[Name of the BO] FROM [BOnamesck] B WHERE B.[Facility ID] = BOHVWTemp.[BO ID]) WHERE [Name of the BO] IS NULL;"

        Using cmdOff As New SQLiteCommand(sqlUpdateOffices, conn, trans)
            cmdOff.ExecuteNonQuery()
        End Using

        ' 3. Handle missing Office details by pushing them to Form2 (BOdata)
        Dim missingFacilities As New List(Of String)()
        Dim sqlSelectMissing As String = "SELECT DISTINCT [BO ID] FROM BOHVWTemp WHERE [Name of the BO] IS NULL OR [Name of the BO] = '';"

        Using cmdSelect As New SQLiteCommand(sqlSelectMissing, conn, trans)
            Using reader As SQLiteDataReader = cmdSelect.ExecuteReader()
                While reader.Read()
                    ' NULL and empty BO IDs are dropped here, so they are never inserted into
                    ' BOnamesck as facility IDs.
                    If Not IsDBNull(reader("BO ID")) AndAlso Not String.IsNullOrEmpty(reader("BO ID").ToString()) Then
                        missingFacilities.Add(reader("BO ID").ToString())
                    End If
                End While
            End Using
        End Using

        ' 4. If missing offices are found, register them into the office table
        ' and open Form2 (BOdata) so the clerk can fill them
        If missingFacilities.Count > 0 Then
            ' Temporarily register missing Facility IDs into the table with an empty name to anchor your Form2 DataGridView grid
            Dim sqlInsertMissing As String = "INSERT OR IGNORE INTO [BOnamesck] ([Facility ID], [Name of the BO]) VALUES (@FacilityID, '');"
            ' INSERT OR IGNORE turns a constraint conflict into a skipped row instead of an error,
            ' so the loop carries on with the remaining IDs; one command is reused, with its
            ' parameter cleared and added again for each ID.
            Using cmdInsert As New SQLiteCommand(sqlInsertMissing, conn, trans)
                For Each facID As String In missingFacilities
                    cmdInsert.Parameters.Clear()
                    cmdInsert.Parameters.AddWithValue("@FacilityID", facID)
                    cmdInsert.ExecuteNonQuery()
                Next
            End Using

            MessageBox.Show("New Office Facility IDs found and registered into system storage. Opening registry grid to specify names.",
                        "Missing Office Details", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Dim boFeederForm As New BOdata()
            boFeederForm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Reloads dgvImportedData from BOHVWTemp in SlNo order on a fresh connection and reports the
    ''' row count. It is called after a completed import, after tempsave_Click, and when
    ''' Button6_Click finds incomplete rows, and each call shows the count message again. Columns
    ''' are auto-sized after the message box is closed.
    ''' </summary>
    Public Sub RefreshImportedDataGrid()
        ' 1. Set up database paths and connection strings
        Dim dbPath As String = IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = $"Data Source={dbPath};Version=3;"

        Using conn As New SQLiteConnection(connStr)
            Try
                conn.Open()

                ' 2. Fetch directly from BOHVWTemp instead of the Last Balance table
                ' We explicitly exclude T2 and T3 here to keep the primary overview clean for the user
                Dim query As String = "SELECT [SlNo], [Account Number], [Date of Transaction], [Amount of Transaction], [BO ID], [Name of the BO], [Transaction ID], [Name of the Depositor], [Address] FROM BOHVWTemp ORDER BY [SlNo] ASC;"

                Using adapter As New SQLiteDataAdapter(query, conn)
                    Dim dt As New DataTable()
                    adapter.Fill(dt)

                    ' 3. Assign data directly to your existing primary DataGridView (dgvImportedData)
                    dgvImportedData.DataSource = dt

                    ' 4. Provide immediate feedback on import statistics
                    Dim rowCount As Integer = dt.Rows.Count
                    If rowCount > 0 Then
                        MessageBox.Show("Successfully imported " & rowCount & " no of High Value withdrawals.",
                                        "Import Successful", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("No records found in the temporary table.",
                                        "Empty Table", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If

                    ' Clean up layout appearance
                    dgvImportedData.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
                End Using
            Catch ex As Exception
                MessageBox.Show("Error displaying data in grid: " & ex.Message,
                                "Grid Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Runs the HVW report import: pick a text file, check its header, rebuild BOHVWTemp from the
    ''' matching transaction lines, then fill depositor and office details. It stops early on an
    ''' invalid header, on office IDs without names (after registering them and opening BOdata), or
    ''' on accounts with no name anywhere (after showing DgvTempAddress). Only when nothing is
    ''' missing does it write T2 and T3 and show the imported grid. The staging rebuild, Last
    ''' Balance lookup and office-name fill share one transaction; the later steps run on the same
    ''' connection without one.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        ' ======================================================================
        ' PHASE 0: UI Step Control
        ' If the anyhow filled address grid is visible, block execution
        ' ======================================================================
        If DgvTempAddress.Visible = True Then
            ' DgvTempAddress stays visible until tempsave_Click saves it, and a new import would
            ' first delete the BOHVWTemp rows those pending entries belong to.
            MsgBox("Please fill the Address details and click save data before proceeding.", vbExclamation)
            Exit Sub
        End If

        ' ======================================================================
        ' PHASE 1: OpenFileDialog - Select the HFTR Report Text file
        ' ======================================================================
        Dim filePath As String = ""
        Using ofd As New OpenFileDialog()
            ofd.Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"
            ofd.Title = "Select the Financial Transactions Inquiry Report Text File"

            If ofd.ShowDialog() = DialogResult.OK Then
                filePath = ofd.FileName
            Else
                Exit Sub ' User canceled the dialog
            End If
        End Using

        LB1.Visible = True

        ' ======================================================================
        ' PHASE 2: Initial validation of the key information Header
        ' ======================================================================
        Dim dbPath As String = IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = $"Data Source={dbPath};Version=3;"

        Using con As New SQLiteConnection(connStr)
            Try
                con.Open()
                LB1.Visible = True

                ' The header is checked here by its own loop over the first 40 lines rather than
                ' through ValidateHVWFileHeader, with a stricter test for the amount.
                Dim hvwAmount As String = GetHVWAmount(con)
                Dim isHeaderValid As Boolean = False

                ' Read header fields into memory buffer to preempt duplicate file checking
                Using sr As New IO.StreamReader(filePath)
                    Dim line As String = ""
                    Dim lineCount As Integer = 0
                    Dim hasAmt As Boolean = False, hasType As Boolean = False, hasGL As Boolean = False, hasChan As Boolean = False

                    While sr.Peek() >= 0 AndAlso lineCount < 40
                        line = sr.ReadLine()
                        lineCount += 1
                        ' The amount must stand alone as a number: the lookbehind rejects a digit,
                        ' dot or comma just before it, and the lookahead rejects a following
                        ' digit, comma, or decimal part that is not all zeros. With an amount of
                        ' "10000", "10000" and "10000.00" pass, while "100000", "110000" and
                        ' "10000.50" fail. Regex.Escape keeps any dot in the configured value
                        ' literal.
                        If line.Contains("Tran Amt Low") AndAlso Regex.IsMatch(line, "(?<![\d.,])" & Regex.Escape(hvwAmount) & "(?![\d,]|\.0*[1-9])") Then hasAmt = True
                        ' Any capital D on a Part Tran Type line sets this flag; like the GL and
                        ' channel tests, it is a substring test, so label and value must be on the
                        ' same line.
                        If line.Contains("Part Tran Type") AndAlso line.Contains("D") Then hasType = True
                        If line.Contains("GL SbHead Code") AndAlso line.Contains("30001") Then hasGL = True
                        If line.Contains("Delivery Channel") AndAlso line.Contains("SDP") Then hasChan = True
                        If hasAmt AndAlso hasType AndAlso hasGL AndAlso hasChan Then
                            isHeaderValid = True
                            Exit While
                        End If
                    End While
                End Using

                ' If the four items are not all found within the first 40 lines, the import stops
                ' here before BOHVWTemp is touched.
                If Not isHeaderValid Then
                    MessageBox.Show("Invalid HVW Text File. Please generate with Part Transaction Type-'D', Delivery Channel-'SDP' and GL code-'30001'.",
                                    "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    LB1.Visible = False
                    Exit Sub
                End If

                ' ======================================================================
                ' PHASE 3: Truncate Temporary Staging Table first (Beta-Safe Clean Up)
                ' ======================================================================
                Dim newFacilityIDs As New List(Of String)()

                ' Clearing BOHVWTemp, inserting the parsed lines, the Last Balance lookup and the
                ' office check all use this transaction; if any statement throws, the Using block
                ' disposes it uncommitted and BOHVWTemp keeps its previous contents.
                Using transaction As SQLiteTransaction = con.BeginTransaction()
                    ' Wipe out any leftover rows from previous crashed or failed execution sessions
                    Using cmdDelete As New SQLiteCommand("DELETE FROM BOHVWTemp", con, transaction)
                        cmdDelete.ExecuteNonQuery()
                    End Using


                    ' ==================================================================
                    ' PHASE 4: Parse and Insert Reconstructed Text strokes into BOHVWTemp
                    ' ==================================================================

                    Dim insertSql As String = "INSERT INTO BOHVWTemp ([SlNo], [Account Number], [Date of Transaction], [Amount of Transaction], [BO ID], [Name of the BO], [Transaction ID], [Name of the Depositor], [Address]) VALUES (@SlNo, @AccNo, @TranDate, @TranAmt, @BoID, NULL, @TranID, NULL, NULL);"

                    Dim currentSlNo As Integer = 1

                    Using sr As New IO.StreamReader(filePath)
                        Dim line As String = ""

                        ' Block explicit order pattern: DD-MM-YYYY, Transaction ID/..., Account Number /INR SDP_BO<code> ..., Amount
                        Dim regexPattern As String = "^\s*(\d{2}-\d{2}-\d{4})\s+([A-Z0-9]+)/.*?\s+(\d+)\s+/INR\s+SDP_BO([A-Z0-9]+).*?\s+([\d,]+\.\d{2})"

                        ' The pattern reads one transaction per line, in order: a date of the form
                        ' NN-NN-NNNN at the start, a transaction ID of letters and digits ending
                        ' at the first slash, an account number of digits followed by whitespace
                        ' and "/INR", a BO code right after "SDP_BO", and the first later
                        ' whitespace-preceded amount with exactly two decimals. Matching ignores
                        ' case, and lines that do not match are passed over.
                        Dim regexExtractor As New Text.RegularExpressions.Regex(regexPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)

                        While sr.Peek() >= 0
                            line = sr.ReadLine()
                            Dim lineMatch As Text.RegularExpressions.Match = regexExtractor.Match(line)
                            If lineMatch.Success Then
                                Try
                                    Dim tranDate As String = lineMatch.Groups(1).Value.Trim()
                                    Dim tranID As String = lineMatch.Groups(2).Value.Trim()
                                    Dim accNo As String = lineMatch.Groups(3).Value.Trim()
                                    Dim boCode As String = lineMatch.Groups(4).Value.Trim()
                                    Dim amtRaw As String = lineMatch.Groups(5).Value.Trim()
                                    Dim boID As String = boCode
                                    ' The pattern consumes the "SDP_BO" prefix, so boCode holds
                                    ' only what follows; "BO" is put back to form the facility ID,
                                    ' so "SDP_BO21345" yields "21345" and then "BO21345". A code
                                    ' that already begins with "BO" is used unchanged.
                                    If Not boID.StartsWith("BO") Then
                                        boID = "BO" & boID
                                    End If

                                    ' The amount is stored as a whole number: commas are removed
                                    ' and the decimal part is dropped without rounding, so
                                    ' "25,000.75" becomes 25000. A value too large for Integer
                                    ' makes Convert.ToInt32 throw, and the inner Try skips that
                                    ' line.
                                    Dim tranAmt As Integer = 0
                                    If Not String.IsNullOrEmpty(amtRaw) Then
                                        amtRaw = amtRaw.Replace(",", "")
                                        If amtRaw.Contains(".") Then
                                            amtRaw = amtRaw.Split("."c)(0)
                                        End If
                                        tranAmt = Convert.ToInt32(amtRaw)
                                    End If

                                    ' Zero amounts are not inserted, and currentSlNo advances only
                                    ' after an insert, so SlNo runs 1, 2, 3 with no gaps across
                                    ' the rows kept.
                                    If Not String.IsNullOrEmpty(accNo) AndAlso tranAmt > 0 Then
                                        Using cmdInsert As New SQLiteCommand(insertSql, con, transaction)
                                            cmdInsert.Parameters.AddWithValue("@SlNo", currentSlNo)
                                            cmdInsert.Parameters.AddWithValue("@AccNo", accNo)
                                            cmdInsert.Parameters.AddWithValue("@TranDate", tranDate)
                                            cmdInsert.Parameters.AddWithValue("@TranAmt", tranAmt)
                                            cmdInsert.Parameters.AddWithValue("@BoID", boID)
                                            cmdInsert.Parameters.AddWithValue("@TranID", tranID)
                                            cmdInsert.ExecuteNonQuery()
                                        End Using
                                        currentSlNo += 1
                                    End If
                                Catch lineEx As Exception
                                    ' Skip lines that cannot be parsed
                                End Try
                            End If
                        End While
                    End Using ' Closes StreamReader

                    ' Depositor name and address come from [Last Balance] through two correlated
                    ' subqueries on the account number. An account with no match keeps NULL in
                    ' both columns and is picked up later by the TempAddress step or the manual
                    ' grid. If several Last Balance rows share an account, SQLite uses the first
                    ' row each subquery returns.
                    Dim cleanLookupSql As String = "UPDATE BOHVWTemp SET [Name of the Depositor] = (SELECT L.[Name] FROM [Last Balance] L WHERE L.[Acc No] = BOHVWTemp.[Account Number]),     [Address] = (SELECT L.[Address] FROM [Last Balance] L WHERE L.[Acc No] = BOHVWTemp.[Account Number]) WHERE [Name of the Depositor] IS NULL;"
                    Using cmdCustUpdate As New SQLiteCommand(cleanLookupSql, con, transaction)
                        cmdCustUpdate.ExecuteNonQuery()
                    End Using

                    ' ======================================================================
                    ' PHASE 5: Identify Missing Offices
                    ' ======================================================================
                    Dim missingOfficeSql As String = "SELECT DISTINCT Temp.[BO ID] FROM BOHVWTemp Temp LEFT JOIN BOnamesck B ON Temp.[BO ID] = B.[Facility ID] WHERE B.[Facility ID] IS NULL OR B.[Name of the BO] IS NULL OR B.[Name of the BO] = '';"
                    ' The LEFT JOIN lists each staged BO ID that has no BOnamesck row at all, or
                    ' whose row has a NULL or empty name; both cases need a name from the user.
                    Using cmdOffice As New SQLiteCommand(missingOfficeSql, con, transaction)
                        Using readerOff As SQLiteDataReader = cmdOffice.ExecuteReader()
                            While readerOff.Read()
                                If Not IsDBNull(readerOff("BO ID")) AndAlso Not String.IsNullOrEmpty(readerOff("BO ID").ToString()) Then
                                    newFacilityIDs.Add(readerOff("BO ID").ToString())
                                End If
                            End While
                        End Using
                    End Using
                    ' When offices are missing, the placeholder rows and the staged rows are
                    ' committed together and the handler ends once BOdata closes, with depositor
                    ' gaps left unresolved. The user must rerun the import, which clears BOHVWTemp
                    ' and rebuilds it using the names now in BOnamesck.
                    If newFacilityIDs.Count > 0 Then
                        Dim autoInsertOffice As String = "INSERT OR IGNORE INTO [BOnamesck] ([Facility ID], [Name of the BO]) VALUES (@FacilityID, '');"
                        Using cmdAutoOff As New SQLiteCommand(autoInsertOffice, con, transaction)
                            For Each facID As String In newFacilityIDs
                                cmdAutoOff.Parameters.Clear()
                                cmdAutoOff.Parameters.AddWithValue("@FacilityID", facID)
                                cmdAutoOff.ExecuteNonQuery()
                            Next
                        End Using
                        transaction.Commit()
                        con.Close()
                        MessageBox.Show("Some BO Facility ID(s) found without a BO name. " & Environment.NewLine &
                    "Please fill the BO name in the next grid form and click save office button, " & Environment.NewLine &
                    "Then restart the file import process from the beginning.",
                    "Missing Office Names", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Dim boFeederForm As New BOdata()
                        boFeederForm.ShowDialog()
                        LB1.Visible = False
                        Exit Sub
                    End If
                    ' No WHERE clause is needed: reaching this point means every staged BO ID has
                    ' a non-empty BOnamesck name, so each row is overwritten with its current
                    ' name.
                    Dim updateBoNames As String = "UPDATE BOHVWTemp SET [Name of the BO] = (SELECT B.[Name of the BO] FROM [BOnamesck] B WHERE B.[Facility ID] = BOHVWTemp.[BO ID]);"
                    Using cmdBOName As New SQLiteCommand(updateBoNames, con, transaction)
                        cmdBOName.ExecuteNonQuery()
                    End Using
                    transaction.Commit()
                End Using ' Closes Main Staging Transaction Block

                ' ======================================================================
                ' PHASE 5: Update Depositor Name and Address from TempAddress Table
                ' ======================================================================

                Dim ExtractCustomerName As String = "UPDATE BOHVWTemp SET [Name of the Depositor] = (SELECT T.Name FROM TempAddress T WHERE T.AccountNo = BOHVWTemp.[Account Number]),     [Address] = (SELECT T.Address FROM TempAddress T WHERE T.AccountNo = BOHVWTemp.[Account Number]) WHERE ([Name of the Depositor] IS NULL OR [Name of the Depositor] = '') AND EXISTS (SELECT 1 FROM TempAddress T WHERE T.AccountNo = BOHVWTemp.[Account Number] AND T.Name <> '');"
                ' Runs after the commit, on the same connection without a transaction. Only rows
                ' still lacking a depositor name are updated, and only when TempAddress holds a
                ' non-empty name for the account, so an empty saved name never replaces a NULL.
                Using cmdExtractCustomer As New SQLiteCommand(ExtractCustomerName, con)
                    cmdExtractCustomer.ExecuteNonQuery()
                End Using

                ' ======================================================================
                ' PHASE 6: Detect Remaining Empty Accounts (Top-Up Workflow Branch)
                ' ======================================================================
                Dim pendingDt As New DataTable
                ' DISTINCT gives one grid row per account even when it has several transactions,
                ' and the empty Name and Address columns become the cells the user fills in
                ' DgvTempAddress.
                Dim pendingSql As String = "SELECT DISTINCT [Account Number] As [AccountNo], '' As [Name], '' As [Address] FROM BOHVWTemp WHERE [Name of the Depositor] IS NULL OR [Name of the Depositor] = '';"

                Using cmdPending As New SQLiteCommand(pendingSql, con)
                    Using adapter As New SQLiteDataAdapter(cmdPending)
                        adapter.Fill(pendingDt)
                    End Using
                End Using

                ' Accounts found here wait for manual entry: dgvImportedData is hidden and
                ' DgvTempAddress with tempsave is shown, and Button5_Click and Button6_Click both
                ' refuse to run until tempsave_Click hides the grid again.
                If pendingDt.Rows.Count > 0 Then
                    ' Target accounts still missing names inside the Last Balance file or TempAddress table
                    MessageBox.Show($"Found {pendingDt.Rows.Count} new accounts without details in both Last Balance and TempAddress. Please fill them in the temporary grid.",
                                    "Missing Account Details", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    ' Show the temporary address grid and its save button
                    LB1.Visible = False
                    dgvImportedData.Visible = False

                    DgvTempAddress.Visible = True
                    tempsave.Visible = True

                    DgvTempAddress.DataSource = pendingDt
                    ' AccountNo is read-only so each saved row stays tied to a staged account
                    ' number; tempsave_Click reads the three columns by these names.
                    DgvTempAddress.Columns("AccountNo").ReadOnly = True
                    DgvTempAddress.Columns("AccountNo").HeaderText = "Account No"
                    DgvTempAddress.Columns("Name").HeaderText = "Name"
                    DgvTempAddress.Columns("Address").HeaderText = "Address"
                    DgvTempAddress.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                Else
                    ' ======================================================================
                    ' PHASE 7: Success Completion Loop Path
                    ' Action Step: Block Temp Address view, block tempsave, show full data loop
                    ' ======================================================================


                    DgvTempAddress.Visible = False
                    tempsave.Visible = False

                    ' Pull core values for text extraction binding parameters (T2/T3)
                    Dim configDict As New Dictionary(Of String, String)
                    Dim configSql As String = "SELECT [Key],[Value] FROM SystemConfig
 WHERE [Key] IN ('From4','From2','From3','To1','To2','To3')"
                    Using cmdConfig As New SQLiteCommand(configSql, con)
                        Using readerConfig As SQLiteDataReader = cmdConfig.ExecuteReader()
                            While readerConfig.Read()
                                configDict(readerConfig("Key").ToString()) = readerConfig("Value").ToString()
                            End While
                        End Using
                    End Using

                    ' T2 joins From4, From2 and From3 in that order, and T3 joins To1, To2 and
                    ' To3, each with ", "; a key absent from SystemConfig is left out, so From4 =
                    ' "A" and From3 = "C" with no From2 give "A, C". With none of the three keys
                    ' the result is empty, and Button6_Click later refuses the rows.
                    Dim t2Parts As New List(Of String)
                    If configDict.ContainsKey("From4") Then t2Parts.Add(configDict("From4"))
                    If configDict.ContainsKey("From2") Then t2Parts.Add(configDict("From2"))
                    If configDict.ContainsKey("From3") Then t2Parts.Add(configDict("From3"))

                    Dim finalT2 As String = String.Join(", ", t2Parts)

                    Dim t3Parts As New List(Of String)
                    If configDict.ContainsKey("To1") Then t3Parts.Add(configDict("To1"))
                    If configDict.ContainsKey("To2") Then t3Parts.Add(configDict("To2"))
                    If configDict.ContainsKey("To3") Then t3Parts.Add(configDict("To3"))

                    Dim finalT3 As String = String.Join(", ", t3Parts)

                    ' The same T2 and T3 text goes to every staged row, since the UPDATE has no
                    ' WHERE clause.
                    Dim updateAddonsSql As String = "UPDATE BOHVWTemp
 SET T2=@FromAddr,
     T3=@ToAddr"
                    Using cmdAddons As New SQLiteCommand(updateAddonsSql, con)
                        cmdAddons.Parameters.AddWithValue("@FromAddr", finalT2)
                        cmdAddons.Parameters.AddWithValue("@ToAddr", finalT3)
                        cmdAddons.ExecuteNonQuery()
                    End Using
                    ' Show the imported data grid
                    dgvImportedData.Visible = True
                    LB1.Visible = False
                    RefreshImportedDataGrid()
                End If

            Catch ex As Exception
                MessageBox.Show("Critical system error recorded during file import: " & ex.Message,
                                "Execution Aborted", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Saves the names and addresses typed into DgvTempAddress. It first requires both Name and
    ''' Address on every row, then in one transaction writes each row to TempAddress and copies
    ''' TempAddress values into BOHVWTemp rows still lacking a depositor name. On success the
    ''' address grid is swapped for the refreshed imported grid. T2 and T3 are not written here;
    ''' Button5_Click sets them only in its completion branch, and rerunning that import now finds
    ''' these accounts in TempAddress.
    ''' </summary>
    Private Sub tempsave_Click(sender As Object, e As EventArgs) Handles tempsave.Click
        ' ======================================================================
        ' PHASE 0: Data Validation Sweep (Blocks save if columns are empty/white)
        ' ======================================================================
        For Each row As DataGridViewRow In DgvTempAddress.Rows
            ' The grid's blank entry row for new input is skipped, so it does not block the save.
            If row.IsNewRow Then Continue For

            Dim accNo As String = If(row.Cells("AccountNo").Value Is Nothing, "", row.Cells("AccountNo").Value.ToString().Trim())
            Dim userName As String = If(row.Cells("Name").Value Is Nothing, "", row.Cells("Name").Value.ToString().Trim())
            Dim userAddr As String = If(row.Cells("Address").Value Is Nothing, "", row.Cells("Address").Value.ToString().Trim())

            ' The first incomplete row stops the save before any database work, so nothing is
            ' written until every row has both values.
            If String.IsNullOrEmpty(userName) OrElse String.IsNullOrEmpty(userAddr) Then
                MessageBox.Show($"Please enter both Name and Address for Account No: {accNo}", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                LB1.Visible = False
                Exit Sub ' Terminates method execution immediately so data is kept on screen
            End If
        Next
        ' ======================================================================
        ' PHASE 1: Persistent Storage into TempAddress Logs Table (Mandatory)
        ' ======================================================================
        Dim dbPath As String = IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = $"Data Source={dbPath};Version=3;"

        Using con As New SQLiteConnection(connStr)
            Try
                con.Open()

                Using trans As SQLiteTransaction = con.BeginTransaction()
                    ' 1. Save edited grid multi-block data points onto unique TempAddress log lines
                    Dim upsertSql As String = "INSERT OR REPLACE INTO TempAddress (AccountNo, Name, Address) VALUES (@AccNo, @Name, @Address);"
                    ' INSERT OR REPLACE deletes a TempAddress row that conflicts with the new one
                    ' on a uniqueness constraint and inserts the new row, so a repeated account
                    ' overwrites its earlier entry wherever the table enforces such a constraint.
                    Using cmdUps As New SQLiteCommand(upsertSql, con, trans)
                        For Each row As DataGridViewRow In DgvTempAddress.Rows
                            If row.IsNewRow Then Continue For
                            cmdUps.Parameters.Clear()
                            ' The sweep above guarantees Name and Address hold text; AccountNo
                            ' comes from the read-only bound column.
                            cmdUps.Parameters.AddWithValue("@AccNo", row.Cells("AccountNo").Value.ToString().Trim())
                            cmdUps.Parameters.AddWithValue("@Name", row.Cells("Name").Value.ToString().Trim())
                            cmdUps.Parameters.AddWithValue("@Address", row.Cells("Address").Value.ToString().Trim())
                            cmdUps.ExecuteNonQuery()
                        Next
                    End Using

                    ' 2. Copy the manual inputs back to BOHVWTemp lines for final memo validation checklists
                    Dim injectMainSql As String = "UPDATE BOHVWTemp SET [Name of the Depositor] = (SELECT T.Name FROM TempAddress T WHERE T.AccountNo = BOHVWTemp.[Account Number]),     [Address] = (SELECT T.Address FROM TempAddress T WHERE T.AccountNo = BOHVWTemp.[Account Number]) WHERE [Name of the Depositor] IS NULL OR [Name of the Depositor] = '';"
                    ' Only rows whose depositor name is NULL or empty are updated, from the
                    ' TempAddress values saved earlier in this same transaction.
                    Using cmdInject As New SQLiteCommand(injectMainSql, con, trans)
                        cmdInject.ExecuteNonQuery()
                    End Using

                    trans.Commit()
                End Using

                MessageBox.Show("Temporary address logs stored and main staging records synchronized successfully!", "Records Updated", MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' ======================================================================
                ' PHASE 2: Success Completion Loop Path (blocks temp address and save data)
                ' ======================================================================
                ' 1. Action Step: Block Temp Address view visiblity
                DgvTempAddress.Visible = False
                tempsave.Visible = False

                ' Action Step: show the imported data grid and refresh it
                dgvImportedData.Visible = True

                RefreshImportedDataGrid()
            Catch ex As Exception
                MessageBox.Show("Error encountered while processing temporary address storage: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Sub
    ' PART 2-(D) Generate the Memo and upadate tables
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' ======================================================================
        ' ANTI-JUMP LOCK: Ensure the Page Generation button click works safely
        ' ======================================================================
        If DgvTempAddress.Visible = True Then
            MsgBox("Please fill the Address details and click save data before proceeding.", vbExclamation)
            Exit Sub
        End If

        ' Capture the memo date script once at the very beginning
        Dim memoDate As Date = Date.Now
        ' The memo date is formatted once as dd-MM-yyyy text, so every row of this run gets the
        ' same Date of Memo; btnDelete_Click later matches rows by this exact text.
        Dim dateCreated As String = memoDate.ToString("dd-MM-yyyy")
        ' PART 3-(A) Get the date and make it hidden and set the next rotation financial year
        dgvImportedData.Visible = False

        ' 1. Calculate Dynamic Accountant Year (Memo Year) explicitly
        Dim currentMonth As Integer = memoDate.Month
        Dim currentYear As Integer = memoDate.Year

        Dim memoYear As String = ""
        ' The financial year starts in month 4: in months 4 to 12 of year Y the memo year is
        ' "Y-(Y+1)", and in months 1 to 3 it is "(Y-1)-Y". Memo numbers restart for each distinct
        ' memo year string because the maximum below is filtered by it.
        If currentMonth >= 4 Then
            memoYear = currentYear.ToString() & "-" & (currentYear + 1).ToString()
        Else
            memoYear = (currentYear - 1).ToString() & "-" & currentYear.ToString()
        End If

        Dim dbPath As String = IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = $"Data Source={dbPath};Version=3;"

        ' Generation runs in order: refuse if any staged row has a blank field, find the next memo
        ' number for the year, buffer the staged rows, insert them into BOHVW and clear BOHVWTemp
        ' in one transaction, report the counts, then open HVWmemo modally.
        Using con As New SQLiteConnection(connStr)
            Try
                con.Open()

                ' ======================================================================
                ' PHASE 2: Pre-Flight Data Validation Check
                ' ======================================================================
                Dim checkQuery As String = "SELECT COUNT(*) FROM BOHVWTemp
 WHERE
 TRIM(IFNULL([Account Number],''))='' OR
 TRIM(IFNULL([Date of Transaction],''))='' OR
 TRIM(IFNULL([Amount of Transaction],''))='' OR
 TRIM(IFNULL([Transaction ID],''))='' OR
 TRIM(IFNULL([Name of the Depositor],''))='' OR
 TRIM(IFNULL([Address],''))='' OR
 TRIM(IFNULL([Name of the BO],''))='' OR
 TRIM(IFNULL([T2],''))='' OR
 TRIM(IFNULL([T3],''))='';"

                ' A column counts as blank when it is NULL or only spaces, and a single such row
                ' blocks the whole run; T2 and T3 are included, so rows staged without the
                ' SystemConfig address parts cannot become memos.
                Using cmdCheck As New SQLiteCommand(checkQuery, con)
                    Dim missingCount As Integer = Convert.ToInt32(cmdCheck.ExecuteScalar())
                    If missingCount > 0 Then
                        MessageBox.Show("Some records in BOHVWTemp do not have complete details." & vbCrLf &
                                    "Please Close the module. Open the module and import the data again.",
                                    "Incomplete Data", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ' BOHVWTemp is left unchanged and shown again so the user can see the
                        ' staged rows.
                        dgvImportedData.Visible = True
                        LB1.Visible = False
                        RefreshImportedDataGrid()
                        Exit Sub
                    End If
                End Using

                ' ======================================================================
                ' PHASE 3: Determine Max Memo No counter
                ' ======================================================================
                Dim initialMaxMemoNo As Integer = 0
                ' Memo numbers are stored as text, so MAX casts them to compare as integers,
                ' ranking "10" above "9"; COALESCE turns a year with no memos into 0, so its first
                ' memo is number 1.
                Dim maxMemoQuery As String = "SELECT COALESCE(MAX(CAST([Memo No] AS INTEGER)), 0) FROM BOHVW WHERE [Memo Year] = @MemoYear;"

                Using cmdMax As New SQLiteCommand(maxMemoQuery, con)
                    cmdMax.Parameters.AddWithValue("@MemoYear", memoYear)
                    initialMaxMemoNo = Convert.ToInt32(cmdMax.ExecuteScalar())
                End Using

                ' Set running tally tracker to keep memo enumerations strictly sequential
                Dim runningMemoNo As Integer = initialMaxMemoNo + 1

                ' ======================================================================
                ' PHASE 4: Memory Buffer Fetch to avoid SQLite adapter/transaction locking
                ' ======================================================================
                Dim bufferDt As New DataTable
                ' SlNo is cast for ordering so rows come back as 1, 2, … 10 rather than in text
                ' order, and memo numbers are handed out in this order.
                Dim bufferQuery As String = "SELECT [SlNo],
        [Account Number],
        [Date of Transaction],
        [Amount of Transaction],
        [Transaction ID],
        [Name of the Depositor],
        [Address],
        [Name of the BO],
        [T2],
        [T3]
FROM BOHVWTemp
ORDER BY CAST([SlNo] AS INTEGER)"
                Using adapter As New SQLiteDataAdapter(bufferQuery, con)
                    adapter.Fill(bufferDt)
                End Using

                ' An empty staging table passes the blank-field check with a count of 0, so it is
                ' caught here instead.
                If bufferDt.Rows.Count = 0 Then
                    MessageBox.Show("No records found in the temporary staging area to generate. Please import a file first.",
                                    "Generation Aborted", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ' ======================================================================
                ' PHASE 5: Transaction Insertion Loop with Success / Already-Saved Tally
                ' ======================================================================
                Dim insertSql As String = "INSERT OR IGNORE INTO BOHVW ([SlNo], [Memo No], [Memo Year], [Account Number], [Date of Transaction], [Amount of Transaction], [Transaction ID], [Name of the Depositor], [Address], [Name of the BO], [Date of Memo], [From], [To]) VALUES (@SlNo, @MemoNo, @MemoYear, @AccNo, @TranDate, @TranAmt, @TranID, @Depositor, @Address, @BoName, @DateOfMemo, @FromVal, @ToVal);"

                Dim savedCount As Integer = 0
                Dim checkedCount As Integer = 0

                Using trans As SQLiteTransaction = con.BeginTransaction()
                    Using cmdInsert As New SQLiteCommand(insertSql, con, trans)
                        For Each bufRow As DataRow In bufferDt.Rows
                            cmdInsert.Parameters.Clear()
                            cmdInsert.Parameters.AddWithValue("@SlNo", bufRow("SlNo").ToString())
                            cmdInsert.Parameters.AddWithValue("@MemoNo", runningMemoNo.ToString())
                            cmdInsert.Parameters.AddWithValue("@MemoYear", memoYear)
                            cmdInsert.Parameters.AddWithValue("@AccNo", bufRow("Account Number").ToString())
                            cmdInsert.Parameters.AddWithValue("@TranDate", bufRow("Date of Transaction").ToString())
                            cmdInsert.Parameters.AddWithValue("@TranAmt", bufRow("Amount of Transaction").ToString())
                            cmdInsert.Parameters.AddWithValue("@TranID", bufRow("Transaction ID").ToString())
                            cmdInsert.Parameters.AddWithValue("@Depositor", bufRow("Name of the Depositor").ToString())
                            cmdInsert.Parameters.AddWithValue("@Address", bufRow("Address").ToString())
                            cmdInsert.Parameters.AddWithValue("@BoName", bufRow("Name of the BO").ToString())
                            cmdInsert.Parameters.AddWithValue("@DateOfMemo", dateCreated)
                            cmdInsert.Parameters.AddWithValue("@FromVal", bufRow("T2").ToString())
                            cmdInsert.Parameters.AddWithValue("@ToVal", bufRow("T3").ToString())

                            ' INSERT OR IGNORE reports 0 affected rows when a constraint of BOHVW
                            ' rejects the row, which is counted as already available and consumes
                            ' no memo number. With a stored maximum of 41 and three staged rows
                            ' where the second is rejected, the first and third get 42 and 43,
                            ' savedCount is 2 and checkedCount is 1.
                            Dim rowsAffected As Integer = cmdInsert.ExecuteNonQuery()

                            If rowsAffected > 0 Then
                                savedCount += 1
                                runningMemoNo += 1 ' Increment the sequence global tracker ONLY on successful row saves
                            Else
                                checkedCount += 1
                            End If
                        Next
                    End Using

                    ' Empty out the temporary execution loop table collection pool
                    Using cmdClean As New SQLiteCommand("DELETE FROM BOHVWTemp", con, trans)
                        ' BOHVWTemp is cleared inside the same transaction as the inserts, so on
                        ' commit both take effect; if an exception escapes first, neither does and
                        ' the staged rows remain for another attempt.
                        cmdClean.ExecuteNonQuery()
                    End Using

                    trans.Commit()
                End Using

                ' ======================================================================
                ' PHASE 6: Confirmation Message prompt Broadcast Layout
                ' ======================================================================
                MessageBox.Show("Process finalized successfully!" & Environment.NewLine & Environment.NewLine &
                                $"Financial Year: {memoYear}" & Environment.NewLine &
                                $"Successfully Saved Records: {savedCount}" & Environment.NewLine &
                                $"Already Available Records (Not Transferred): {checkedCount}",
                                "Generation Report", MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' HVWmemo is created without arguments and shown modally after the commit.
                Dim boFeederForm As New HVWmemo()
                boFeederForm.ShowDialog()

            Catch ex As Exception
                MessageBox.Show("Database error recorded during the final generation process: " & ex.Message,
                                "Process Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using

    End Sub
    Private Sub Button7_Click(sender As Object, e As EventArgs)
        Dim boFeederForm As New HVWmemo()
        boFeederForm.Show()
    End Sub

    ''' <summary>
    ''' Hides LB1 and opens a BOdata form without blocking this one; the local variable is named
    ''' BOHVW but holds a BOdata instance.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs)
        LB1.Visible = False
        Dim BOHVW As New BOdata()
        BOHVW.Show()
    End Sub

    ''' <summary>
    ''' Same CSV import as Button1_Click, but one set of typed parameters is reused for every record
    ''' and the name, address and BO name are cleaned before insert. Text is lower-cased before
    ''' title-casing because ToTitleCase leaves all-capital words unchanged. Line breaks in
    ''' addresses become spaces, and repeated commas and spaces are collapsed.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs)
        Try
            ' 1. Prompt the user to select the Last Balance CSV
            Dim ofd As New OpenFileDialog With {
            .Filter = "CSV Files (*.csv)|*.csv",
            .Title = "Select Last Balance CSV File"
        }
            If ofd.ShowDialog() <> DialogResult.OK Then Exit Sub
            Dim tempPath As String = IO.Path.Combine(IO.Path.GetDirectoryName(ofd.FileName), "temp_final_fix.csv")
            IO.File.Copy(ofd.FileName, tempPath, True)
            ' 2. Count Lines for Progress Bar
            Dim totalLines As Integer = IO.File.ReadLines(tempPath).Count
            pProgressBar1.Visible = True
            pProgressBar1.Minimum = 0
            pProgressBar1.Maximum = totalLines
            pProgressBar1.Value = 0
            LB1.Visible = True
            Dim dbPath As String = IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
            Dim connStr As String = "Data Source=" & dbPath & ";Version=3;"
            Dim insertCount As Integer = 0
            Dim progressCounter As Integer = 0 ' <-- Track loop iterations here
            ' The current culture supplies the TextInfo used for title-casing, so the casing
            ' follows the machine's regional settings.
            Dim ti As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CurrentCulture ' This block of code is needed for adress clarity.
            Using conn As New SQLiteConnection(connStr)
                conn.Open()
                Using transaction As SQLiteTransaction = conn.BeginTransaction()
                    Dim insertSql As String = "INSERT INTO [Last Balance] ([S.NO],[Acc no],[Name],[CIF Id],[Address],[BAT],[DLT],[Status],[BO Name]) VALUES (@SNO,@ACC,@NAME,@CIF,@ADDR,@BAT,@DLT,@STATUS,@BO)"
                    Using cmd As New SQLiteCommand(insertSql, conn)
                        ' The nine parameters are declared once with their types; each record only
                        ' sets their values before executing.
                        cmd.Parameters.Add("@SNO", DbType.Int32)
                        cmd.Parameters.Add("@ACC", DbType.String)
                        cmd.Parameters.Add("@NAME", DbType.String)
                        cmd.Parameters.Add("@CIF", DbType.String)
                        cmd.Parameters.Add("@ADDR", DbType.String)
                        cmd.Parameters.Add("@BAT", DbType.Double)
                        cmd.Parameters.Add("@DLT", DbType.String)
                        cmd.Parameters.Add("@STATUS", DbType.String)
                        cmd.Parameters.Add("@BO", DbType.String)
                        Using parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(tempPath)
                            parser.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
                            parser.SetDelimiters(",")
                            parser.HasFieldsEnclosedInQuotes = True
                            While Not parser.EndOfData
                                ' Update progress dynamically
                                progressCounter += 1
                                pProgressBar1.Value = progressCounter
                                If progressCounter Mod 100 = 0 Then Application.DoEvents()
                                Dim row As String() = parser.ReadFields()
                                If row Is Nothing OrElse row.Length < 3 Then Continue While
                                If row.Length < 23 Then ReDim Preserve row(22)
                                ' The column shift, serial number, account number, DLT and BAT
                                ' handling below follow Button1_Click step for step.
                                If Not String.IsNullOrWhiteSpace(row(0)) AndAlso
                                   String.IsNullOrWhiteSpace(row(1)) AndAlso
                                   Not String.IsNullOrWhiteSpace(row(2)) Then
                                    For i As Integer = 1 To row.Length - 2
                                        row(i) = row(i + 1)
                                    Next
                                End If
                                Dim slNo As Integer
                                If Not Integer.TryParse(row(0).Trim().Replace(",", ""), slNo) Then Continue While
                                Dim accNo As String = row(1).Trim().Replace("""", "").Replace(",", "")
                                Dim accNoDbl As Double
                                If accNo.Contains("E+") AndAlso Double.TryParse(accNo, accNoDbl) Then
                                    accNo = accNoDbl.ToString("F0")
                                End If
                                If accNo.Length() = 8 Or accNo.Length() = 9 Or accNo.Length() = 11 Then
                                    accNo = "0" & accNo
                                End If
                                If Not IsNumeric(accNo) OrElse accNo.Length < 10 Then Continue While
                                Dim dltRaw As String = row(15).Trim()
                                Dim dltParsed As DateTime
                                Dim cleanedDlt As String = dltRaw
                                If DateTime.TryParse(dltRaw, dltParsed) Then
                                    cleanedDlt = dltParsed.ToString("dd/MM/yyyy")
                                ElseIf dltRaw.Contains("#") Then
                                    cleanedDlt = "Check Original"
                                End If
                                Dim pNameRaw As String = row(3).Trim()
                                Dim pNameCleaned As String = ti.TextInfo.ToTitleCase(pNameRaw.ToLower())
                                Dim pAddrRaw As String = row(12).Trim()
                                ' Environment.NewLine is replaced first so a CR LF pair becomes
                                ' one space, then any lone LF or CR. For "12 MAIN  ROAD,, NEAR
                                ' PARK," the steps give "12 MAIN ROAD, NEAR PARK" and then, after
                                ' title-casing, "12 Main Road, Near Park".
                                Dim pAddrClean As String = pAddrRaw.Replace(Environment.NewLine, " ").Replace(vbLf, " ").Replace(vbCr, " ")
                                ' These loops repeat until no pair remains, because one Replace
                                ' pass can leave a pair behind: ",,," becomes ",," and only the
                                ' next pass gives ",".
                                While pAddrClean.Contains(",,")
                                    pAddrClean = pAddrClean.Replace(",,", ",")
                                End While
                                While pAddrClean.Contains("  ")
                                    pAddrClean = pAddrClean.Replace("  ", " ")
                                End While
                                pAddrClean = pAddrClean.Trim().Trim(","c).Trim()
                                Dim finalAdd As String = ti.TextInfo.ToTitleCase(pAddrClean.ToLower())
                                ' These plain replacements upper-case "W/o", "S/o" and "So"
                                ' followed by a comma or space wherever they occur, and add a
                                ' space after " St,".
                                finalAdd = finalAdd.Replace("W/o", "W/O")
                                finalAdd = finalAdd.Replace("S/o", "S/O")
                                finalAdd = finalAdd.Replace("So,", "SO,")
                                finalAdd = finalAdd.Replace("So ", "SO ")
                                finalAdd = finalAdd.Replace(" St,", " St, ")
                                Dim boIdCleaned As String = row(22).Trim()
                                ' The BO name is title-cased and then each "So" anywhere in it is
                                ' upper-cased.
                                boIdCleaned = ti.TextInfo.ToTitleCase(boIdCleaned.ToLower()).Replace("So", "SO")
                                cmd.Parameters("@SNO").Value = slNo
                                cmd.Parameters("@ACC").Value = accNo
                                cmd.Parameters("@NAME").Value = pNameCleaned
                                cmd.Parameters("@CIF").Value = row(5).Trim()
                                cmd.Parameters("@ADDR").Value = finalAdd
                                Dim bat As Double = 0.0
                                Double.TryParse(row(14).Replace(",", ""), bat)
                                cmd.Parameters("@BAT").Value = bat
                                cmd.Parameters("@DLT").Value = cleanedDlt
                                cmd.Parameters("@STATUS").Value = row(16).Trim()
                                cmd.Parameters("@BO").Value = boIdCleaned

                                cmd.ExecuteNonQuery()
                                insertCount += 1
                            End While
                        End Using
                    End Using
                    transaction.Commit()
                End Using
                conn.Close()
            End Using
            ' Hide progress components when done
            pProgressBar1.Visible = False
            LB1.Visible = False
            If IO.File.Exists(tempPath) Then IO.File.Delete(tempPath)
            MessageBox.Show($"Import finished successfully. {insertCount} records with clean names and addresses copied.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ' The catch also hides the progress controls so a failed import does not leave them on
            ' screen; the temporary CSV copy is not deleted on this path.
            pProgressBar1.Visible = False
            LB1.Visible = False
            MessageBox.Show("An unexpected error occurred during import: " & ex.Message, "Import Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The CSV import handling Button7. It works like Button4_Click, but every empty slot is turned
    ''' into empty text before use, each address comma is followed by one space, the markers W/O,
    ''' S/O and D/O are spaced and followed by a capital, and the next-to-last comma-separated part
    ''' of the address is removed. In the BO name only whole-word "So" is upper-cased.
    ''' </summary>
    Private Sub Button7_Click_1(sender As Object, e As EventArgs) Handles Button7.Click
        Dim dbPath As String = IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = $"Data Source={dbPath};Version=3;"
        Try
            ' 1. Prompt the user to select the Last Balance CSV
            Dim ofd As New OpenFileDialog With {
            .Filter = "CSV Files (*.csv)|*.csv",
            .Title = "Select Last Balance CSV File"
        }
            If ofd.ShowDialog() <> DialogResult.OK Then Exit Sub
            Dim tempPath As String = IO.Path.Combine(IO.Path.GetDirectoryName(ofd.FileName), "temp_final_fix.csv")
            IO.File.Copy(ofd.FileName, tempPath, True)
            ' 2. Count Lines for Progress Bar
            Dim totalLines As Integer = IO.File.ReadLines(tempPath).Count
            pProgressBar1.Visible = True
            pProgressBar1.Minimum = 0
            pProgressBar1.Maximum = totalLines
            pProgressBar1.Value = 0
            LB1.Visible = True
            Dim insertCount As Integer = 0
            Dim progressCounter As Integer = 0 ' <-- Track loop iterations here
            Dim ti As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CurrentCulture ' This block of code is needed for adress clarity.
            Using conn As New SQLiteConnection(connStr)
                conn.Open()
                Using transaction As SQLiteTransaction = conn.BeginTransaction()
                    Dim insertSql As String = "INSERT INTO [Last Balance] ([S.NO],[Acc no],[Name],[CIF Id],[Address],[BAT],[DLT],[Status],[BO Name]) VALUES (@SNO,@ACC,@NAME,@CIF,@ADDR,@BAT,@DLT,@STATUS,@BO)"
                    Using cmd As New SQLiteCommand(insertSql, conn)
                        cmd.Parameters.Add("@SNO", DbType.Int32)
                        cmd.Parameters.Add("@ACC", DbType.String)
                        cmd.Parameters.Add("@NAME", DbType.String)
                        cmd.Parameters.Add("@CIF", DbType.String)
                        cmd.Parameters.Add("@ADDR", DbType.String)
                        cmd.Parameters.Add("@BAT", DbType.Double)
                        cmd.Parameters.Add("@DLT", DbType.String)
                        cmd.Parameters.Add("@STATUS", DbType.String)
                        cmd.Parameters.Add("@BO", DbType.String)
                        Using parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(tempPath)
                            parser.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
                            parser.SetDelimiters(",")
                            parser.HasFieldsEnclosedInQuotes = True
                            While Not parser.EndOfData
                                ' Update progress dynamically
                                progressCounter += 1
                                pProgressBar1.Value = progressCounter
                                If progressCounter Mod 100 = 0 Then Application.DoEvents()
                                Dim row As String() = parser.ReadFields()
                                If row Is Nothing OrElse row.Length < 3 Then Continue While
                                ' Short rows are padded so that index 22 exists. Padded slots are
                                ' set to empty text, so the Trim calls below read them as blank.
                                If row.Length < 23 Then ReDim Preserve row(22)
                                row = Array.ConvertAll(row, Function(f) If(f, ""))
                                ' From here the shift, serial number, account number, DLT and BAT
                                ' handling match Button1_Click.
                                If Not String.IsNullOrWhiteSpace(row(0)) AndAlso
                                   String.IsNullOrWhiteSpace(row(1)) AndAlso
                                   Not String.IsNullOrWhiteSpace(row(2)) Then
                                    For i As Integer = 1 To row.Length - 2
                                        row(i) = row(i + 1)
                                    Next
                                End If
                                Dim slNo As Integer
                                If Not Integer.TryParse(row(0).Trim().Replace(",", ""), slNo) Then Continue While
                                Dim accNo As String = row(1).Trim().Replace("""", "").Replace(",", "")
                                Dim accNoDbl As Double
                                If accNo.Contains("E+") AndAlso Double.TryParse(accNo, accNoDbl) Then
                                    accNo = accNoDbl.ToString("F0")
                                End If
                                If accNo.Length() = 8 Or accNo.Length() = 9 Or accNo.Length() = 11 Then
                                    accNo = "0" & accNo
                                End If
                                If Not IsNumeric(accNo) OrElse accNo.Length < 10 Then Continue While
                                Dim dltRaw As String = row(15).Trim()
                                Dim dltParsed As DateTime
                                Dim cleanedDlt As String = dltRaw
                                If DateTime.TryParse(dltRaw, dltParsed) Then
                                    cleanedDlt = dltParsed.ToString("dd/MM/yyyy")
                                ElseIf dltRaw.Contains("#") Then
                                    cleanedDlt = "Check Original"
                                End If
                                Dim pNameRaw As String = row(3).Trim()
                                Dim pNameCleaned As String = ti.TextInfo.ToTitleCase(pNameRaw.ToLower())
                                Dim pAddrRaw As String = row(12).Trim()
                                Dim pAddrClean As String = pAddrRaw.Replace(Environment.NewLine, " ").Replace(vbLf, " ").Replace(vbCr, " ")
                                While pAddrClean.Contains(",,")
                                    pAddrClean = pAddrClean.Replace(",,", ",")
                                End While
                                ' After repeated commas are collapsed, every comma gets a space
                                ' after it, and the space loop then merges any doubled space, so
                                ' "A,B, C" becomes "A, B, C".
                                pAddrClean = pAddrClean.Replace(",", ", ")
                                While pAddrClean.Contains("  ")
                                    pAddrClean = pAddrClean.Replace("  ", " ")
                                End While
                                pAddrClean = pAddrClean.Trim().Trim(","c).Trim()
                                Dim finalAdd As String = ti.TextInfo.ToTitleCase(pAddrClean.ToLower())

                                ' Individual Regex Replacements
                                finalAdd = System.Text.RegularExpressions.Regex.Replace(
                                   finalAdd,
                                   "(?i)W/O\s*([A-Za-z])",
                                   Function(m) "W/O " & m.Groups(1).Value.ToUpper()
                                   )

                                ' Together with the W/O replacement above and the D/O one below,
                                ' this matches the marker in any case, any spaces after it and the
                                ' next letter, then writes the upper-case marker, one space and
                                ' that letter upper-cased; "S/Oxyz" becomes "S/O Xyz", with the
                                ' rest of the word unchanged.
                                finalAdd = System.Text.RegularExpressions.Regex.Replace(
                                    finalAdd,
                                    "(?i)S/O\s*([A-Za-z])",
                                    Function(m) "S/O " & m.Groups(1).Value.ToUpper()
                                    )

                                finalAdd = System.Text.RegularExpressions.Regex.Replace(
                                    finalAdd,
                                    "(?i)D/O\s*([A-Za-z])",
                                    Function(m) "D/O " & m.Groups(1).Value.ToUpper()
                                    )
                                ' Step C: Handle the 'So' word cases smartly
                                finalAdd = finalAdd.Replace(" So,", " SO, ")
                                ' " So," and " So " are matched with a leading space so that words
                                ' merely containing "So" keep their case.
                                finalAdd = finalAdd.Replace(" So ", " SO ")
                                ' Step C: Add a space after ' St,'
                                finalAdd = finalAdd.Replace(" St,", " St, ")
                                ' Step D: Handle the final trailing 'So' if it is attached to the very last word
                                If finalAdd.EndsWith(" So") Then
                                    finalAdd = finalAdd.Substring(0, finalAdd.Length - 3) & " SO"
                                End If

                                ' Removes the part between the last two commas, keeping the text
                                ' before it and the final part: "12 Main Road, Near Park, Old
                                ' Town, District" becomes "12 Main Road, Near Park, District".
                                ' Both commas must lie past index 0, so an address with fewer than
                                ' two commas is left as it is.
                                Dim lastCommaIndex As Integer = finalAdd.LastIndexOf(",")
                                If lastCommaIndex > 0 Then
                                    Dim secondLastCommaIndex As Integer = finalAdd.LastIndexOf(",", lastCommaIndex - 1)
                                    If secondLastCommaIndex > 0 Then
                                        finalAdd = finalAdd.Substring(0, secondLastCommaIndex) & finalAdd.Substring(lastCommaIndex)
                                    End If
                                End If
                                Dim boIdCleaned As String = row(22).Trim()
                                ' The BO name is title-cased and then every whole-word "So" is
                                ' upper-cased. "Rampur So" becomes "Rampur SO".
                                boIdCleaned = Regex.Replace(ti.TextInfo.ToTitleCase(boIdCleaned.ToLower()), "\bSo\b", "SO")
                                cmd.Parameters("@SNO").Value = slNo
                                cmd.Parameters("@ACC").Value = accNo
                                cmd.Parameters("@NAME").Value = pNameCleaned
                                cmd.Parameters("@CIF").Value = row(5).Trim()
                                cmd.Parameters("@ADDR").Value = finalAdd
                                Dim bat As Double = 0.0
                                Double.TryParse(row(14).Replace(",", ""), bat)
                                cmd.Parameters("@BAT").Value = bat
                                cmd.Parameters("@DLT").Value = cleanedDlt
                                cmd.Parameters("@STATUS").Value = row(16).Trim()
                                cmd.Parameters("@BO").Value = boIdCleaned

                                cmd.ExecuteNonQuery()
                                insertCount += 1
                            End While
                        End Using
                    End Using
                    transaction.Commit()
                End Using
                conn.Close()
            End Using
            ' Hide progress components when done
            pProgressBar1.Visible = False
            LB1.Visible = False
            If IO.File.Exists(tempPath) Then IO.File.Delete(tempPath)
            MessageBox.Show($"Import finished successfully. Adress Data for {insertCount} accounts  with clean names and spaced addresses copied.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            pProgressBar1.Visible = False
            LB1.Visible = False
            MessageBox.Show("An unexpected error occurred during import: " & ex.Message, "Import Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' BOHVWU opens modally, so this form waits until it closes.
    ''' </summary>
    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        Dim boFeederForm As New BOHVWU()
        boFeederForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' HelpHVW opens without blocking, so it can stay open beside this form.
    ''' </summary>
    Private Sub Button3_Click_1(sender As Object, e As EventArgs) Handles Button3.Click
        Dim boFeederForm As New HelpHVW()
        boFeederForm.Show()
    End Sub

    ''' <summary>
    ''' BOHVWM opens modally, so this form waits until it closes.
    ''' </summary>
    Private Sub Button4_Click_1(sender As Object, e As EventArgs) Handles Button4.Click
        Dim boFeederForm As New BOHVWM()
        boFeederForm.ShowDialog()
    End Sub
    ' This sub routine to position panel to center 
    Private Sub CenterPanel()
        ' Anchor is set after Dock, and Windows Forms treats the two as exclusive with the later
        ' one winning, so the panel ends up undocked at its designed size and is placed by the
        ' arithmetic below.
        Panel1.Dock = DockStyle.Fill
        Panel1.Anchor = AnchorStyles.None
        ' Integer division centres the panel: a client area 1200 pixels wide and a panel 800 wide
        ' give Left = 200. Top is clamped at 0 so the top edge stays visible when the window is
        ' shorter than the panel.
        Panel1.Left = (Me.ClientSize.Width - Panel1.Width) \ 2
        Panel1.Top = (Me.ClientSize.Height - Panel1.Height) \ 2
        If Panel1.Top < 0 Then Panel1.Top = 0
    End Sub
    ''' <summary>
    ''' Re-centres on every resize, including the one caused by maximizing in Load.
    ''' </summary>
    Private Sub BOHVW_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        CenterPanel()
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub

    ''' <summary>
    ''' Deletes every BOHVW memo row whose Date of Memo equals the date typed in TBdate, after
    ''' showing how many rows match and asking for confirmation. TryParseExact only validates the
    ''' text; the queries compare the trimmed text itself, which matches because Button6_Click
    ''' stores Date of Memo in the same dd-MM-yyyy form. Memo numbers continue from the stored
    ''' maximum, so deleted numbers are reused only when they were the highest of their year.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click

        ' Step 1  : Format Validation = dd-MM-yyyy
        Dim inputDate As Date

        ' The exact format requires a two-digit day and month and a four-digit year, so a
        ' one-digit day is rejected and the text keeps the shape stored by Button6_Click.
        If Not DateTime.TryParseExact(TBdate.Text.Trim(),
                                  "dd-MM-yyyy",
                                  Globalization.CultureInfo.InvariantCulture,
                                  Globalization.DateTimeStyles.None,
                                  inputDate) Then
            MsgBox("Please enter a valid Date of Memo in DD-MM-YYYY format.",
           MsgBoxStyle.Exclamation,
           "Invalid Date")
            TBdate.Focus()
            Exit Sub
        End If

        ' Step 2: Database Connection
        Dim dbPath As String =
        IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")

        Dim connStr As String =
        "Data Source=" & dbPath & ";Version=3;"

        ' Error Handling
        Try
            Using con As New SQLiteConnection(connStr)
                con.Open()

                Dim recordCount As Integer

                Dim checkQuery As String =
                "SELECT COUNT(*) FROM BOHVW WHERE [Date of Memo]=@MemoDate"

                ' Date of Memo Validation
                Using checkCmd As New SQLiteCommand(checkQuery, con)
                    checkCmd.Parameters.AddWithValue("@MemoDate", TBdate.Text.Trim())

                    recordCount = Convert.ToInt32(checkCmd.ExecuteScalar())
                End Using

                ' A date with no rows ends here without asking, and leaving through Exit Sub still
                ' disposes the connection through its Using block.
                If recordCount = 0 Then
                    MsgBox("No records found for Date of Memo : " & TBdate.Text,
                           MsgBoxStyle.Information,
                           "No Data")
                    Exit Sub
                End If
                ' Date of Memo Verification
                Dim result =
                MsgBox("A total of " & recordCount &
                       " record(s) for Date of Memo " &
                       TBdate.Text &
                       " will be deleted." & vbCrLf & vbCrLf &
                       "Do you want to continue?",
                       MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                       "Confirm Delete")

                If result = MsgBoxResult.No Then
                    Exit Sub
                End If
                ' Data Deletion
                Dim deleteQuery As String =
                "DELETE FROM BOHVW WHERE [Date of Memo]=@MemoDate"

                Using cmd As New SQLiteCommand(deleteQuery, con)
                    cmd.Parameters.AddWithValue("@MemoDate", TBdate.Text.Trim())

                    Dim affected As Integer = cmd.ExecuteNonQuery()

                    MsgBox(affected &
                           " record(s) deleted successfully.",
                           MsgBoxStyle.Information,
                           "Delete Completed")
                End Using
            End Using

        Catch ex As Exception
            MsgBox("Error : " & ex.Message,
                   MsgBoxStyle.Critical,
                   "Database Error")
        End Try

    End Sub

End Class
