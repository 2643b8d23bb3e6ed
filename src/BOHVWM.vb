' Windows form over the BOHVW table in SOLLAZA.db, a SQLite file beside the executable. It shows
' the table in a read-only grid ordered by memo date, exports it to a timestamped Excel workbook
' in a Letters folder through Excel interop, and deletes every row for one memo date after the
' user confirms. Each handler builds its own connection string from the same path and opens its
' own connection, so the handlers share no data, only the form's controls. Load maximizes the form
' and centres Panel1, and every later resize centres it again.
Imports System.Data.SQLite
Imports System.IO
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar

Public Class BOHVWM
    ' Show all HVW data into dgvBOHVWU grid
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"

        Try
            Using conn As New SQLiteConnection(connectionString)
                conn.Open()

                ' Date of Memo is stored as dd-MM-yyyy text, so the substrings rebuild it as
                ' yyyy-MM-dd for Date() to sort by calendar order: "05-03-2024" becomes
                ' "2024-03-05". A value in any other shape gives NULL, and those rows sort first.
                ' Memo No is cast so that "10" follows "9" instead of "1".
                Dim query As String = "SELECT [SlNo], [Memo No], [Account Number], [Date of Transaction], [Amount of Transaction], [Name of the BO], [Date of Memo], [Received back on], [Result of Verification], [Reminder1], [Reminder2], [Sign of SOLLAZA], [To] FROM BOHVW ORDER BY Date(substr([Date of Memo],7,4) || '-' || substr([Date of Memo],4,2) || '-' || substr([Date of Memo],1,2)) ASC, CAST([Memo No] AS INTEGER) ASC"
                Using da As New SQLiteDataAdapter(query, conn)
                    Dim dt As New DataTable()
                    da.Fill(dt)

                    dgvBOHVWU.DataSource = dt

                    With dgvBOHVWU
                        ' Sizes the columns once to the data just bound; setting
                        ' AutoSizeColumnsMode below keeps them sized as content changes.
                        .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
                        .AllowUserToAddRows = False
                        .AllowUserToDeleteRows = False
                        ' The grid is for viewing only; rows change only through the delete
                        ' handler below.
                        .ReadOnly = True
                        .MultiSelect = False
                        .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                        .DefaultCellStyle.Font = New Drawing.Font("Segoe UI", 10, FontStyle.Bold)
                        .ColumnHeadersDefaultCellStyle.Font = New Drawing.Font("Segoe UI", 10, FontStyle.Bold)
                        .RowHeadersVisible = False
                        .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                    End With
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show("Error loading data: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs)
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"
        Dim dtHVW As New DataTable()
        Label3.Visible = True
        Try
            ' --- 1. Load Data ---
            Using conn As New SQLiteConnection(connectionString)

                Dim queryHVW As String = "SELECT [SlNo], [Memo No], [Account Number], [Date of Transaction], [Amount of Transaction], [Name of the BO], [Date of Memo], [Received back on], [Result of Verification], [Reminder1], [Reminder2], [Sign of SOLLAZA], [To] FROM BOHVW ORDER BY [SlNo] ASC"
                Using da As New SQLiteDataAdapter(queryHVW, conn)
                    da.Fill(dtHVW)
                End Using
            End Using

            If dtHVW.Rows.Count = 0 Then
                MessageBox.Show("No data found to export!", "Export Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' --- 2. Create Excel File ---
            Dim folderPath As String = Path.Combine(Application.StartupPath, "Letters")
            If Not Directory.Exists(folderPath) Then
                Directory.CreateDirectory(folderPath)
            End If

            Dim fileName As String = "HVW_Data_" & Date.Now.ToString("ddMMyyyy_HHmmss") & ".xlsx"
            Dim filePath As String = Path.Combine(folderPath, fileName)

            Dim excelApp As New Microsoft.Office.Interop.Excel.Application
            Dim workbook As Microsoft.Office.Interop.Excel.Workbook = excelApp.Workbooks.Add()
            Dim worksheet As Microsoft.Office.Interop.Excel.Worksheet = workbook.Sheets(1)

            ' Add headers
            For col As Integer = 0 To dtHVW.Columns.Count - 1
                worksheet.Cells(1, col + 1) = dtHVW.Columns(col).ColumnName
            Next

            ' --- 3. Add Data ---
            For row As Integer = 0 To dtHVW.Rows.Count - 1
                For col As Integer = 0 To dtHVW.Columns.Count - 1
                    Dim columnName = dtHVW.Columns(col).ColumnName
                    ' Special formatting for Account Number as text
                    If columnName = "Account Number" Then
                        worksheet.Cells(row + 2, col + 1).NumberFormat = "@"
                        worksheet.Cells(row + 2, col + 1).Value = "'" & dtHVW.Rows(row)(col).ToString()

                        ' Handle date columns
                    ElseIf columnName = "Date of Transaction" OrElse columnName = "Date of Memo" OrElse
                                  columnName = "Received back on" OrElse columnName = "Reminder1" OrElse
                                  columnName = "Reminder2" Then
                        Dim dateValue As DateTime
                        If DateTime.TryParse(dtHVW.Rows(row)(col).ToString(), dateValue) Then
                            worksheet.Cells(row + 2, col + 1).Value = dateValue.ToString("dd-MM-yyyy")
                        Else
                            worksheet.Cells(row + 2, col + 1).Value = dtHVW.Rows(row)(col).ToString()
                        End If
                    Else
                        worksheet.Cells(row + 2, col + 1).Value = dtHVW.Rows(row)(col).ToString()
                    End If
                Next
            Next

            worksheet.Columns.AutoFit()
            workbook.SaveAs(filePath)

            Label3.Text = "Opening Excel file..."
            Label3.Refresh()
            Application.DoEvents()

            excelApp.Visible = True
            excelApp.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlMaximized
            workbook.Activate()

            Label3.Text = "Export completed successfully."
            Label3.Refresh()
            Label3.Visible = False
            MessageBox.Show("Data exported successfully to:" & vbCrLf & filePath, "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show("Export failed: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BOHVWM_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Label3 is the export status line and stays hidden until an export starts.
        Label3.Visible = False
        ' Maximize window and center Panel1
        Me.WindowState = FormWindowState.Maximized
        CenterPanel()
    End Sub

    ''' <summary>
    ''' Exports the whole table in SlNo order to Letters\HVW_Data_&lt;ddMMyyyy_HHmmss&gt;.xlsx, then
    ''' leaves Excel open and visible on the saved workbook.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"
        Dim dtHVW As New DataTable()
        ' Declared outside the Try so the Catch block can reach a half-built Excel instance.
        Dim excelApp As Microsoft.Office.Interop.Excel.Application = Nothing
        Label3.Visible = True
        Try
            '  1. Fetch data from SQLite
            Using conn As New SQLiteConnection(connectionString)
                Dim queryHVW As String = "SELECT [SlNo], [Memo No], [Account Number], [Date of Transaction], [Amount of Transaction], [Name of the BO], [Date of Memo], [Received back on], [Result of Verification], [Reminder1], [Reminder2], [Sign of SOLLAZA], [To] FROM BOHVW ORDER BY [SlNo] ASC"

                Using da As New SQLiteDataAdapter(queryHVW, conn)
                    da.Fill(dtHVW)
                End Using
            End Using

            If dtHVW.Rows.Count = 0 Then
                ' Hides the status label before leaving, because it was shown at the start of the
                ' click.
                Label3.Visible = False
                MessageBox.Show("No data found to export!", "Export Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            '  2. Create Excel file
            Dim folderPath As String = Path.Combine(Application.StartupPath, "Letters")
            ' The folder is created on first use; CreateDirectory also builds any missing parent
            ' folders.
            If Not Directory.Exists(folderPath) Then
                Directory.CreateDirectory(folderPath)
            End If

            ' The name is stamped to the second, for example HVW_Data_05032024_143015.xlsx.
            Dim fileName As String = "HVW_Data_" & Date.Now.ToString("ddMMyyyy_HHmmss") & ".xlsx"
            Dim filePath As String = Path.Combine(folderPath, fileName)

            excelApp = New Microsoft.Office.Interop.Excel.Application
            Dim workbook As Microsoft.Office.Interop.Excel.Workbook = excelApp.Workbooks.Add()
            Dim worksheet As Microsoft.Office.Interop.Excel.Worksheet = workbook.Sheets(1)

            '  Add header row
            For col As Integer = 0 To dtHVW.Columns.Count - 1
                ' Excel cells are 1-based and row 1 holds the headers. DataTable column 0
                ' therefore goes to sheet column 1, and DataTable row 0 goes to sheet row 2 in the
                ' loop below.
                worksheet.Cells(1, col + 1) = dtHVW.Columns(col).ColumnName
            Next

            Dim allowedFormats() As String = {"dd-MM-yyyy", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss"}

            '  Add data rows
            For row As Integer = 0 To dtHVW.Rows.Count - 1
                For col As Integer = 0 To dtHVW.Columns.Count - 1

                    Dim columnName = dtHVW.Columns(col).ColumnName

                    If columnName = "Account Number" Then

                        ' The text format plus the leading apostrophe stop Excel from turning a
                        ' long account number into a numeric value, which could drop leading zeros
                        ' or switch to scientific notation.
                        worksheet.Cells(row + 2, col + 1).NumberFormat = "@"
                        worksheet.Cells(row + 2, col + 1).Value = "'" & dtHVW.Rows(row)(col).ToString()

                    ElseIf columnName = "Date of Transaction" OrElse columnName = "Date of Memo" OrElse columnName = "Received back on" OrElse columnName = "Reminder1" OrElse columnName = "Reminder2" Then

                        ' Dates are copied as the stored text, only trimmed, and the cell is
                        ' formatted as text. Excel then cannot reinterpret dd-MM-yyyy by the
                        ' machine's locale, for example by reading 05-03 as May 3.
                        Dim rawDate As String = dtHVW.Rows(row)(col).ToString().Trim()

                        worksheet.Cells(row + 2, col + 1).NumberFormat = "@"
                        worksheet.Cells(row + 2, col + 1).Value = rawDate
                    Else
                        ' Every other column, the amount included, is written through ToString, so
                        ' DBNull becomes an empty cell.
                        worksheet.Cells(row + 2, col + 1).Value = dtHVW.Rows(row)(col).ToString()
                    End If
                Next
            Next

            worksheet.Columns.AutoFit()
            workbook.SaveAs(filePath)

            Label3.Text = "Opening Excel file..."
            Label3.Refresh()
            ' Lets the label repaint before Excel takes focus, since the export runs on the UI
            ' thread.
            Application.DoEvents()
            ' On success the Excel process is handed to the user and left running; it is not quit
            ' or released here.
            excelApp.Visible = True
            excelApp.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlMaximized
            workbook.Activate()

            Label3.Text = "Export completed successfully."
            Label3.Refresh()
            Label3.Visible = False

            MessageBox.Show("Data exported successfully to:" & vbCrLf & filePath, "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            ' The status label is hidden on failure as well, so it never stays on screen after an
            ' error.
            Label3.Visible = False
            ' A hidden Excel instance left from a failed export is closed without saving.
            If excelApp IsNot Nothing Then
                Try
                    ' Only an instance the user has not yet seen is closed. Once Excel has been
                    ' made visible, the workbook belongs to the user and is left open.
                    If Not excelApp.Visible Then
                        ' Without this, Quit would raise a save prompt for the unsaved workbook.
                        excelApp.DisplayAlerts = False
                        excelApp.Quit()
                        System.Runtime.InteropServices.Marshal.ReleaseComObject(excelApp)
                    End If
                Catch
                End Try
            End If
            ' The inner empty Catch swallows cleanup errors so that this message still reports the
            ' original export error.
            MessageBox.Show("Export failed: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub CenterPanel()

        Panel1.Dock = DockStyle.Fill
        Panel1.Anchor = AnchorStyles.None
        ' Integer division places the panel in the middle of the client area: with a 1200-wide
        ' client and an 800-wide panel, Left is (1200 - 800) \ 2 = 200.
        Panel1.Left = (Me.ClientSize.Width - Panel1.Width) \ 2
        Panel1.Top = (Me.ClientSize.Height - Panel1.Height) \ 2
        ' Prevent negative top position
        If Panel1.Top < 0 Then Panel1.Top = 0
    End Sub

    Private Sub BOHVWM_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' Runs for every size change, including the maximize done in Load, so the panel stays
        ' centred.
        Call CenterPanel()
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub

    ''' <summary>
    ''' Deletes all BOHVW rows whose Date of Memo equals the typed date. It counts the rows first so
    ''' the confirmation can state how many will go.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        ' ------------------------------------------------------------------
        ' Validate date format: dd-MM-yyyy
        ' ------------------------------------------------------------------
        Dim parsedDate As Date
        ' Exact parsing rejects shapes such as "5-3-2024" or "05/03/2024". parsedDate itself is
        ' not used after this; the query compares the trimmed text.
        If Not Date.TryParseExact(TBdate.Text.Trim(), "dd-MM-yyyy",
                                  System.Globalization.CultureInfo.InvariantCulture,
                                  Globalization.DateTimeStyles.None, parsedDate) Then

            MsgBox("Please enter a valid Date of Memo in DD-MM-YYYY format.",
                   MsgBoxStyle.Exclamation, "Invalid Date")
            TBdate.Focus()
            Exit Sub
        End If

        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = "Data Source=" & dbPath & ";Version=3;"

        Try
            Using conn As New SQLiteConnection(connStr)
                conn.Open()

                ' Count matching rows
                Dim cnt As Integer
                Using countCmd As New SQLiteCommand("SELECT COUNT(*) FROM BOHVW WHERE [Date of Memo]=@MemoDate", conn)
                    ' The match is plain text equality with the stored value. The date must be
                    ' entered exactly as the table holds it, for example "05-03-2024".
                    countCmd.Parameters.AddWithValue("@MemoDate", TBdate.Text.Trim())

                    cnt = Convert.ToInt32(countCmd.ExecuteScalar())
                End Using

                ' Exits before asking anything when no row matches, so the user is never asked to
                ' confirm a delete of zero rows.
                If cnt = 0 Then
                    MsgBox("No records found for Date of Memo : " & TBdate.Text, MsgBoxStyle.Information, "No Data")
                    Exit Sub
                End If

                ' ------------------------------------------------------------------
                ' Confirmation message
                ' ------------------------------------------------------------------
                Dim ans As MsgBoxResult = MsgBox(
                    "A total of " & cnt & " record(s) for Date of Memo " &
                    TBdate.Text & " will be deleted." & vbCrLf & vbCrLf &
                    "Do you want to continue?",
                    MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                    "Confirm Delete"
                )

                ' A YesNo box can only return Yes or No, so any other result goes on to delete.
                If ans = MsgBoxResult.No Then Exit Sub

                ' Delete rows
                Using delCmd As New SQLiteCommand("DELETE FROM BOHVW WHERE [Date of Memo]=@MemoDate", conn)
                    delCmd.Parameters.AddWithValue("@MemoDate", TBdate.Text.Trim())

                    ' ExecuteNonQuery returns the number of rows removed, and that number is what
                    ' gets reported. It can differ from the count shown if the table changed
                    ' between the two commands.
                    Dim rows As Integer = delCmd.ExecuteNonQuery()

                    MsgBox(rows & " record(s) deleted successfully.",
                           MsgBoxStyle.Information, "Delete Completed")
                End Using
            End Using

        Catch ex As Exception
            ' Connection, count and delete errors all end here, and the form stays open.
            MsgBox("Error : " & ex.Message, MsgBoxStyle.Critical, "Database Error")
        End Try


    End Sub
End Class
