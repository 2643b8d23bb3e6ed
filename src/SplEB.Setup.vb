' Sets up the form's database state and loads balance report CSV files. On load, the form opens
' the SQLite file beside the executable into the shared conn field and fills the year picker. It
' then reads the saved working year and settings from SystemConfig, and InitializeDynamicFY
' derives fyColumns and WorkingFYColumn from them. btnSaveFY_Click stores the year and cutoff
' account, and rebuilds an empty MasterTable with ten FY_ columns. btnImport_Click works only
' after that save: it stages the report's rows below the cutoff in TempAccounts, then calls
' ProcessMasterSync, LoadActiveAccounts and SetupReportInterface in that order.
Imports System.Data.SQLite
Imports System.IO
Imports System.Text.RegularExpressions
Imports Xceed.Words.NET
Imports Xceed.Document.NET
Imports System.Drawing
Imports System.Globalization
Imports System.Windows.Forms
Imports System.Collections.Generic
Imports System.Data

Partial Public Class SplEB
    Inherits System.Windows.Forms.Form

    ''' <summary>Fills activeAccounts with the accounts of MasterTable, which receipt entry checks.</summary>
    Private Sub LoadActiveAccounts()
        ' The list is cleared first, so a reload after an import replaces the old account numbers
        ' rather than adding to them.
        activeAccounts.Clear()
        ' On any failure the list stays empty, because it was already cleared, and no message is
        ' shown.
        Try
            ' Uses the form-level conn opened in SplEB_Load, so this must run only after that open
            ' has succeeded; the query has no WHERE, so every MasterTable row is taken whatever
            ' its Status holds.
            Using cmd As New SQLiteCommand("SELECT AccountNo FROM MasterTable", conn)
                Using r As SQLiteDataReader = cmd.ExecuteReader()
                    While r.Read()
                        activeAccounts.Add(r("AccountNo").ToString())
                    End While
                End Using
            End Using
        Catch ex As Exception
            ' Silently fail/skip the data load
        End Try
    End Sub

    ''' <summary>
    ''' Steps run in order: database, year list, saved settings, then grid and filters; if the
    ''' database cannot be opened the handler returns early and none of the later setup runs.
    ''' </summary>
    Private Sub SplEB_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
            ' This connection is kept in the conn field for LoadActiveAccounts; the other methods
            ' here open their own connections to the same file with the same options.
            conn = New SQLiteConnection("Data Source=" & dbPath & ";Version=3;Journal Mode=WAL;")
            conn.Open()
        Catch ex As Exception
            MsgBox("Critical Error opening database: " & ex.Message, MsgBoxStyle.Critical)
            Return
        End Try

        ' --- Populate Financial Years ---
        CBFY.Items.Clear()
        ' The list always starts at 2025-2026 and runs to the current year plus 15.
        Dim startYear As Integer = 2025
        ' Worked example: in 2026, endYear is 2041, so the list runs from "2025-2026" to
        ' "2041-2042", 17 entries.
        Dim endYear As Integer = DateTime.Now.Year + 15
        For y As Integer = startYear To endYear
            Dim fy As String = y.ToString() & "-" & (y + 1).ToString()
            CBFY.Items.Add(fy)
        Next
        ' The first year is the default; LoadWorkingFY, called next, may overwrite CBFY.Text with
        ' the saved year.
        CBFY.SelectedIndex = 0

        ' LoadWorkingFY fills txtWorkingFY from SystemConfig; if the box is still empty
        ' afterwards, the branch below treats this as first-run setup.
        LoadWorkingFY()

        ' When a year is saved, the picker and save button are hidden and the box is locked, so
        ' the year cannot be changed from this form once it is stored.
        If Not String.IsNullOrEmpty(txtWorkingFY.Text) Then
            CBFY.Visible = False
            btnSaveFY.Visible = False
            txtWorkingFY.ReadOnly = True
            ' Accounts load only when a year exists; in first-run mode activeAccounts stays
            ' untouched until an import calls LoadActiveAccounts.
            LoadActiveAccounts()
        Else
            CBFY.Visible = True
            btnSaveFY.Visible = True
            txtWorkingFY.ReadOnly = False
            MsgBox("No Working Financial Year found. Please choose a Financial Year and enter your Cutoff Account, then click Save.", vbInformation, "Initial Setup Required")
        End If

        ProgressBar1.Visible = False
        ' Day-first format, the same order the import uses when it normalises dates.
        TBdate.Text = DateTime.Now.ToString("dd/MM/yyyy")
        TBaccno.Select()

        GroupBox1.Visible = False

        ' Columns are added only once, because DataTable.Columns.Add throws on a duplicate name if
        ' the table is reused.
        If dtEntries.Columns.Count = 0 Then
            dtEntries.Columns.Add("S.No", GetType(Integer))
            dtEntries.Columns.Add("Account No", GetType(String))
            dtEntries.Columns.Add("Date of Receipt", GetType(String))
        End If
        dgvEntries.DataSource = dtEntries
        dgvEntries.DefaultCellStyle.ForeColor = Color.Black
        dgvEntries.DefaultCellStyle.BackColor = Color.White
        ' These indexes depend on the three columns added above, in the order S.No, Account No,
        ' Date of Receipt.
        dgvEntries.Columns(0).Width = 60
        dgvEntries.Columns(1).Width = 135
        dgvEntries.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        LoadPreviousEntries()
        LoadReportFilters()
        lblStatus2.Visible = False

        ' Import is shown even in first-run mode; btnImport_Click refuses to run while btnSaveFY
        ' is still visible.
        Button4.Visible = True
        btnImport.Visible = True
        TBdesignation.Visible = False
        TBOffice.Visible = False
        TBPincode.Visible = False

    End Sub

    ''' <summary>
    ''' Checks only the shape: four digits, a hyphen, four digits. The two years are not compared,
    ''' so "2026-2025" passes.
    ''' </summary>
    Private Function IsFYValid() As Boolean
        Dim fy As String = txtWorkingFY.Text.Trim()
        If String.IsNullOrEmpty(fy) Then
            MsgBox("No Working Financial Year is currently loaded. Please configure it in settings.", vbExclamation, "Configuration Missing")
            Return False
        ElseIf Not Regex.IsMatch(fy, "^\d{4}-\d{4}$") Then
            MsgBox("The active Financial Year format is invalid. It must be in 'YYYY-YYYY' format (e.g., 2025-2026).", vbCritical, "Format Error")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Writes the year and cutoff in one transaction; MasterTable is dropped and recreated only
    ''' when it holds no account numbers, so existing rows are kept.
    ''' </summary>
    Private Sub btnSaveFY_Click(sender As Object, e As EventArgs) Handles btnSaveFY.Click
        If CBFY.SelectedIndex = -1 Then
            MsgBox("Please select a Financial Year.", vbExclamation, "Selection Required")
            CBFY.Focus()
            Return
        End If

        ' The cutoff is stored as text without a numeric check; btnImport_Click later rejects it
        ' if it does not parse as a Long.
        Dim cutoff As String = TextBox1.Text.Trim()
        If String.IsNullOrWhiteSpace(cutoff) Then
            MsgBox("Please enter the New SB or SSA Account Number opened after March-11 of current year.", vbExclamation, "Selection Required")
            TextBox1.Focus()
            Return
        End If

        Dim selectedFY As String = CBFY.SelectedItem.ToString().Trim()
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = "Data Source=" & dbPath & ";Version=3;Journal Mode=WAL;"

        ' Worked example: "2025-2026" gives 2025; every CBFY item has this YYYY-YYYY shape.
        Dim startYear As Integer = Integer.Parse(selectedFY.Split("-"c)(0))

        ' These are the same ten names InitializeDynamicFY builds: for 2025 they run from
        ' FY_2025_2026 to FY_2034_2035.
        Dim calculatedFYColumns(9) As String
        For i As Integer = 0 To 9
            Dim s = startYear + i
            Dim fyEnd = startYear + i + 1
            calculatedFYColumns(i) = "FY_" & s & "_" & fyEnd
        Next

        Dim isDatabaseEmpty As Boolean = False

        Try
            Using connection As New SQLiteConnection(connectionString)
                connection.Open()

                Dim countSql As String = "SELECT COUNT(AccountNo) FROM MasterTable"
                Using cmdCount As New SQLiteCommand(countSql, connection)
                    ' COUNT(AccountNo) counts non-null values, so only a table with no account
                    ' numbers triggers the rebuild below.
                    If Convert.ToInt32(cmdCount.ExecuteScalar()) = 0 Then
                        isDatabaseEmpty = True
                    End If
                End Using

                Using transaction As SQLiteTransaction = connection.BeginTransaction()
                    Try
                        ' INSERT OR REPLACE overwrites an existing WorkingFY row only if Key
                        ' carries a unique or primary key constraint.
                        Dim sqlFY As String = "INSERT OR REPLACE INTO SystemConfig([Key], Value) VALUES('WorkingFY', @v)"
                        Dim cmdFY As New SQLiteCommand(sqlFY, connection, transaction)
                        cmdFY.Parameters.AddWithValue("@v", selectedFY)
                        cmdFY.ExecuteNonQuery()

                        Dim sqlCutoff As String = "INSERT OR REPLACE INTO SystemConfig([Key], Value) VALUES('CutoffAccount', @c)"
                        Dim cmdCutoff As New SQLiteCommand(sqlCutoff, connection, transaction)
                        cmdCutoff.Parameters.AddWithValue("@c", cutoff)
                        cmdCutoff.ExecuteNonQuery()

                        ' The drop and create run inside the same transaction as the config
                        ' writes, so a failure leaves the previous table in place.
                        If isDatabaseEmpty Then
                            Dim sqlBuilder As New System.Text.StringBuilder()
                            sqlBuilder.Append("DROP TABLE IF EXISTS MasterTable; ")
                            sqlBuilder.Append("CREATE TABLE MasterTable (")
                            sqlBuilder.Append("[AccountNo] TEXT, ")
                            sqlBuilder.Append("[BOName] TEXT, ")
                            sqlBuilder.Append("[Scheme] TEXT, ")

                            ' The FY columns come after AccountNo, BOName and Scheme, at
                            ' zero-based positions 3 to 12; InitializeDynamicFY relies on this
                            ' when it sets WorkingFYColumn = 3 + i.
                            For Each col As String In calculatedFYColumns
                                sqlBuilder.Append(String.Format("[{0}] TEXT, ", col))
                            Next

                            ' New rows get ACTIVE unless the insert gives another Status.
                            sqlBuilder.Append("[Status] TEXT DEFAULT 'ACTIVE', ")
                            sqlBuilder.Append("[Name] TEXT, ")
                            sqlBuilder.Append("[Address] TEXT, ")
                            sqlBuilder.Append("[BAT] TEXT, ")
                            sqlBuilder.Append("[MDLT] TEXT, ")
                            ' AccountNo is the primary key, so a second row with the same account
                            ' number fails on insert.
                            sqlBuilder.Append("PRIMARY KEY([AccountNo])")
                            sqlBuilder.Append(");")

                            Using cmdMaster As New SQLiteCommand(sqlBuilder.ToString(), connection, transaction)
                                cmdMaster.ExecuteNonQuery()
                            End Using
                        End If

                        transaction.Commit()

                    Catch ex As Exception
                        ' A failure undoes both config writes and any rebuild; the exception then
                        ' reaches the outer handler, which shows "Save Error".
                        transaction.Rollback()
                        Throw ex
                    End Try
                End Using
                connection.Close()
            End Using

            ' Runs after the commit, so the FY_ columns it looks up in MasterTable already exist.
            InitializeDynamicFY(selectedFY)

            txtWorkingFY.Text = selectedFY
            txtWorkingFY.ReadOnly = True

            CBFY.Visible = False
            btnSaveFY.Visible = False

            Dim statusMsg As String = If(isDatabaseEmpty, "Database initialized using the standard 'FY_YYYY_YYYY' structure.", "Existing database retained.")

            MsgBox($"Configurations Saved Successfully." & vbCrLf & $"{statusMsg}", vbInformation, "Configuration Saved")
            ' The import controls are shown again on both success and failure.
            Button4.Visible = True


            btnImport.Visible = True

        Catch ex As Exception
            MsgBox("Save Error: " & ex.Message, vbCritical, "System Error")
            Button4.Visible = True

            btnImport.Visible = True
        End Try
    End Sub

    ''' <summary>
    ''' Reads the working year and the four other settings through its own connection.
    ''' </summary>
    Private Sub LoadWorkingFY()
        Try
            Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
            Dim connectionString As String = "Data Source=" & dbPath & ";Version=3;Journal Mode=WAL;"

            Using cn As New SQLiteConnection(connectionString)
                cn.Open()

                Dim cmdFY As New SQLiteCommand("SELECT Value FROM SystemConfig WHERE [Key] = 'WorkingFY' LIMIT 1", cn)
                Dim res = cmdFY.ExecuteScalar()

                ' A missing row gives Nothing and a NULL value gives DBNull; either way
                ' txtWorkingFY keeps its text, and SplEB_Load treats an empty box as first-run
                ' setup.
                If res IsNot Nothing AndAlso Not IsDBNull(res) Then
                    Dim savedFY As String = res.ToString().Trim()
                    CBFY.Text = savedFY
                    txtWorkingFY.Text = savedFY

                    ' InitializeDynamicFY opens its own connection through conStr, not this one.
                    InitializeDynamicFY(savedFY)
                End If

                Try
                    Dim sql As String = "SELECT [Key], Value FROM SystemConfig WHERE [Key] IN ('CutoffAccount', 'From1', 'From2', 'From3')"

                    Using cmd As New SQLiteCommand(sql, cn)
                        If cn.State = ConnectionState.Closed Then cn.Open()

                        Using r As SQLiteDataReader = cmd.ExecuteReader()
                            ' The boxes are blanked before reading, so a key missing from
                            ' SystemConfig shows as empty instead of keeping an old value.
                            TextBox1.Text = ""
                            TBdesignation.Text = ""
                            TBOffice.Text = ""
                            TBPincode.Text = ""

                            Do While r.Read()
                                Dim keyName As String = r("Key").ToString()
                                Dim keyValue As String = r("Value").ToString().Trim()

                                Select Case keyName
                                    Case "CutoffAccount"
                                        TextBox1.Text = keyValue
                                    Case "From1"
                                        TBdesignation.Text = keyValue
                                    Case "From2"
                                        TBOffice.Text = keyValue
                                    Case "From3"
                                        TBPincode.Text = keyValue
                                End Select
                            Loop
                        End Using
                    End Using
                Catch ex As Exception
                    ' This inner handler reports the settings error and keeps the working year
                    ' already loaded above.
                    MessageBox.Show("Error loading settings: " & ex.Message)
                End Try

            End Using
        Catch ex As Exception
            MsgBox("Loading Error: " & ex.Message, vbCritical, "Configuration Load Error")
        End Try
    End Sub

    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click

        ' btnSaveFY stays visible until a year is saved; imports are refused until then, so that
        ' MasterTable has its FY layout.
        If btnSaveFY.Visible = True Then
            MsgBox("Please save the financial year first and then import the last balance.", vbExclamation)
            Return
        End If

        If Not IsFYValid() Then
            Return
        End If

        Dim cutoffAcc As Long = 0
        Dim cutoffText As String = TextBox1.Text.Trim()

        If String.IsNullOrWhiteSpace(cutoffText) Then
            MsgBox("Please enter the first account opened after April 1st in TextBox1.", vbCritical)
            TextBox1.Focus()
            Return
        End If

        ' The cutoff must be a number; rows with an account number at or above it are skipped
        ' during the import.
        If Not Long.TryParse(cutoffText, cutoffAcc) Then
            MsgBox("The cutoff account in TextBox1 must be a valid number.", vbCritical)
            TextBox1.Focus()
            Return
        End If

        Dim schemeName As String = ""
        Dim boName As String = ""
        Dim totalImported As Integer = 0
        Dim linesRead As Integer = 0
        Dim selectedFullPath As String = ""

        Dim ofd As New OpenFileDialog()
        ofd.Filter = "CSV Files (*.csv)|*.csv"
        ofd.Title = "Select India Post Balance Report CSV File"

        If ofd.ShowDialog() = DialogResult.OK Then
            selectedFullPath = ofd.FileName

            lb1stat.Text = "Validating file layout structure..."
            Application.DoEvents()

            ' The file layout is checked before any record is read or any table is touched.
            If Not IsValidIndiaPostCSV(selectedFullPath) Then
                lb1stat.Text = ""
                MsgBox("Import Aborted! The selected file is not a valid India Post Balance Report or contains an unsupported scheme layout." & vbCrLf & vbCrLf & "Please make sure you selected the correct CSV file.", vbCritical, "Invalid File Type")
                Return
            End If

            lb1stat.Text = "Reading file records..."
            Application.DoEvents()

            Try
                Dim lines() As String = File.ReadAllLines(selectedFullPath)
                If lines.Length = 0 Then
                    MsgBox("The selected file is empty.", vbExclamation)
                    lb1stat.Text = ""
                    Return
                End If

                ' Header values come from fixed positions: the third field of the sixth line is
                ' the scheme and the seventh field of the eighth line is the BO name. These use a
                ' plain comma split with quotes stripped afterwards, and stay empty if the line is
                ' missing.
                If lines.Length > 5 Then
                    Dim parts6 As String() = lines(5).Split(","c)
                    If parts6.Length > 2 Then schemeName = parts6(2).Trim().Replace("""", "")
                End If
                If lines.Length > 7 Then
                    Dim parts8 As String() = lines(7).Split(","c)
                    If parts8.Length > 6 Then boName = parts8(6).Trim().Replace("""", "")
                End If

                lb1stat.Text = "Importing records to Temp Table..."
                Application.DoEvents()
                ProgressBar1.Minimum = 0
                ' The maximum is the physical line count, while progress counts parser records;
                ' the Math.Min below keeps the value within range.
                ProgressBar1.Maximum = lines.Length
                ProgressBar1.Value = 0
                ProgressBar1.Visible = True

                Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
                Dim connString As String = "Data Source=" & dbPath & ";Version=3;Journal Mode=WAL;"

                Using connection As New SQLiteConnection(connString)
                    connection.Open()
                    Using transaction As SQLiteTransaction = connection.BeginTransaction()
                        ' TempAccounts is emptied inside the transaction, so if the import fails
                        ' it keeps its previous contents.
                        Using cmdDel As New SQLiteCommand("DELETE FROM TempAccounts", connection, transaction)
                            cmdDel.ExecuteNonQuery()
                        End Using

                        Dim sqlInsert As String = "INSERT INTO TempAccounts(AccountNo, Scheme, BOName, Name, Address, BAT, MDLT) VALUES(@a, @s, @b, @n, @addr, @bat, @mdlt)"

                        ' The parameters are declared once and only their values change for each
                        ' row.
                        Using cmdInsert As New SQLiteCommand(sqlInsert, connection, transaction)
                            cmdInsert.Parameters.Add("@a", DbType.String)
                            cmdInsert.Parameters.Add("@s", DbType.String)
                            cmdInsert.Parameters.Add("@b", DbType.String)
                            cmdInsert.Parameters.Add("@n", DbType.String)
                            cmdInsert.Parameters.Add("@addr", DbType.String)
                            cmdInsert.Parameters.Add("@bat", DbType.String)
                            cmdInsert.Parameters.Add("@mdlt", DbType.String)

                            ' The file is read a second time, now with quote-aware parsing, so
                            ' commas inside quoted fields do not split them.
                            Using parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(selectedFullPath)
                                parser.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
                                parser.SetDelimiters(",")
                                parser.HasFieldsEnclosedInQuotes = True

                                While Not parser.EndOfData
                                    Dim fields() As String = parser.ReadFields()
                                    linesRead += 1

                                    ' Records with fewer than 16 fields, such as header and footer
                                    ' lines, are skipped but still counted in linesRead.
                                    If fields IsNot Nothing AndAlso fields.Length >= 16 Then
                                        ' 1. Format Account No early so we can check its range
                                        Dim rawAcc As String = fields(1).Trim().Replace(",", "").Replace("""", "")
                                        Dim safeAcc As Long = 0

                                        ' Non-numeric account numbers are skipped, as are those at
                                        ' or above the cutoff; with a cutoff of 1234567, account
                                        ' 1234567 itself is skipped.
                                        If Not Long.TryParse(rawAcc, safeAcc) OrElse safeAcc >= cutoffAcc Then
                                            Continue While
                                        End If

                                        Dim formattedAcc As String = rawAcc
                                        ' Pads to fixed widths: 8 digits become 10 with "00", 9
                                        ' digits become 10 and 11 digits become 12 with "0"; e.g.
                                        ' "12345678" becomes "0012345678". Other lengths are kept
                                        ' as they are.
                                        Select Case formattedAcc.Length
                                            Case 8
                                                formattedAcc = "00" & formattedAcc
                                            Case 9, 11
                                                formattedAcc = "0" & formattedAcc
                                        End Select

                                        ' 2. Format Branch Name early
                                        Dim currBoName As String = ""
                                        ' Field 23 holds the branch. If the header BO name appears
                                        ' in it (ignoring case), its first occurrence is removed
                                        ' and the edges are trimmed. For example, BO name "Central
                                        ' SO" turns "North BO (Central SO)" into "North BO".
                                        If fields.Length > 22 Then
                                            currBoName = fields(22).Trim().Replace("""", "")

                                            If Not String.IsNullOrEmpty(boName) Then
                                                If currBoName.ToLower().Contains(boName.ToLower()) Then
                                                    Dim startIndex As Integer = currBoName.ToLower().IndexOf(boName.ToLower())
                                                    currBoName = currBoName.Remove(startIndex, boName.Length).Trim()
                                                End If
                                                currBoName = currBoName.Trim("-"c, " "c, "("c, ")"c)
                                            End If
                                        End If

                                        ' Rows with no branch left, including every row of 23 or
                                        ' fewer fields, are not staged.
                                        If String.IsNullOrWhiteSpace(currBoName) Then
                                            Continue While
                                        End If

                                        ' 3. Extract other clean fields from fixed positions
                                        Dim cleanName As String = If(fields.Length > 3, fields(3).Trim(), "")
                                        Dim cleanAddress As String = If(fields.Length > 12, fields(12).Trim(), "")

                                        ' Indexes 14 and 15 exist here because of the 16-field
                                        ' check above.
                                        Dim batMonths As String = fields(14).Trim()
                                        Dim balanceDate As String = fields(15).Trim()

                                        Dim balanceMDLTcalc As String = ""


                                        ' Keeps only the whole part, so "12.0" becomes "12".
                                        If batMonths.Contains(".") Then
                                            batMonths = batMonths.Split(CChar("."))(0).Trim()
                                        End If

                                        If Not String.IsNullOrWhiteSpace(balanceDate) Then
                                            Dim parsedDate As Date

                                            Dim formats As String() = {
                                                "dd-MM-yyyy", "d-M-yyyy", "dd/MM/yyyy", "d/M/yyyy",
                                                "yyyy-MM-dd", "yyyy/MM/dd", "dd-MMM-yyyy", "dd-MM-yy", "dd/MM/yy"
                                            }

                                            ' The day-first exact formats come first, so "03/04/2024"
                                            ' is 3 April; the invariant culture (month-first) only
                                            ' reads what none of them fits.
                                            If Date.TryParseExact(balanceDate, formats, CultureInfo.InvariantCulture, DateTimeStyles.None, parsedDate) OrElse
                                               Date.TryParse(balanceDate, CultureInfo.InvariantCulture, DateTimeStyles.None, parsedDate) Then
                                                ' Known dates are rewritten as dd-MM-yyyy, e.g.
                                                ' "2024/04/03" becomes "03-04-2024"; unparsed text
                                                ' is stored as it stands, and an empty date stays
                                                ' "".
                                                balanceMDLTcalc = parsedDate.ToString("dd-MM-yyyy")
                                            Else
                                                balanceMDLTcalc = balanceDate.Trim()
                                            End If
                                        End If

                                        cmdInsert.Parameters("@a").Value = formattedAcc
                                        cmdInsert.Parameters("@s").Value = schemeName
                                        cmdInsert.Parameters("@b").Value = currBoName
                                        cmdInsert.Parameters("@n").Value = cleanName
                                        cmdInsert.Parameters("@addr").Value = cleanAddress
                                        cmdInsert.Parameters("@bat").Value = batMonths
                                        cmdInsert.Parameters("@mdlt").Value = balanceMDLTcalc

                                        cmdInsert.Parameters("@b").Value = currBoName
                                        cmdInsert.ExecuteNonQuery()

                                        totalImported += 1
                                    End If


                                    ' The UI is refreshed every 25 records and on the last one,
                                    ' rather than for every row.
                                    If linesRead Mod 25 = 0 OrElse parser.EndOfData Then
                                        ProgressBar1.Value = Math.Min(linesRead, ProgressBar1.Maximum)
                                        ProgressBar1.Refresh()
                                        Application.DoEvents()
                                    End If
                                End While
                            End Using
                        End Using
                        ' The commit happens only after every row is written; an exception skips
                        ' it, and disposing the uncommitted transaction rolls everything back.
                        transaction.Commit()
                    End Using
                End Using

                lb1stat.Text = "Syncing records to master database table..."
                Application.DoEvents()

                ' The sync runs before LoadActiveAccounts, so whatever ProcessMasterSync writes to
                ' MasterTable is included in the reloaded list.
                ProcessMasterSync(schemeName)
                LoadActiveAccounts()
                SetupReportInterface()

                ProgressBar1.Value = 0
                ProgressBar1.Visible = False
                lb1stat.Text = ""

                ' totalImported counts rows written to TempAccounts, not rows changed in
                ' MasterTable.
                MsgBox($"Import and sync completed successfully! Total records added: {totalImported}", vbInformation, "Success")
            Catch ex As Exception
                MsgBox("Critical Error during import: " & ex.Message, vbCritical)
                ProgressBar1.Visible = False
                lb1stat.Text = ""
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Builds fyColumns as ten names starting at the chosen year. WorkingFYColumn counts from the
    ''' first FY column of MasterTable, the year saved when btnSaveFY_Click built it. For example,
    ''' "2027-2028" in a table built for 2025-2026 matches at i = 2, so WorkingFYColumn = 3 + 2 = 5.
    ''' A year outside the table's ten leaves it at -1.
    ''' </summary>
    Public Sub InitializeDynamicFY(selectedFY As String)
        ' WorkingFY is set before parsing, so a malformed value throws afterwards and the handler
        ' below reports it.
        Try
            WorkingFY = selectedFY
            Dim startYear As Integer = Integer.Parse(selectedFY.Split("-"c)(0))
            fyColumns = New String(9) {}
            WorkingFYColumn = -1
            Dim baseYear As Integer = startYear
            ' Reads the table through conStr rather than the shared conn.
            Using cn As New SQLiteConnection(conStr)
                cn.Open()
                Using cmdBase As New SQLiteCommand("SELECT name FROM pragma_table_info('MasterTable') WHERE substr(name, 1, 3) = 'FY_' ORDER BY cid LIMIT 1", cn)
                    Dim firstCol = cmdBase.ExecuteScalar()
                    If firstCol IsNot Nothing Then baseYear = Integer.Parse(firstCol.ToString().Split("_"c)(1))
                End Using
            End Using

            For i As Integer = 0 To 9
                Dim s As Integer = startYear + i
                Dim fyEnd As Integer = startYear + i + 1
                ' fyColumns starts at the chosen year, while the match below counts from the
                ' table's base year; fyColumns(0) is the working year's name even when its table
                ' position is not 3.
                fyColumns(i) = "FY_" & s & "_" & fyEnd

                Dim baseStart As Integer = baseYear + i
                Dim baseEnd As Integer = baseYear + i + 1
                Dim baseCol As String = "FY_" & baseStart & "_" & baseEnd
                Dim targetCol As String = "FY_" & selectedFY.Replace("-"c, "_"c)
                If baseCol = targetCol Then
                    WorkingFYColumn = 3 + i
                End If
            Next
        Catch ex As Exception
            MsgBox("Error initializing dynamic financial year parameters: " & ex.Message, vbCritical, "System Error")
        End Try
    End Sub

    ''' <summary>
    ''' Maps "2025-2026" to "FY_2025_2026"; blank text or text without a hyphen gives "". The result
    ''' is not checked against MasterTable's columns.
    ''' </summary>
    Private Function GetFYColumn(fy As String) As String
        If String.IsNullOrWhiteSpace(fy) OrElse Not fy.Contains("-") Then
            Return ""
        End If
        Return "FY_" & fy.Trim().Replace("-", "_")
    End Function

End Class
