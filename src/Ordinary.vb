' Records postal articles entered today into a local SQLite table, lists them in a grid, and
' exports them as one Excel workbook per article type. On load the form reads a configured sender
' value, makes sure the table and its unique barcode index exist, fills both type lists, shows
' today's rows and then removes rows from any other date. Two entry panels each save when Enter is
' pressed in their barcode box. Their routines are nearly identical: they check for a duplicate
' barcode, number the row, insert it and refresh the same grid. Rows belong to a day only by text
' comparison of the Date column with today's date written as dd-MM-yyyy, so every save, query,
' cleanup and export has to keep that exact format.
Imports System
Imports System.Windows.Forms
Imports System.Text
Imports System.Data.OleDb
Imports System.IO
Imports System.Data
Imports System.Data.SQLite
Imports System.Diagnostics
Imports System.Runtime.InteropServices

''' <summary>
''' Data entry form for today's ordinary articles. Both panels write to the same Ordinary table.
''' Each method opens its own connection to SOLLAZA.db in the startup folder.
''' </summary>
Public Class Ordinary

    ''' <summary>
    ''' Load runs its steps in a fixed order. The config check can close the form before anything
    ''' else happens, the table is created before the grid queries it, and the cleanup of other
    ''' dates runs last. Any exception not caught inside the called methods shows one message and
    ''' closes the form.
    ''' </summary>
    Private Sub Ordinary_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Label11.Visible = False
        Try
            Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
            Dim connStr As String = "Data Source=" & dbPath & ";Version=3;"

            Using conn As New SQLiteConnection(connStr)
                conn.Open()
                Dim officeName As String = ""
                ' The SystemConfig value under key From3 is trimmed and copied into TBF1 and TBF2.
                ' The save routines read those boxes as the sender pin, so a missing, NULL or
                ' blank value stops the form from opening.
                Using cmd As New SQLiteCommand("SELECT Value FROM SystemConfig WHERE [Key]='From3' LIMIT 1", conn)
                    Dim result = cmd.ExecuteScalar()
                    If result IsNot Nothing AndAlso Not IsDBNull(result) Then
                        officeName = result.ToString().Trim()
                    End If
                End Using

                If String.IsNullOrWhiteSpace(officeName) Then
                    MsgBox("Please configure the Office Details first.", MsgBoxStyle.Critical, "Configuration Required")
                    Me.Close()
                    ' Me.Close does not end this method, so the Return is what keeps the table
                    ' creation and grid loading below from running on a form that is closing.
                    Return
                Else
                    TBF1.Text = officeName
                    TBF2.Text = officeName
                End If

                ' CreateOrdinaryTable catches and reports its own errors, so a failure there shows
                ' its message and the load still goes on to the grid.
                CreateOrdinaryTable()
            End Using

            ' The same nine type names fill both panels, and selecting index 0 makes Letter the
            ' starting type in each.
            Dim commonTypes() As String = {"Letter", "ILC", "SPC", "PL", "Book Post", "Newspaper", "DOP Envelopes", "Periodicals", "Blind Literature"}
            CBT1.Items.Clear()
            CBT1.Items.AddRange(commonTypes)
            CBT2.Items.Clear()
            CBT2.Items.AddRange(commonTypes)

            CBT1.SelectedIndex = 0
            CBT2.SelectedIndex = 0

            ' The grid is filled before the cleanup, but it already shows only today's rows, so
            ' the later delete of other dates does not change what is displayed.
            LoadArticlesGrid()
            DeleteOlderArticlesSilent()

        Catch ex As Exception
            MsgBox("Error loading Office Details." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Database Error")
            Me.Close()
        End Try
    End Sub

    Private Sub CreateOrdinaryTable()
        Try
            Dim appFolder = System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
            Dim connString As String = "Data Source=" & appFolder & ";Version=3;"

            Using conn As New SQLiteConnection(connString)
                conn.Open()
                ' Every column is TEXT, including Date and BulkRef, so queries cast BulkRef to
                ' INTEGER wherever they take its maximum or sort on it.
                Dim createTableQuery As String = "CREATE TABLE IF NOT EXISTS Ordinary (Type TEXT,Date TEXT,SenderName TEXT,SenderAddress TEXT,SenderPin TEXT,ReceiverName TEXT,ReceiverAddress TEXT,ReceiverPin TEXT,ArticleBarcode TEXT,BulkRef TEXT)"
                Using cmd As New SQLiteCommand(createTableQuery, conn)
                    cmd.ExecuteNonQuery()
                End Using
                ' The unique index backs the duplicate check in the save routines: a repeated
                ' barcode that reaches the INSERT fails there and is reported as a database error.
                ' If the table already holds duplicate barcodes the index cannot be built, and the
                ' message below is shown instead.
                Dim createUniqueIndexQuery As String = "CREATE UNIQUE INDEX IF NOT EXISTS IDX_Ordinary_ArticleBarcode ON Ordinary(ArticleBarcode)"
                Using indexCmd As New SQLiteCommand(createUniqueIndexQuery, conn)
                    indexCmd.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show("Error creating Ordinary table." & vbCrLf & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' An empty box passes so the user can move on; the save routines reject an empty receiver pin
    ''' later. A non-empty pin is looked up in OfficeMaster, and if it is not found the user decides
    ''' whether to keep it.
    ''' </summary>
    Private Function ValidatePincode(tb As TextBox) As Boolean
        If tb.Text.Trim() = "" Then Return True
        Dim path As String = System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = "Data Source=" & path & ";Version=3;"
        Using conn As New SQLiteConnection(connStr)
            conn.Open()
            Using cmd As New SQLiteCommand("SELECT COUNT(*) FROM OfficeMaster WHERE Pincode=@Pin", conn)
                cmd.Parameters.AddWithValue("@Pin", tb.Text.Trim())
                Dim count As Integer = Convert.ToInt32(cmd.ExecuteScalar())
                If count = 0 Then
                    Dim response = MsgBox("Entered Pincode is not found in the database." & vbCrLf & vbCrLf & "Do you want to continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Pincode Not Found")
                    ' Answering No clears and refocuses the box and returns False, which the
                    ' Validating handlers turn into e.Cancel so focus stays there. Answering Yes
                    ' keeps the unknown pin and returns True.
                    If response = MsgBoxResult.No Then
                        tb.Clear()
                        tb.Focus()
                        Return False
                    End If
                End If
            End Using
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Cancelling Validating holds focus in TBT1 until a known pin is entered, the box is left
    ''' empty, or the user accepts an unknown pin.
    ''' </summary>
    Private Sub TBT1_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TBT1.Validating
        If Not ValidatePincode(TBT1) Then e.Cancel = True
    End Sub

    Private Sub TBT2_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TBT2.Validating
        If Not ValidatePincode(TBT2) Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Enter in the panel-1 barcode box saves the entry, and SuppressKeyPress keeps the key from
    ''' being passed on to the text box.
    ''' </summary>
    Private Sub TBA1_KeyDown(sender As Object, e As KeyEventArgs) Handles TBA1.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            SaveOrdinaryRecord()
        End If
    End Sub

    ''' <summary>
    ''' Saves one panel-1 article. It checks that the four values are present, rejects a barcode
    ''' already in the table, gives the row the next BulkRef for today, inserts it and refreshes the
    ''' grid.
    ''' </summary>
    Private Sub SaveOrdinaryRecord()

        ' When nothing is selected the typed text is used, so the stored Type can be any text, and
        ' the export makes a file for each distinct value.
        Dim selectedType As String = If(CBT1.SelectedItem IsNot Nothing, CBT1.SelectedItem.ToString().Trim(), CBT1.Text.Trim())
        Dim addType As String = selectedType

        Dim senderPin As String = TBF1.Text.Trim()
        Dim receiverPin As String = TBT1.Text.Trim()
        ' Barcodes are trimmed and upper-cased before both the duplicate check and the insert, so
        ' "ab123" and "AB123 " count as the same article.
        Dim barcode As String = TBA1.Text.Trim().ToUpper()

        If String.IsNullOrEmpty(addType) OrElse String.IsNullOrEmpty(senderPin) OrElse
           String.IsNullOrEmpty(receiverPin) OrElse String.IsNullOrEmpty(barcode) Then
            MessageBox.Show("All fields (Type, Sender Pin, Receiver Pin, and Article Barcode) must contain values before saving.",
                    "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        ' This format must match the one used by LoadArticlesGrid, the export and
        ' DeleteOlderArticlesSilent, because all of them compare Date as plain text.
        Dim todayDate As String = DateTime.Now.ToString("dd-MM-yyyy")

        Dim dbPath As String = System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = "Data Source=" & dbPath & ";Version=3;"

        Using conn As New SQLiteConnection(connStr)
            Try
                conn.Open()

                ' The check covers every date in the table, not only today, so any row still
                ' stored with this barcode blocks the save.
                Dim checkDupQuery As String = "SELECT COUNT(*) FROM Ordinary WHERE ArticleBarcode = @Barcode"
                Using checkCmd As New SQLiteCommand(checkDupQuery, conn)
                    checkCmd.Parameters.AddWithValue("@Barcode", barcode)
                    If Convert.ToInt32(checkCmd.ExecuteScalar()) > 0 Then
                        MessageBox.Show($"The Article Barcode '{barcode}' already exists in the database!", "Duplicate Barcode", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        TBA1.Focus()
                        TBA1.SelectAll()
                        ' Returning inside the Using still closes the connection. The barcode is
                        ' left selected so the next input replaces it.
                        Return
                    End If
                End Using

                ' BulkRef is one more than today's highest BulkRef at insert time. With rows 1 to 4
                ' already dated today, the new row gets "5". It is stored as text, and the grid and export show
                ' it as written.
                Dim bulkRef As Integer = 1
                ' Using MAX rather than COUNT means deletions can leave gaps or reuse numbers.
                ' With refs 1 to 5, deleting 3 makes the next ref 6, while deleting 5 lets the
                ' next save reuse 5. IFNULL covers the first row of the day, when MAX returns NULL
                ' and the ref becomes 0 + 1 = 1.
                Dim getCountQuery As String = "SELECT IFNULL(MAX(CAST(BulkRef AS INTEGER)), 0) FROM Ordinary WHERE Date = @TodayDate"

                Using countCmd As New SQLiteCommand(getCountQuery, conn)
                    countCmd.Parameters.AddWithValue("@TodayDate", todayDate)
                    bulkRef = Convert.ToInt32(countCmd.ExecuteScalar()) + 1
                End Using

                Dim insertQuery As String = "INSERT INTO Ordinary (Type, Date, SenderName, SenderAddress, SenderPin, ReceiverName, ReceiverAddress, ReceiverPin, ArticleBarcode, BulkRef) VALUES (@Type, @Date, @SName, @SAddr, @SPin, @RName, @RAddr, @RPin, @Barcode, @BulkRef)"
                Using cmd As New SQLiteCommand(insertQuery, conn)
                    cmd.Parameters.AddWithValue("@Type", selectedType)
                    cmd.Parameters.AddWithValue("@Date", todayDate)
                    cmd.Parameters.AddWithValue("@SPin", senderPin)
                    cmd.Parameters.AddWithValue("@RPin", receiverPin)
                    cmd.Parameters.AddWithValue("@Barcode", barcode)
                    cmd.Parameters.AddWithValue("@BulkRef", bulkRef.ToString())

                    ' The name and address columns always get these fixed texts, and the export
                    ' copies them unchanged into the name and address columns of each sheet.
                    cmd.Parameters.AddWithValue("@SName", "SENDER")
                    cmd.Parameters.AddWithValue("@SAddr", "ADDRESS")
                    cmd.Parameters.AddWithValue("@RName", "RECEIVER")
                    cmd.Parameters.AddWithValue("@RAddr", "RADDRESS")

                    cmd.ExecuteNonQuery()
                End Using
                lblStatus1.Text = barcode & " Saved successfully"

                LoadArticlesGrid()

                ' Only the barcode is cleared, so the type and receiver pin carry over to the next
                ' article in panel 1. Panel 2, by contrast, also clears its receiver pin.
                TBA1.Clear()
                TBA1.Focus()
            Catch ex As Exception
                MessageBox.Show("Database Error: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Shows today's rows newest first. S.No. comes from ROW_NUMBER over rowid ascending, so the
    ''' oldest row is 1 and the top row carries the highest number: with three rows today the grid
    ''' lists 3, 2, 1. These are positions in today's list and can differ from BulkRef after
    ''' deletions.
    ''' </summary>
    Public Sub LoadArticlesGrid()
        Dim path As String = System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = "Data Source=" & path & ";Version=3;"
        Dim todayDate As String = DateTime.Now.ToString("dd-MM-yyyy")

        ' DeleteSelectedArticle reads cells by these aliases, so renaming Article Number or
        ' Article Type here breaks deletion.
        Dim query As String = "SELECT   ROW_NUMBER() OVER(ORDER BY rowid ASC) AS [S.No.],   Date AS [Date],   Type AS [Article Type],   SenderPin AS [From PIN],   ReceiverPin AS [To PIN],   ArticleBarcode AS [Article Number] FROM Ordinary WHERE Date = @TodayDate ORDER BY rowid DESC"

        Using conn As New SQLiteConnection(connStr)
            Try
                conn.Open()

                Using cmd As New SQLiteCommand(query, conn)
                    cmd.Parameters.AddWithValue("@TodayDate", todayDate)

                    Using adapter As New SQLiteDataAdapter(cmd)
                        Dim dt As New DataTable()
                        adapter.Fill(dt)
                        dgvarticles.DataSource = dt
                    End Using
                End Using

                ' Single full-row selection is what lets DeleteSelectedArticle treat
                ' SelectedRows(0) as the one chosen row.
                With dgvarticles
                    .RowHeadersVisible = False
                    .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    .MultiSelect = False
                    .AllowUserToAddRows = False
                    .ReadOnly = True
                    .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                End With
            Catch ex As Exception
                MessageBox.Show("Error loading today's grid data: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Works like LoadArticlesGrid except that S.No. shows BulkRef as an integer and rows are
    ''' sorted by it, so gaps left by deletions show up in the numbering.
    ''' </summary>
    Public Sub LoadArticlesGrid1()
        Dim path As String = System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = "Data Source=" & path & ";Version=3;"
        Dim todayDate As String = DateTime.Now.ToString("dd-MM-yyyy")

        Dim query As String = "SELECT   CAST(BulkRef AS INTEGER) AS [S.No.],   Date AS [Date],   Type AS [Article Type],   SenderPin AS [From PIN],   ReceiverPin AS [To PIN],   ArticleBarcode AS [Article Number] FROM Ordinary WHERE Date = @TodayDate ORDER BY CAST(BulkRef AS INTEGER) DESC"

        Using conn As New SQLiteConnection(connStr)
            Try
                conn.Open()

                Using cmd As New SQLiteCommand(query, conn)
                    cmd.Parameters.AddWithValue("@TodayDate", todayDate)

                    Using adapter As New SQLiteDataAdapter(cmd)
                        Dim dt As New DataTable()
                        adapter.Fill(dt)
                        dgvarticles.DataSource = dt
                    End Using
                End Using

                With dgvarticles
                    .RowHeadersVisible = False
                    .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    .MultiSelect = False
                    .AllowUserToAddRows = False
                    .ReadOnly = True
                    .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                End With
            Catch ex As Exception
                MessageBox.Show("Error loading today's grid data: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Sub

    Private Sub TBA1_TextChanged(sender As Object, e As EventArgs) Handles TBA1.TextChanged


    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        DeleteSelectedArticle()
    End Sub

    ''' <summary>
    ''' Deletes the selected grid row by its barcode after a confirmation. Because the barcode index
    ''' is unique, at most one row matches.
    ''' </summary>
    Private Sub DeleteSelectedArticle()
        If dgvarticles.SelectedRows.Count = 0 Then
            MessageBox.Show("Please select a full row from the grid to delete.", "No Selection", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        Dim selectedRow As DataGridViewRow = dgvarticles.SelectedRows(0)
        Dim articleBarcode As String = selectedRow.Cells("Article Number").Value.ToString()
        Dim articleTypeStr As String = selectedRow.Cells("Article Type").Value.ToString()

        Dim msgResult As DialogResult = MessageBox.Show(
            $"Are you sure you want to permanently delete the {articleTypeStr} article with Barcode '{articleBarcode}'?",
            "Confirm Deletion",
            MessageBoxButtons.YesNo,
            MessageBoxIcon.Question
        )

        ' Label11 is shown before the delete and hidden again in the Finally block, so it
        ' disappears whether the delete succeeds, finds nothing or fails.
        If msgResult = DialogResult.Yes Then
            Label11.Visible = True
            Label11.Text = "Please wailt... Article deletion is in progress"
            Dim dbPath As String = System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
            Dim connStr As String = "Data Source=" & dbPath & ";Version=3;"

            Dim query As String = "DELETE FROM Ordinary WHERE ArticleBarcode = @Barcode"

            Using conn As New SQLiteConnection(connStr)
                Try
                    conn.Open()
                    Using cmd As New SQLiteCommand(query, conn)
                        cmd.Parameters.AddWithValue("@Barcode", articleBarcode)

                        Dim rowsAffected As Integer = cmd.ExecuteNonQuery()

                        If rowsAffected > 0 Then
                            MessageBox.Show("Record deleted successfully.", "Deleted", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Label11.Visible = False
                            LoadArticlesGrid()
                        Else
                            ' A zero count means no row with this barcode is left in the table,
                            ' for example when it was removed after the grid was last filled.
                            MessageBox.Show("Record could not be found in the database.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End Using
                Catch ex As Exception
                    MessageBox.Show("Database Error during deletion: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally
                    Label11.Visible = False
                End Try
            End Using
        End If
    End Sub

    Private Sub TBA2_KeyDown(sender As Object, e As KeyEventArgs) Handles TBA2.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            SaveOrdinaryRecord1()
        End If
    End Sub

    ''' <summary>
    ''' Panel-2 counterpart of SaveOrdinaryRecord, reading CBT2, TBF2, TBT2 and TBA2. The checks,
    ''' BulkRef numbering and insert are the same.
    ''' </summary>
    Private Sub SaveOrdinaryRecord1()

        Dim selectedType As String = If(CBT2.SelectedItem IsNot Nothing, CBT2.SelectedItem.ToString().Trim(), CBT2.Text.Trim())
        Dim addType As String = selectedType

        Dim senderPin As String = TBF2.Text.Trim()
        Dim receiverPin As String = TBT2.Text.Trim()
        Dim barcode As String = TBA2.Text.Trim().ToUpper()

        If String.IsNullOrEmpty(addType) OrElse String.IsNullOrEmpty(senderPin) OrElse
           String.IsNullOrEmpty(receiverPin) OrElse String.IsNullOrEmpty(barcode) Then
            MessageBox.Show("All fields (Type, Sender Pin, Receiver Pin, and Article Barcode) must contain values before saving.",
                    "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        Dim todayDate As String = DateTime.Now.ToString("dd-MM-yyyy")
        Dim dbPath As String = System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = "Data Source=" & dbPath & ";Version=3;"

        Using conn As New SQLiteConnection(connStr)
            Try
                conn.Open()

                Dim checkDupQuery As String = "SELECT COUNT(*) FROM Ordinary WHERE ArticleBarcode = @Barcode"
                Using checkCmd As New SQLiteCommand(checkDupQuery, conn)
                    checkCmd.Parameters.AddWithValue("@Barcode", barcode)
                    If Convert.ToInt32(checkCmd.ExecuteScalar()) > 0 Then
                        MessageBox.Show($"The Article Barcode '{barcode}' already exists in the database!", "Duplicate Barcode", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        TBA2.Focus()
                        TBA2.SelectAll()
                        Return
                    End If
                End Using


                ' Both panels take BulkRef from the same per-day maximum, with no filter by type
                ' or panel, so they share one sequence: if panel 1 saved refs 1 and 2, the next
                ' panel-2 save gets 3.
                Dim bulkRef As Integer = 1
                Dim getCountQuery As String = "SELECT IFNULL(MAX(CAST(BulkRef AS INTEGER)), 0) FROM Ordinary WHERE Date = @TodayDate"

                Using countCmd As New SQLiteCommand(getCountQuery, conn)
                    countCmd.Parameters.AddWithValue("@TodayDate", todayDate)
                    bulkRef = Convert.ToInt32(countCmd.ExecuteScalar()) + 1
                End Using

                Dim insertQuery As String = "INSERT INTO Ordinary (Type, Date, SenderName, SenderAddress, SenderPin, ReceiverName, ReceiverAddress, ReceiverPin, ArticleBarcode, BulkRef) VALUES (@Type, @Date, @SName, @SAddr, @SPin, @RName, @RAddr, @RPin, @Barcode, @BulkRef)"

                Using cmd As New SQLiteCommand(insertQuery, conn)
                    cmd.Parameters.AddWithValue("@Type", selectedType)
                    cmd.Parameters.AddWithValue("@Date", todayDate)
                    cmd.Parameters.AddWithValue("@SPin", senderPin)
                    cmd.Parameters.AddWithValue("@RPin", receiverPin)
                    cmd.Parameters.AddWithValue("@Barcode", barcode)
                    cmd.Parameters.AddWithValue("@BulkRef", bulkRef.ToString())

                    cmd.Parameters.AddWithValue("@SName", "SENDER")
                    cmd.Parameters.AddWithValue("@SAddr", "ADDRESS")
                    cmd.Parameters.AddWithValue("@RName", "RECEIVER")
                    cmd.Parameters.AddWithValue("@RAddr", "RADDRESS")

                    cmd.ExecuteNonQuery()
                End Using

                lblStatus1.Text = barcode & " Saved successfully"
                LoadArticlesGrid()
                ' Panel 2 clears the receiver pin as well as the barcode and moves focus to the
                ' pin box, so each article here starts with a new destination pin. Leaving the
                ' cleared box passes ValidatePincode because empty input is accepted.
                TBA2.Clear()
                TBT2.Clear()
                TBT2.Focus()
            Catch ex As Exception
                MessageBox.Show("Database Error: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Sub

    ' Silent background cleanup of older articles
    Private Sub DeleteOlderArticlesSilent()
        Dim path As String = System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = "Data Source=" & path & ";Version=3;"

        Dim todayDate As String = DateTime.Now.ToString("dd-MM-yyyy")

        ' Any row whose Date text differs from today's is removed, whatever its age. Rows with a
        ' NULL Date stay, because the comparison gives NULL for them. Errors are caught and
        ' ignored, so a failed cleanup does not interrupt the load.
        Dim query As String = "DELETE FROM Ordinary WHERE Date <> @TodayDate"
        Using conn As New SQLiteConnection(connStr)
            Try
                conn.Open()
                Using cmd As New SQLiteCommand(query, conn)
                    cmd.Parameters.AddWithValue("@TodayDate", todayDate)
                    cmd.ExecuteNonQuery()
                End Using
            Catch ex As Exception

            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Two confirmations are shown, each with No (Button2) as the default button, so pressing Enter
    ''' at either prompt cancels. Only Yes to both deletes the rows of every date.
    ''' </summary>
    Private Sub btnDeleteAll_Click(sender As Object, e As EventArgs) Handles btnDeleteAll.Click
        ' FIRST WARNING
        Dim msgResult1 As DialogResult = MessageBox.Show(
            "WARNING: This will permanently delete ALL articles from the database. Are you absolutely sure?",
            "CRITICAL WARNING",
            MessageBoxButtons.YesNo,
            MessageBoxIcon.Warning,
            MessageBoxDefaultButton.Button2
        )


        If msgResult1 = DialogResult.Yes Then
            ' FINAL CONFIRMATION
            Dim msgResult2 As DialogResult = MessageBox.Show(
                "Final verification: Are you 100% sure you want to clear the entire Data? This cannot be undone.",
                "Final Confirmation Required",
                MessageBoxButtons.YesNo,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button2
            )

            If msgResult2 = DialogResult.Yes Then
                Dim dbPath As String = System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
                Dim connStr As String = "Data Source=" & dbPath & ";Version=3;"

                Dim query As String = "DELETE FROM Ordinary"

                Using conn As New SQLiteConnection(connStr)
                    Try
                        conn.Open()
                        Using cmd As New SQLiteCommand(query, conn)

                            ' rowsAffected comes from the DELETE before VACUUM runs, so the
                            ' message reports the number of rows removed. The grid refresh
                            ' afterwards shows an empty list.
                            Dim rowsAffected As Integer = cmd.ExecuteNonQuery()

                            ' VACUUM rebuilds the whole SOLLAZA.db file to give the freed space back,
                            ' not only the Ordinary table.
                            Using vacCmd As New SQLiteCommand("VACUUM", conn)
                                vacCmd.ExecuteNonQuery()
                            End Using

                            MessageBox.Show($"Database completely cleared! Successfully purged {rowsAffected} record(s).", "Database Emptied", MessageBoxButtons.OK, MessageBoxIcon.Information)

                            LoadArticlesGrid()
                        End Using
                    Catch ex As Exception
                        MessageBox.Show("Database Error during complete purge: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Collects today's distinct types, then for each type fills a DataTable and, if it has rows,
    ''' builds a workbook through late-bound Excel automation and saves it to the Letters folder
    ''' under the startup folder. CreateObject needs Excel to be installed; otherwise it throws and
    ''' the catch reports the error.
    ''' </summary>
    Private Sub btnExportToday_Click(sender As Object, e As EventArgs) Handles btnExportToday.Click
        lblStatus.Text = "Starting export process..."
        ' Refresh repaints the label at once, because the export runs on the UI thread and the
        ' form would otherwise not repaint until it finishes.
        lblStatus.Refresh()

        Dim path As String = System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = "Data Source=" & path & ";Version=3;"

        Dim todayDate As String = DateTime.Now.ToString("dd-MM-yyyy")
        ' One timestamp is taken per run, so every file from a run shares the same suffix, and a
        ' run in a later second writes new files rather than replacing earlier ones.
        Dim timeStamp As String = DateTime.Now.ToString("ddMMyyyy_HHmmss")

        Dim lettersFolder As String = System.IO.Path.Combine(Application.StartupPath, "Letters")

        Dim generatedFiles As New List(Of String)
        Dim totalFilesGenerated As Integer = 0

        Try
            If Not Directory.Exists(lettersFolder) Then Directory.CreateDirectory(lettersFolder)

            Using conn As New SQLiteConnection(connStr)
                conn.Open()
                ' 1. Fetch ALL distinct Article Types scheduled for today
                Dim distinctTypes As New List(Of String)
                Dim getTypesQuery As String = "SELECT DISTINCT Type FROM Ordinary WHERE Date = @TodayDate"
                Using distinctCmd As New SQLiteCommand(getTypesQuery, conn)
                    distinctCmd.Parameters.AddWithValue("@TodayDate", todayDate)
                    Using reader As SQLiteDataReader = distinctCmd.ExecuteReader()
                        While reader.Read()
                            ' NULL types are skipped, so rows with no Type are never exported.
                            If Not reader.IsDBNull(0) Then
                                distinctTypes.Add(reader.GetString(0))
                            End If
                        End While
                    End Using
                End Using

                If distinctTypes.Count = 0 Then
                    lblStatus.Text = "Export cancelled: No records found for today."
                    MessageBox.Show("No articles found with today's date (" & todayDate & ") to export.", "No Data Found", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Returning here leaves the Using, which closes the connection; no summary or
                    ' folder window follows.
                    Return
                End If

                ' 2. Iterate through each unique Article Type and generate a separate file
                For Each artType In distinctTypes
                    lblStatus.Text = $"Processing category: {artType}..."
                    lblStatus.Refresh()
                    ' Slashes become underscores so that a type such as "A/B" yields a file name
                    ' rather than a subfolder path: "A_B-<stamp>.xls". A space, as in "Book Post",
                    ' is kept.
                    Dim safeArtType As String = artType.Replace("/", "_").Replace("\", "_").Trim()

                    Dim fileName As String = $"{safeArtType}-{timeStamp}.xls"

                    Dim filePath As String = System.IO.Path.Combine(lettersFolder, fileName)

                    ' Rows come out in insert order. Type is compared as stored, so each distinct
                    ' stored text forms its own group.
                    Dim queryExportToday As String = "SELECT   SenderName, SenderAddress, SenderPin,   ReceiverName, ReceiverAddress, ReceiverPin,   ArticleBarcode, BulkRef FROM Ordinary WHERE Date = @TodayDate AND Type = @ArtType ORDER BY rowid ASC"

                    Using cmd As New SQLiteCommand(queryExportToday, conn)
                        cmd.Parameters.AddWithValue("@TodayDate", todayDate)
                        cmd.Parameters.AddWithValue("@ArtType", artType)

                        Using adapter As New SQLiteDataAdapter(cmd)
                            Dim dt As New DataTable()
                            adapter.Fill(dt)

                            Dim rowCount = dt.Rows.Count

                            If rowCount > 0 Then
                                ' Each type starts its own Excel instance, which is quit and
                                ' released at the end of this block.
                                Dim excelApp As Object = CreateObject("Excel.Application")

                                Dim excelWorkbooks As Object = excelApp.Workbooks

                                Dim workbook As Object = excelWorkbooks.Add()

                                Dim worksheet As Object = workbook.Sheets(1)
                                worksheet.Name = "Sheet1"

                                ' Nine headers fill columns A to I, so the bold range below must
                                ' grow with them if a column is added.
                                Dim headers() As String = {"SERIAL NUMBER", "NAME OF SENDER", "SENDER ADDRESS", "SENDER PINCODE", "NAME OF RECEIVER", "RECEIVER ADDRESS", "RECEIVER PINCODE", "ARTICLE BARCODE", "BULK REFERENCE"}
                                For col As Integer = 0 To headers.Length - 1
                                    worksheet.Cells(1, col + 1) = headers(col)
                                Next
                                Dim headerRange As Object = worksheet.Range("A1", "I1")
                                headerRange.Font.Bold = True

                                ' Fill Data
                                For rowIndex As Integer = 0 To rowCount - 1
                                    Dim row As DataRow = dt.Rows(rowIndex)
                                    Dim excelRow As Integer = rowIndex + 2

                                    ' The serial restarts at 1 in each file, while BulkRef counts
                                    ' across all types for the day. With Letter at refs 1 and 3
                                    ' and SPC at ref 2, the Letter file shows serials 1, 2 with
                                    ' bulk references 1, 3.
                                    worksheet.Cells(excelRow, 1) = rowIndex + 1
                                    worksheet.Cells(excelRow, 2) = row("SenderName").ToString()
                                    worksheet.Cells(excelRow, 3) = row("SenderAddress").ToString()
                                    worksheet.Cells(excelRow, 4) = row("SenderPin").ToString()
                                    worksheet.Cells(excelRow, 5) = row("ReceiverName").ToString()
                                    worksheet.Cells(excelRow, 6) = row("ReceiverAddress").ToString()
                                    worksheet.Cells(excelRow, 7) = row("ReceiverPin").ToString()
                                    worksheet.Cells(excelRow, 8) = row("ArticleBarcode").ToString()
                                    worksheet.Cells(excelRow, 9) = row("BulkRef").ToString()
                                Next
                                ' Columns D and G hold the sender and receiver pins and are given
                                ' the text format.
                                worksheet.Columns(4).NumberFormat = "@"
                                worksheet.Columns(7).NumberFormat = "@"

                                Dim usedRange As Object = worksheet.UsedRange
                                usedRange.Columns.AutoFit()

                                ' Turning DisplayAlerts off lets SaveAs replace an existing file
                                ' of the same name without a prompt. 56 is Excel's xlExcel8, the
                                ' 97-2003 workbook format that matches the .xls extension.
                                excelApp.DisplayAlerts = False
                                workbook.SaveAs(filePath, FileFormat:=56)
                                workbook.Close(False)

                                ' COM objects are released from the innermost outward, and Quit
                                ' runs before the application object itself is released, so the
                                ' Excel process can end.
                                If System.Runtime.InteropServices.Marshal.IsComObject(usedRange) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(usedRange)
                                If System.Runtime.InteropServices.Marshal.IsComObject(headerRange) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(headerRange)
                                If System.Runtime.InteropServices.Marshal.IsComObject(worksheet) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(worksheet)
                                If System.Runtime.InteropServices.Marshal.IsComObject(workbook) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(workbook)
                                If System.Runtime.InteropServices.Marshal.IsComObject(excelWorkbooks) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(excelWorkbooks)
                                excelApp.Quit()
                                If System.Runtime.InteropServices.Marshal.IsComObject(excelApp) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(excelApp)

                                totalFilesGenerated += 1
                                ' Only types that produced rows add to the count and the summary
                                ' list.
                                generatedFiles.Add($"• {fileName} ({rowCount} articles)")
                            End If
                        End Using
                    End Using
                Next
            End Using
            lblStatus.Text = "Export successfully completed!"
            lblStatus.Refresh()
            Dim summaryFiles As String = String.Join(vbCrLf, generatedFiles)

            MessageBox.Show($"Export completed successfully!{vbCrLf}{vbCrLf}" &
                            $"Total Files Generated: {totalFilesGenerated}{vbCrLf}{vbCrLf}" &
                            $"Details of generated files:{vbCrLf}" &
                            $"{summaryFiles}{vbCrLf}{vbCrLf}" &
                            $"Location: {lettersFolder}",
                            "Export Status Summary", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Opens the Letters folder in Explorer once the summary message has been closed.
            Process.Start("explorer.exe", lettersFolder)

        Catch ex As Exception
            lblStatus.Text = "An error occurred during export!"
            lblStatus.Refresh()
            MessageBox.Show("An error occurred while generating reports: " & ex.Message, "Export Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
