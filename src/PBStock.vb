' Keeps two passbook stock ledgers in SQLite, where receipt rows add their quantity and issue rows
' take one passbook away, and exports either ledger to Excel. Every save, delete and grid edit
' changes the table first and then reruns the matching recalculation, which walks the rows in date
' order and rewrites SNo and Balance; each grid load recalculates too. Issue saves read the stored
' Balance of the last row on or before their date, so they depend on that recalculation. Each row
' keeps the typed dd-MM-yyyy Date plus a yyyy-MM-dd Date1 used for all ordering and filtering. A
' Schemes table feeds the scheme lists.
Imports System.Data.SQLite
Imports System.Globalization

''' <summary>
''' Form for the SB5 and SB5A passbook stock registers. SB5 entries live in Pbstock and SB5A entries
''' in Pbstock1, both in SOLLAZA.db beside the executable. Each method opens its own short-lived
''' connection.
''' </summary>
Public Class PBStock

    ''' <summary>
    ''' Form-level connection that FormClosing closes and disposes when it is set; every query
    ''' method below opens and closes its own local connection instead.
    ''' </summary>
    Dim Conn As SQLiteConnection
    ''' <summary>
    ''' Database path and connection string in the executable's folder; the methods below build
    ''' locals of the same name that point at the same file.
    ''' </summary>
    Dim dbPath As String = System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
    Dim conString As String = "Data Source=" & dbPath & ";Version=3;"

    ''' <summary>
    ''' Creates the Schemes table first because the scheme grid and both scheme lists query it next;
    ''' then fills the fixed choice lists, loads both registers (each load recalculates its table)
    ''' and finally the office names.
    ''' </summary>
    Private Sub PBStock_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The status label stays hidden until an export is running.
        lblstatusreport.Visible = False
        ' KeyPreview lets the form's KeyDown see Enter before the focused control does, so Enter
        ' moves focus from every field.
        Me.KeyPreview = True
        CreateSchemesTable()


        ' Every date box starts at today in dd-MM-yyyy, the exact format that each save and the
        ' export parse with TryParseExact.
        TBDate.Text = DateTime.Today.ToString("dd-MM-yyyy")
        TBDate1.Text = DateTime.Today.ToString("dd-MM-yyyy")
        TB1.Text = DateTime.Today.ToString("dd-MM-yyyy")
        TB11.Text = DateTime.Today.ToString("dd-MM-yyyy")
        TBFrom.Text = DateTime.Today.ToString("dd-MM-yyyy")
        TBTo.Text = DateTime.Today.ToString("dd-MM-yyyy")

        ComboBox1.Items.Clear()
        ' These two texts are compared literally by the issue saves to decide whether the
        ' duplicate check runs and which column receives the account number.
        ComboBox1.Items.Add("NEW PB")
        ComboBox1.Items.Add("FPB")
        ComboBox1.SelectedIndex = 0

        ComboBox11.Items.Clear()
        ComboBox11.Items.Add("NEW PB")
        ComboBox11.Items.Add("FPB")
        ComboBox11.SelectedIndex = 0

        ComboBox5.Items.Clear()
        ' Type choices for new schemes; the values match the Type column that LoadSB5Schemes and
        ' LoadSB5ASchemes filter on.
        ComboBox5.Items.Add("SB5")
        ComboBox5.Items.Add("SB5A")
        ComboBox5.SelectedIndex = 0


        CBPBType.Items.Clear()
        ' ExportPassbookStockRegister maps SB5 to Pbstock and SB5A to Pbstock1.
        CBPBType.Items.Add("SB5")
        CBPBType.Items.Add("SB5A")
        CBPBType.SelectedIndex = 0

        LoadSchemesToGrid()
        LoadSB5Schemes()
        LoadSB5ASchemes()
        ' Both register loads run their recalculation before reading, so the grids open with
        ' current SNo and Balance values.
        LoadPbstockToDgvSB5()
        LoadPBStock1ToDgvSB5A()

        Try
            Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
            Dim conString As String = "Data Source=" & dbPath & ";Version=3;"


            Using Con As New SQLiteConnection(conString)
                Con.Open()


                ' Offices of type 'PO' come first and all others after, each group alphabetical;
                ' the 1-based position in this order is what a typed digit in CBOffice1 selects.
                Dim Str As String = "SELECT [Name of the BO] FROM BOnamesck ORDER BY CASE WHEN [Office Type]='PO' THEN 0 ELSE 1 END, [Name of the BO]"


                Using Cmd As New SQLiteCommand(Str, Con)

                    Using Rdr = Cmd.ExecuteReader
                        ' Both office lists receive the same names in the same order.
                        CBOffice1.Items.Clear()
                        CBOffice2.Items.Clear()

                        Do While Rdr.Read
                            Dim name As String = Rdr("Name of the BO").ToString()
                            CBOffice1.Items.Add(name)
                            CBOffice2.Items.Add(name)
                        Loop
                    End Using
                End Using
            End Using

        Catch ex As Exception
            ' Only the office list load sits inside this Try; a failure in the table creation,
            ' scheme or register loads above is not caught here.
            MsgBox(ex.Message, vbCritical)
        End Try


    End Sub

    ''' <summary>
    ''' Paints each tab header itself: green background for the selected tab, gray for the others,
    ''' and a black centered caption. The event is raised only when the TabControl's DrawMode is
    ''' owner-draw.
    ''' </summary>
    Private Sub TabControl1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles TabControl1.DrawItem
        Dim selectedColor As Color = Color.LightGreen
        Dim unselectedColor As Color = Color.LightGray


        Dim g As Graphics = e.Graphics
        Dim tabRect As Rectangle = TabControl1.GetTabRect(e.Index)


        ' State is a set of flags, so Selected is tested with a bit mask rather than plain
        ' equality.
        Dim isSelected As Boolean = (e.State And DrawItemState.Selected) = DrawItemState.Selected
        Dim backBrush As New SolidBrush(If(isSelected, selectedColor, unselectedColor))
        g.FillRectangle(backBrush, tabRect)


        Dim tabText As String = TabControl1.TabPages(e.Index).Text
        Dim textBrush As New SolidBrush(Color.Black)
        Dim sf As New StringFormat()
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        g.DrawString(tabText, e.Font, textBrush, tabRect, sf)

        ' Brushes and the format object are disposed on each call because this runs for every tab
        ' on every redraw.
        backBrush.Dispose()
        textBrush.Dispose()
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' Lets a single digit key pick an office by its 1-based position, for example 3 selects the
    ''' third name. A 0, or a digit above the item count, falls through and is typed as ordinary
    ''' text.
    ''' </summary>
    Private Sub CBOffice1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CBOffice1.KeyPress
        ' Handle Backspace, Delete and control keys automatically
        If e.KeyChar = Chr(8) OrElse Char.IsControl(e.KeyChar) Then
            ' Marks a Backspace so the TextChanged that follows skips completion; otherwise the
            ' text just shortened would be completed back to the full name at once.
            If e.KeyChar = Chr(8) Then CBOffice1.Tag = "Deleting"
            Exit Sub ' Let normal behaviour happen
        End If
        ' Any other key clears the mark so completion resumes.
        CBOffice1.Tag = Nothing

        Dim txt As String = e.KeyChar.ToString()
        Dim num As Integer
        ' If Digit and correct Index number then select accordingly
        If Char.IsDigit(e.KeyChar) AndAlso Integer.TryParse(txt, num) Then
            If num >= 1 AndAlso num <= CBOffice1.Items.Count Then
                ' Caret goes to the end with nothing highlighted, so the next key appends instead
                ' of replacing the chosen name.
                CBOffice1.SelectedIndex = num - 1
                CBOffice1.SelectionStart = CBOffice1.Text.Length
                CBOffice1.SelectionLength = 0
                ' Handled stops the digit from also being inserted into the text.
                e.Handled = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Completes the office name while typing: empty text clears the selection, a whole number
    ''' picks by 1-based position, and any other text picks the first name starting with it,
    ''' ignoring case.
    ''' </summary>
    Private Sub CBOffice1_TextChanged(sender As Object, e As EventArgs) Handles CBOffice1.TextChanged
        ' Auto match logic
        If CBOffice1.Items.Count = 0 Then Exit Sub
        ' One-shot skip after Backspace; the mark is cleared here so the next change completes
        ' again.
        If CBOffice1.Tag IsNot Nothing AndAlso CBOffice1.Tag.ToString() = "Deleting" Then
            CBOffice1.Tag = Nothing
            Exit Sub
        End If

        Dim txt As String = CBOffice1.Text.Trim()
        If txt = "" Then
            CBOffice1.SelectedIndex = -1
            Exit Sub
        End If

        Dim num As Integer
        If Integer.TryParse(txt, num) Then
            ' Out-of-range numbers leave the text as typed; with five offices, typing 7 selects
            ' nothing.
            If num >= 1 AndAlso num <= CBOffice1.Items.Count Then
                CBOffice1.Tag = "Selecting"
                CBOffice1.SelectedIndex = num - 1
                CBOffice1.Tag = Nothing
                CBOffice1.SelectionStart = CBOffice1.Text.Length
                CBOffice1.SelectionLength = 0
            End If
        Else
            ' Items keep the query's order, so when a PO name matches the prefix it wins over
            ' other office types.
            For i As Integer = 0 To CBOffice1.Items.Count - 1
                If CBOffice1.Items(i).ToString().StartsWith(txt, StringComparison.OrdinalIgnoreCase) Then
                    CBOffice1.Tag = "Selecting"
                    CBOffice1.SelectedIndex = i
                    CBOffice1.Tag = Nothing
                    ' Highlights the completed remainder: typing 'ab' against 'ABCDE' puts the
                    ' caret at 2 and selects the last 3 characters, so the next key overwrites
                    ' them.
                    CBOffice1.SelectionStart = txt.Length
                    CBOffice1.SelectionLength = CBOffice1.Text.Length - txt.Length
                    ' Stops at the first match; later names with the same prefix are reached only
                    ' by typing more characters.
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Ensures the Schemes table exists and seeds the default schemes when it has no rows. Seeding
    ''' depends only on the row count, so deleting every scheme brings all the defaults back on the
    ''' next form load.
    ''' </summary>
    Private Sub CreateSchemesTable()
        Dim dbPath As String = System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim conString As String = "Data Source=" & dbPath & ";Version=3;"

        Using con As New SQLiteConnection(conString)
            con.Open()

            ' The table has no key or unique constraint; SaveScheme's count query is what keeps
            ' Type and Scheme pairs distinct.
            Dim createSchemesTable As String = "CREATE TABLE IF NOT EXISTS Schemes (Type TEXT,Scheme TEXT)"
            Using cmd As New SQLiteCommand(createSchemesTable, con)
                cmd.ExecuteNonQuery()
            End Using

            Dim schemeCount As Integer = 0
            Using CountCmd As New SQLiteCommand("SELECT COUNT(*) FROM Schemes", con)
                schemeCount = Convert.ToInt32(CountCmd.ExecuteScalar())
            End Using

            ' Seeding runs only on an empty table, so schemes added later are not duplicated on
            ' each load.
            If schemeCount = 0 Then
                Dim insertSchemes As String =
            "INSERT INTO Schemes (Type, Scheme) VALUES ('SB5', 'SB'), ('SB5', 'RD'), ('SB5', 'SSA'), ('SB5', 'PPF'), ('SB5', 'MIS'), ('SB5', 'SCSS'), " &
            "('SB5A', 'TD - 1 Year'), ('SB5A', 'TD - 2 Year'), ('SB5A', 'TD - 3 Year'), ('SB5A', 'TD - 5 Year'), ('SB5A', 'NSC'), ('SB5A', 'KVP');"

                Using Cmd As New SQLiteCommand(insertSchemes, con)
                    Cmd.ExecuteNonQuery()
                End Using
            End If
        End Using
    End Sub


    ''' <summary>
    ''' Turns Enter into Tab-like navigation: SelectNextControl moves forward through controls with
    ''' TabStop set, including nested ones, and wraps from the last back to the first.
    ''' </summary>
    Private Sub PBStock_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Prevent the sound by suppressing the key press
            e.SuppressKeyPress = True
            e.Handled = True
            ' Move to the next control
            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Warns when a text box holds a valid dd-MM-yyyy date later than today and puts focus back on
    ''' it. Empty text, text starting with '00-' and text that does not parse pass without a
    ''' message; the text itself is never changed.
    ''' </summary>
    Private Sub ValidateDateNotFuture(sender As Object, e As EventArgs)

        ' The sender must be a TextBox; any other control makes CType throw.
        Dim tb As TextBox = CType(sender, TextBox)
        Dim dateStr As String = tb.Text.Trim()

        If Not String.IsNullOrEmpty(dateStr) AndAlso Not dateStr.StartsWith("00-") Then
            Dim parsedDate As DateTime

            If DateTime.TryParseExact(dateStr, "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, parsedDate) Then
                ' Date is valid, check it's not in the future
                If DateTime.Compare(parsedDate.Date, DateTime.Today) > 0 Then
                    MsgBox("Future date is not allowed. Please enter today's date or a past date.", vbCritical)
                    tb.Focus()
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Closes and disposes the form-level connection if one was assigned; the per-method
    ''' connections are already closed by their Using blocks.
    ''' </summary>
    Private Sub PBStock_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If Not Conn Is Nothing Then
            If Conn.State = ConnectionState.Open Then Conn.Close()
            Conn.Dispose()
        End If
    End Sub
    Private Sub TextBox5_TextChanged(sender As Object, e As EventArgs) Handles TB3.TextChanged

    End Sub
    Private Sub Btn87_Click(sender As Object, e As EventArgs) Handles btn87.Click
        SavePBReceipt()


    End Sub
    ''' <summary>
    ''' Records a passbook receipt in Pbstock: TB1 holds the date, TB2 the office, TB3 the account
    ''' type text and TB4 the quantity. The row goes in with Balance 0, and the recalculation
    ''' afterwards sets its real SNo and Balance.
    ''' </summary>
    Private Sub SavePBReceipt()
        ' All four boxes must be non-blank; TB4 is checked for a number separately below.
        If TB1.Text.Trim() = "" OrElse TB2.Text.Trim() = "" OrElse TB3.Text.Trim() = "" OrElse TB4.Text.Trim() = "" Then
            MsgBox("Please fill all fields.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim reportCalculationDateStr As String = TB1.Text.Trim()
        Dim reportCalculationDate As DateTime
        If Not DateTime.TryParseExact(reportCalculationDateStr, "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, reportCalculationDate) Then
            MsgBox("Invalid date format. Please enter the date in DD-MM-YYYY format.", MsgBoxStyle.Exclamation)
            TB1.Focus()
            Exit Sub
        End If

        ' Validate Receipt is numeric
        If Not IsNumeric(TB4.Text) Then
            MsgBox("Receipt quantity should be numeric.", MsgBoxStyle.Exclamation)
            TB4.Focus()
            Exit Sub
        End If

        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim conString As String = "Data Source=" & dbPath & ";Version=3;"

        Using Con As New SQLiteConnection(conString)
            Con.Open()

            ' Date1 keeps the year-first form so text comparison follows date order; the typed
            ' day-first Date would sort by day before month.
            Dim receiptDateStr As String = reportCalculationDate.ToString("yyyy-MM-dd")
            Dim receiptQty As Integer = CInt(TB4.Text)

            ' Calculate SNo for new entry (max SNo + 1)
            Dim newSNo As Integer = 1
            ' IFNULL covers an empty table, where MAX is NULL and the first SNo becomes 1. The
            ' value is provisional, since recalculation renumbers all rows by date.
            Using cmdSNo As New SQLiteCommand("SELECT IFNULL(MAX(SNo),0)+1 FROM Pbstock", Con)
                newSNo = CInt(cmdSNo.ExecuteScalar())
            End Using

            ' Scheme and both account columns stay empty for receipts; a positive Receipt is what
            ' marks the row as stock coming in.
            Dim insertQuery As String =
            "INSERT INTO Pbstock (SNo,Date,Date1,NewAccount,FreshPB,Scheme,AccType,OfficeName,Receipt,Balance) " &
            "VALUES (@SNo,@Date,@Date1,'','','',@AccType,@OfficeName,@Receipt,@Balance)"
            Using Cmd As New SQLiteCommand(insertQuery, Con)
                Cmd.Parameters.AddWithValue("@SNo", newSNo)
                Cmd.Parameters.AddWithValue("@Date", TB1.Text.Trim())
                Cmd.Parameters.AddWithValue("@Date1", receiptDateStr)
                Cmd.Parameters.AddWithValue("@AccType", TB3.Text.Trim())
                Cmd.Parameters.AddWithValue("@OfficeName", TB2.Text.Trim())
                Cmd.Parameters.AddWithValue("@Receipt", receiptQty)
                Cmd.Parameters.AddWithValue("@Balance", 0)
                Cmd.ExecuteNonQuery()
            End Using
        End Using

        ' Recalculate all Balances and SNo after insert
        RecalculatePBStock()

        MsgBox("Passbook receipt saved successfully.", MsgBoxStyle.Information)
    End Sub


    ''' <summary>
    ''' Adds a scheme under the type in ComboBox5 unless the same Type and Scheme pair is already
    ''' stored, then refreshes the scheme grid. TBsch and TBsch1 are filled only at form load, so a
    ''' new scheme shows in them after the form is opened again.
    ''' </summary>
    Private Sub SaveScheme()
        If ComboBox5.Text.Trim() = "" OrElse TBSM.Text.Trim() = "" Then
            MsgBox("Please fill all fields.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim conString As String = "Data Source=" & dbPath & ";Version=3;"

        Using Con As New SQLiteConnection(conString)
            Con.Open()

            ' The match is exact on trimmed text, so a different letter case or inner spacing
            ' counts as a new scheme under SQLite's default text comparison.
            Dim checkQuery As String = "SELECT COUNT(*) FROM Schemes WHERE Type = @Type AND Scheme = @Scheme"
            Using checkcmd As New SQLiteCommand(checkQuery, Con)
                checkcmd.Parameters.AddWithValue("@Type", ComboBox5.Text.Trim())
                checkcmd.Parameters.AddWithValue("@Scheme", TBSM.Text.Trim())
                Dim counts As Integer = Convert.ToInt32(checkcmd.ExecuteScalar())

                If counts > 0 Then
                    MsgBox("This scheme already exists for the selected type.", MsgBoxStyle.Critical)
                    ' Leaving here inside the Using blocks still disposes the command and the
                    ' connection.
                    Exit Sub
                End If
            End Using
            Dim inserQuery As String = "INSERT INTO Schemes (Type, Scheme) VALUES (@Type, @Scheme)"
            Using insertcmd As New SQLiteCommand(inserQuery, Con)
                insertcmd.Parameters.AddWithValue("@Type", ComboBox5.Text.Trim())
                insertcmd.Parameters.AddWithValue("@Scheme", TBSM.Text.Trim())
                insertcmd.ExecuteNonQuery()
            End Using
        End Using
        LoadSchemesToGrid()
        MsgBox("Scheme saved successfully.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Binds every scheme row to DataGridView2 as a fresh DataTable; the Type and Scheme column
    ''' names are what BtnDeleteScheme reads back from the grid.
    ''' </summary>
    Private Sub LoadSchemesToGrid()
        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim conString As String = "Data Source=" & dbPath & ";Version=3;"

        Using Con As New SQLiteConnection(conString)
            Con.Open()

            Dim Qry As String = "SELECT Type, Scheme FROM Schemes"
            Using cmd As New SQLiteDataAdapter(Qry, Con)
                Dim Tbl As New DataTable()
                cmd.Fill(Tbl)
                DataGridView2.DataSource = Tbl
            End Using
        End Using
    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        SaveScheme()
    End Sub

    ''' <summary>
    ''' Fills TBsch with the SB5 schemes in table order and preselects the first one, so btn26's
    ''' blank check passes by default; an empty list leaves nothing selected.
    ''' </summary>
    Private Sub LoadSB5Schemes()
        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim conString As String = "Data Source=" & dbPath & ";Version=3;"

        Using Con As New SQLiteConnection(conString)
            Con.Open()

            Dim Qry As String = "SELECT Scheme FROM Schemes WHERE Type = 'SB5'"

            Using Cmd As New SQLiteCommand(Qry, Con)
                Using Rdr As SQLiteDataReader = Cmd.ExecuteReader()
                    TBsch.Items.Clear()

                    While Rdr.Read()
                        Dim schemeName As String = Rdr("Scheme").ToString()
                        TBsch.Items.Add(schemeName)
                    End While


                    If TBsch.Items.Count > 0 Then
                        TBsch.SelectedIndex = 0
                    End If
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Same as LoadSB5Schemes for the SB5A type, filling TBsch1.
    ''' </summary>
    Private Sub LoadSB5ASchemes()
        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim conString As String = "Data Source=" & dbPath & ";Version=3;"

        Using Con As New SQLiteConnection(conString)
            Con.Open()

            Dim Qry As String = "SELECT Scheme FROM Schemes WHERE Type = 'SB5A'"

            Using Cmd As New SQLiteCommand(Qry, Con)
                Using Rdr As SQLiteDataReader = Cmd.ExecuteReader()
                    TBsch1.Items.Clear()

                    While Rdr.Read()
                        Dim schemeName As String = Rdr("Scheme").ToString()
                        TBsch1.Items.Add(schemeName)
                    End While

                    If TBsch1.Items.Count > 0 Then
                        TBsch1.SelectedIndex = 0
                    End If
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Checks office, account number and scheme on the SB5 issue inputs, then saves and reloads
    ''' DgvSB5. The reload runs even when SavePBStock refused the entry, which just redraws the
    ''' unchanged register.
    ''' </summary>
    Private Sub btn26_Click(sender As Object, e As EventArgs) Handles btn26.Click
        If CBOffice1.Text = "" Then
            MsgBox("Select Office Name.", vbExclamation)
            CBOffice1.Focus()
            Exit Sub
        End If
        If TBacc.Text.Trim = "" Then
            MsgBox("Enter Account Number.", vbExclamation)
            TBacc.Focus()
            Exit Sub
        End If
        If TBsch.Text.Trim = "" Then
            MsgBox("Enter Scheme.", vbExclamation)
            TBsch.Focus()
            Exit Sub
        End If
        SavePBStock()
        LoadPbstockToDgvSB5()
    End Sub
    ''' <summary>
    ''' Records one SB5 passbook issue. TBDate must hold a dd-MM-yyyy date; anything else is
    ''' refused with a message. The issue is refused unless the table already has at least
    ''' one row and the balance on or before the issue date is above zero.
    ''' </summary>
    Private Sub SavePBStock()
        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim conString As String = "Data Source=" & dbPath & ";Version=3;"

        Using Con As New SQLiteConnection(conString)
            Con.Open()

            ' Parse the input date
            Dim parsedDate As DateTime
            ' A bad date returns before any query runs; the Using block still closes the
            ' connection.
            If Not DateTime.TryParseExact(TBDate.Text.Trim(), "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, parsedDate) Then
                MsgBox("Invalid date format. Please enter the date in DD-MM-YYYY format.", MsgBoxStyle.Exclamation)
                TBDate.Focus()
                Exit Sub
            End If
            ' Year-first form for the Date1 comparison below and for the stored Date1.
            Dim enteredDate As String = parsedDate.ToString("yyyy-MM-dd")
            Dim accNum As String = TBacc.Text.Trim()

            ' NEW PB: Prevent duplicate new account
            If ComboBox1.Text.Trim() = "NEW PB" Then
                Dim dupDate As Object = Nothing
                ' Returns the stored display Date of an earlier issue for the message; no matching
                ' row gives Nothing.
                Using Cmd As New SQLiteCommand("SELECT Date FROM Pbstock WHERE NewAccount = @AccNum LIMIT 1", Con)
                    Cmd.Parameters.AddWithValue("@AccNum", accNum)
                    dupDate = Cmd.ExecuteScalar()
                End Using
                If dupDate IsNot Nothing AndAlso Not IsDBNull(dupDate) Then
                    MsgBox("Passbook already issued for this account number on " & dupDate.ToString() & ".", vbCritical)
                    Exit Sub
                End If
            End If

            ' Check if the table is empty
            Dim count As Integer = 0
            Using CountCmd As New SQLiteCommand("SELECT COUNT(*) FROM Pbstock", Con)
                count = Convert.ToInt32(CountCmd.ExecuteScalar())
            End Using

            If count = 0 Then
                MsgBox("Opening Passbook Balance is not available." & vbCrLf & "Please enter the opening stock first.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' Select Balance from the latest Date1 on or before entered date
            Dim precedingBalance As Object = Nothing
            ' Takes the last row in recalculation order (Date1, then ID) dated on or before the
            ' entry, so its Balance is the stock just before this issue. With rows of IDs 4 and 7
            ' on the entry date and one later row, this reads the row with ID 7.
            Using PrecedingCmd As New SQLiteCommand(
    "SELECT Balance FROM Pbstock WHERE Date1 <= @CurrentDate ORDER BY Date1 DESC, ID DESC LIMIT 1", Con)
                PrecedingCmd.Parameters.AddWithValue("@CurrentDate", enteredDate)
                precedingBalance = PrecedingCmd.ExecuteScalar()
            End Using

            ' No row on or before the date means the entry is earlier than every stock row, such
            ' as an issue backdated before the opening receipt.
            If precedingBalance Is Nothing OrElse IsDBNull(precedingBalance) Then
                MsgBox("PB balance not available for the Backdated entry.", MsgBoxStyle.Critical)
                Exit Sub
            ElseIf CInt(precedingBalance) <= 0 Then
                MsgBox("Passbook Balance for the preceding period is zero or negative." & vbCrLf & "Cannot issue passbook.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' Calculate next SNo number
            Dim nextSNo As Integer = 1
            ' Provisional number; recalculation renumbers every row by date right after the
            ' insert.
            Using snoCmd As New SQLiteCommand("SELECT IFNULL(MAX(SNo),0)+1 FROM Pbstock", Con)
                nextSNo = CInt(snoCmd.ExecuteScalar())
            End Using

            ' New/FPB logic
            Dim newAccountValue As String = ""
            Dim freshPBValue As String = ""
            ' Exactly one of NewAccount and FreshPB receives the account number; the other is
            ' stored as empty text.
            If ComboBox1.Text = "NEW PB" Then
                newAccountValue = accNum
            ElseIf ComboBox1.Text = "FPB" Then
                freshPBValue = accNum
            End If

            ' Insert the new entry with SNo
            Dim insertQuery As String =
    "INSERT INTO Pbstock (SNo,Date,Date1,NewAccount,FreshPB,Scheme,AccType,OfficeName,Receipt,Balance) " &
    "VALUES (@SNo,@Date,@Date1,@NewAccount,@FreshPB,@Scheme,@AccType,@OfficeName,@Receipt,@Balance)"
            Using Cmd As New SQLiteCommand(insertQuery, Con)
                Cmd.Parameters.AddWithValue("@SNo", nextSNo)
                Cmd.Parameters.AddWithValue("@Date", TBDate.Text.Trim())
                Cmd.Parameters.AddWithValue("@Date1", enteredDate)
                Cmd.Parameters.AddWithValue("@NewAccount", newAccountValue)
                Cmd.Parameters.AddWithValue("@FreshPB", freshPBValue)
                Cmd.Parameters.AddWithValue("@Scheme", TBsch.Text.Trim())
                ' For issues AccType holds the NEW PB or FPB choice, while receipts store TB3's
                ' text there.
                Cmd.Parameters.AddWithValue("@AccType", ComboBox1.Text.Trim())
                Cmd.Parameters.AddWithValue("@OfficeName", CBOffice1.Text.Trim())
                ' Receipt 0 marks the row as an issue, which recalculation counts as one passbook
                ' out.
                Cmd.Parameters.AddWithValue("@Receipt", 0)
                Cmd.Parameters.AddWithValue("@Balance", 0)
                Cmd.ExecuteNonQuery()
            End Using
        End Using

        ' Recalculate all Balances and SNo after insert
        RecalculatePBStock()

        MsgBox("Passbook stock saved successfully.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' SB5A counterpart of SavePBStock, using TBDate1, TBacc1, ComboBox11, TBsch1 and CBOffice2
    ''' with the same checks and messages. PBStock1 and Pbstock1 name the same table because SQLite
    ''' table names ignore case.
    ''' </summary>
    Private Sub SavePBStock1()
        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim conString As String = "Data Source=" & dbPath & ";Version=3;"

        Using Con As New SQLiteConnection(conString)
            Con.Open()

            ' Parse the input date
            Dim parsedDate As DateTime
            If Not DateTime.TryParseExact(TBDate1.Text.Trim(), "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, parsedDate) Then
                MsgBox("Invalid date format. Please enter the date in DD-MM-YYYY format.", MsgBoxStyle.Exclamation)
                TBDate1.Focus()
                Exit Sub
            End If
            Dim enteredDate As String = parsedDate.ToString("yyyy-MM-dd")
            Dim accNum As String = TBacc1.Text.Trim()

            ' NEW PB: Prevent duplicate new account
            If ComboBox11.Text.Trim() = "NEW PB" Then
                Dim dupDate As Object = Nothing
                Using Cmd As New SQLiteCommand("SELECT Date FROM PBStock1 WHERE NewAccount = @AccNum LIMIT 1", Con)
                    Cmd.Parameters.AddWithValue("@AccNum", accNum)
                    dupDate = Cmd.ExecuteScalar()
                End Using
                If dupDate IsNot Nothing AndAlso Not IsDBNull(dupDate) Then
                    MsgBox("Passbook already issued for this account number on " & dupDate.ToString() & ".", vbCritical)
                    Exit Sub
                End If
            End If

            ' Check if the table is empty
            Dim count As Integer = 0
            Using CountCmd As New SQLiteCommand("SELECT COUNT(*) FROM PBStock1", Con)
                count = Convert.ToInt32(CountCmd.ExecuteScalar())
            End Using

            If count = 0 Then
                MsgBox("Opening Passbook Balance is not available." & vbCrLf & "Please enter the opening stock first.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' Select Balance from the latest Date1 on or before entered date
            Dim precedingBalance As Object = Nothing
            ' The exact reverse of RecalculatePBStock1's order, where receipts precede issues on
            ' one date; sorting the flag descending puts issues first, so the last issue of the
            ' date is read. Receipt ID 9 with issues ID 3 and 5 on one date run as 9, 3, 5 in
            ' recalculation, and this query reads ID 5.
            Using PrecedingCmd As New SQLiteCommand(
    "SELECT Balance FROM PBStock1 WHERE Date1 <= @CurrentDate ORDER BY Date1 DESC, CASE WHEN Receipt > 0 THEN 0 ELSE 1 END DESC, ID DESC LIMIT 1", Con)
                PrecedingCmd.Parameters.AddWithValue("@CurrentDate", enteredDate)
                precedingBalance = PrecedingCmd.ExecuteScalar()
            End Using

            If precedingBalance Is Nothing OrElse IsDBNull(precedingBalance) Then
                MsgBox("PB balance not available for the Backdated entry.", MsgBoxStyle.Critical)
                Exit Sub
            ElseIf CInt(precedingBalance) <= 0 Then
                MsgBox("Passbook Balance for the preceding period is zero or negative." & vbCrLf & "Cannot issue passbook.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' Calculate next SNo number
            Dim nextSNo As Integer = 1
            Using snoCmd As New SQLiteCommand("SELECT IFNULL(MAX(SNo),0)+1 FROM PBStock1", Con)
                nextSNo = CInt(snoCmd.ExecuteScalar())
            End Using

            ' New/FPB logic
            Dim newAccountValue As String = ""
            Dim freshPBValue As String = ""
            If ComboBox11.Text = "NEW PB" Then
                newAccountValue = accNum
            ElseIf ComboBox11.Text = "FPB" Then
                freshPBValue = accNum
            End If

            ' Insert the new entry with SNo
            Dim insertQuery As String =
    "INSERT INTO PBStock1 (SNo,Date,Date1,NewAccount,FreshPB,Scheme,AccType,OfficeName,Receipt,Balance) " &
    "VALUES (@SNo,@Date,@Date1,@NewAccount,@FreshPB,@Scheme,@AccType,@OfficeName,@Receipt,@Balance)"
            Using Cmd As New SQLiteCommand(insertQuery, Con)
                Cmd.Parameters.AddWithValue("@SNo", nextSNo)
                Cmd.Parameters.AddWithValue("@Date", TBDate1.Text.Trim())
                Cmd.Parameters.AddWithValue("@Date1", enteredDate)
                Cmd.Parameters.AddWithValue("@NewAccount", newAccountValue)
                Cmd.Parameters.AddWithValue("@FreshPB", freshPBValue)
                Cmd.Parameters.AddWithValue("@Scheme", TBsch1.Text.Trim())
                Cmd.Parameters.AddWithValue("@AccType", ComboBox11.Text.Trim())
                Cmd.Parameters.AddWithValue("@OfficeName", CBOffice2.Text.Trim())
                Cmd.Parameters.AddWithValue("@Receipt", 0)
                Cmd.Parameters.AddWithValue("@Balance", 0)
                Cmd.ExecuteNonQuery()
            End Using
        End Using

        ' Recalculate all Balances and SNo after insert
        RecalculatePBStock1()

        MsgBox("Passbook stock saved successfully.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Rewrites SNo and Balance for every Pbstock row as a running total in Date1 then ID order: a
    ''' positive Receipt adds its quantity, anything else takes one away. Receipt 50, two issues,
    ''' receipt 10, issue give balances 50, 49, 48, 58, 57 and SNo 1 to 5. The total starts at 0, so
    ''' issues dated before the first receipt go negative.
    ''' </summary>
    Private Sub RecalculatePBStock()
        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim conString As String = "Data Source=" & dbPath & ";Version=3;"

        Using Con As New SQLiteConnection(conString)
            Con.Open()

            Dim dt As New DataTable()
            ' ID breaks ties within a date, so same-day rows keep their entry order whether
            ' receipt or issue.
            Using da As New SQLiteDataAdapter("SELECT ID, Receipt FROM Pbstock ORDER BY Date1 ASC, ID ASC", Con)
                da.Fill(dt)
            End Using

            If dt.Rows.Count = 0 Then Exit Sub

            Dim balance As Integer = 0
            Dim sno As Integer = 1
            For Each row As DataRow In dt.Rows
                Dim receiptValue As Integer = 0
                ' A NULL Receipt counts as 0 and therefore as an issue.
                If Not IsDBNull(row("Receipt")) Then receiptValue = CInt(row("Receipt"))

                If receiptValue > 0 Then
                    balance += receiptValue
                Else
                    balance -= 1
                End If

                ' One UPDATE per row on the same open connection; without a transaction around the
                ' loop, SQLite commits each statement on its own.
                Using updateCmd As New SQLiteCommand("UPDATE Pbstock SET SNo=@SNo, Balance=@Balance WHERE ID=@ID", Con)
                    updateCmd.Parameters.AddWithValue("@SNo", sno)
                    updateCmd.Parameters.AddWithValue("@Balance", balance)
                    updateCmd.Parameters.AddWithValue("@ID", CInt(row("ID")))
                    updateCmd.ExecuteNonQuery()
                End Using
                ' SNo is the row's position in date order, so any SNo assigned at insert or typed
                ' into a grid is replaced.
                sno += 1
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Same running total for Pbstock1, except that within one date every receipt is placed before
    ''' every issue, so a receipt entered after the day's issues still covers them. An issue with ID
    ''' 3 and a receipt of 20 with ID 4 on one day, starting from 0, give 20 then 19 rather than -1
    ''' then 19.
    ''' </summary>
    Private Sub RecalculatePBStock1()
        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim conString As String = "Data Source=" & dbPath & ";Version=3;"

        Using Con As New SQLiteConnection(conString)
            Con.Open()

            Dim dt As New DataTable()
            Using da As New SQLiteDataAdapter("SELECT ID, Receipt FROM Pbstock1 ORDER BY Date1 ASC, CASE WHEN Receipt > 0 THEN 0 ELSE 1 END ASC, ID ASC", Con)
                da.Fill(dt)
            End Using

            If dt.Rows.Count = 0 Then Exit Sub

            Dim balance As Integer = 0
            Dim sno As Integer = 1
            For Each row As DataRow In dt.Rows
                Dim receiptValue As Integer = 0
                If Not IsDBNull(row("Receipt")) Then receiptValue = CInt(row("Receipt"))

                If receiptValue > 0 Then
                    balance += receiptValue
                Else
                    balance -= 1
                End If

                Using updateCmd As New SQLiteCommand("UPDATE Pbstock1 SET SNo=@SNo, Balance=@Balance WHERE ID=@ID", Con)
                    updateCmd.Parameters.AddWithValue("@SNo", sno)
                    updateCmd.Parameters.AddWithValue("@Balance", balance)
                    updateCmd.Parameters.AddWithValue("@ID", CInt(row("ID")))
                    updateCmd.ExecuteNonQuery()
                End Using
                sno += 1
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Deletes the scheme in the selected row, or in the row of the first selected cell when no
    ''' whole row is selected, after a Yes/No confirmation. The DELETE matches Type and Scheme, so
    ''' every stored row with that pair goes; the new-row placeholder is ignored.
    ''' </summary>
    Private Sub BtnDeleteScheme_Click(sender As Object, e As EventArgs) Handles BtnDeleteScheme.Click
        If DataGridView2.SelectedRows.Count = 0 AndAlso DataGridView2.SelectedCells.Count = 0 Then
            MsgBox("Please select a scheme row to delete.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If MsgBox("Are you sure you want to delete this scheme?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim row As DataGridViewRow
        If DataGridView2.SelectedRows.Count > 0 Then
            row = DataGridView2.SelectedRows(0)
        Else
            row = DataGridView2.Rows(DataGridView2.SelectedCells(0).RowIndex)
        End If

        If Not row.IsNewRow Then
            Dim schemeType As String = row.Cells("Type").Value.ToString()
            Dim schemeName As String = row.Cells("Scheme").Value.ToString()

            Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
            Dim conString As String = "Data Source=" & dbPath & ";Version=3;"

            Using Con As New SQLiteConnection(conString)
                Con.Open()
                Dim deleteQuery As String = "DELETE FROM Schemes WHERE Type = @Type AND Scheme = @Scheme"
                Using cmd As New SQLiteCommand(deleteQuery, Con)
                    cmd.Parameters.AddWithValue("@Type", schemeType)
                    cmd.Parameters.AddWithValue("@Scheme", schemeName)
                    cmd.ExecuteNonQuery()
                End Using
            End Using

            ' Refreshes only the scheme grid; TBsch and TBsch1 keep their items until they are
            ' loaded again.
            LoadSchemesToGrid()
            MsgBox("Scheme deleted successfully.", MsgBoxStyle.Information)
        End If
    End Sub


    ''' <summary>
    ''' Recalculates first so the grid shows current SNo and Balance, then binds all Pbstock rows by
    ''' SNo, which after recalculation equals Date1 then ID order.
    ''' </summary>
    Private Sub LoadPbstockToDgvSB5()
        ' Always recalculate before loading
        RecalculatePBStock()

        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim conString As String = "Data Source=" & dbPath & ";Version=3;"

        Using Con As New SQLiteConnection(conString)
            Con.Open()
            ' Order by SNo for display
            Dim qry As String = "SELECT ID, SNo, Date, Date1, NewAccount, FreshPB, Scheme, AccType, OfficeName, Receipt, Balance FROM Pbstock ORDER BY SNo ASC"
            Using cmd As New SQLiteDataAdapter(qry, Con)
                Dim tbl As New DataTable()
                cmd.Fill(tbl)
                DgvSB5.DataSource = tbl
            End Using
        End Using

        ' Hide ID and Date1
        If DgvSB5.Columns("ID") IsNot Nothing Then DgvSB5.Columns("ID").Visible = False
        ' Date1 stays bound while hidden; grid saves set it from Date for new and edited rows.
        If DgvSB5.Columns("Date1") IsNot Nothing Then DgvSB5.Columns("Date1").Visible = False

        DgvSB5.RowHeadersVisible = False
        ' Auto-size runs first; the fixed widths below then override it for those columns only.
        DgvSB5.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

        If DgvSB5.Columns("SNo") IsNot Nothing Then DgvSB5.Columns("SNo").Width = 50
        If DgvSB5.Columns("Date") IsNot Nothing Then DgvSB5.Columns("Date").Width = 75
        If DgvSB5.Columns("NewAccount") IsNot Nothing Then DgvSB5.Columns("NewAccount").Width = 110
        If DgvSB5.Columns("FreshPB") IsNot Nothing Then DgvSB5.Columns("FreshPB").Width = 110
        If DgvSB5.Columns("Scheme") IsNot Nothing Then DgvSB5.Columns("Scheme").Width = 60

        If DgvSB5.Columns("Receipt") IsNot Nothing Then DgvSB5.Columns("Receipt").Width = 60

        ' Brings the last row, the latest entry in date order, into view.
        DgvSB5.FirstDisplayedScrollingRowIndex = DgvSB5.RowCount - 1

        ' Both fonts are built from the grid's current family at 9 points, bold for the headers.
        DgvSB5.Font = New Drawing.Font(DgvSB5.Font.FontFamily, 9, FontStyle.Regular)
        DgvSB5.ColumnHeadersDefaultCellStyle.Font = New Drawing.Font(DgvSB5.Font.FontFamily, 9, FontStyle.Bold)
    End Sub


    ''' <summary>
    ''' SB5A grid load: recalculates Pbstock1, binds it by SNo, hides ID and Date1 and sets widths.
    ''' Scrolling to the end is done by ScrollSB5AToLastRow when the second tab is selected.
    ''' </summary>
    Private Sub LoadPBStock1ToDgvSB5A()
        ' Always recalculate before loading
        RecalculatePBStock1()

        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim conString As String = "Data Source=" & dbPath & ";Version=3;"

        Using Con As New SQLiteConnection(conString)
            Con.Open()
            ' Order by SNo for display
            Dim qry As String = "SELECT ID, SNo, Date, Date1, NewAccount, FreshPB, Scheme, AccType, OfficeName, Receipt, Balance FROM PBStock1 ORDER BY SNo ASC"
            Using cmd As New SQLiteDataAdapter(qry, Con)
                Dim tbl As New DataTable()
                cmd.Fill(tbl)
                DgvSB5A.DataSource = tbl
            End Using
        End Using

        ' The trailing new row lets entries be typed straight into the grid; BtnSaveGridChanges
        ' writes them with Date1 set from Date.
        DgvSB5A.AllowUserToAddRows = True
        DgvSB5A.RowHeadersVisible = False
        If DgvSB5A.Columns("ID") IsNot Nothing Then DgvSB5A.Columns("ID").Visible = False
        If DgvSB5A.Columns("Date1") IsNot Nothing Then DgvSB5A.Columns("Date1").Visible = False

        DgvSB5A.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

        If DgvSB5A.Columns("SNo") IsNot Nothing Then DgvSB5A.Columns("SNo").Width = 50
        If DgvSB5A.Columns("Date") IsNot Nothing Then DgvSB5A.Columns("Date").Width = 75
        If DgvSB5A.Columns("NewAccount") IsNot Nothing Then DgvSB5A.Columns("NewAccount").Width = 110
        If DgvSB5A.Columns("FreshPB") IsNot Nothing Then DgvSB5A.Columns("FreshPB").Width = 110
        If DgvSB5A.Columns("Scheme") IsNot Nothing Then DgvSB5A.Columns("Scheme").Width = 60
        If DgvSB5A.Columns("Receipt") IsNot Nothing Then DgvSB5A.Columns("Receipt").Width = 60

        DgvSB5A.Font = New Drawing.Font(DgvSB5A.Font.FontFamily, 9, FontStyle.Regular)
        DgvSB5A.ColumnHeadersDefaultCellStyle.Font = New Drawing.Font(DgvSB5A.Font.FontFamily, 9, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' Scrolls DgvSB5A so its last rows fill the view. Layout and refresh run first so
    ''' DisplayedRowCount matches the grid's current size. With 31 rows including the new-row
    ''' placeholder and 12 fully visible, the first index is 31 - 1 - 12 + 1 = 19, showing rows 19
    ''' to 30; fewer rows than fit clamp it to 0.
    ''' </summary>
    Private Sub ScrollSB5AToLastRow()
        If DgvSB5A.Rows.Count = 0 Then Exit Sub

        DgvSB5A.PerformLayout()
        DgvSB5A.Refresh()

        ' False counts only fully visible rows, so the last row is not left cut off at the bottom.
        Dim displayedRows As Integer = DgvSB5A.DisplayedRowCount(False)
        If displayedRows > 0 Then
            Dim firstRowIndex As Integer = DgvSB5A.Rows.Count - 1 - displayedRows + 1
            If firstRowIndex < 0 Then
                firstRowIndex = 0
            End If
            DgvSB5A.FirstDisplayedScrollingRowIndex = firstRowIndex
        End If
    End Sub


    ''' <summary>
    ''' When the second tab becomes selected, BeginInvoke queues the scroll to run after the tab
    ''' change has been processed, once the grid on the newly shown page has its layout.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        If TabControl1.SelectedIndex = 1 Then
            Me.BeginInvoke(CType(AddressOf ScrollSB5AToLastRow, MethodInvoker))
        End If
    End Sub

    ''' <summary>
    ''' Deletes whichever Pbstock row is selected, receipt or issue, by its hidden ID after
    ''' confirmation, then reloads DgvSB5, which recalculates SNo and Balance for the remaining
    ''' rows. The new-row placeholder is skipped.
    ''' </summary>
    Private Sub BtnDeleteLastReceipt_Click(sender As Object, e As EventArgs) Handles BtnDeleteLastReceipt.Click
        If DgvSB5.SelectedRows.Count = 0 AndAlso DgvSB5.SelectedCells.Count = 0 Then
            MsgBox("Please select a row to delete.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If MsgBox("Are you sure you want to delete this entry?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim row As DataGridViewRow
        If DgvSB5.SelectedRows.Count > 0 Then
            row = DgvSB5.SelectedRows(0)
        Else
            row = DgvSB5.Rows(DgvSB5.SelectedCells(0).RowIndex)
        End If

        If Not row.IsNewRow Then
            ' ID comes from the hidden column, which stays bound even though it is not shown.
            Dim id As Integer = CInt(row.Cells("ID").Value)

            Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
            Dim conString As String = "Data Source=" & dbPath & ";Version=3;"

            Using Con As New SQLiteConnection(conString)
                Con.Open()
                Dim deleteQuery As String = "DELETE FROM Pbstock WHERE ID = @ID"
                Using cmd As New SQLiteCommand(deleteQuery, Con)
                    cmd.Parameters.AddWithValue("@ID", id)
                    cmd.ExecuteNonQuery()
                End Using
            End Using

            LoadPbstockToDgvSB5()
            MsgBox("Record deleted and stock recalculated successfully.", MsgBoxStyle.Information)
        End If
    End Sub


    ''' <summary>
    ''' Same checks as btn26 for the SB5A inputs, then saves to Pbstock1 and reloads DgvSB5A.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        If CBOffice2.Text = "" Then
            MsgBox("Select Office Name.", vbExclamation)
            CBOffice2.Focus()
            Exit Sub
        End If
        If TBacc1.Text.Trim = "" Then
            MsgBox("Enter Account Number.", vbExclamation)
            TBacc1.Focus()
            Exit Sub
        End If
        If TBsch1.Text.Trim = "" Then
            MsgBox("Enter Scheme.", vbExclamation)
            TBsch1.Focus()
            Exit Sub
        End If
        SavePBStock1()
        LoadPBStock1ToDgvSB5A()
    End Sub

    Private Sub Label12_Click(sender As Object, e As EventArgs) Handles Label12.Click

    End Sub

    Private Sub TB4_TextChanged(sender As Object, e As EventArgs) Handles TB4.TextChanged

    End Sub

    ''' <summary>
    ''' SB5A receipt with the same checks and row shape as SavePBReceipt, reading TB11 as the date,
    ''' TB22 as the office, TB33 as the account type text and TB44 as the quantity, inserted into
    ''' Pbstock1 and followed by RecalculatePBStock1.
    ''' </summary>
    Private Sub SavePBReceipt1()
        If TB11.Text.Trim() = "" OrElse TB22.Text.Trim() = "" OrElse TB33.Text.Trim() = "" OrElse TB44.Text.Trim() = "" Then
            MsgBox("Please fill all fields.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim reportCalculationDateStr As String = TB11.Text.Trim()
        Dim reportCalculationDate As DateTime
        If Not DateTime.TryParseExact(reportCalculationDateStr, "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, reportCalculationDate) Then
            MsgBox("Invalid date format. Please enter the date in DD-MM-YYYY format.", MsgBoxStyle.Exclamation)
            TB11.Focus()
            Exit Sub
        End If

        ' Validate Receipt is numeric
        If Not IsNumeric(TB44.Text) Then
            MsgBox("Receipt quantity should be numeric.", MsgBoxStyle.Exclamation)
            TB44.Focus()
            Exit Sub
        End If

        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim conString As String = "Data Source=" & dbPath & ";Version=3;"

        Using Con As New SQLiteConnection(conString)
            Con.Open()

            Dim receiptDateStr As String = reportCalculationDate.ToString("yyyy-MM-dd")
            ' CInt rounds a decimal quantity the same way as the SB5 receipt does.
            Dim receiptQty As Integer = CInt(TB44.Text)

            ' Calculate SNo for new entry (max SNo + 1)
            Dim newSNo As Integer = 1
            Using cmdSNo As New SQLiteCommand("SELECT IFNULL(MAX(SNo),0)+1 FROM Pbstock1", Con)
                newSNo = CInt(cmdSNo.ExecuteScalar())
            End Using

            Dim insertQuery As String =
            "INSERT INTO Pbstock1(SNo,Date,Date1,NewAccount,FreshPB,Scheme,AccType,OfficeName,Receipt,Balance) " &
            "VALUES (@SNo,@Date,@Date1,'','','',@AccType,@OfficeName,@Receipt,@Balance)"
            Using Cmd As New SQLiteCommand(insertQuery, Con)
                Cmd.Parameters.AddWithValue("@SNo", newSNo)
                Cmd.Parameters.AddWithValue("@Date", TB11.Text.Trim())
                Cmd.Parameters.AddWithValue("@Date1", receiptDateStr)
                Cmd.Parameters.AddWithValue("@AccType", TB33.Text.Trim())
                Cmd.Parameters.AddWithValue("@OfficeName", TB22.Text.Trim())
                Cmd.Parameters.AddWithValue("@Receipt", receiptQty)
                Cmd.Parameters.AddWithValue("@Balance", 0)
                Cmd.ExecuteNonQuery()
            End Using
        End Using

        ' Recalculate all Balances and SNo after insert
        RecalculatePBStock1()

        MsgBox("Passbook receipt saved successfully.", MsgBoxStyle.Information)
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        SavePBReceipt1()


    End Sub

    ''' <summary>
    ''' Deletes the selected Pbstock1 row by ID after confirmation and reloads, which recalculates.
    ''' Here the row lookup, delete and reload sit inside a Try, so a failure shows a message
    ''' instead of leaving the handler.
    ''' </summary>
    Private Sub BtnDeleteSB5A_Click(sender As Object, e As EventArgs) Handles BtnDeleteSB5A.Click
        If DgvSB5A.SelectedRows.Count = 0 AndAlso DgvSB5A.SelectedCells.Count = 0 Then
            MsgBox("Please select a row to delete.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If MsgBox("Are you sure you want to delete this entry?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then
            Exit Sub
        End If
        Try
            Dim row As DataGridViewRow
            If DgvSB5A.SelectedRows.Count > 0 Then
                row = DgvSB5A.SelectedRows(0)
            Else
                row = DgvSB5A.Rows(DgvSB5A.SelectedCells(0).RowIndex)
            End If


            ' The placeholder row has no database row behind it, so selecting it ends the handler
            ' silently.
            If row.IsNewRow Then Exit Sub


            Dim id As Integer = CInt(row.Cells("ID").Value)

            Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
            Dim conString As String = "Data Source=" & dbPath & ";Version=3;"

            Using Con As New SQLiteConnection(conString)
                Con.Open()
                Dim deleteQuery As String = "DELETE FROM Pbstock1 WHERE ID = @ID"
                Using cmd As New SQLiteCommand(deleteQuery, Con)
                    cmd.Parameters.AddWithValue("@ID", id)
                    cmd.ExecuteNonQuery()
                End Using
            End Using

            LoadPBStock1ToDgvSB5A()


            MsgBox("Record deleted and stock recalculated successfully.", MsgBoxStyle.Information)

        Catch ex As Exception
            MsgBox("Error deleting record: " & ex.Message, MsgBoxStyle.Critical)

        End Try
    End Sub

    ''' <summary>
    ''' Writes every change in DgvSB5A's bound table back to Pbstock1: SQLiteCommandBuilder turns
    ''' edited rows into UPDATEs, typed new rows into INSERTs and removed rows into DELETEs. The
    ''' reload afterwards recalculates, so any SNo or Balance typed into the grid is replaced.
    ''' </summary>
    Private Sub BtnSaveGridChanges_Click(sender As Object, e As EventArgs) Handles BtnSaveGridChanges.Click

        ' Commits the cell still being edited into the DataTable; without it the last typed value
        ' would not reach Update.
        DgvSB5A.EndEdit()

        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim conString As String = "Data Source=" & dbPath & ";Version=3;"

        Try
            Using Con As New SQLiteConnection(conString)
                Con.Open()

                ' The SELECT must include ID, the key the builder uses to target UPDATE and
                ' DELETE, and the same column names as the bound table.
                Dim Qry As String = "SELECT ID, SNo, Date, Date1, NewAccount, FreshPB, Scheme, AccType, OfficeName, Receipt, Balance FROM Pbstock1"
                Using adapter As New SQLiteDataAdapter(Qry, Con)
                    Using builder As New SQLiteCommandBuilder(adapter)
                        Dim tbl As DataTable = CType(DgvSB5A.DataSource, DataTable)
                        If tbl IsNot Nothing Then
                            ' Runs before Update, because Update accepts each saved row and
                            ' returns its RowState to Unchanged, which would hide it from
                            ' SetDate1FromDate.
                            SetDate1FromDate(tbl)
                            adapter.Update(tbl)
                        End If
                    End Using
                End Using


            End Using
            LoadPBStock1ToDgvSB5A()
            MsgBox("Grid changes saved and stock recalculated successfully.", MsgBoxStyle.Information)

        Catch ex As Exception
            MsgBox("Error saving changes: " & ex.Message, MsgBoxStyle.Critical)

        End Try
    End Sub

    ''' <summary>
    ''' SB5 counterpart of BtnSaveGridChanges_Click for DgvSB5 and Pbstock, followed by a reload
    ''' that recalculates SNo and Balance.
    ''' </summary>
    Private Sub BtnSaveDgvSB5Changes_Click(sender As Object, e As EventArgs) Handles BtnSaveDgvSB5Changes.Click

        DgvSB5.EndEdit()

        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim conString As String = "Data Source=" & dbPath & ";Version=3;"

        Try
            Using Con As New SQLiteConnection(conString)
                Con.Open()

                ' Include ID in SELECT
                Dim Qry As String = "SELECT ID, SNo, Date, Date1, NewAccount, FreshPB, Scheme, AccType, OfficeName, Receipt, Balance FROM Pbstock"
                Using adapter As New SQLiteDataAdapter(Qry, Con)
                    Using builder As New SQLiteCommandBuilder(adapter)
                        Dim tbl As DataTable = CType(DgvSB5.DataSource, DataTable)
                        If tbl IsNot Nothing Then
                            SetDate1FromDate(tbl)
                            adapter.Update(tbl)
                        End If
                    End Using
                End Using
            End Using

            ' Reload grid and recalculate stock based on updated values
            LoadPbstockToDgvSB5()
            MsgBox("Grid changes saved and stock recalculated successfully.", MsgBoxStyle.Information)

        Catch ex As Exception
            MsgBox("Error saving changes: " & ex.Message, MsgBoxStyle.Critical)

        End Try
    End Sub

    ''' <summary>
    ''' Sets the hidden Date1 (yyyy-MM-dd) of new and edited grid rows from their dd-MM-yyyy Date,
    ''' so that sorting, recalculation and the export see them. A Date that does not parse is left.
    ''' </summary>
    Private Shared Sub SetDate1FromDate(tbl As DataTable)
        For Each r As DataRow In tbl.Rows
            ' Deleted rows are skipped by this state test, which matters because reading a deleted
            ' row's fields throws.
            If r.RowState = DataRowState.Added OrElse r.RowState = DataRowState.Modified Then
                Dim d As DateTime
                If DateTime.TryParseExact(r("Date").ToString().Trim(), "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then r("Date1") = d.ToString("yyyy-MM-dd")
            End If
        Next
    End Sub

    Private Sub DgvSB5_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvSB5.CellContentClick

    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ExportPassbookStockRegister()
    End Sub

    ''' <summary>
    ''' Exports one register for an inclusive date range to a new Excel workbook through Office
    ''' interop: checks the type and both dates, reads the matching rows, writes a title, the range,
    ''' a header row and one row per record, then asks where to save. No workbook is created when no
    ''' row matches.
    ''' </summary>
    Private Sub ExportPassbookStockRegister()
        ' ===== Validate Passbook Type =====
        If String.IsNullOrWhiteSpace(CBPBType.Text) Then
            MsgBox("Select Passbook Type.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' Upper-casing lets 'sb5a' count as SB5A.
        Dim passbookType As String = CBPBType.Text.Trim().ToUpper()

        If passbookType <> "SB5" AndAlso passbookType <> "SB5A" Then
            MsgBox("Passbook Type should be SB5 or SB5A.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' ===== Validate Date Range =====
        Dim fromDate As DateTime
        Dim toDate As DateTime

        ' The date texts are not trimmed, so a leading or trailing space makes them invalid. A
        ' From date after the To date is not rejected and simply matches no rows.
        If Not DateTime.TryParseExact(TBFrom.Text, "dd-MM-yyyy",
                                  System.Globalization.CultureInfo.InvariantCulture,
                                  Globalization.DateTimeStyles.None, fromDate) Then

            MsgBox("Invalid From Date.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If Not DateTime.TryParseExact(TBTo.Text, "dd-MM-yyyy",
                                  Globalization.CultureInfo.InvariantCulture,
                                  Globalization.DateTimeStyles.None, toDate) Then

            MsgBox("Invalid To Date.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' ===== Table Name Selection =====
        Dim tableName As String

        ' Only these two fixed names can reach the SQL text below; the dates go in as parameters.
        If passbookType = "SB5" Then
            tableName = "Pbstock"
        Else
            tableName = "Pbstock1"
        End If

        ' ===== Database Path =====
        Dim dbPath As String =
        System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")

        Dim connectionString As String =
        "Data Source=" & dbPath & ";Version=3;"

        Dim register As New DataTable


        lblstatusreport.Visible = True

        ' ===== Fetch Data =====
        Using con As New SQLiteConnection(connectionString)
            con.Open()

            ' The range test on year-first Date1 text is inclusive at both ends. Ordering by Date1
            ' then ID matches RecalculatePBStock, so SB5 rows come out in SNo order; in SB5A a
            ' same-day receipt entered after issues is listed after them though its SNo is lower.
            Dim query As String =
            "SELECT " &
            "SNo,Date,NewAccount,FreshPB,Scheme,AccType,OfficeName,Receipt,Balance " &
            "FROM " & tableName & " " &
            "WHERE Date1>=@F AND Date1<=@T " &
            "ORDER BY Date1,ID"

            Using cmd As New SQLiteCommand(query, con)

                cmd.Parameters.AddWithValue("@F",
                fromDate.ToString("yyyy-MM-dd"))

                cmd.Parameters.AddWithValue("@T",
                toDate.ToString("yyyy-MM-dd"))

                Using da As New SQLiteDataAdapter(cmd)
                    da.Fill(register)
                End Using
            End Using
        End Using

        ' The status label is hidden again on each exit path below.
        If register.Rows.Count = 0 Then
            lblstatusreport.Visible = False
            MsgBox("No records found.", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' ===== Create Excel =====
        Dim excelApp As New Microsoft.Office.Interop.Excel.Application
        Dim excelBook As Microsoft.Office.Interop.Excel.Workbook =
        excelApp.Workbooks.Add()

        Dim excelSheet As Microsoft.Office.Interop.Excel.Worksheet =
        CType(excelBook.Sheets(1),
        Microsoft.Office.Interop.Excel.Worksheet)

        excelSheet.Cells(1, 1) = passbookType & " PASSBOOK STOCK REGISTER"

        excelSheet.Range("A1:I1").Merge()

        excelSheet.Range("A1").Font.Bold = True
        excelSheet.Range("A1").Font.Size = 16
        excelSheet.Range("A1").HorizontalAlignment = -4108

        ' Row 2 shows the range exactly as typed; row 3 stays empty.
        excelSheet.Cells(2, 1) = "From : " & TBFrom.Text
        excelSheet.Cells(2, 4) = "To : " & TBTo.Text

        ' ===== Header =====
        For col As Integer = 0 To register.Columns.Count - 1

            ' Header cells in row 4 take the column names as selected in the query.
            excelSheet.Cells(4, col + 1) =
            register.Columns(col).ColumnName

            excelSheet.Cells(4, col + 1).Font.Bold = True

            excelSheet.Cells(4, col + 1).Interior.Color =
            RGB(220, 230, 241)

        Next

        ' Data starts at row 5 and rowIndex ends one past the last written row: 3 records fill
        ' rows 5 to 7, rowIndex ends at 8 and the border range below becomes A4:I7.
        Dim rowIndex As Integer = 5

        ' ===== Rows =====
        For Each row As DataRow In register.Rows

            For col As Integer = 0 To register.Columns.Count - 1

                Dim cellValue As String =
                row(col).ToString()

                ' Force Text for Account Numbers
                If register.Columns(col).ColumnName = "NewAccount" OrElse
               register.Columns(col).ColumnName = "FreshPB" Then

                    ' Text format is set before the value so account numbers stay as entered,
                    ' keeping leading zeros and every digit instead of being read as numbers.
                    excelSheet.Cells(rowIndex, col + 1).NumberFormat = "@"
                    excelSheet.Cells(rowIndex, col + 1).Value = cellValue

                Else
                    excelSheet.Cells(rowIndex, col + 1).Value = cellValue
                End If

            Next

            rowIndex += 1

        Next

        excelSheet.Columns.AutoFit()

        ' Borders
        excelSheet.Range("A4:I" & rowIndex - 1).Borders.LineStyle = 1

        ' ===== Save File =====
        Dim sfd As New SaveFileDialog()
        sfd.Filter = "Excel Workbook (*.xlsx)|*.xlsx"
        sfd.FileName = passbookType & "_StockRegister.xlsx"

        ' OK saves to the chosen path, closes and opens the file; Cancel closes the workbook
        ' without saving through Close(False).
        If sfd.ShowDialog() = DialogResult.OK Then

            excelBook.SaveAs(sfd.FileName)

            excelBook.Close()
            excelApp.Quit()

            ' Sheet, then book, then application: inner objects are released before the Excel
            ' instance that owns them.
            ReleaseObject(excelSheet)
            ReleaseObject(excelBook)
            ReleaseObject(excelApp)

            ' UseShellExecute lets Process.Start open the saved workbook by its file name with the
            ' program associated with .xlsx.
            Process.Start(New ProcessStartInfo With {
            .FileName = sfd.FileName,
            .UseShellExecute = True
        })
            lblstatusreport.Visible = False
            MsgBox("Excel file created successfully.", MsgBoxStyle.Information)
        Else

            excelBook.Close(False)
            excelApp.Quit()

            ReleaseObject(excelSheet)
            ReleaseObject(excelBook)
            ReleaseObject(excelApp)
            lblstatusreport.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Drops the runtime wrapper's hold on a COM object, then forces a garbage collection and waits
    ''' for finalizers so remaining wrappers are freed too and the Excel process can exit. Any
    ''' exception from the release is swallowed, and the collection runs in every case.
    ''' </summary>
    Private Sub ReleaseObject(obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try
    End Sub

    Private Sub Label6_Click(sender As Object, e As EventArgs) Handles Label6.Click

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

    End Sub
End Class
