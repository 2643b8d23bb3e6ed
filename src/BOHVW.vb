' Moves high value withdrawal data through SQLite tables in a fixed order. A Last Balance CSV
' supplies account names and addresses, a report text file is parsed into the staging table
' BOHVWTemp, and the gaps in staging are filled from Last Balance, BOnamesck and TempAddress.
' Button6_Click then copies the complete staging rows into BOHVW and empties staging. The handlers
' share no open connection: state passes between them only through these tables and through
' DgvTempAddress being visible, which blocks both the import and the transfer while account
' details are still being typed. A facility ID with no BO name stops an import until the office is
' named in BOdata and the import is run again.
Imports System.IO
Imports System.Data.SQLite
Imports Microsoft.VisualBasic.FileIO
Imports System.Text.RegularExpressions
''' <summary>
''' Runs the HVW workflow: clear and import Last Balance addresses, stage withdrawals from the
''' report text file into BOHVWTemp, fill in missing names, then copy the staged rows into BOHVW
''' with memo numbers per financial year. Each handler opens its own connection to SOLLAZA.db in the
''' startup folder.
''' </summary>
Public Class BOHVW
    ''' <summary>
    ''' Connection string points at SOLLAZA.db in the startup folder, the same file that every
    ''' handler below opens with its own local connection.
    ''' </summary>
    Dim con As SQLiteConnection = New SQLiteConnection("Data Source=" & System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db") & ";Version=3;")
    ''' <summary>
    ''' On load, the form is maximized, the panel is centred and the working controls are hidden
    ''' until a step needs them. It then checks that BOnamesck holds at least one row.
    ''' </summary>
    Private Sub BOHVW_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized

        ' CenterPanel also runs on every Resize, so this call only sets the starting position.
        CenterPanel()

        ' CHECK IF BONAMESCK TABLE IS EMPTY

        tempsave.Visible = False
        ' The address-entry grid, the staging grid, the progress bar and LB1 start hidden.
        ' Button5_Click and Button6_Click treat a visible DgvTempAddress as unfinished data entry
        ' and refuse to run while it is shown.
        DgvTempAddress.Visible = False
        dgvImportedData.Visible = False
        pProgressBar1.Visible = False
        LB1.Visible = False

        ' 2. Setup the Connection String
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"

        ' 3. Query to count records in BOnamesck
        Dim countQuery As String = "SELECT COUNT(*) FROM BOnamesck;"
        ' COUNT(*) always returns one row, so ExecuteScalar yields a number. A missing BOnamesck
        ' table or an unreadable database file throws instead and goes to the Catch below.
        Using conn As New SQLiteConnection(connectionString)
            Try
                conn.Open()
                Using cmd As New SQLiteCommand(countQuery, conn)
                    Dim recordCount As Integer = Convert.ToInt32(cmd.ExecuteScalar())

                    ' 4. If the table is completely empty, show the warning
                    If recordCount = 0 Then
                        ' An empty BOnamesck only produces a warning and the form stays open,
                        ' because the import in Button5_Click registers facility IDs in BOnamesck
                        ' itself.
                        MessageBox.Show("No configuration data found. Please configure the BO names first.",
                                        "Configuration Missing", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        LB1.Visible = False
                    End If
                End Using
            Catch ex As Exception
                MessageBox.Show("Error checking configuration: " & ex.Message,
                               "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Closing from inside Load means the screen is never shown when the configuration
                ' table cannot be read.
                Me.Close()
            End Try
        End Using

    End Sub

    ''' <summary>
    ''' Imports a Last Balance CSV into [Last Balance] with names, addresses and office names stored
    ''' exactly as trimmed from the file. The table is not emptied here; Button2_Click_1 is the
    ''' handler that clears it.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Try

            Dim fileDialog As New OpenFileDialog With {
            .Filter = "CSV Files (*.csv)|*.csv",
            .Title = "Select Last Balance CSV File"
        }
            If fileDialog.ShowDialog() <> DialogResult.OK Then Return

            ' The parser reads a copy named temp_final_fix.csv placed in the chosen file's folder.
            ' An earlier copy with that name is overwritten, and the copy is deleted only on the
            ' success path further down.
            Dim tempFilePath As String = Path.Combine(Path.GetDirectoryName(fileDialog.FileName), "temp_final_fix.csv")
            File.Copy(fileDialog.FileName, tempFilePath, True)

            ' The physical line count sets the progress bar maximum. TextFieldParser returns one
            ' record per row, and a quoted field with line breaks spans several lines, so the
            ' record counter used as Value cannot pass this maximum.
            Dim totalLines As Integer = File.ReadLines(tempFilePath).Count()

            pProgressBar1.Visible = True
            pProgressBar1.Minimum = 0
            pProgressBar1.Maximum = totalLines
            pProgressBar1.Value = 0
            LB1.Visible = True

            Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
            Dim connectionString As String = $"Data Source={dbPath};Version=3;"

            Dim recordsImported As Integer = 0
            Dim currentLine As Integer = 0

            Using conn As New SQLiteConnection(connectionString)
                conn.Open()

                ' All inserts share one transaction. If an exception escapes, Commit is never
                ' reached, disposing the transaction discards every row from this run, and the
                ' success message is not shown.
                Using transaction As SQLiteTransaction = conn.BeginTransaction()
                    Dim insertQuery As String = "INSERT INTO [Last Balance] ([S.NO],[Acc no],[Name],[CIF Id],[Address],[BAT],[DLT],[Status],[BO Name]) " &
                                    "VALUES (@SNO,@ACC,@NAME,@CIF,@ADDR,@BAT,@DLT,@STATUS,@BO)"

                    ' Parameters are declared once with their DbTypes and reused for every row of
                    ' the file.
                    Using cmd As New SQLiteCommand(insertQuery, conn)
                        cmd.Parameters.Add("@SNO", DbType.Int32)
                        cmd.Parameters.Add("@ACC", DbType.String)
                        cmd.Parameters.Add("@NAME", DbType.String)
                        cmd.Parameters.Add("@CIF", DbType.String)
                        cmd.Parameters.Add("@ADDR", DbType.String)
                        cmd.Parameters.Add("@BAT", DbType.Double)
                        cmd.Parameters.Add("@DLT", DbType.String)
                        cmd.Parameters.Add("@STATUS", DbType.String)
                        cmd.Parameters.Add("@BO", DbType.String)

                        Using parser As New TextFieldParser(tempFilePath)
                            parser.TextFieldType = FieldType.Delimited
                            parser.SetDelimiters(",")
                            parser.HasFieldsEnclosedInQuotes = True

                            ' currentLine counts every record read, including skipped ones, so the
                            ' bar shows how far through the file the import is rather than how
                            ' many rows were imported.
                            While Not parser.EndOfData
                                currentLine += 1
                                pProgressBar1.Value = currentLine
                                ' DoEvents every 100 records lets the form repaint and handle
                                ' input while this long loop runs on the UI thread.
                                If currentLine Mod 100 = 0 Then Application.DoEvents()

                                Dim fields() = parser.ReadFields()
                                ' Records with fewer than three fields are dropped before any
                                ' column index is read.
                                If fields Is Nothing OrElse fields.Length < 3 Then Continue While

                                ' Pad short rows so that all expected columns exist
                                If fields.Length < 23 Then ReDim Preserve fields(22)

                                ' Handle empty column 2 shift
                                If Not String.IsNullOrWhiteSpace(fields(0)) AndAlso _
                       String.IsNullOrWhiteSpace(fields(1)) AndAlso _
                       Not String.IsNullOrWhiteSpace(fields(2)) Then
                                    ' When field 1 is blank between a filled field 0 and field 2,
                                    ' every later field moves one place left so the account number
                                    ' sits at index 1 again, and the last element keeps its old
                                    ' value. Example: "7","","0123456789","X" becomes
                                    ' "7","0123456789","X",..., and every later column index moves
                                    ' down by one.
                                    For i As Integer = 1 To fields.Length - 2
                                        fields(i) = fields(i + 1)
                                    Next
                                End If

                                Dim sNoVal As Integer
                                ' Only rows whose first field parses as an integer after removing
                                ' commas go on to be imported. For example, "1,024" becomes 1024,
                                ' while a title row with text in that column is skipped.
                                If Integer.TryParse(fields(0).Trim().Replace(",", ""), sNoVal) Then

                                    ' Removing quotes and commas turns a quoted, comma-grouped
                                    ' account number into plain digits.
                                    Dim accStr As String = fields(1).Trim().Replace("""", "").Replace(",", "")

                                    ' A value written in scientific notation is expanded through
                                    ' Double with the fixed-point format and no decimals, so
                                    ' 1.23456789E+10 becomes 12345678900.
                                    If accStr.Contains("E+") Then
                                        Dim dVal As Double
                                        If Double.TryParse(accStr, dVal) Then accStr = dVal.ToString("F0")
                                    End If

                                    ' A leading zero is added only for lengths 8, 9 and 11. A
                                    ' 9-digit value becomes 10 digits and an 11-digit value
                                    ' becomes 12, but an 8-digit value becomes only 9 and is still
                                    ' rejected by the length test that follows.
                                    If accStr.Length = 8 Or accStr.Length = 9 Or accStr.Length = 11 Then
                                        accStr = "0" & accStr
                                    End If

                                    ' --- ADDED FILTERING CONDITION ---
                                    ' Excludes entries whose account numbers are less than 10 digits long
                                    If IsNumeric(accStr) AndAlso accStr.Length >= 10 Then

                                        ' Field 15 is reformatted only when DateTime.TryParse
                                        ' accepts it under the current culture, so the same file
                                        ' can give different results on machines with different
                                        ' regional settings.
                                        Dim dltRaw As String = fields(15).Trim()
                                        Dim dltFmt As String = dltRaw

                                        Dim dltDate As DateTime
                                        ' Parsed values are stored as dd/MM/yyyy text. An
                                        ' unparsable value containing # is stored as Check
                                        ' Original, and any other unparsable text is stored
                                        ' unchanged.
                                        If DateTime.TryParse(dltRaw, dltDate) Then
                                            dltFmt = dltDate.ToString("dd/MM/yyyy")
                                        ElseIf dltRaw.Contains("#") Then
                                            dltFmt = "Check Original"
                                        End If

                                        ' The typed values assigned here are thrown away by
                                        ' Parameters.Clear below. The row is actually inserted
                                        ' with the AddWithValue parameters, whose types follow the
                                        ' .NET values passed in.
                                        cmd.Parameters("@SNO").Value = sNoVal
                                        cmd.Parameters("@ACC").Value = accStr
                                        cmd.Parameters("@NAME").Value = fields(3).Trim()
                                        cmd.Parameters("@CIF").Value = fields(5).Trim()
                                        cmd.Parameters("@ADDR").Value = fields(12).Trim()

                                        ' TryParse sets batVal to 0 when field 14 is not a number,
                                        ' so a blank or text balance is stored as 0 instead of
                                        ' stopping the import.
                                        Dim batVal As Double = 0
                                        Double.TryParse(fields(14).Replace(",", ""), batVal)
                                        cmd.Parameters("@BAT").Value = batVal

                                        cmd.Parameters("@DLT").Value = dltFmt
                                        cmd.Parameters("@STATUS").Value = fields(16).Trim()
                                        cmd.Parameters("@BO").Value = fields(22).Trim()

                                        ' The parameter list is rebuilt for every row with the
                                        ' same names and values, and CommandText is reset to the
                                        ' same INSERT.
                                        cmd.Parameters.Clear()
                                        cmd.CommandText = insertQuery
                                        cmd.Parameters.AddWithValue("@SNO", sNoVal)
                                        cmd.Parameters.AddWithValue("@ACC", accStr)
                                        cmd.Parameters.AddWithValue("@NAME", fields(3).Trim())
                                        cmd.Parameters.AddWithValue("@CIF", fields(5).Trim())
                                        cmd.Parameters.AddWithValue("@ADDR", fields(12).Trim())
                                        cmd.Parameters.AddWithValue("@BAT", batVal)
                                        cmd.Parameters.AddWithValue("@DLT", dltFmt)
                                        cmd.Parameters.AddWithValue("@STATUS", fields(16).Trim())
                                        cmd.Parameters.AddWithValue("@BO", fields(22).Trim())

                                        ' recordsImported counts only rows that reach this insert,
                                        ' so skipped lines and rejected account numbers are not
                                        ' included in the final message.
                                        cmd.ExecuteNonQuery()
                                        recordsImported += 1

                                    End If
                                End If   ' <--- End of the Numeric Row ID check
                            End While
                        End Using
                    End Using
                    transaction.Commit()
                End Using
                conn.Close()
            End Using

            pProgressBar1.Visible = False
            LB1.Visible = False
            ' The temporary copy is removed only here, after the commit. The next run's File.Copy
            ' overwrites it in any case.
            If File.Exists(tempFilePath) Then File.Delete(tempFilePath)

            MessageBox.Show("Import finished successfully. " & recordsImported & " no of name and address copied.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred during import: " & ex.Message, "Import Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Empties [Last Balance] after the user answers Yes. MessageBoxDefaultButton.Button2 makes No
    ''' the default button, so pressing Enter does not delete anything.
    ''' </summary>
    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"

        ' Confirm operation with user to prevent accidental data deletion
        Dim res As DialogResult = MessageBox.Show("Are you sure you want to permanently DELETE ALL records from the Last Balance table?" + vbCrLf + ".",
                                                   "Confirm Delete All", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)

        ' If the user presses Yes, proceed with the database cleanup
        If res = DialogResult.Yes Then
            ' With no WHERE clause every row is deleted, and the count that ExecuteNonQuery
            ' returns is shown in the message.
            Dim deleteQuery As String = "DELETE FROM [Last Balance]"

            Try
                LB1.Visible = True
                Using conn As New SQLiteConnection(connectionString)
                    conn.Open()

                    Using cmd As New SQLiteCommand(deleteQuery, conn)
                        ' Execute the delete statement across all records in the table
                        Dim affectedRows As Integer = cmd.ExecuteNonQuery()

                        ' Clean up progress bar status if visible on your form
                        If pProgressBar1 IsNot Nothing Then
                            ' The bar is reset so it no longer shows the position reached by the
                            ' last import.
                            pProgressBar1.Value = 0
                        End If
                        LB1.Visible = False
                        ' Show confirmation result showing exactly how many entries were cleared
                        MessageBox.Show("Successfully wiped the table clean." + vbCrLf +
                                        $"{affectedRows} records removed.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End Using
                End Using

            Catch ex As Exception
                ' Catch any database permissions or access issues
                MessageBox.Show("An error occurred while wiping the database table: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Checks the whole report text for four header values, in this order: delivery channel, GL
    ''' code, part transaction type, amount. It shows a message and returns False at the first check
    ''' that fails. The amount from GetHVWAmount is placed directly after the Tran Amt Low label in
    ''' the pattern, so it must be the first non-space text after the colon.
    ''' </summary>
    Private Function ValidateHFTRFile(ByVal filePath As String, ByVal con As SQLiteConnection) As Boolean
        ' Fetch the target amount string 
        Dim amountString As String = GetHVWAmount(con)

        ' Read the text file content
        Dim fileContent As String = File.ReadAllText(filePath)

        ' 1. Validate Delivery Channel: SDP 
        If Not fileContent.Contains("Delivery Channel : SDP") Then
            ' This test is a plain substring test, so it needs exactly one space on each side of
            ' the colon.
            MessageBox.Show("Invalid Delivery Channel")
            Return False
        End If

        ' 2. Validate GL SbHead Code: 30001 
        If Not Regex.IsMatch(fileContent, "GL SbHead Code\s+:\s+30001") Then
            ' \s+ on each side of the colon requires at least one whitespace character there. "GL
            ' SbHead Code   :   30001" passes, but "GL SbHead Code:30001" fails.
            MessageBox.Show("Invalid GL SbHead Code")
            Return False
        End If

        ' 3. Validate Part Tran Type: D 
        If Not Regex.IsMatch(fileContent, "Part Tran Type\s+:\s+D") Then
            MessageBox.Show("Invalid Part Tran Type")
            Return False
        End If

        ' 4. Validate Tran Amt Low: [Amount] (Matching dynamic System Config string) 
        If Not Regex.IsMatch(fileContent, "Tran Amt Low\s+:\s+" & amountString) Then
            MessageBox.Show("Invalid HVW Amount")
            Return False
        End If

        ' All conditions met 
        Return True
    End Function
    ''' <summary>
    ''' Reads the HVWAmount value from SystemConfig. If dbConn is closed it is opened here and left
    ''' open for the caller to use.
    ''' </summary>
    Private Function GetHVWAmount(ByVal dbConn As SQLiteConnection) As String
        If dbConn.State = ConnectionState.Closed Then dbConn.Open()

        Dim query As String = "SELECT [Value] FROM [SystemConfig] WHERE [Key] = 'HVWAmount'"
        Using cmd As New SQLiteCommand(query, dbConn)
            Dim res = cmd.ExecuteScalar()
            ' A missing row (Nothing) and a stored NULL (DBNull) both fall through to the literal
            ' "10000". A stored value is trimmed, so " 25000 " is returned as "25000".
            If res IsNot Nothing AndAlso Not IsDBNull(res) Then
                Return res.ToString().Trim()
            End If
        End Using
        Return "10000" ' Safe string fallback default 
    End Function

    ' ==========================================
    ' HELPER 1: ONLY FILLS NAMES IF EMPTY AND ASKS USER
    ' ==========================================
    Public Sub UpdateBONamesAndValidate(ByVal conn As SQLiteConnection, ByVal trans As SQLiteTransaction)
        ' 1. Update any missing names from the BOnamesck configuration table
        Dim updateNameQuery As String = "UPDATE BOHVWTemp SET [Name of the BO] = (" &
                                        "    SELECT B.[Name of the BO] " &
                                        "    FROM BOnamesck B " &
                                        "    WHERE B.[Facility ID] = BOHVWTemp.[BO ID]" &
                                        ") WHERE [Name of the BO] IS NULL;"

        ' Runs inside the caller's transaction. Rows whose BO name is NULL take the name from the
        ' BOnamesck row with the same Facility ID, or stay NULL when no row matches. Rows holding
        ' an empty string are not changed by this UPDATE, but the query below still counts them as
        ' missing.
        Using updateCmd As New SQLiteCommand(updateNameQuery, conn, trans)
            updateCmd.ExecuteNonQuery()
        End Using

        ' 2. Check specifically if any names are still missing after the initial lookup attempt
        Dim missingBOIDs As New List(Of String)
        ' DISTINCT lists each facility ID once, even when many withdrawals share it.
        Dim checkQuery As String = "SELECT DISTINCT [BO ID] FROM BOHVWTemp WHERE [Name of the BO] IS NULL OR [Name of the BO] = '';"

        Using checkCmd As New SQLiteCommand(checkQuery, conn, trans)
            Using reader As SQLiteDataReader = checkCmd.ExecuteReader()
                While reader.Read()
                    ' ToString turns a NULL BO ID into an empty string, so a blank ID can appear
                    ' in the missing list.
                    missingBOIDs.Add(reader("BO ID").ToString())
                End While
            End Using
        End Using

        ' 3. If BO names are missing, show warning and open data entry form
        If missingBOIDs.Count > 0 Then
            MessageBox.Show("Office name not available for " & missingBOIDs.Count & " offices. Please enter names.", "Missing Names", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            ' Open the configuration form
            Dim officeDataForm As New BOdata
            ' Reading Handle forces the form's window handle to be created before its grid is
            ' filled.
            Dim mainHandle As IntPtr = officeDataForm.Handle

            ' Populate the empty BO grid inside BOdata with missing records
            For Each boID In missingBOIDs
                ' Each missing ID becomes a new grid row with the ID in the first cell; the other
                ' cells are left for the user to fill in BOdata.
                Dim rowIdx As Integer = officeDataForm.dgvOffices.Rows.Add()
                officeDataForm.dgvOffices.Rows(rowIdx).Cells(0).Value = boID
            Next

            ' ShowDialog blocks until BOdata closes, and the caller's transaction is still open
            ' while it is shown. This method does not read the names again afterwards.
            officeDataForm.ShowDialog()
            officeDataForm.Dispose()
        End If
    End Sub

    ' ==========================================
    ' MAIN PUBLIC FUNCTION: VALIDATE FILE HEADER ON UPDATE CLICK
    ' ==========================================
    Public Function ValidateHVWFileHeader(ByVal filePath As String, ByVal dbConn As SQLiteConnection) As Boolean
        ' 1. Fetch the target expected amount from system config
        Dim amountString As String = GetHVWAmount(dbConn)

        ' 2. Initialize verification flags to False
        Dim isAmtOk As Boolean = False
        ' There is one flag per header value. A flag is set as soon as its label and expected
        ' value appear on the same line and is never reset, so the four values may come from four
        ' different lines.
        Dim isPartTypeOk As Boolean = False
        Dim isGLCodeOk As Boolean = False
        Dim isDeliveryChannelOk As Boolean = False

        Try
            ' 3. Open text file stream and check the top metadata lines
            Using reader As New StreamReader(filePath)
                Dim currentLine As String
                Dim linesChecked As Integer = 0

                ' We only need to look through the header lines (first 40 lines max)
                While reader.Peek() >= 0 AndAlso linesChecked < 40
                    ' Only the first 40 lines are read, so a header value that appears later
                    ' counts as missing. Peek returning -1 ends the loop early at end of file.
                    currentLine = reader.ReadLine()
                    linesChecked += 1

                    ' Check Tran Amt Low matches exactly
                    If currentLine.Contains("Tran Amt Low") AndAlso currentLine.Contains(amountString) Then
                        ' Both tests are substring checks, so the label and the amount only need
                        ' to appear somewhere on the same line, in any order.
                        isAmtOk = True
                    End If

                    ' Check Part Tran Type is 'D'
                    If currentLine.Contains("Part Tran Type") AndAlso currentLine.Contains("D") Then
                        isPartTypeOk = True
                    End If

                    ' Check GL SbHead Code is '30001'
                    If currentLine.Contains("GL SbHead Code") AndAlso currentLine.Contains("30001") Then
                        isGLCodeOk = True
                    End If

                    ' Check Delivery Channel string is 'SDP'
                    If currentLine.Contains("Delivery Channel") AndAlso currentLine.Contains("SDP") Then
                        isDeliveryChannelOk = True
                    End If

                    ' Break out early if all safety checks have passed successfully
                    If isAmtOk AndAlso isPartTypeOk AndAlso isGLCodeOk AndAlso isDeliveryChannelOk Then
                        ' Once all four flags are set, the remaining header lines are not read.
                        Exit While
                    End If
                End While
            End Using

            ' 4. Final Conditional Check
            If isAmtOk AndAlso isPartTypeOk AndAlso isGLCodeOk AndAlso isDeliveryChannelOk Then
                Return True
            Else
                ' 5. Construct clear error message telling them what went wrong
                Dim errorMessage As String = "File verification failed due to mismatching configurations:" & vbCrLf

                ' The message lists every check that failed, not just the first. A file with the
                ' wrong GL code and the wrong channel gets two lines.
                If Not isAmtOk Then errorMessage &= " - Expected 'Tran Amt Low' to match SystemConfig value: " & amountString & vbCrLf
                If Not isPartTypeOk Then errorMessage &= " - Expected 'Part Tran Type' to be: D" & vbCrLf
                If Not isGLCodeOk Then errorMessage &= " - Expected 'GL SbHead Code' to be: 30001" & vbCrLf
                If Not isDeliveryChannelOk Then errorMessage &= " - Expected 'Delivery Channel' to be: SDP" & vbCrLf

                MessageBox.Show(errorMessage, "File Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

        Catch ex As Exception
            ' An unreadable path or any other I/O failure is reported and counts as a failed
            ' validation.
            MessageBox.Show("Error occurred while validating the file: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    Private Sub ExecuteCrossReferenceLookups(ByVal conn As SQLiteConnection, ByVal trans As SQLiteTransaction)
        ' --- Step 1: Update temp records names and addresses based on Last Balance sheet ---
        Dim updateNamesAddressQuery As String = "UPDATE BOHVWTemp " &
                                                 "SET [Name of the Depositor] = (SELECT L.[Name] FROM [Last Balance] L WHERE L.[Acc No] = BOHVWTemp.[Account Number]), " &
                                                 "    [Address] = (SELECT L.[Address] FROM [Last Balance] L WHERE L.[Acc No] = BOHVWTemp.[Account Number]) " &
                                                 "WHERE [Name of the Depositor] IS NULL;"

        ' Each column is filled by its own subquery on the same account match. If Last Balance has
        ' several rows for one account, SQLite uses the first row each subquery returns; if it has
        ' none, both columns become NULL. This is the same lookup that Button5_Click runs as its
        ' Step B.
        Using accInfoCmd As New SQLiteCommand(updateNamesAddressQuery, conn, trans)
            accInfoCmd.ExecuteNonQuery()
        End Using

        ' --- Step 2: Update BO names from the offices master table ---
        Dim updateBONamesQuery As String = "UPDATE BOHVWTemp " &
                                           "SET [Name of the BO] = (SELECT B.[Name of the BO] FROM [BOnamesck] B WHERE B.[Facility ID] = BOHVWTemp.[BO ID]) " &
                                           "WHERE [Name of the BO] IS NULL;"

        Using boNameCmd As New SQLiteCommand(updateBONamesQuery, conn, trans)
            boNameCmd.ExecuteNonQuery()
        End Using

        ' --- Step 3: Check if there are any missing office names (Facility IDs not listed in BOnamesck database table) ---
        Dim missingBOIDs As New List(Of String)
        ' Unlike the update in step 2, this query also treats empty-string names as missing, so a
        ' BOnamesck row holding '' shows up here.
        Dim checkMissingQuery As String = "SELECT DISTINCT [BO ID] FROM BOHVWTemp WHERE [Name of the BO] IS NULL OR [Name of the BO] = '';"

        Using checkBOCmd As New SQLiteCommand(checkMissingQuery, conn, trans)
            Using reader As SQLiteDataReader = checkBOCmd.ExecuteReader()
                While reader.Read()
                    ' NULL and empty BO IDs are skipped, so a blank Facility ID is never
                    ' registered.
                    If Not IsDBNull(reader("BO ID")) AndAlso Not String.IsNullOrEmpty(reader("BO ID").ToString()) Then
                        missingBOIDs.Add(reader("BO ID").ToString())
                    End If
                End While
            End Using
        End Using

        ' If names are missing, pause and allow user input
        If missingBOIDs.Count > 0 Then
            ' Ensure new Facility IDs are registered into BOnamesck under an empty name string placeholder
            Dim insertBOIDQuery As String = "INSERT OR IGNORE INTO [BOnamesck] ([Facility ID], [Name of the BO]) VALUES (@FacilityID, '');"
            ' OR IGNORE turns a constraint conflict into a skipped row instead of an error, so an
            ' ID that BOnamesck already holds under a unique key is left unchanged.
            Using insertCmd As New SQLiteCommand(insertBOIDQuery, conn, trans)
                For Each facilityID As String In missingBOIDs
                    ' The parameter list is cleared on each pass, so the single command carries
                    ' exactly one @FacilityID value per execution.
                    insertCmd.Parameters.Clear()
                    insertCmd.Parameters.AddWithValue("@FacilityID", facilityID)
                    insertCmd.ExecuteNonQuery()
                Next
            End Using

            MessageBox.Show("New Office Facility IDs found and registered into system storage. Opening registry grid to specify names.", "Missing Office Details", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ' No rows are added to BOdata here; the new IDs already sit in BOnamesck with empty
            ' names.
            Dim officeDataForm As New BOdata
            officeDataForm.ShowDialog()
            officeDataForm.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Reloads every staged row into dgvImportedData in SlNo order and always shows a count
    ''' message. Every caller that refreshes the grid, including tempsave_Click and the
    ''' incomplete-data path in Button6_Click, therefore also shows the imported or empty-table
    ''' notice.
    ''' </summary>
    Public Sub RefreshImportedDataGrid()
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"

        Using conn As New SQLiteConnection(connectionString)
            Try
                conn.Open()

                ' Add a specific order statement to guarantee successive serial sequence 1, 2, 3...
                Dim selectQuery As String = "SELECT [SlNo], [Account Number], [Date of Transaction], [Amount of Transaction], " &
                                            "[BO ID], [Name of the BO], [Transaction ID], [Name of the Depositor], [Address] " &
                                            "FROM BOHVWTemp ORDER BY [SlNo] ASC;"

                Using selectAdapter As New SQLiteDataAdapter(selectQuery, conn)
                    Dim pgridDataTable As New DataTable
                    selectAdapter.Fill(pgridDataTable)

                    ' Bind the match results straight to your screen grid layout control
                    dgvImportedData.DataSource = pgridDataTable

                    ' --- COUNT AND DISPLAY TOTAL ROWS POPULATED ---
                    Dim recordCount As Integer = pgridDataTable.Rows.Count
                    ' The count is the number of BOHVWTemp rows, not the number of lines read from
                    ' the file; zero rows gives a warning instead.
                    If recordCount > 0 Then
                        MessageBox.Show("Successfully imported " & recordCount & " no of High Value withdrawals.", "Import Successful", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("No records found in the temporary table.", "Empty Table", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If

                    ' Columns are sized to their content after binding, since the column set comes
                    ' from the query.
                    dgvImportedData.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
                End Using
            Catch ex As Exception
                MessageBox.Show("Error displaying data in grid: " & ex.Message, "Grid Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Imports the report text file. The header is checked first. Then one transaction clears
    ''' BOHVWTemp, stages the matching lines, fills names from Last Balance and registers unknown
    ''' offices. Outside that transaction, names are filled from TempAddress, and the handler either
    ''' asks for the missing account details or writes the routing values and shows the staged grid.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        ' A visible DgvTempAddress means accounts from the previous run still lack details.
        ' Running the import now would clear BOHVWTemp along with those staged rows.
        If DgvTempAddress.Visible = True Then
            MsgBox("Please fill the Address details and click save data before proceeding.", MsgBoxStyle.Exclamation)
            Return
        End If

        Dim filePath As String = ""

        ' 1. Open Text File Selection Dialog
        Using fileDialog As New OpenFileDialog()
            fileDialog.Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"
            fileDialog.Title = "Select the Financial Transactions Inquiry Report Text File"

            If fileDialog.ShowDialog() = DialogResult.OK Then
                filePath = fileDialog.FileName
            Else
                ' User cancelled the operation
                Exit Sub
            End If
        End Using

        LB1.Visible = True

        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"

        Using conn As New SQLiteConnection(connectionString)
            Try
                conn.Open()
                LB1.Visible = True

                ' --- OPEN FILE TO VALIDATE TEXT FILE HEADER ---
                Dim amountString As String = GetHVWAmount(conn)
                Dim isValidFile As Boolean = False

                ' Open the stream to verify text tags directly
                Using verificationReader As New StreamReader(filePath)
                    ' The file is read twice: this pass checks only the header, and a second
                    ' reader further down scans every line for transactions.
                    Dim fileLine As String = ""
                    Dim linesScanned As Integer = 0
                    ' With an amount of 10000, a line reading Tran Amt Low : 10000.00 sets
                    ' foundAmt, but 100000, 1,10000 and 10000.50 do not. The lookarounds reject a
                    ' neighbouring digit, comma or dot, and any decimal part with a non-zero
                    ' digit.
                    Dim foundAmt As Boolean = False
                    Dim foundPartTran As Boolean = False
                    Dim foundGLCode As Boolean = False
                    Dim foundDeliveryChan As Boolean = False

                    ' All four values must be found within the first 40 lines. The amount uses a
                    ' regular expression, while the other three are substring tests on the
                    ' labelled line.
                    While verificationReader.Peek() >= 0 AndAlso linesScanned < 40
                        fileLine = verificationReader.ReadLine()
                        linesScanned += 1

                        ' The amount is the SystemConfig HVWAmount value, or "10000" when that key
                        ' is missing, matched as a whole number anywhere on the line.
                        If fileLine.Contains("Tran Amt Low") AndAlso Regex.IsMatch(fileLine, "(?<![\d.,])" & Regex.Escape(amountString) & "(?![\d,]|\.\d*[1-9])") Then foundAmt = True
                        ' "Part Tran Type" contains no capital D itself, so this test needs an
                        ' uppercase D somewhere else on the line.
                        If fileLine.Contains("Part Tran Type") AndAlso fileLine.Contains("D") Then foundPartTran = True
                        ' The GL code and delivery channel tests look for the value anywhere on a
                        ' line that carries the label.
                        If fileLine.Contains("GL SbHead Code") AndAlso fileLine.Contains("30001") Then foundGLCode = True
                        If fileLine.Contains("Delivery Channel") AndAlso fileLine.Contains("SDP") Then foundDeliveryChan = True

                        If foundAmt AndAlso foundPartTran AndAlso foundGLCode AndAlso foundDeliveryChan Then
                            isValidFile = True
                            Exit While
                        End If
                    End While
                End Using

                ' --- STOP IF TEXT CONFIGURATIONS DO NOT CONFORM ---
                If isValidFile = False Then
                    ' At this point no transaction has started, so BOHVWTemp still holds whatever
                    ' the previous run left in it.
                    MessageBox.Show("Invalid HVW Text File. Please generate with Part Transaction Type-'D', Delivery Channel-'SDP' and GL code-'30001'.", _
                                    "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    LB1.Visible = False
                    Exit Sub ' STOP WITHOUT ACCESSING STAGING TABLE
                End If

                Dim missingBOIDsList As New List(Of String)

                ' One transaction covers clearing, staging, the Last Balance lookup, BO ID
                ' registration and the BO name sync. An exception before a Commit discards all of
                ' it and leaves the previous staging rows in place.
                Using trans As SQLiteTransaction = conn.BeginTransaction()

                    ' Step A: Clear previous leftovers
                    Using deleteCmd As New SQLiteCommand("DELETE FROM BOHVWTemp", conn, trans)
                        deleteCmd.ExecuteNonQuery()
                    End Using

                    ' Name of the BO, depositor name and address are inserted as NULL, because the
                    ' UPDATE statements that follow only fill columns that are NULL.
                    Dim insertQuery As String = "INSERT INTO BOHVWTemp " &
                                           "([SlNo], [Account Number], [Date of Transaction], [Amount of Transaction], [BO ID], [Name of the BO], [Transaction ID], [Name of the Depositor], [Address]) " &
                                           "VALUES (@SlNo, @AccNo, @TranDate, @TranAmt, @BoID, NULL, @TranID, NULL, NULL);"

                    ' Only inserted rows take a serial number, so staged rows are numbered in file
                    ' order with no gaps. Button6_Click later adds these numbers to the highest
                    ' SlNo already stored in BOHVW.
                    Dim sNoCounter As Integer = 1

                    ' --- OPEN RAW REPORT FILE USING STREAM READER ---
                    Using reader As New StreamReader(filePath)
                        Dim lineContent As String = ""
                        ' Matching from the start of the line, group 1 is a dd-dd-dddd date and
                        ' group 2 is the letters and digits before the first slash. Group 3 is the
                        ' run of digits just before whitespace and /INR, group 4 is the letters
                        ' and digits after SDP_BO, and group 5 is the first later amount with two
                        ' decimals, where commas are allowed. Lines that do not match, such as
                        ' headers and totals, are skipped.
                        Dim pattern As String = "^\s*(\d{2}-\d{2}-\d{4})\s+([A-Z0-9]+)/.*?\s+(\d+)\s+/INR\s+SDP_BO([A-Z0-9]+).*?\s+([\d,]+\.\d{2})"
                        ' IgnoreCase also lets lower-case sdp_bo and lower-case IDs match.
                        Dim lineRegex As New Regex(pattern, RegexOptions.IgnoreCase)

                        ' Every line of the file is tested here, not only the first 40 used by the
                        ' header check.
                        While reader.Peek() >= 0
                            lineContent = reader.ReadLine()
                            Dim lineMatch As Match = lineRegex.Match(lineContent)

                            If lineMatch.Success Then
                                Try
                                    Dim rawDate As String = lineMatch.Groups(1).Value.Trim()
                                    Dim rawTranID As String = lineMatch.Groups(2).Value.Trim()
                                    Dim rawAccNo As String = lineMatch.Groups(3).Value.Trim()
                                    Dim rawBOID As String = lineMatch.Groups(4).Value.Trim()
                                    Dim rawAmount As String = lineMatch.Groups(5).Value.Trim()

                                    ' Clean Facility IDs to match BOnamesck list letters
                                    Dim formattedBOID As String = rawBOID
                                    ' The capture follows the literal SDP_BO, so the prefix is
                                    ' added back. SDP_BO12345 captures 12345, which becomes
                                    ' BO12345; a capture that already starts with BO is kept as it
                                    ' is.
                                    If Not formattedBOID.StartsWith("BO") Then
                                        formattedBOID = "BO" & formattedBOID
                                    End If

                                    ' Clean Amount Integer allocations
                                    Dim cleanAmountInt As Integer = 0
                                    If Not String.IsNullOrEmpty(rawAmount) Then
                                        ' Commas are removed and decimals are cut off rather than
                                        ' rounded, so 1,25,000.75 becomes 125000. A value above
                                        ' Integer.MaxValue makes Convert.ToInt32 throw, and the
                                        ' inner Catch skips that line.
                                        rawAmount = rawAmount.Replace(",", "")
                                        If rawAmount.Contains(".") Then rawAmount = rawAmount.Split("."c)(0)
                                        cleanAmountInt = Convert.ToInt32(rawAmount)
                                    End If

                                    ' A row whose amount truncates to 0, such as 0.50, is not
                                    ' staged and does not use up a serial number.
                                    If Not String.IsNullOrEmpty(rawAccNo) AndAlso cleanAmountInt > 0 Then
                                        ' Each row gets a new command bound to the shared
                                        ' transaction, so the insert is part of the same commit.
                                        Using insertCmd As New SQLiteCommand(insertQuery, conn, trans)
                                            insertCmd.Parameters.AddWithValue("@SlNo", sNoCounter)
                                            insertCmd.Parameters.AddWithValue("@AccNo", rawAccNo)
                                            insertCmd.Parameters.AddWithValue("@TranDate", rawDate)
                                            insertCmd.Parameters.AddWithValue("@TranAmt", cleanAmountInt)
                                            insertCmd.Parameters.AddWithValue("@BoID", formattedBOID)
                                            insertCmd.Parameters.AddWithValue("@TranID", rawTranID)
                                            insertCmd.ExecuteNonQuery()
                                        End Using

                                        ' Increments Serial number sequence (1, 2, 3...)
                                        sNoCounter += 1
                                    End If
                                Catch ex As Exception
                                    ' Skips lines that cannot be parsed
                                End Try
                            End If
                        End While
                    End Using

                    ' Step B: Update temp records names and addresses based on Last Balance sheet 
                    Dim updateNamesAddressQuery As String = "UPDATE BOHVWTemp " &
                                   "SET [Name of the Depositor] = (SELECT L.[Name] FROM [Last Balance] L WHERE L.[Acc No] = BOHVWTemp.[Account Number]), " &
                                   "    [Address] = (SELECT L.[Address] FROM [Last Balance] L WHERE L.[Acc No] = BOHVWTemp.[Account Number]) " &
                                   "WHERE [Name of the Depositor] IS NULL;"

                    ' Name and address come from Last Balance by exact text equality on the
                    ' account number. The digits in the report must therefore match the stored Acc
                    ' No exactly, including any leading zero added by the CSV import.
                    Using accInfoCmd As New SQLiteCommand(updateNamesAddressQuery, conn, trans)
                        accInfoCmd.ExecuteNonQuery()
                    End Using

                    ' Step C: Check if there are any missing office names
                    Dim checkMissingQuery As String = "SELECT DISTINCT Temp.[BO ID] FROM BOHVWTemp Temp " &
                                       "LEFT JOIN BOnamesck B ON Temp.[BO ID] = B.[Facility ID] " &
                                       "WHERE B.[Facility ID] IS NULL OR B.[Name of the BO] IS NULL OR B.[Name of the BO] = '';"

                    ' The LEFT JOIN returns a staged BO ID when BOnamesck has no row for it, or
                    ' has a row with a NULL or empty name.
                    Using checkBOCmd As New SQLiteCommand(checkMissingQuery, conn, trans)
                        Using reader As SQLiteDataReader = checkBOCmd.ExecuteReader()
                            While reader.Read()
                                ' Because we are running a LEFT JOIN, if 'B.[Facility ID]' is NULL, it is not in the table yet.
                                If Not IsDBNull(reader("BO ID")) AndAlso Not String.IsNullOrEmpty(reader("BO ID").ToString()) Then
                                    missingBOIDsList.Add(reader("BO ID").ToString())
                                End If
                            End While
                        End Using
                    End Using

                    ' Register facility IDs that have no office name yet
                    If missingBOIDsList.Count > 0 Then
                        ' 1. Write the bare facility ID into the offices list table
                        Dim insertBOIDQuery As String = "INSERT OR IGNORE INTO [BOnamesck] ([Facility ID], [Name of the BO]) VALUES (@FacilityID, '');"
                        ' Each listed ID is written with an empty name. IDs that are present but
                        ' have a blank name are not changed by OR IGNORE when Facility ID is
                        ' unique.
                        Using insertCmd As New SQLiteCommand(insertBOIDQuery, conn, trans)
                            For Each missingID In missingBOIDsList
                                insertCmd.Parameters.Clear()
                                insertCmd.Parameters.AddWithValue("@FacilityID", missingID)
                                insertCmd.ExecuteNonQuery()
                            Next
                        End Using

                        ' 2. Commit the transaction and close the connection
                        trans.Commit()
                        ' The commit keeps both the staged rows and the new BOnamesck entries, and
                        ' the connection is closed before the modal form opens. After naming the
                        ' offices the user must run the import again, which clears BOHVWTemp and
                        ' stages the file afresh.
                        conn.Close()

                        MessageBox.Show("Some BO Facility ID(s) found without a BO name. " & Environment.NewLine &
                                        "Please fill the BO name in the next grid form and click save office button, " & Environment.NewLine &
                                        "Then restart the file import process from the beginning.",
                                        "Missing Office Names", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                        ' 3. Open BOdata form modal
                        Dim officeDataForm As New BOdata
                        officeDataForm.ShowDialog()
                        officeDataForm.Dispose()

                        LB1.Visible = False
                        ' Exit Sub leaves from inside the Using blocks, which still dispose the
                        ' committed transaction and the closed connection.
                        Exit Sub
                    End If

                    ' Fill the office names from the master office register
                    Dim globalOfficeNamesSync As String = "UPDATE BOHVWTemp " &
                                      "SET [Name of the BO] = (SELECT B.[Name of the BO] FROM [BOnamesck] B WHERE B.[Facility ID] = BOHVWTemp.[BO ID]);"

                    ' This UPDATE has no WHERE clause, so every staged row takes its office name
                    ' from BOnamesck. The check above has just found no staged ID without a name.
                    Using syncNamesCmd As New SQLiteCommand(globalOfficeNamesSync, conn, trans)
                        syncNamesCmd.ExecuteNonQuery()
                    End Using

                    ' Ensure changes are finalized safely
                    trans.Commit()

                End Using

                ' Runs outside the transaction, directly on the open connection. Rows still
                ' without a depositor name take name and address from TempAddress, but only where
                ' TempAddress holds a non-empty name for that account, so a blank saved entry
                ' never overwrites anything.
                Dim updateFromAddressQuery As String = "UPDATE BOHVWTemp " &
                        "SET [Name of the Depositor] = (SELECT T.Name FROM TempAddress T WHERE T.AccountNo = BOHVWTemp.[Account Number]), " &
                        "    [Address] = (SELECT T.Address FROM TempAddress T WHERE T.AccountNo = BOHVWTemp.[Account Number]) " &
                        "WHERE ([Name of the Depositor] IS NULL OR [Name of the Depositor] = '') " &
                        "AND EXISTS (SELECT 1 FROM TempAddress T WHERE T.AccountNo = BOHVWTemp.[Account Number] AND T.Name <> '');"

                Using addrFillCmd As New SQLiteCommand(updateFromAddressQuery, conn)
                    addrFillCmd.ExecuteNonQuery()
                End Using

                Dim newAccountsTable As New DataTable
                ' Each account still lacking a depositor name is listed once, with empty Name and
                ' Address columns for the user to fill in DgvTempAddress.
                Dim fetchNewQuery As String = "SELECT DISTINCT [Account Number] As [AccountNo], '' As [Name], '' As [Address] " &
                                "FROM BOHVWTemp WHERE [Name of the Depositor] IS NULL OR [Name of the Depositor] = '';"

                Using accInfoCmd As New SQLiteCommand(fetchNewQuery, conn)
                    Using reader As New SQLiteDataAdapter(accInfoCmd)
                        reader.Fill(newAccountsTable)
                    End Using
                End Using

                ' This branch stops before the routing values are written and before the grid is
                ' refreshed. tempsave_Click carries on from here once the details are saved.
                If newAccountsTable.Rows.Count > 0 Then
                    MessageBox.Show($"Found {newAccountsTable.Rows.Count} new accounts without details in both Last Balance and TempAddress. Please fill them in the temporary grid.",
                    "Missing Account Details", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    LB1.Visible = False
                    dgvImportedData.Visible = False ' Hide the main processing grid

                    DgvTempAddress.Visible = True   ' Show the editable accounts grid
                    tempsave.Visible = True
                    DgvTempAddress.DataSource = newAccountsTable

                    ' Account numbers are read-only, so each TempAddress entry stays keyed to an
                    ' account that is actually staged.
                    DgvTempAddress.Columns("AccountNo").ReadOnly = True
                    DgvTempAddress.Columns("AccountNo").HeaderText = "Account No"
                    DgvTempAddress.Columns("Name").HeaderText = "Name"
                    DgvTempAddress.Columns("Address").HeaderText = "Address"

                    ' Style the visible grid boundaries cleanly
                    DgvTempAddress.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                Else

                    ' Every staged row now has a depositor name, so the routing values are
                    ' written.
                    DgvTempAddress.Visible = False
                    tempsave.Visible = False

                    ' A. Read routing configurations from SystemConfig
                    Dim routingConfig As New Dictionary(Of String, String)
                    ' Only these six keys are read. A key missing from SystemConfig is left out of
                    ' the joined text instead of adding an empty entry.
                    Using configCmd As New SQLiteCommand("SELECT [Key],[Value] FROM SystemConfig
 WHERE [Key] IN ('From4','From2','From3','To1','To2','To3')", conn)
                        Using configReader As SQLiteDataReader = configCmd.ExecuteReader()
                            While configReader.Read()
                                routingConfig(configReader("Key").ToString()) = configReader("Value").ToString()
                            End While
                        End Using
                    End Using

                    ' B. Group values together into concatenated display strings
                    Dim fromListValues As New List(Of String)
                    ' From values are joined in the order From4, From2, From3. With From4 = A,
                    ' From3 = C and no From2 key the result is "A, C"; a From2 key stored as empty
                    ' text gives "A, , C".
                    If routingConfig.ContainsKey("From4") Then fromListValues.Add(routingConfig("From4"))
                    If routingConfig.ContainsKey("From2") Then fromListValues.Add(routingConfig("From2"))
                    If routingConfig.ContainsKey("From3") Then fromListValues.Add(routingConfig("From3"))

                    Dim resolvedFromValue As String = String.Join(", ", fromListValues)

                    Dim toListValues As New List(Of String)
                    If routingConfig.ContainsKey("To1") Then toListValues.Add(routingConfig("To1"))
                    If routingConfig.ContainsKey("To2") Then toListValues.Add(routingConfig("To2"))
                    If routingConfig.ContainsKey("To3") Then toListValues.Add(routingConfig("To3"))

                    ' If none of the To keys exist, the result is an empty string, which the
                    ' completeness check in Button6_Click treats as missing.
                    Dim resolvedToValue As String = String.Join(", ", toListValues)

                    ' C. Update all staged rows with the routing designations
                    Using forceUpdateCmd As New SQLiteCommand("UPDATE BOHVWTemp
 SET T2=@FromAddr,
     T3=@ToAddr", conn)
                        ' With no WHERE clause, every staged row gets the same T2 and T3 text.
                        forceUpdateCmd.Parameters.AddWithValue("@FromAddr", resolvedFromValue)
                        forceUpdateCmd.Parameters.AddWithValue("@ToAddr", resolvedToValue)
                        forceUpdateCmd.ExecuteNonQuery()
                    End Using

                    ' D. Show the results grid
                    dgvImportedData.Visible = True
                    LB1.Visible = False
                    ' RefreshImportedDataGrid shows its own count message after binding the grid.
                    RefreshImportedDataGrid()
                End If


            Catch ex As Exception
                ' Any exception ends up here, including one raised after the transaction
                ' committed. Changes committed before the failure stay in the database.
                MessageBox.Show("Critical system error recorded during file import: " & ex.Message, "Execution Aborted", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Saves the details typed into DgvTempAddress. Every row must have both a name and an address
    ''' before anything is written. TempAddress and BOHVWTemp are then updated in one transaction,
    ''' and the staged grid is shown again.
    ''' </summary>
    Private Sub tempsave_Click(sender As Object, e As EventArgs) Handles tempsave.Click
        ' ---  MANDATORY VALIDATION LOOP ---
        For Each row As DataGridViewRow In DgvTempAddress.Rows
            ' IsNewRow skips the grid's blank entry row at the bottom.
            If Not row.IsNewRow Then
                ' The null-conditional ToString with an If fallback turns an empty cell into "",
                ' so cells that are blank and cells never edited are both caught.
                Dim accNo As String = If(row.Cells("AccountNo").Value?.ToString().Trim(), "")
                Dim accName As String = If(row.Cells("Name").Value?.ToString().Trim(), "")
                Dim accAddress As String = If(row.Cells("Address").Value?.ToString().Trim(), "")

                ' If either Name or Address is empty, stop execution immediately
                If String.IsNullOrEmpty(accName) OrElse String.IsNullOrEmpty(accAddress) Then
                    MessageBox.Show($"Please enter both Name and Address for Account No: {accNo}",
                                    "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    LB1.Visible = False
                    Exit Sub
                End If
            End If
        Next
        ' --- All required fields validated; proceed to save ---
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"

        Using conn As New SQLiteConnection(connectionString)
            Try
                conn.Open()
                Using trans As SQLiteTransaction = conn.BeginTransaction()

                    ' With OR REPLACE, a row that conflicts with a uniqueness constraint on
                    ' TempAddress is replaced by the new values; otherwise a new row is added.
                    Dim saveToTempQuery As String = "INSERT OR REPLACE INTO TempAddress (AccountNo, Name, Address) " &
                                                        "VALUES (@AccNo, @Name, @Address);"

                    Using saveCmd As New SQLiteCommand(saveToTempQuery, conn, trans)
                        For Each row As DataGridViewRow In DgvTempAddress.Rows
                            If Not row.IsNewRow Then
                                saveCmd.Parameters.Clear()
                                ' The validation loop above has already returned on any blank name
                                ' or address, so these cells hold values here. AccountNo is
                                ' read-only and came from the staging query.
                                saveCmd.Parameters.AddWithValue("@AccNo", row.Cells("AccountNo").Value.ToString().Trim())
                                saveCmd.Parameters.AddWithValue("@Name", row.Cells("Name").Value.ToString().Trim())
                                saveCmd.Parameters.AddWithValue("@Address", row.Cells("Address").Value.ToString().Trim())
                                saveCmd.ExecuteNonQuery()
                            End If
                        Next
                    End Using

                    ' B. Update the main staging BOHVWTemp table to match entries from TempAddress
                    Dim transferToMainQuery As String = "UPDATE BOHVWTemp " &
                                    "SET [Name of the Depositor] = (SELECT T.Name FROM TempAddress T WHERE T.AccountNo = BOHVWTemp.[Account Number]), " &
                                    "    [Address] = (SELECT T.Address FROM TempAddress T WHERE T.AccountNo = BOHVWTemp.[Account Number]) " &
                                    "WHERE [Name of the Depositor] IS NULL OR [Name of the Depositor] = '';"

                    ' Every row that still has no depositor name takes its name and address from
                    ' TempAddress. Both stay NULL where no saved entry matches, unlike the fill in
                    ' Button5_Click, which requires a non-empty match.
                    Using transferCmd As New SQLiteCommand(transferToMainQuery, conn, trans)
                        transferCmd.ExecuteNonQuery()
                    End Using

                    ' The commit makes the saved addresses and the staging update permanent
                    ' together; an exception before it discards both.
                    trans.Commit()
                End Using

                MessageBox.Show("Temporary address logs stored and main staging records synchronized successfully!", "Records Updated", MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' Restore grid layout visibilities
                DgvTempAddress.Visible = False
                tempsave.Visible = False
                dgvImportedData.Visible = True
                RefreshImportedDataGrid() ' This will load the records into the main grid.

            Catch ex As Exception
                MessageBox.Show("Error encountered while processing temporary address storage: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using

    End Sub

    ''' <summary>
    ''' Moves the staged rows into BOHVW. It refuses to run while address entry is pending, requires
    ''' every staged row to be complete, numbers the memos within the current financial year, and
    ''' inserts the rows in one transaction that also empties BOHVWTemp. It then opens HVWmemo.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click

        If DgvTempAddress.Visible = True Then
            MsgBox("Please fill the Address details and click save data before proceeding.", MsgBoxStyle.Exclamation)
            Return
        End If

        Dim currentTime As DateTime = DateTime.Now
        ' The memo date is stored as dd-MM-yyyy text, the same format btnDelete_Click compares
        ' against.
        Dim systemMemoDate As String = currentTime.ToString("dd-MM-yyyy")

        dgvImportedData.Visible = False

        Dim currentMonth As Integer = currentTime.Month
        Dim currentYear As Integer = currentTime.Year
        Dim dynamicMemoFinYear As String = ""

        ' The financial year starts in April. In month 4 or later of year Y the result is
        ' "Y-(Y+1)"; in months 1 to 3 it is "(Y-1)-Y".
        If currentMonth >= 4 Then
            dynamicMemoFinYear = currentYear.ToString() & "-" & (currentYear + 1).ToString()
        Else
            dynamicMemoFinYear = (currentYear - 1).ToString() & "-" & currentYear.ToString()
        End If

        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = $"Data Source={dbPath};Version=3;"

        Using conn As New SQLiteConnection(connStr)
            Try
                conn.Open()

                ' --- COMPLETENESS VERIFICATION CHECK ---
                Dim selectCountQuery As String = "SELECT COUNT(*) FROM BOHVWTemp " &
                                             "WHERE TRIM(IFNULL([Account Number],''))='' OR " &
                                             "TRIM(IFNULL([Date of Transaction],''))='' OR " &
                                             "TRIM(IFNULL([Amount of Transaction],''))='' OR " &
                                             "TRIM(IFNULL([Transaction ID],''))='' OR " &
                                             "TRIM(IFNULL([Name of the Depositor],''))='' OR " &
                                             "TRIM(IFNULL([Address],''))='' OR " &
                                             "TRIM(IFNULL([Name of the BO],''))='' OR " &
                                             "TRIM(IFNULL([T2],''))='' OR " &
                                             "TRIM(IFNULL([T3],''))='';"

                ' A staged row counts as incomplete if any of nine columns is NULL or only spaces,
                ' and one incomplete row stops the whole transfer. T2 and T3 are written only by
                ' the routing step near the end of Button5_Click, so rows pass this check only
                ' after an import run has reached that step.
                Using recCmd As New SQLiteCommand(selectCountQuery, conn)
                    Dim totalIncompleteRecords As Integer = Convert.ToInt32(recCmd.ExecuteScalar())

                    ' Nothing is deleted on this path; the grid is shown again so the user can see
                    ' the staged rows.
                    If totalIncompleteRecords > 0 Then
                        MessageBox.Show("Some records in BOHVWTemp do not have complete details." &
                                        vbCrLf & "Please Close the module. Open the module and import the data again.",
                                        "Incomplete Data",
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Warning)
                        dgvImportedData.Visible = True
                        LB1.Visible = False
                        RefreshImportedDataGrid()
                        Exit Sub
                    End If
                End Using

                ' --- MEMO NUMBER SEARCH ---
                ' We find the highest number already in the table for this Financial Year 
                ' so we can safely increment it one by one
                Dim maxMemoNo As Integer = 0
                ' Memo numbers are stored as text, so CAST makes MAX compare them as numbers;
                ' without it "9" would sort above "10". COALESCE gives 0 for a financial year with
                ' no rows, so that year's first memo is numbered 1.
                Dim fetchMaxMemoQuery As String = "SELECT COALESCE(MAX(CAST([Memo No] AS INTEGER)), 0) FROM BOHVW WHERE [Memo Year] = @MemoYear;"
                Using memoCmd As New SQLiteCommand(fetchMaxMemoQuery, conn)
                    memoCmd.Parameters.AddWithValue("@MemoYear", dynamicMemoFinYear)
                    maxMemoNo = Convert.ToInt32(memoCmd.ExecuteScalar())
                End Using

                ' This finds next sequential number to pass into fields below
                Dim activeMemoNoCounter As Integer = maxMemoNo + 1
                ' slNoBase is the highest SlNo across all of BOHVW, not per year, so serial
                ' numbers keep rising from one year to the next.
                Dim slNoBase As Integer
                Using slCmd As New SQLiteCommand("SELECT COALESCE(MAX([SlNo]), 0) FROM BOHVW", conn)
                    slNoBase = Convert.ToInt32(slCmd.ExecuteScalar())
                End Using

                ' Extract temporary data matching exact columns defined
                Dim stagedDataTable As New DataTable
                ' The CAST in ORDER BY sorts serials as numbers, so memo numbers follow the order
                ' of lines in the report.
                Dim fetchStagingQuery As String = "SELECT [SlNo], " &
                        "[Account Number], " &
                        "[Date of Transaction], " &
                        "[Amount of Transaction], " &
                        "[Transaction ID], " &
                        "[Name of the Depositor], " &
                        "[Address], " &
                        "[Name of the BO], " &
                        "[T2], " &
                        "[T3] " &
                        "FROM BOHVWTemp " &
                        "ORDER BY CAST([SlNo] AS INTEGER)"

                Using adapter As New SQLiteDataAdapter(fetchStagingQuery, conn)
                    adapter.Fill(stagedDataTable)
                End Using

                ' The completeness check finds nothing wrong in an empty table, so an empty
                ' staging area is caught here instead, before any transaction starts.
                If stagedDataTable.Rows.Count = 0 Then
                    MessageBox.Show("No records found in the temporary staging area to generate. Please import a file first.", "Generation Aborted", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ' Run an Insert mapping sequence matching exact target destination columns
                ' Utilizing INSERT OR IGNORE here means that if a duplicate row conflicts with a unique index or primary key constraint,
                ' it simply skips that row without triggering an Sqlite rollback error block.
                Dim insertMainQuery As String = "INSERT OR IGNORE INTO BOHVW " &
                                                "([SlNo], [Memo No], [Memo Year], [Account Number], [Date of Transaction], [Amount of Transaction], " &
                                                "[Transaction ID], [Name of the Depositor], [Address], [Name of the BO], [Date of Memo], [From], [To]) " &
                                                "VALUES " &
                                                "(@SlNo, @MemoNo, @MemoYear, @AccNo, @TranDate, @TranAmt, @TranID, @Depositor, @Address, @BoName, @DateOfMemo, @FromVal, @ToVal);"

                Dim successfullyCopied As Integer = 0
                Dim duplicateSkipped As Integer = 0

                Using trans As SQLiteTransaction = conn.BeginTransaction()
                    Using insertCmd As New SQLiteCommand(insertMainQuery, conn, trans)
                        For Each stagedRow As DataRow In stagedDataTable.Rows
                            insertCmd.Parameters.Clear()

                            ' Configure values with serial mapping corrections
                            insertCmd.Parameters.AddWithValue("@SlNo", (slNoBase + CInt(stagedRow("SlNo"))).ToString())
                            ' With a previous maximum of 41, three rows that insert, skip and
                            ' insert get 42, then 43 for the third, because a skipped row does not
                            ' advance the counter.
                            insertCmd.Parameters.AddWithValue("@MemoNo", activeMemoNoCounter.ToString())
                            insertCmd.Parameters.AddWithValue("@MemoYear", dynamicMemoFinYear)

                            insertCmd.Parameters.AddWithValue("@AccNo", stagedRow("Account Number").ToString())
                            insertCmd.Parameters.AddWithValue("@TranDate", stagedRow("Date of Transaction").ToString())
                            insertCmd.Parameters.AddWithValue("@TranAmt", stagedRow("Amount of Transaction").ToString())
                            insertCmd.Parameters.AddWithValue("@TranID", stagedRow("Transaction ID").ToString())
                            insertCmd.Parameters.AddWithValue("@Depositor", stagedRow("Name of the Depositor").ToString())
                            insertCmd.Parameters.AddWithValue("@Address", stagedRow("Address").ToString())
                            insertCmd.Parameters.AddWithValue("@BoName", stagedRow("Name of the BO").ToString())
                            insertCmd.Parameters.AddWithValue("@DateOfMemo", systemMemoDate)
                            insertCmd.Parameters.AddWithValue("@FromVal", stagedRow("T2").ToString())
                            insertCmd.Parameters.AddWithValue("@ToVal", stagedRow("T3").ToString())

                            ' ExecuteNonQuery returns 1 if the record is inserted, 0 if skipped by the index key check
                            Dim rowsChanged As Integer = insertCmd.ExecuteNonQuery()

                            ' rowsChanged reflects only this row, so each row is counted as either
                            ' copied or skipped.
                            If rowsChanged > 0 Then
                                successfullyCopied += 1
                                activeMemoNoCounter += 1 ' Increase the Memo counter by one per added record
                            Else
                                duplicateSkipped += 1
                            End If
                        Next
                    End Using

                    ' Clear the temporary staging table
                    Using cleanCmd As New SQLiteCommand("DELETE FROM BOHVWTemp", conn, trans)
                        ' Staging is emptied inside the same transaction, including rows skipped
                        ' as duplicates, so those rows are not offered again.
                        cleanCmd.ExecuteNonQuery()
                    End Using

                    trans.Commit()
                End Using

                MessageBox.Show("Process finalized successfully!" & Environment.NewLine & Environment.NewLine & $"Financial Year: {dynamicMemoFinYear}" & Environment.NewLine & $"Successfully Saved Records: {successfullyCopied}" & Environment.NewLine & $"Already Available Records (Not Transferred): {duplicateSkipped}", "Generation Report", MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' --- OPEN MEMO FORM MODAL ---
                Dim memoForm As New HVWmemo()
                ' HVWmemo opens modally, and only after the commit has succeeded.
                memoForm.ShowDialog()
                memoForm.Dispose()

            Catch ex As Exception
                MessageBox.Show("Database error recorded during the final generation process: " & ex.Message, "Process Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Opens HVWmemo without blocking this form, unlike the modal open at the end of Button6_Click.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs)
        Dim openMemo As New HVWmemo()
        openMemo.Show()

    End Sub
    ''' <summary>
    ''' Hides LB1 and opens BOdata without blocking this form.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs)
        LB1.Visible = False
        Dim bo As New BOdata()
        bo.Show()

    End Sub

    ''' <summary>
    ''' Same CSV import as Button1_Click, except that the name, address and office name are
    ''' converted to title case and the address is tidied before insertion. The typed parameters are
    ''' reused for every row instead of being rebuilt.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs)
        Try
            Dim fileDialog As New OpenFileDialog With {
           .Filter = "CSV Files (*.csv)|*.csv",
           .Title = "Select Last Balance CSV File"
       }
            If fileDialog.ShowDialog() <> DialogResult.OK Then Return

            ' Same temporary copy as in Button1_Click; it is deleted only after a successful
            ' commit.
            Dim tempFilePath As String = Path.Combine(Path.GetDirectoryName(fileDialog.FileName), "temp_final_fix.csv")
            File.Copy(fileDialog.FileName, tempFilePath, True)

            Dim totalLines As Integer = File.ReadLines(tempFilePath).Count()

            ' PROGRESS BAR SETUP
            pProgressBar1.Visible = True
            pProgressBar1.Minimum = 0
            pProgressBar1.Maximum = totalLines
            pProgressBar1.Value = 0
            LB1.Visible = True

            Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
            Dim connectionString As String = $"Data Source={dbPath};Version=3;"

            Dim recordsImported As Integer = 0
            Dim currentLine As Integer = 0

            ' Stores current culture to process Title Case strings
            Dim culture As Globalization.CultureInfo = Globalization.CultureInfo.CurrentCulture

            Using conn As New SQLiteConnection(connectionString)
                conn.Open()

                Using transaction As SQLiteTransaction = conn.BeginTransaction()
                    Dim insertQuery As String = "INSERT INTO [Last Balance] ([S.NO],[Acc no],[Name],[CIF Id],[Address],[BAT],[DLT],[Status],[BO Name]) " &
                                    "VALUES (@SNO,@ACC,@NAME,@CIF,@ADDR,@BAT,@DLT,@STATUS,@BO)"

                    Using cmd As New SQLiteCommand(insertQuery, conn)
                        cmd.Parameters.Add("@SNO", DbType.Int32)
                        cmd.Parameters.Add("@ACC", DbType.String)
                        cmd.Parameters.Add("@NAME", DbType.String)
                        cmd.Parameters.Add("@CIF", DbType.String)
                        cmd.Parameters.Add("@ADDR", DbType.String)
                        cmd.Parameters.Add("@BAT", DbType.Double)
                        cmd.Parameters.Add("@DLT", DbType.String)
                        cmd.Parameters.Add("@STATUS", DbType.String)
                        cmd.Parameters.Add("@BO", DbType.String)

                        Using parser As New TextFieldParser(tempFilePath)
                            parser.TextFieldType = FieldType.Delimited
                            parser.SetDelimiters(",")
                            parser.HasFieldsEnclosedInQuotes = True

                            While Not parser.EndOfData
                                currentLine += 1
                                pProgressBar1.Value = currentLine
                                If currentLine Mod 100 = 0 Then Application.DoEvents()

                                Dim fields() = parser.ReadFields()
                                If fields Is Nothing OrElse fields.Length < 3 Then Continue While

                                ' Pad short rows so that all expected columns exist
                                If fields.Length < 23 Then ReDim Preserve fields(22)

                                ' Handle empty column 2 shift
                                If Not String.IsNullOrWhiteSpace(fields(0)) AndAlso _
                       String.IsNullOrWhiteSpace(fields(1)) AndAlso _
                       Not String.IsNullOrWhiteSpace(fields(2)) Then
                                    For i As Integer = 1 To fields.Length - 2
                                        fields(i) = fields(i + 1)
                                    Next
                                End If

                                Dim sNoVal As Integer
                                If Integer.TryParse(fields(0).Trim().Replace(",", ""), sNoVal) Then

                                    Dim accStr As String = fields(1).Trim().Replace("""", "").Replace(",", "")

                                    If accStr.Contains("E+") Then
                                        Dim dVal As Double
                                        If Double.TryParse(accStr, dVal) Then accStr = dVal.ToString("F0")
                                    End If

                                    If accStr.Length = 8 Or accStr.Length = 9 Or accStr.Length = 11 Then
                                        accStr = "0" & accStr
                                    End If

                                    ' Check validity strings
                                    If IsNumeric(accStr) AndAlso accStr.Length >= 10 Then

                                        Dim dltRaw As String = fields(15).Trim()
                                        Dim dltFmt As String = dltRaw

                                        Dim dltDate As DateTime
                                        If DateTime.TryParse(dltRaw, dltDate) Then
                                            dltFmt = dltDate.ToString("dd/MM/yyyy")
                                        ElseIf dltRaw.Contains("#") Then
                                            dltFmt = "Check Original"
                                        End If

                                        ' ========================================================
                                        ' --- CLEAN TITLE CASE LOGIC ---
                                        ' ========================================================
                                        ' 1. Clean and parse name strings
                                        Dim rawName As String = fields(3).Trim()
                                        ' Lower-casing first matters because ToTitleCase leaves
                                        ' all-capital words unchanged. NEW HOUSE therefore becomes
                                        ' New House.
                                        Dim cleanedName As String = culture.TextInfo.ToTitleCase(rawName.ToLower())

                                        ' 2. Clean address strings
                                        Dim rawAddress As String = fields(12).Trim()
                                        ' Line breaks inside the quoted address field become
                                        ' spaces: CR LF pairs first, then any lone LF or CR.
                                        rawAddress = rawAddress.Replace(Environment.NewLine, " ").Replace(vbLf, " ").Replace(vbCr, " ")

                                        ' The replacement repeats until no doubled comma remains,
                                        ' so ",,," becomes ",," and then ",".
                                        While rawAddress.Contains(",,")
                                            rawAddress = rawAddress.Replace(",,", ",")
                                        End While
                                        ' Runs of spaces are collapsed the same way, down to
                                        ' single spaces.
                                        While rawAddress.Contains("  ")
                                            rawAddress = rawAddress.Replace("  ", " ")
                                        End While

                                        ' Trimming spaces, then commas, then spaces again turns "
                                        ' , X Road ," into "X Road".
                                        rawAddress = rawAddress.Trim().Trim(","c).Trim()

                                        Dim cleanedAddress As String = culture.TextInfo.ToTitleCase(rawAddress.ToLower())

                                        ' 3. Handle artifacts from ToTitleCase logic
                                        cleanedAddress = cleanedAddress.Replace("W/o", "W/O")
                                        ' Where the title-cased text contains W/o or S/o, the O is
                                        ' capitalized. D/o is not handled in this variant, unlike
                                        ' Button7_Click_1.
                                        cleanedAddress = cleanedAddress.Replace("S/o", "S/O")
                                        cleanedAddress = cleanedAddress.Replace("So,", "SO,")
                                        cleanedAddress = cleanedAddress.Replace("So ", "SO ")
                                        ' Inserts a space after St, so the next word is separated
                                        ' from the comma.
                                        cleanedAddress = cleanedAddress.Replace(" St,", " St, ")

                                        ' ========================================================
                                        ' --- OFFICE NAME TITLE CASE CONVERSION ---
                                        ' ========================================================
                                        Dim rawBOName As String = fields(22).Trim()
                                        ' The office name is title-cased the same way. Only a
                                        ' standalone So, bounded by word breaks on both sides,
                                        ' becomes SO, so words that merely start with So are left
                                        ' alone.
                                        Dim cleanedBOName As String = culture.TextInfo.ToTitleCase(rawBOName.ToLower())

                                        ' Capitalize the "So" abbreviation only where it stands as a word
                                        cleanedBOName = Regex.Replace(cleanedBOName, "\bSo\b", "SO")

                                        ' --- ASSIGN VALUES TO PARAMETERS ---
                                        cmd.Parameters("@SNO").Value = sNoVal
                                        cmd.Parameters("@ACC").Value = accStr
                                        cmd.Parameters("@NAME").Value = cleanedName
                                        cmd.Parameters("@CIF").Value = fields(5).Trim()
                                        cmd.Parameters("@ADDR").Value = cleanedAddress

                                        Dim batVal As Double = 0
                                        Double.TryParse(fields(14).Replace(",", ""), batVal)
                                        cmd.Parameters("@BAT").Value = batVal

                                        cmd.Parameters("@DLT").Value = dltFmt
                                        cmd.Parameters("@STATUS").Value = fields(16).Trim()
                                        cmd.Parameters("@BO").Value = cleanedBOName
                                        ' The same typed parameters receive fresh values for each
                                        ' row before the insert runs.
                                        cmd.ExecuteNonQuery()
                                        recordsImported += 1

                                    End If
                                End If
                            End While
                        End Using
                    End Using
                    transaction.Commit()
                End Using
                conn.Close()
            End Using

            pProgressBar1.Visible = False
            LB1.Visible = False
            If File.Exists(tempFilePath) Then File.Delete(tempFilePath)

            MessageBox.Show("Import finished successfully. " & recordsImported & " records with clean names and addresses copied.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            ' The bar and LB1 are hidden in the Catch as well, so a failed import does not leave
            ' them showing.
            pProgressBar1.Visible = False
            LB1.Visible = False
            MessageBox.Show("An unexpected error occurred during import: " & ex.Message, "Import Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The CSV import wired to Button7. Beyond the title-case variant, it turns padded Nothing
    ''' fields into empty text, puts a space after every comma, normalizes W/O, S/O and D/O, and
    ''' removes the address part between the last two commas.
    ''' </summary>
    Private Sub Button7_Click_1(sender As Object, e As EventArgs) Handles Button7.Click
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"

        Try
            Dim fileDialog As New OpenFileDialog With {
        .Filter = "CSV Files (*.csv)|*.csv",
        .Title = "Select Last Balance CSV File"
    }
            If fileDialog.ShowDialog() <> DialogResult.OK Then Return

            Dim tempFilePath As String = Path.Combine(Path.GetDirectoryName(fileDialog.FileName), "temp_final_fix.csv")
            File.Copy(fileDialog.FileName, tempFilePath, True)

            Dim totalLines As Integer = File.ReadLines(tempFilePath).Count()

            ' PROGRESS BAR SETUP
            pProgressBar1.Visible = True
            pProgressBar1.Minimum = 0
            pProgressBar1.Maximum = totalLines
            pProgressBar1.Value = 0
            LB1.Visible = True

            Dim recordsImported As Integer = 0
            Dim currentLine As Integer = 0

            ' Stores current culture to process Title Case strings
            Dim culture As Globalization.CultureInfo = Globalization.CultureInfo.CurrentCulture

            Using conn As New SQLiteConnection(connectionString)
                conn.Open()

                Using transaction As SQLiteTransaction = conn.BeginTransaction()
                    Dim insertQuery As String = "INSERT INTO [Last Balance] ([S.NO],[Acc no],[Name],[CIF Id],[Address],[BAT],[DLT],[Status],[BO Name]) " &
                                            "VALUES (@SNO,@ACC,@NAME,@CIF,@ADDR,@BAT,@DLT,@STATUS,@BO)"

                    Using cmd As New SQLiteCommand(insertQuery, conn)
                        cmd.Parameters.Add("@SNO", DbType.Int32)
                        cmd.Parameters.Add("@ACC", DbType.String)
                        cmd.Parameters.Add("@NAME", DbType.String)
                        cmd.Parameters.Add("@CIF", DbType.String)
                        cmd.Parameters.Add("@ADDR", DbType.String)
                        cmd.Parameters.Add("@BAT", DbType.Double)
                        cmd.Parameters.Add("@DLT", DbType.String)
                        cmd.Parameters.Add("@STATUS", DbType.String)
                        cmd.Parameters.Add("@BO", DbType.String)

                        Using parser As New TextFieldParser(tempFilePath)
                            parser.TextFieldType = FieldType.Delimited
                            parser.SetDelimiters(",")
                            parser.HasFieldsEnclosedInQuotes = True

                            While Not parser.EndOfData
                                currentLine += 1

                                pProgressBar1.Value = currentLine
                                If currentLine Mod 100 = 0 Then Application.DoEvents()

                                Dim fields() = parser.ReadFields()
                                If fields Is Nothing OrElse fields.Length < 3 Then Continue While

                                ' Pad short rows so that all expected columns exist, as empty text
                                If fields.Length < 23 Then ReDim Preserve fields(22)
                                ' ReDim Preserve fills the new slots with Nothing. This turns each
                                ' Nothing into "", so the later Trim and Replace calls on columns
                                ' beyond the file's width have a string to work on.
                                fields = Array.ConvertAll(fields, Function(f) If(f, ""))

                                ' Handle empty column 2 shift
                                If Not String.IsNullOrWhiteSpace(fields(0)) AndAlso _
                                   String.IsNullOrWhiteSpace(fields(1)) AndAlso _
                                   Not String.IsNullOrWhiteSpace(fields(2)) Then
                                    ' Same left shift as in Button1_Click: when field 1 is blank
                                    ' between two filled neighbours, every later column moves down
                                    ' by one index.
                                    For i As Integer = 1 To fields.Length - 2
                                        fields(i) = fields(i + 1)
                                    Next
                                End If

                                Dim sNoVal As Integer
                                If Integer.TryParse(fields(0).Trim().Replace(",", ""), sNoVal) Then

                                    Dim accStr As String = fields(1).Trim().Replace("""", "").Replace(",", "")

                                    If accStr.Contains("E+") Then
                                        Dim dVal As Double
                                        If Double.TryParse(accStr, dVal) Then accStr = dVal.ToString("F0")
                                    End If

                                    If accStr.Length = 8 Or accStr.Length = 9 Or accStr.Length = 11 Then
                                        accStr = "0" & accStr
                                    End If

                                    ' Only account numbers that are numeric and at least 10
                                    ' characters long after padding are imported.
                                    If IsNumeric(accStr) AndAlso accStr.Length >= 10 Then

                                        Dim dltRaw As String = fields(15).Trim()
                                        Dim dltFmt As String = dltRaw

                                        Dim dltDate As DateTime
                                        If DateTime.TryParse(dltRaw, dltDate) Then
                                            dltFmt = dltDate.ToString("dd/MM/yyyy")
                                        ElseIf dltRaw.Contains("#") Then
                                            dltFmt = "Check Original"
                                        End If

                                        ' ========================================================
                                        ' --- ADDRESS AND NAME FORMATTING ROUTINES ---
                                        ' ========================================================
                                        ' 1. Clean and parse name strings
                                        Dim rawName As String = fields(3).Trim()
                                        ' Lower-casing before ToTitleCase lets all-capital names
                                        ' become title case instead of staying unchanged.
                                        Dim cleanedName As String = culture.TextInfo.ToTitleCase(rawName.ToLower())

                                        ' 2. Clean address strings and guarantee space after commas
                                        Dim rawAddress As String = fields(12).Trim()
                                        rawAddress = rawAddress.Replace(Environment.NewLine, " ").Replace(vbLf, " ").Replace(vbCr, " ")

                                        While rawAddress.Contains(",,")
                                            rawAddress = rawAddress.Replace(",,", ",")
                                        End While

                                        ' Every comma gets a space after it, and the collapse loop
                                        ' below removes any doubled spaces: "A,B, C" becomes "A,
                                        ' B,  C" and then "A, B, C".
                                        rawAddress = rawAddress.Replace(",", ", ")

                                        While rawAddress.Contains("  ")
                                            rawAddress = rawAddress.Replace("  ", " ")
                                        End While

                                        ' Leading and trailing commas left by the spacing step are
                                        ' trimmed away along with the surrounding spaces.
                                        rawAddress = rawAddress.Trim().Trim(","c).Trim()

                                        ' Title Case conversion to create base string structure
                                        Dim cleanedAddress As String = culture.TextInfo.ToTitleCase(rawAddress.ToLower())

                                        ' Capitalize the letter following W/O, S/O and D/O
                                        cleanedAddress = Regex.Replace(cleanedAddress, "(?i)W/O\s*([A-Za-z])", Function(m) "W/O " & m.Groups(1).Value.ToUpper())
                                        ' The match ignores case and allows optional spaces, so
                                        ' W/o, w/O or W/O followed directly by a letter all become
                                        ' "W/O " plus that letter in capitals. For example,
                                        ' "W/oxyz" becomes "W/O Xyz".
                                        cleanedAddress = Regex.Replace(cleanedAddress, "(?i)S/O\s*([A-Za-z])", Function(m) "S/O " & m.Groups(1).Value.ToUpper())
                                        cleanedAddress = Regex.Replace(cleanedAddress, "(?i)D/O\s*([A-Za-z])", Function(m) "D/O " & m.Groups(1).Value.ToUpper())

                                        ' Keep the "So" abbreviation as "SO"
                                        cleanedAddress = cleanedAddress.Replace(" So,", " SO, ")
                                        ' Only " So," and " So " with a leading space are changed;
                                        ' the comma form also gains a space after the comma.
                                        cleanedAddress = cleanedAddress.Replace(" So ", " SO ")
                                        cleanedAddress = cleanedAddress.Replace(" St,", " St, ")

                                        ' A trailing So has no space or comma after it, so it is
                                        ' handled separately by cutting the last three characters
                                        ' and appending " SO".
                                        If cleanedAddress.EndsWith(" So") Then
                                            cleanedAddress = cleanedAddress.Substring(0, cleanedAddress.Length - 3) & " SO"
                                        End If

                                        ' ========================================================
                                        ' Remove the address part between the last two commas
                                        Dim lastDistrictComma As Integer = cleanedAddress.LastIndexOf(",")
                                        ' This removes the text from the second-to-last comma up
                                        ' to, but not including, the last one, so "A, B, C, D"
                                        ' becomes "A, B, D". Nothing changes when there are fewer
                                        ' than two commas or when the earlier comma is at index 0.
                                        If lastDistrictComma > 0 Then
                                            ' The search runs backwards, starting just before the
                                            ' last comma, so it finds the comma before it.
                                            Dim previousDistrictComma As Integer = cleanedAddress.LastIndexOf(",", lastDistrictComma - 1)
                                            If previousDistrictComma > 0 Then
                                                cleanedAddress = cleanedAddress.Substring(0, previousDistrictComma) & cleanedAddress.Substring(lastDistrictComma)
                                            End If
                                        End If
                                        ' ========================================================


                                        ' ========================================================
                                        ' --- BRANCH OFFICE NAME CASE ALIGNMENTS ---
                                        ' ========================================================
                                        Dim rawBOName As String = fields(22).Trim()
                                        ' The office name is title-cased from lower case, as the
                                        ' depositor name is.
                                        Dim cleanedBOName As String = culture.TextInfo.ToTitleCase(rawBOName.ToLower())

                                        ' Capitalize the "So" abbreviation only where it stands as a word
                                        cleanedBOName = Regex.Replace(cleanedBOName, "\bSo\b", "SO")

                                        ' --- ASSIGN VALUES TO PARAMETERS ---
                                        cmd.Parameters("@SNO").Value = sNoVal
                                        cmd.Parameters("@ACC").Value = accStr
                                        cmd.Parameters("@NAME").Value = cleanedName
                                        cmd.Parameters("@CIF").Value = fields(5).Trim()
                                        cmd.Parameters("@ADDR").Value = cleanedAddress

                                        Dim batVal As Double = 0
                                        Double.TryParse(fields(14).Replace(",", ""), batVal)
                                        cmd.Parameters("@BAT").Value = batVal

                                        cmd.Parameters("@DLT").Value = dltFmt
                                        cmd.Parameters("@STATUS").Value = fields(16).Trim()
                                        cmd.Parameters("@BO").Value = cleanedBOName

                                        cmd.ExecuteNonQuery()
                                        recordsImported += 1
                                    End If
                                End If
                            End While
                        End Using
                    End Using
                    transaction.Commit()
                End Using
                conn.Close()
            End Using

            pProgressBar1.Visible = False
            LB1.Visible = False

            ' The temporary copy is deleted only on this success path; the next run's File.Copy
            ' overwrites any copy left behind.
            If File.Exists(tempFilePath) Then File.Delete(tempFilePath)

            MessageBox.Show("Import finished successfully. Adress Data for " & recordsImported & " accounts  with clean names and spaced addresses copied.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            pProgressBar1.Visible = False
            LB1.Visible = False

            MessageBox.Show("An unexpected error occurred during import: " & ex.Message, "Import Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Opens BOHVWU modally and disposes it once it closes.
    ''' </summary>
    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        ' --- OPEN GRID SCREEN FOR MANUAL VERIFICATION UPDATE ---
        Dim screenForm As New BOHVWU()
        screenForm.ShowDialog()
        screenForm.Dispose()
    End Sub

    ''' <summary>
    ''' HelpHVW is shown without blocking, so it can stay open next to this form.
    ''' </summary>
    Private Sub Button3_Click_1(sender As Object, e As EventArgs) Handles Button3.Click
        ' 1. Create an instance of the help form
        Dim helphvw As New HelpHVW()

        ' 2. Display it
        helphvw.Show()
    End Sub

    Private Sub Button4_Click_1(sender As Object, e As EventArgs) Handles Button4.Click
        ' --- OPEN GRID SCREEN SHOWING HVW MASTER DATA ---
        Dim screenForm As New BOHVWM()
        screenForm.ShowDialog()
        screenForm.Dispose()
    End Sub

    ''' <summary>
    ''' Places Panel1 in the middle of the client area. For example, a client width of 1200 and a
    ''' panel width of 800 put the left edge at 200.
    ''' </summary>
    Private Sub CenterPanel()
        Panel1.Dock = DockStyle.Fill
        ' In WinForms, setting Anchor after Dock clears the docking, so the panel keeps its
        ' designed size and the arithmetic below positions it.
        Panel1.Anchor = AnchorStyles.None
        ' Integer division splits the spare space evenly. An odd remainder leaves the extra pixel
        ' on the right or bottom.
        Panel1.Left = (Me.ClientSize.Width - Panel1.Width) \ 2
        Panel1.Top = (Me.ClientSize.Height - Panel1.Height) \ 2

        ' A panel taller than the client area would get a negative Top, so Top is pinned to 0 to
        ' keep the top edge visible. Left has no such clamp.
        If Panel1.Top < 0 Then Panel1.Top = 0
    End Sub

    ''' <summary>
    ''' The panel is re-centred on every resize, including the one caused by maximizing at load.
    ''' </summary>
    Private Sub BOHVW_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        CenterPanel()
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub

    ''' <summary>
    ''' Deletes every BOHVW row whose Date of Memo matches the typed text, after showing the count
    ''' and asking for confirmation.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click

        Dim memoDate As Date

        ' TryParseExact with the invariant culture requires a two-digit day, a two-digit month and
        ' a four-digit year separated by hyphens, so a day written without its leading zero is
        ' rejected.
        If Not Date.TryParseExact(TBdate.Text.Trim(), "dd-MM-yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, memoDate) Then
            MsgBox("Please enter a valid Date of Memo in DD-MM-YYYY format.", MsgBoxStyle.Exclamation, "Invalid Date")
            TBdate.Focus()
            Exit Sub
        End If

        Dim db As String = "Data Source=" & System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db") & ";Version=3;"

        Try
            Using cnn As New SQLite.SQLiteConnection(db)
                cnn.Open()

                Dim recordCount As Integer
                Using cntCmd As New SQLite.SQLiteCommand("SELECT COUNT(*) FROM BOHVW WHERE [Date of Memo]=@MemoDate", cnn)
                    ' The query compares the trimmed text, not the parsed date. It matches because
                    ' Button6_Click stores Date of Memo as dd-MM-yyyy text.
                    cntCmd.Parameters.AddWithValue("@MemoDate", TBdate.Text.Trim())
                    recordCount = Convert.ToInt32(cntCmd.ExecuteScalar())
                End Using

                ' When nothing matches, the handler exits before asking for confirmation.
                If recordCount = 0 Then
                    MsgBox("No records found for Date of Memo : " & TBdate.Text, MsgBoxStyle.Information, "No Data")
                    Exit Sub
                End If

                ' Answering No exits without deleting anything; the question shows the count found
                ' just above.
                If MsgBox("A total of " & recordCount & " record(s) for Date of Memo " & TBdate.Text & " will be deleted." & vbCrLf & vbCrLf & "Do you want to continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.No Then
                    Exit Sub
                End If

                ' Actual Delete
                Using delCmd As New SQLite.SQLiteCommand("DELETE FROM BOHVW WHERE [Date of Memo]=@MemoDate", cnn)
                    delCmd.Parameters.AddWithValue("@MemoDate", TBdate.Text.Trim())
                    ' The number shown is what ExecuteNonQuery reports as actually deleted.
                    MsgBox(delCmd.ExecuteNonQuery() & " record(s) deleted successfully.", MsgBoxStyle.Information, "Delete Completed")
                End Using

            End Using

        Catch ex As Exception
            MsgBox("Error : " & ex.Message, MsgBoxStyle.Critical, "Database Error")
        End Try

    End Sub

End Class
