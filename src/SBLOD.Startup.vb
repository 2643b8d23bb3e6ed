' Sets up the form when it loads. It creates the SQLite tables it needs in SOLLAZA.db beside the
' executable, fills combo boxes and text boxes with default values, loads the register grids and
' chooses which group boxes are shown. Each table creator opens its own connection and runs CREATE
' TABLE IF NOT EXISTS, so calling it again on an existing database changes nothing. Each creator
' shows failures in a message box instead of throwing, so loading continues. Pressing Enter moves
' focus to the next control, through key preview.
Partial Public Class SBLOD
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters here: every table creator runs before the grid loaders further down, so the
    ''' grids read tables that already exist even on a new database.
    ''' </summary>
    Private Sub SBLOD_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LB1.Visible = False
        Me.WindowState = FormWindowState.Maximized
        CenterPanel2()
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New Size(1000, 3000) ' Set minimum size if needed for scrolling
        ' If a creator fails, its message box appears and the next creator still runs, because
        ' none of them rethrow.
        CreateSilentAccTable()
        CreatePledgeTable()
        CreateFreezeTable()
        CreateDPBTable()
        CreateTransferTable()
        CreateNameChangeTable()

        ' 1. Load and configure Office ComboBoxes
        LoadAndConfigureOfficeComboBoxes(CB1, CB2, CB3, CB4)

        ' 3. CREATE THE TABLE HERE - before loading the grid
        CreateATMRegisterTables()
        CreateChequeRegisterTables()

        ' The four boxes arrive through a ParamArray, so the same scheme list and autocomplete
        ' settings go to each one.
        LoadAccountTypeComboBoxes(CB5, CB6, CB7, CB9)

        ' The date is computed once and reused for every date box, so they all default to the same
        ' previous working day in day-month-year form with two-digit day and month.
        Dim previousDateStr As String = GetPreviousWorkingDate().ToString("dd-MM-yyyy")
        TB1.Text = previousDateStr
        TB2.Text = previousDateStr
        TB4.Text = previousDateStr
        TB5.Text = "Original PB/Revival Request/KYC Docs"
        TB6.Text = previousDateStr
        TB7.Text = previousDateStr
        TB10.Text = previousDateStr
        TB11.Text = "Rs.60-IN"
        TB12.Text = "DPB Application/KYC Docs"
        TB13.Text = previousDateStr
        TB14.Text = previousDateStr
        TB18.Text = previousDateStr
        TB19.Text = "Name Change Request/Original PB/KYC Docs"
        TB20.Text = previousDateStr
        TB27.Text = previousDateStr
        TB25.Text = "Rs.118-IN"
        TBDate11.Text = previousDateStr
        ' Clearing first means the list holds exactly these modes, whatever items the box had
        ' before.
        CB8.Items.Clear()
        Dim SBmode() As String = {"Inward", "Outward"}
        CB8.Items.AddRange(SBmode)
        CB10.Items.Clear()
        Dim Freezetype() As String = {"Freeze", "Unfreeze", "Pledge", "Pledge Release"}
        CB10.Items.AddRange(Freezetype)
        TB31.Text = previousDateStr
        TB32.Text = previousDateStr
        TB35.Text = previousDateStr
        TB28.Text = "Original PB and AOF/Transfer Application/KYC Docs"
        TB36.Text = "Original PB/Pledge Appliction/KYC Docs"
        ' These three boxes default to today, not to the previous working day.
        tbb11.Text = Date.Today.ToString("dd-MM-yyyy")
        TBB1.Text = Date.Today.ToString("dd-MM-yyyy")
        TBB6.Text = Date.Today.ToString("dd-MM-yyyy")

        LoadSilentAccGrid(DgvSilent)
        LoadDPBGrid(DgvDPB)
        LoadNameChangeGrid(DgvName)
        LoadTransferGrid(DgvTransfer)
        LoadFreezeGrid(DgvFreeze)
        DgvSilent1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        DgvName1.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.True
        DgvName1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

        ' Enable text wrapping for headers if needed
        DgvSilent1.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.True
        ' Of these five group boxes, only GroupBox1 starts visible.
        GroupBox1.Visible = True
        GroupBox3.Visible = False
        GroupBox9.Visible = False
        GroupBox11.Visible = False
        GroupBox21.Visible = False

        ' Key preview lets the form's KeyDown handler see Enter before the focused control does,
        ' which the Enter-to-next-field handling depends on.
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Creates the bundle table and the kit stock table. Each stock row can point to a bundle
    ''' through BundleID.
    ''' </summary>
    Public Sub CreateATMRegisterTables()
        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"

        Try
            Using connection As New SQLite.SQLiteConnection(connectionString)
                connection.Open()

                ' Bundles table
                Dim bundlesSql As String = "
            CREATE TABLE IF NOT EXISTS [ATM_Bundles] (
                [BundleID] INTEGER PRIMARY KEY AUTOINCREMENT,
                [DateOfReceipt] TEXT NOT NULL,
                [DateOfReceipt_ISO] TEXT,
                [InvoiceNo] TEXT,
                [ReceivedFrom] TEXT,
                [FromNo] TEXT NOT NULL,
                [ToNo] TEXT NOT NULL,
                [Quantity] INTEGER NOT NULL,
                [ExtraField1] TEXT
            );"

                ' Stock Master table
                Dim stockSql As String = "
            CREATE TABLE IF NOT EXISTS [ATM_Stock_Master] (
                [KitNo] TEXT PRIMARY KEY,
                [Status] TEXT NOT NULL DEFAULT 'AVAILABLE',
                [BundleID] INTEGER,
                [AccountNo] TEXT,
                [CIFNo] TEXT,
                [IssuedDate] TEXT,
                [IssuedDate_ISO] TEXT,
                [ExtraField1] TEXT,
                FOREIGN KEY([BundleID]) REFERENCES [ATM_Bundles]([BundleID])
            );"

                ' Create tables
                Using cmd As New SQLite.SQLiteCommand(bundlesSql, connection)
                    ' The bundle table is created first, so it already exists when the stock
                    ' table's foreign key names it.
                    cmd.ExecuteNonQuery()
                End Using
                Using cmd As New SQLite.SQLiteCommand(stockSql, connection)
                    cmd.ExecuteNonQuery()
                End Using

                connection.Close()
            End Using
        Catch ex As Exception
            ' The exception is handled here and not rethrown, so the caller carries on after the
            ' message.
            MsgBox("Error creating ATM Stock tables: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Monday goes back two days, to Saturday. Every other day goes back one, so Sunday gives
    ''' Saturday and Tuesday gives Monday.
    ''' </summary>
    Private Function GetPreviousWorkingDate() As Date
        If Date.Today.DayOfWeek = DayOfWeek.Monday Then
            Return Date.Today.AddDays(-2) ' For Monday, return Saturday
        Else
            Return Date.Today.AddDays(-1) ' For other days, return previous day
        End If
    End Function
    ''' <summary>
    ''' Assigning Anchor clears the Dock setting in WinForms, so the panel ends up placed by the
    ''' Left and Top values computed below, not by docking.
    ''' </summary>
    Private Sub CenterPanel()
        ' Set panel to fill the form
        Panel1.Dock = DockStyle.Fill

        ' Calculate the center manually
        Panel1.Anchor = AnchorStyles.None
        ' Integer division halves the spare space: a 1200-wide client area and a 1000-wide panel
        ' give Left = 100.
        Panel1.Left = (Me.ClientSize.Width - Panel1.Width) \ 2
        Panel1.Top = (Me.ClientSize.Height - Panel1.Height) \ 2

        ' Ensure it doesn't start above the top of the form if it's too large
        If Panel1.Top < 0 Then
            ' Only Top is clamped. A panel wider than the client area keeps a negative Left.
            Panel1.Top = 0
        End If
    End Sub
    ''' <summary>
    ''' Same centering as CenterPanel, applied to Panel2. The load handler calls it.
    ''' </summary>
    Private Sub CenterPanel2()
        ' Set panel to fill the form
        Panel2.Dock = DockStyle.Fill

        ' Calculate the center manually
        Panel2.Anchor = AnchorStyles.None
        Panel2.Left = (Me.ClientSize.Width - Panel2.Width) \ 2
        Panel2.Top = (Me.ClientSize.Height - Panel2.Height) \ 2

        ' Ensure it doesn't start above the top of the form if it's too large
        If Panel2.Top < 0 Then
            Panel2.Top = 0
        End If
    End Sub
    ''' <summary>
    ''' Entries that are Nothing are skipped, so callers can pass any mix of boxes.
    ''' </summary>
    Public Sub LoadAccountTypeComboBoxes(ParamArray comboControlList As ComboBox())
        Try
            ' Scheme types
            Dim schemeTypes As String() = {
            "SB",
            "RD", "SSA",
            "PPF", "KVP", "NSC", "TD"
        }

            For Each comboControl In comboControlList
                If comboControl IsNot Nothing Then
                    ' BeginUpdate and EndUpdate wrap the refill, so the box redraws once instead
                    ' of once per added item.
                    comboControl.BeginUpdate() ' Optimize UI update

                    comboControl.Items.Clear()
                    comboControl.Items.AddRange(schemeTypes)

                    ' DropDown style lets the user type a scheme that is not in the list, while
                    ' autocomplete suggests matching list items.
                    comboControl.DropDownStyle = ComboBoxStyle.DropDown ' Allows for typing new values
                    comboControl.AutoCompleteMode = AutoCompleteMode.SuggestAppend ' For fast auto-complete
                    comboControl.AutoCompleteSource = AutoCompleteSource.ListItems

                    comboControl.EndUpdate() ' Finish UI update
                End If
            Next

        Catch ex As Exception
            MsgBox("Error loading scheme types: " & ex.Message, MsgBoxStyle.Critical, "Initialization Error")
        End Try
    End Sub
    ''' <summary>
    ''' Enter works like Tab here: it moves focus forward instead of reaching the focused control.
    ''' </summary>
    Private Sub SBLOD_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Suppressing the key press also stops the focused control from handling Enter itself.
            e.SuppressKeyPress = True ' Prevents the "ding" sound from the key press
            ' The arguments move forward, use tab stops only, include nested controls and wrap
            ' from the last control back to the first.
            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        End If
    End Sub
    ''' <summary>
    ''' Creates the SilentAcc register table. Every column is TEXT and there is no key, so rows are
    ''' told apart only by their values.
    ''' </summary>
    Public Sub CreateSilentAccTable()
        Try
            Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
            Dim connectionString As String = $"Data Source={dbPath};Version=3;"

            Using connection As New SQLite.SQLiteConnection(connectionString)
                connection.Open()

                ' The command text for creating the SilentAcc table with 13 columns
                Dim createTableSql As String = "CREATE TABLE IF NOT EXISTS [SilentAcc] ([SlNo] TEXT, [Entry Date] TEXT, [Name of Office from which application is received] TEXT, [Date of receipt of Application] TEXT, [Account No] TEXT, [Date in which application sent to HO] TEXT, [Date of receipt from HO after revival] TEXT, [Date of return of PB to BO] TEXT, [Signature of SOLLAZA] TEXT, [T1] TEXT, [T2] TEXT, [T3] TEXT, [T4] TEXT);"

                ' IF NOT EXISTS leaves an existing table and its rows untouched, so running this
                ' at every load is harmless.
                Using command As New SQLite.SQLiteCommand(createTableSql, connection)
                    command.ExecuteNonQuery()
                End Using

                connection.Close()
            End Using
        Catch ex As Exception
            ' Like the other creators, it reports the error and returns without rethrowing.
            MsgBox("Error creating table: " & ex.Message, MsgBoxStyle.Critical, "Database Error")
        End Try
    End Sub
End Class
