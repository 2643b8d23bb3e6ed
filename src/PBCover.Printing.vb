' Builds and reads the SQLite database SOLLAZA.db in the application's startup folder, fills form
' controls from it, and prints office, account and scheme text onto a cover page at positions held
' in configuration tables. The Create methods use CREATE TABLE IF NOT EXISTS and seed defaults
' only when a table is empty or a key is absent, so they can run on every start; the readers
' assume those tables already exist. Each method opens its own short-lived connection instead of
' sharing one. BtnPrint_Click applies the printer saved under the PBCover key, then calls
' PrintDocument1.Print, whose PrintPage handler reads each layout value from PassbookPrintConfig;
' PrintDocument2 does the same from PassbookPrintConfig5A.
Imports System.Drawing.Printing
Imports System.Data.SQLite
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Partial Public Class PBCover
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads every BOcode from BOFSI1 in numeric [S.NO] order and copies the first twenty into
    ''' textboxes named B1 to B20, keeping list position equal to row position.
    ''' </summary>
    Private Sub LoadBOCodesToTextboxes()
        Dim dbPath = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString = $"Data Source={dbPath};Version=3;"
        Dim codes As New List(Of String)

        Using conn As New SQLite.SQLiteConnection(connectionString)
            conn.Open()
            ' [S.NO] is a TEXT column, so it is cast to INTEGER; plain text ordering would put
            ' '10' before '2'.
            Dim query = "SELECT BOcode FROM BOFSI1 ORDER BY CAST([S.NO] AS INTEGER) ASC"
            Using cmd As New SQLite.SQLiteCommand(query, conn)
                Using reader = cmd.ExecuteReader()
                    While reader.Read()
                        If Not IsDBNull(reader("BOcode")) Then
                            codes.Add(reader("BOcode").ToString())
                        Else
                            ' A NULL code still takes a slot so the codes after it stay aligned
                            ' with their row positions.
                            codes.Add(String.Empty)
                        End If
                    End While
                End Using
            End Using
        End Using

        ' Fill B1 to B20 textboxes
        For i = 1 To 20
            ' Find searches nested containers because of the True argument; a missing control or
            ' one that is not a TextBox gives Nothing and is skipped.
            Dim tb = TryCast(Me.Controls.Find("B" & i.ToString(), True).FirstOrDefault(), TextBox)
            If tb IsNot Nothing Then
                ' With 12 codes, B1 to B12 receive codes(0) to codes(11) and B13 to B20 are
                ' cleared; any codes past the twentieth are ignored.
                If i <= codes.Count Then
                    tb.Text = codes(i - 1)
                Else
                    tb.Text = String.Empty
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Loads every row of MultiEntryTable1, not a fixed count, grouped by date with a blank
    ''' separator row between groups, then adds two blank rows and formats the grid.
    ''' </summary>
    Private Sub Load50RowsToGrid()
        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim connString As String = $"Data Source={dbPath};Version=3;"

        Using conn As New SQLiteConnection(connString)
            conn.Open()

            ' Date is stored as text, and the CASE assumes two-digit day, two-digit month and
            ' four-digit year at character positions 1, 4 and 7, rebuilding it as year-month-day
            ' so text ordering is chronological. Rows with a NULL or empty date map to '' and fall
            ' last under DESC; ties are ordered by ID.
            Dim query As String = "SELECT ID, CAST(SNo AS TEXT) AS SNo, BO, RefNo, Amount, NomNo, AcctNo, Remarks, Remarks1, Remarks2, Date " &
                              "FROM MultiEntryTable1 " &
                              "ORDER BY CASE " &
                              "WHEN [Date] IS NOT NULL AND [Date] <> '' THEN substr([Date],7,4) || '-' || substr([Date],4,2) || '-' || substr([Date],1,2) " &
                              "ELSE '' END DESC, ID ASC"

            ' The adapter fills originalTable from the query; the connection is already open, so
            ' it stays open after Fill.
            Using da As New SQLiteDataAdapter(query, conn)
                Dim originalTable As New DataTable()
                da.Fill(originalTable)

                ' Create a new DataTable to hold the final data with blank rows
                Dim finalTable As New DataTable()
                ' Every column is loosely typed so a NewRow with no values can be added as a
                ' separator, and ImportRow can copy the queried values into the columns of the
                ' same names.
                finalTable.Columns.Add("ID", GetType(Object))
                finalTable.Columns.Add("SNo", GetType(String))
                finalTable.Columns.Add("BO", GetType(String))
                finalTable.Columns.Add("RefNo", GetType(String))
                finalTable.Columns.Add("Amount", GetType(String))
                finalTable.Columns.Add("NomNo", GetType(String))
                finalTable.Columns.Add("AcctNo", GetType(String))
                finalTable.Columns.Add("Remarks", GetType(String))
                finalTable.Columns.Add("Remarks1", GetType(String))
                finalTable.Columns.Add("Remarks2", GetType(String))
                finalTable.Columns.Add("Date", GetType(String))

                ' Starting empty means no separator is placed before the first row.
                Dim previousDate As String = String.Empty

                For Each originalRow As DataRow In originalTable.Rows
                    Dim currentDate As String = originalRow("Date").ToString().Trim()

                    ' Add a blank row if the date changes
                    If Not String.IsNullOrEmpty(previousDate) AndAlso currentDate <> previousDate Then
                        ' A separator goes in only when the previous row had a non-empty date and
                        ' the trimmed date differs, so dates A, A, B give A, A, blank, B; a change
                        ' from an empty date to any date gets no separator.
                        finalTable.Rows.Add(finalTable.NewRow())
                    End If

                    ' Add the original row to the final table
                    finalTable.ImportRow(originalRow)
                    ' previousDate is updated on every row, including rows whose date is empty.
                    previousDate = currentDate
                Next

                ' Add 2 blank rows at the end for manual entry
                For i As Integer = 1 To 2
                    ' These two rows are the only spare rows in the grid, because
                    ' AllowUserToAddRows is turned off below.
                    finalTable.Rows.Add(finalTable.NewRow())
                Next

                ' Binding regenerates the grid's columns, which is why the column settings below
                ' come after this line.
                DgvSB5.DataSource = finalTable
            End Using
        End Using

        ' ID is kept in the bound table but hidden from view.
        If DgvSB5.Columns("ID") IsNot Nothing Then
            DgvSB5.Columns("ID").Visible = False
        End If

        DgvSB5.RowHeadersVisible = False
        ' With this off, the grid shows no automatic new-row line at the bottom.
        DgvSB5.AllowUserToAddRows = False

        ' Auto-sizing runs first, so the fixed widths set below replace it for each named column.
        DgvSB5.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        DgvSB5.Font = New Font(DgvSB5.Font.FontFamily, 12, FontStyle.Regular)
        DgvSB5.ColumnHeadersDefaultCellStyle.Font = New Font(DgvSB5.Font.FontFamily, 12, FontStyle.Bold)

        If DgvSB5.Columns("SNo") IsNot Nothing Then
            ' Only the header text changes; code that looks this column up must still use the name
            ' SNo.
            DgvSB5.Columns("SNo").HeaderText = "BO Code"
            DgvSB5.Columns("SNo").Width = 150
        End If
        If DgvSB5.Columns("BO") IsNot Nothing Then
            DgvSB5.Columns("BO").Width = 60
        End If
        If DgvSB5.Columns("RefNo") IsNot Nothing Then
            DgvSB5.Columns("RefNo").Width = 220
        End If
        If DgvSB5.Columns("Amount") IsNot Nothing Then
            DgvSB5.Columns("Amount").Width = 90
        End If
        If DgvSB5.Columns("NomNo") IsNot Nothing Then
            DgvSB5.Columns("NomNo").Width = 100
        End If
        If DgvSB5.Columns("AcctNo") IsNot Nothing Then
            DgvSB5.Columns("AcctNo").Width = 150
        End If
        If DgvSB5.Columns("Remarks") IsNot Nothing Then
            DgvSB5.Columns("Remarks").Width = 50
        End If
        If DgvSB5.Columns("Remarks1") IsNot Nothing Then
            DgvSB5.Columns("Remarks1").HeaderText = "Remarks 1"
            DgvSB5.Columns("Remarks1").Width = 100
        End If
        If DgvSB5.Columns("Remarks2") IsNot Nothing Then
            DgvSB5.Columns("Remarks2").HeaderText = "Remarks 2"
            DgvSB5.Columns("Remarks2").Width = 100
        End If
        If DgvSB5.Columns("Date") IsNot Nothing Then
            DgvSB5.Columns("Date").HeaderText = "Date"
            DgvSB5.Columns("Date").Width = 100
        End If
    End Sub

    ''' <summary>
    ''' Creates BOFSI1 when absent; [S.NO] needs brackets because the name contains a dot.
    ''' </summary>
    Private Sub CreateBOFSI1Table()
        Dim connectionString As String = $"Data Source={Application.StartupPath & "\SOLLAZA.db"};Version=3;"
        ' Create the BOFSI1 table if it doesn't exist
        Using connection As New SQLite.SQLiteConnection(connectionString)
            connection.Open()

            Dim query As String = "CREATE TABLE IF NOT EXISTS BOFSI1 (ID INTEGER PRIMARY KEY AUTOINCREMENT, [S.NO] TEXT, BOname1 TEXT, BOname TEXT, BOcode TEXT)"
            Using command As New SQLite.SQLiteCommand(query, connection)
                command.ExecuteNonQuery()
            End Using
        End Using

    End Sub
    ''' <summary>
    ''' Creates MultiEntryTable1 and, only when it has no rows, seeds 50 placeholder rows with SNo 1
    ''' to 50.
    ''' </summary>
    Private Sub CreateMultiEntryTable1()
        Dim connectionString As String = $"Data Source={Application.StartupPath & "\SOLLAZA.db"};Version=3;"

        ' Create the MultiEntryTable1 if it doesn't exist
        Using connection As New SQLite.SQLiteConnection(connectionString)
            connection.Open()

            Dim createTableQuery As String = "CREATE TABLE IF NOT EXISTS MultiEntryTable1 (ID INTEGER PRIMARY KEY AUTOINCREMENT, SNo INTEGER, BO TEXT, RefNo TEXT, Amount TEXT, NomNo TEXT, AcctNo TEXT, Remarks TEXT, Remarks1 TEXT, Remarks2 TEXT, Date TEXT)"
            Using createTableCommand As New SQLite.SQLiteCommand(createTableQuery, connection)
                createTableCommand.ExecuteNonQuery()
            End Using

            ' Insert 50 rows if the table is empty
            Dim checkQuery As String = "SELECT COUNT(*) FROM MultiEntryTable1"
            Dim rowCount As Integer = 0
            Using checkCommand As New SQLite.SQLiteCommand(checkQuery, connection)
                ' COUNT(*) returns a 64-bit integer, so it is converted before the comparison.
                rowCount = Convert.ToInt32(checkCommand.ExecuteScalar())
            End Using

            ' A table holding any rows at all, even fewer than 50, is left untouched.
            If rowCount = 0 Then
                ' Remarks1, Remarks2 and Date are omitted from the insert and so start out NULL.
                Dim insertQuery As String = "INSERT INTO MultiEntryTable1 (SNo, BO, RefNo, Amount, NomNo, AcctNo, Remarks) VALUES (@SNo, '', '', '', '', '', '')"
                For i As Integer = 1 To 50
                    ' Each insert runs as its own statement with no explicit transaction around
                    ' the loop.
                    Using insertCommand As New SQLite.SQLiteCommand(insertQuery, connection)
                        insertCommand.Parameters.AddWithValue("@SNo", i)
                        insertCommand.ExecuteNonQuery()
                    End Using
                Next
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Creates Schemes and, only when it is empty, seeds twelve rows: six under Type SB5 and six
    ''' under SB5A.
    ''' </summary>
    Private Sub CreateSchemesTable()
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"

        Using connection As New SQLiteConnection(connectionString)
            connection.Open()

            ' Create the Schemes table if it doesn't exist
            Dim query As String = "CREATE TABLE IF NOT EXISTS Schemes (Type TEXT,Scheme TEXT)"
            Using command As New SQLiteCommand(query, connection)
                command.ExecuteNonQuery()
            End Using

            ' Insert data into the table if it is empty
            Dim rowCount As Integer = 0
            Using countCommand As New SQLiteCommand("SELECT COUNT(*) FROM Schemes", connection)
                rowCount = Convert.ToInt32(countCommand.ExecuteScalar())
            End Using

            If rowCount = 0 Then
                ' All twelve rows go in with one multi-row VALUES statement.
                Dim insertQuery As String = "INSERT INTO Schemes (Type, Scheme) VALUES ('SB5', 'SB'), ('SB5', 'RD'), ('SB5', 'SSA'), ('SB5', 'PPF'), ('SB5', 'MIS'), ('SB5', 'SCSS'), ('SB5A', 'TD - 1 Year'), ('SB5A', 'TD - 2 Year'), ('SB5A', 'TD - 3 Year'), ('SB5A', 'TD - 5 Year'), ('SB5A', 'NSC'), ('SB5A', 'KVP');"
                Using insertCommand As New SQLiteCommand(insertQuery, connection)
                    insertCommand.ExecuteNonQuery()
                End Using
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Creates the key-value layout table used by PrintDocument1 and adds any missing default keys
    ''' without overwriting values already stored.
    ''' </summary>
    Private Sub CreatePassbookPrintConfigTable()
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = $"Data Source={dbPath};Version=3;"
        Using conn As New SQLiteConnection(connStr)
            conn.Open()
            Dim query As String = "CREATE TABLE IF NOT EXISTS PassbookPrintConfig (ConfigKey TEXT PRIMARY KEY,ConfigValue REAL)"
            Using cmd As New SQLiteCommand(query, conn)
                cmd.ExecuteNonQuery()
            End Using

            ' Default values only if not exists
            InsertConfig(conn, "PageWidth", 210)
            InsertConfig(conn, "PageHeight", 143)
            InsertConfig(conn, "RightMargin", 8)
            InsertConfig(conn, "OfficeLeft", 145)
            InsertConfig(conn, "OfficeTop", 88)
            InsertConfig(conn, "OfficeWidth", 120)
            InsertConfig(conn, "OfficeHeight", 5)
            InsertConfig(conn, "AccountLeft", 145)
            InsertConfig(conn, "AccountTop", 104)
            InsertConfig(conn, "AccountWidth", 120)
            InsertConfig(conn, "AccountHeight", 5)
            InsertConfig(conn, "SchemeLeft", 145)
            InsertConfig(conn, "SchemeTop", 112)
            InsertConfig(conn, "SchemeWidth", 120)
            InsertConfig(conn, "SchemeHeight", 5)
            InsertConfig(conn, "OffsetX", 0)
            InsertConfig(conn, "OffsetY", 0)
            InsertConfig(conn, "FontOffice", 12)
            InsertConfig(conn, "FontAccount", 14)
            InsertConfig(conn, "FontScheme", 12)
        End Using
    End Sub

    ''' <summary>
    ''' Relies on ConfigKey being the primary key: INSERT OR IGNORE skips a key that already exists,
    ''' so user-edited values survive and only new keys get defaults.
    ''' </summary>
    Private Sub InsertConfig(conn As SQLiteConnection, key As String, value As Double)
        Dim query As String = "INSERT OR IGNORE INTO PassbookPrintConfig(ConfigKey,ConfigValue) VALUES(@Key,@Value)"
        Using cmd As New SQLiteCommand(query, conn)
            cmd.Parameters.AddWithValue("@Key", key)
            cmd.Parameters.AddWithValue("@Value", value)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Same layout as CreatePassbookPrintConfigTable but for PassbookPrintConfig5A; the defaults
    ''' differ only in the Office, Account and Scheme Left positions, 152 instead of 145.
    ''' </summary>
    Private Sub CreatePassbookPrintConfigTable5A()
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = $"Data Source={dbPath};Version=3;"
        Using conn As New SQLiteConnection(connStr)
            conn.Open()
            Dim query As String = "CREATE TABLE IF NOT EXISTS PassbookPrintConfig5A (ConfigKey TEXT PRIMARY KEY,ConfigValue REAL)"
            Using cmd As New SQLiteCommand(query, conn)
                cmd.ExecuteNonQuery()
            End Using

            ' Default values only if not exists
            InsertConfigg(conn, "PageWidth", 210)
            InsertConfigg(conn, "PageHeight", 143)
            InsertConfigg(conn, "RightMargin", 8)
            InsertConfigg(conn, "OfficeLeft", 152)
            InsertConfigg(conn, "OfficeTop", 88)
            InsertConfigg(conn, "OfficeWidth", 120)
            InsertConfigg(conn, "OfficeHeight", 5)
            InsertConfigg(conn, "AccountLeft", 152)
            InsertConfigg(conn, "AccountTop", 104)
            InsertConfigg(conn, "AccountWidth", 120)
            InsertConfigg(conn, "AccountHeight", 5)
            InsertConfigg(conn, "SchemeLeft", 152)
            InsertConfigg(conn, "SchemeTop", 112)
            InsertConfigg(conn, "SchemeWidth", 120)
            InsertConfigg(conn, "SchemeHeight", 5)
            InsertConfigg(conn, "OffsetX", 0)
            InsertConfigg(conn, "OffsetY", 0)
            InsertConfigg(conn, "FontOffice", 12)
            InsertConfigg(conn, "FontAccount", 14)
            InsertConfigg(conn, "FontScheme", 12)
        End Using
    End Sub

    ''' <summary>
    ''' Same behaviour as InsertConfig, but writes to PassbookPrintConfig5A.
    ''' </summary>
    Private Sub InsertConfigg(conn As SQLiteConnection, key As String, value As Double)
        Dim query As String = "INSERT OR IGNORE INTO PassbookPrintConfig5A(ConfigKey,ConfigValue) VALUES(@Key,@Value)"
        Using cmd As New SQLiteCommand(query, conn)
            cmd.Parameters.AddWithValue("@Key", key)
            cmd.Parameters.AddWithValue("@Value", value)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        ' A new, modeless PBSize instance opens on every click.
        Dim PBSizeForm As New PBSize
        PBSizeForm.Show()
    End Sub

    Private Sub BtnPrint_Click(sender As Object, e As EventArgs) Handles BtnPrint.Click

        ' Validation stops at the first empty field and moves focus to it, so the user fixes one
        ' field at a time.
        If CBOffice1.Text = "" Then
            MsgBox("Select Office Name.", MsgBoxStyle.Exclamation)
            CBOffice1.Focus()
            Exit Sub
        End If
        If TBacc.Text.Trim() = "" Then
            MsgBox("Enter Account Number.", MsgBoxStyle.Exclamation)
            TBacc.Focus()
            Exit Sub
        End If
        If TBsch.Text.Trim() = "" Then
            MsgBox("Enter Scheme.", MsgBoxStyle.Exclamation)
            TBsch.Focus()
            Exit Sub
        End If
        ' An empty name means no PBCover row was found, so PrintDocument1 keeps whatever printer
        ' it already has.
        Dim PrinterName As String = GetPrinterName()
        If PrinterName <> "" Then
            PrintDocument1.PrinterSettings.PrinterName = PrinterName
        End If
        ' The PrintPage handler reads TBacc, TBsch and CBOffice1 during printing, so the account
        ' box is cleared only after Print returns.
        PrintDocument1.Print()
        ' Stock is saved only when CheckBox1 is ticked; the label reports the account number that
        ' was just printed.
        If CheckBox1.Checked = True Then
            SavePBStock()
            pblable.Visible = True
            pblable.Text = "Passbook Stock updated-Last saved acc no is " & TBacc.Text
        End If
        ' The label refresh comes after the possible stock save so it shows the latest balance.
        UpdateLblSB5()
        ' Only the account number is cleared; office and scheme stay for the next cover.
        TBacc.Text = ""
        CBOffice1.Focus()
    End Sub
    ''' <summary>
    ''' Shows the latest Balance from Pbstock1, the row with the highest SNo, together with its
    ''' position inside bundles of 25 and 50.
    ''' </summary>
    Public Sub UpdateLblSB5A()
        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim connString As String = $"Data Source={dbPath};Version=3;"
        Try
            Using conn As New SQLite.SQLiteConnection(connString)
                conn.Open()
                Dim countQuery As String = "SELECT Balance FROM Pbstock1 ORDER BY SNo DESC LIMIT 1"
                Dim balanceValue As Object = Nothing
                Using cmd As New SQLite.SQLiteCommand(countQuery, conn)
                    balanceValue = cmd.ExecuteScalar()
                End Using
                ' ExecuteScalar returns Nothing when the table has no rows and DBNull when Balance
                ' is NULL; both show zero stock.
                If balanceValue IsNot Nothing AndAlso Not IsDBNull(balanceValue) Then
                    Dim currenValue As Integer = Convert.ToInt32(balanceValue)
                    ' Exact multiples map to a full bundle instead of 0: 73 shows 23/25 and 23/50,
                    ' 100 shows 25/25 and 50/50, and 0 stays 0. VB Mod keeps the dividend's sign,
                    ' so a negative balance gives a negative remainder.
                    Dim remainder As Integer = currenValue Mod 25
                    If remainder = 0 AndAlso currenValue > 0 Then
                        remainder = 25
                    End If
                    Dim remainder1 As Integer = currenValue Mod 50
                    If remainder1 = 0 AndAlso currenValue > 0 Then
                        remainder1 = 50
                    End If
                    lblsb5A.Text = $"SB5A stock is-{currenValue}({remainder}/25) ({remainder1}/50)"
                Else
                    lblsb5A.Text = "SB5A stock is-0(0/25) (0/50)"
                End If
                conn.Close()
            End Using
        Catch ex As Exception
            ' The error is shown but not rethrown, so the caller carries on after a failed query.
            MessageBox.Show("Error updating SB5A Stock Label: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Same calculation as UpdateLblSB5A but reads the Pbstock table and writes lblsb5;
    ''' BtnPrint_Click calls this one after each print.
    ''' </summary>
    Public Sub UpdateLblSB5()
        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim connString As String = $"Data Source={dbPath};Version=3;"
        Try
            Using conn As New SQLite.SQLiteConnection(connString)
                conn.Open()
                Dim countQuery As String = "SELECT Balance FROM Pbstock ORDER BY SNo DESC LIMIT 1"
                Dim balanceValue As Object = Nothing
                Using cmd As New SQLite.SQLiteCommand(countQuery, conn)
                    balanceValue = cmd.ExecuteScalar()
                End Using
                If balanceValue IsNot Nothing AndAlso Not IsDBNull(balanceValue) Then
                    Dim currenValue As Integer = Convert.ToInt32(balanceValue)
                    ' Worked example: a balance of 50 gives 50 Mod 25 = 0, which becomes 25, and
                    ' 50 Mod 50 = 0, which becomes 50.
                    Dim remainder As Integer = currenValue Mod 25
                    If remainder = 0 AndAlso currenValue > 0 Then
                        remainder = 25
                    End If
                    Dim remainder1 As Integer = currenValue Mod 50
                    If remainder1 = 0 AndAlso currenValue > 0 Then
                        remainder1 = 50
                    End If
                    lblsb5.Text = $"SB5 stock is-{currenValue}({remainder}/25) ({remainder1}/50)"
                Else
                    lblsb5.Text = "SB5 stock is-0(0/25) (0/50)"
                End If
                conn.Close()
            End Using
        Catch ex As Exception
            MessageBox.Show("Error updating SB5 Stock Label: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the printer saved under PrinterType PBCover, or an empty string when there is none;
    ''' a database error is not caught here and reaches the caller.
    ''' </summary>
    Private Function GetPrinterName() As String
        Dim printerName As String = ""
        Dim dbPath = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString = $"Data Source={dbPath};Version=3;"

        Using conn As New SQLite.SQLiteConnection(connectionString)
            conn.Open()
            Dim query = "SELECT PrinterName FROM PrinterConfig WHERE PrinterType='PBCover'"
            Using cmd As New SQLite.SQLiteCommand(query, conn)
                Dim result = cmd.ExecuteScalar()
                ' A NULL PrinterName gives DBNull, whose ToString is an empty string, so the
                ' caller also skips it.
                If result IsNot Nothing Then printerName = result.ToString()
            End Using
        End Using

        Return printerName
    End Function

    ''' <summary>
    ''' Draws the three fields in millimetres from PassbookPrintConfig. Each GetConfigValue call
    ''' opens its own connection, so a page costs eleven queries, and a missing key reads as 0,
    ''' which for a font size makes the Font constructor throw.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        Dim OfficeLeft As Single = CSng(GetConfigValue("OfficeLeft"))
        Dim OfficeTop As Single = CSng(GetConfigValue("OfficeTop"))
        Dim AccountLeft As Single = CSng(GetConfigValue("AccountLeft"))
        Dim AccountTop As Single = CSng(GetConfigValue("AccountTop"))
        Dim SchemeLeft As Single = CSng(GetConfigValue("SchemeLeft"))
        Dim SchemeTop As Single = CSng(GetConfigValue("SchemeTop"))
        Dim OffsetX As Single = CSng(GetConfigValue("OffsetX"))
        Dim OffsetY As Single = CSng(GetConfigValue("OffsetY"))
        Dim fontOfficeSize As Single = CSng(GetConfigValue("FontOffice"))
        Dim fontAccountSize As Single = CSng(GetConfigValue("FontAccount"))
        Dim fontSchemeSize As Single = CSng(GetConfigValue("FontScheme"))
        Dim schemeText As String = TBsch.Text.Trim()
        ' The " - FPB" suffix is added unless ComboBox1, trimmed and compared case-insensitively,
        ' reads NEW PB or NEW; an empty ComboBox1 also gets the suffix.
        If Not ComboBox1.Text.Trim().Equals("NEW PB", StringComparison.OrdinalIgnoreCase) AndAlso
       Not ComboBox1.Text.Trim().Equals("NEW", StringComparison.OrdinalIgnoreCase) Then
            schemeText &= " - FPB"
        End If

        Using fontOffice As New Font("Arial", fontOfficeSize, FontStyle.Bold), fontAccount As New Font("Arial", fontAccountSize, FontStyle.Bold), fontScheme As New Font("Arial", fontSchemeSize, FontStyle.Bold)
            ' OffsetX and OffsetY shift the whole layout together: OfficeLeft 145 with OffsetX 3
            ' draws at 148 mm.
            e.Graphics.DrawString(CBOffice1.Text.Trim(), fontOffice, Brushes.Black, OfficeLeft + OffsetX, OfficeTop + OffsetY)
            e.Graphics.DrawString(TBacc.Text.Trim(), fontAccount, Brushes.Black, AccountLeft + OffsetX, AccountTop + OffsetY)
            e.Graphics.DrawString(schemeText, fontScheme, Brushes.Black, SchemeLeft + OffsetX, SchemeTop + OffsetY)
        End Using
        ' Each print job is a single page.
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Same layout logic as PrintDocument1, but reads PassbookPrintConfig5A and the controls
    ''' CBOffice2, TBacc1 and TBsch1, and adds no scheme suffix.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        Dim OfficeLeft As Single = CSng(GetConfiggValue("OfficeLeft"))
        Dim OfficeTop As Single = CSng(GetConfiggValue("OfficeTop"))
        Dim AccountLeft As Single = CSng(GetConfiggValue("AccountLeft"))
        Dim AccountTop As Single = CSng(GetConfiggValue("AccountTop"))
        Dim SchemeLeft As Single = CSng(GetConfiggValue("SchemeLeft"))
        Dim SchemeTop As Single = CSng(GetConfiggValue("SchemeTop"))
        Dim OffsetX As Single = CSng(GetConfiggValue("OffsetX"))
        Dim OffsetY As Single = CSng(GetConfiggValue("OffsetY"))
        Dim fontOfficeSize As Single = CSng(GetConfiggValue("FontOffice"))
        Dim fontAccountSize As Single = CSng(GetConfiggValue("FontAccount"))
        Dim fontSchemeSize As Single = CSng(GetConfiggValue("FontScheme"))
        Using fontOffice As New Font("Arial", fontOfficeSize, FontStyle.Bold), fontAccount As New Font("Arial", fontAccountSize, FontStyle.Bold), fontScheme As New Font("Arial", fontSchemeSize, FontStyle.Bold)
            e.Graphics.DrawString(CBOffice2.Text.Trim(), fontOffice, Brushes.Black, OfficeLeft + OffsetX, OfficeTop + OffsetY)
            e.Graphics.DrawString(TBacc1.Text.Trim(), fontAccount, Brushes.Black, AccountLeft + OffsetX, AccountTop + OffsetY)
            e.Graphics.DrawString(TBsch1.Text.Trim(), fontScheme, Brushes.Black, SchemeLeft + OffsetX, SchemeTop + OffsetY)
        End Using
        e.HasMorePages = False
    End Sub
    ''' <summary>
    ''' Reads one value from PassbookPrintConfig5A; a missing key, a NULL or unparsable text all
    ''' leave the result at 0.
    ''' </summary>
    Private Function GetConfiggValue(Key As String) As Double
        Dim result As Double = 0
        Dim dbPath = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString = $"Data Source={dbPath};Version=3;"
        Using conn As New SQLite.SQLiteConnection(connectionString)
            conn.Open()
            Dim query = "SELECT ConfigValue FROM PassbookPrintConfig5A WHERE ConfigKey=@Key"
            Using cmd As New SQLite.SQLiteCommand(query, conn)
                cmd.Parameters.AddWithValue("@Key", Key)
                Dim value = cmd.ExecuteScalar()
                If value IsNot Nothing AndAlso Not IsDBNull(value) Then
                    ' The value goes through ToString and TryParse, both in the current culture,
                    ' so a failed parse simply leaves result at 0.
                    Double.TryParse(value.ToString(), result)
                End If
            End Using
        End Using
        Return result
    End Function
    ''' <summary>
    ''' Reads one value from PassbookPrintConfig; a missing key returns 0, and otherwise CDbl
    ''' converts the stored value.
    ''' </summary>
    Private Function GetConfigValue(Key As String) As Double
        Dim result As Double = 0
        Dim dbPath = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString = $"Data Source={dbPath};Version=3;"
        Using conn As New SQLite.SQLiteConnection(connectionString)
            conn.Open()
            Dim query = "SELECT ConfigValue FROM PassbookPrintConfig WHERE ConfigKey=@Key"
            Using cmd As New SQLite.SQLiteCommand(query, conn)
                cmd.Parameters.AddWithValue("@Key", Key)
                Dim value = cmd.ExecuteScalar()
                If value IsNot Nothing Then result = CDbl(value)
            End Using
        End Using
        Return result
    End Function

    ''' <summary>
    ''' The list is cleared first so repeated calls don't duplicate installed printer names.
    ''' </summary>
    Private Sub LoadPrinters()
        CBPrinter.Items.Clear()
        For Each p As String In Drawing.Printing.PrinterSettings.InstalledPrinters
            CBPrinter.Items.Add(p)
        Next
    End Sub


    Private Sub BtnSavePrinter_Click(sender As Object, e As EventArgs) Handles BtnSavePrinter.Click
        ' CBPrinter.Text is saved as typed, so it can hold a name that is not in the installed
        ' list.
        If CBPrinter.Text.Trim() = "" Then
            MsgBox("Please select a printer.", MsgBoxStyle.Exclamation)
            CBPrinter.Focus()
            Exit Sub
        End If

        Dim dbPath = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString = $"Data Source={dbPath};Version=3;"

        Using conn As New SQLite.SQLiteConnection(connectionString)
            conn.Open()
            ' PrinterType is the primary key, so INSERT OR REPLACE keeps exactly one PBCover row
            ' and overwrites the earlier name.
            Dim query = "INSERT OR REPLACE INTO PrinterConfig (PrinterType, PrinterName) VALUES (@PrinterType, @PrinterName)"
            Using cmd As New SQLite.SQLiteCommand(query, conn)
                cmd.Parameters.AddWithValue("@PrinterType", "PBCover")
                cmd.Parameters.AddWithValue("@PrinterName", CBPrinter.Text.Trim())
                cmd.ExecuteNonQuery()
            End Using
        End Using

        MsgBox("Printer saved successfully.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Needs LoadPrinters to have filled CBPrinter first, so that the saved name can be matched to
    ''' a list item.
    ''' </summary>
    Private Sub LoadPrinter()
        ' Load the saved printer name from the database
        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"
        Using conn As New SQLite.SQLiteConnection(connectionString)
            conn.Open()
            Dim query As String = "SELECT PrinterName FROM PrinterConfig WHERE PrinterType=@PrinterType"
            Using cmd As New SQLite.SQLiteCommand(query, conn)
                cmd.Parameters.AddWithValue("@PrinterType", "PBCover")
                Dim result As Object = cmd.ExecuteScalar()
                If result IsNot Nothing AndAlso Not IsDBNull(result) Then
                    If CBPrinter.Items.Contains(result.ToString()) Then
                        CBPrinter.SelectedItem = result.ToString()
                    Else
                        ' A saved printer that is no longer installed is still shown as text, and
                        ' GetPrinterName still applies it at print time.
                        CBPrinter.Text = result.ToString()
                    End If
                Else
                    ' No saved printer, select first printer in list
                    If CBPrinter.Items.Count > 0 Then
                        ' This fallback only changes the selection; nothing is saved until
                        ' BtnSavePrinter is clicked, so printing keeps the document's current
                        ' printer until then.
                        CBPrinter.SelectedIndex = 0
                    End If
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Creates PrinterConfig with PrinterType as the primary key, which is what makes the INSERT OR
    ''' REPLACE in BtnSavePrinter_Click overwrite instead of adding rows.
    ''' </summary>
    Private Sub CreatePrinterConfigTable()
        ' Create the PrinterConfig table if it doesn't exist
        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"
        Using conn As New SQLite.SQLiteConnection(connectionString)
            conn.Open()
            Dim query As String = "CREATE TABLE IF NOT EXISTS PrinterConfig (PrinterType TEXT PRIMARY KEY, PrinterName TEXT)"
            Using cmd As New SQLite.SQLiteCommand(query, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Sub CBPrinter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBPrinter.SelectedIndexChanged

    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' A new, modeless PBSize5A instance opens on every click.
        Dim PBSizeForm As New PBSize5A
        PBSizeForm.Show()
    End Sub

End Class
