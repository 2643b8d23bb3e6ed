' The form's Load handler maximizes the window, reads the LOT setting, fills the scheme-type and
' office combo boxes, and runs a series of table-creation and loading routines against SOLLAZA.db
' in the application folder. Each database routine builds the same path and opens its own
' short-lived connection, so no connection or state is shared between calls. The office lists come
' from BOnamesck with PO offices first, and the BO1 to BO20 buttons are shown according to the row
' count of BOFSI1. The keyboard handlers add digit shortcuts for choosing an office,
' Enter-to-next-control movement, and single-cell copy plus tab/newline paste for DgvSB5.
Imports System.Data.SQLite
Imports System.IO

Partial Public Class PBCover
    Inherits System.Windows.Forms.Form

    Private Sub PBCover_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        Me.WindowState = FormWindowState.Maximized

        ' This runs before the rest of setup and fills TextBox1 from the SystemConfig LOT row.
        Call LoadLotFolderPathFromConfig()

        ProgressBar1.Visible = False
        Me.pblable.Visible = False
        CheckBox1.Checked = True

        ' The date is formatted as two-digit day, two-digit month and four-digit year, separated
        ' by dashes.
        TBDate.Text = DateTime.Today.ToString("dd-MM-yyyy")

        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("NEW PB")
        ComboBox1.Items.Add("FPB")
        If ComboBox1.Items.Count > 0 Then
            ComboBox1.SelectedIndex = 0
        End If

        ComboBox11.Items.Clear()
        ComboBox11.Items.Add("NEW PB")
        ComboBox11.Items.Add("FPB")
        If ComboBox11.Items.Count > 0 Then
            ComboBox11.SelectedIndex = 0
        End If

        ' Tables are created before the loaders that follow, so those loaders find the tables
        ' present even on a fresh database.
        CreateSchemesTable()
        CreatePassbookPrintConfigTable()
        CreatePassbookPrintConfigTable5A()
        CreatePrinterConfigTable()
        LoadPrinters()
        LoadPrinter()
        LoadSB5Schemes()
        LoadSB5Achemes()
        CreateMultiEntryTable1()
        CreateBOFSI1Table()


        CBOffice1.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        CBOffice1.AutoCompleteSource = AutoCompleteSource.ListItems
        CBOffice2.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        CBOffice2.AutoCompleteSource = AutoCompleteSource.ListItems


        TBsch.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        TBsch.AutoCompleteSource = AutoCompleteSource.ListItems
        ' The first scheme is preselected only when the earlier loaders added entries; an empty
        ' list keeps no selection.
        If TBsch.Items.Count > 0 Then
            TBsch.SelectedIndex = 0
        End If

        TBsch1.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        TBsch1.AutoCompleteSource = AutoCompleteSource.ListItems
        If TBsch1.Items.Count > 0 Then
            TBsch1.SelectedIndex = 0
        End If

        Try
            Dim dbPath As String = IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
            Dim connStr As String = "Data Source=" & dbPath & ";Version=3;"

            ' When the database file is missing, both office lists are left as they are and no
            ' message is shown here.
            If File.Exists(dbPath) Then
                Using conn As New SQLiteConnection(connStr)
                    conn.Open()


                    ' The CASE expression gives PO rows key 0 and all others key 1, so PO offices
                    ' come first. Within each group, offices sort by name; for example, a PO named
                    ' "X" and a BO named "A" list as X, then A.
                    Dim sql As String = "SELECT [Name of the BO] FROM BOnamesck ORDER BY CASE WHEN [Office Type]='PO' THEN 0 ELSE 1 END, [Name of the BO]"
                    Using cmd As New SQLiteCommand(sql, conn)
                        Using reader As SQLiteDataReader = cmd.ExecuteReader()

                            ' Both lists are cleared only once the query has succeeded, so a
                            ' failed query leaves their previous contents in place.
                            CBOffice1.Items.Clear()
                            CBOffice2.Items.Clear()

                            While reader.Read()
                                Dim boName As String = reader("Name of the BO").ToString()
                                CBOffice1.Items.Add(boName)
                                CBOffice2.Items.Add(boName)
                            End While
                        End Using
                    End Using
                End Using
            End If


        Catch ex As Exception
            ' A database error only shows a message; the rest of the Load handler still runs.
            MsgBox("Database error: " & ex.Message, MsgBoxStyle.Critical)
        End Try
        CreateBOnewaccTable()
        Load50RowsToGrid()
        LoadButtonTextFromDatabase()
        UpdateButtonVisibilityBasedOnBO()
        LoadBOCodesToTextboxes()
        GroupBox3.Visible = False
        DgvSB5.MultiSelect = True
        DgvSB5.SelectionMode = DataGridViewSelectionMode.CellSelect
        DgvSB5.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText

        ' Index 0 picks the first office, which is a PO if one exists; -1 leaves the box with no
        ' selection.
        If CBOffice1.Items.Count > 0 Then
            CBOffice1.SelectedIndex = 0
        Else
            CBOffice1.SelectedIndex = -1
        End If

        If CBOffice2.Items.Count > 0 Then
            CBOffice2.SelectedIndex = 0
        Else
            CBOffice2.SelectedIndex = -1
        End If

        ' KeyPreview lets the form's KeyDown handler see keys before the focused control, which
        ' the Enter and Ctrl+C handling below depends on.
        Me.KeyPreview = True

        UpdateLblSB5()
        UpdateLblSB5A()

    End Sub


    Private Sub CBOffice1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CBOffice1.KeyPress

        ' Only printable characters are considered, so editing keys keep their normal behaviour.
        If e.KeyChar <> ChrW(Keys.Back) AndAlso Not Char.IsControl(e.KeyChar) Then
            Dim keyChar As Char = e.KeyChar
            Dim serialNumber As Integer
            Dim input As String = keyChar.ToString()


            ' Each keypress is one character, so only digits 1 to 9 can select an item; pressing
            ' "3" selects index 2. A 0, or a digit larger than the item count, falls through to
            ' normal typing.
            If Char.IsDigit(e.KeyChar) AndAlso Integer.TryParse(input, serialNumber) AndAlso serialNumber >= 1 AndAlso serialNumber <= CBOffice1.Items.Count Then

                CBOffice1.SelectedIndex = serialNumber - 1

                CBOffice1.SelectionStart = CBOffice1.Text.Length
                CBOffice1.SelectionLength = 0


                ' Marking the key as handled stops the digit from also being inserted into the
                ' combo box text.
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Missing or null LOT values clear TextBox1, while a missing database file leaves it
    ''' untouched.
    ''' </summary>
    Public Sub LoadLotFolderPathFromConfig()

        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")

        If Not File.Exists(dbPath) Then Exit Sub

        Dim connectionString As String = $"Data Source={dbPath};Version=3;"

        Try
            Using conn As New SQLiteConnection(connectionString)
                conn.Open()

                Dim query As String = "SELECT Value FROM SystemConfig WHERE Key = 'LOT' LIMIT 1;"

                Using cmd As New SQLiteCommand(query, conn)
                    Dim result As Object = cmd.ExecuteScalar()

                    If result IsNot Nothing AndAlso Not IsDBNull(result) Then
                        TextBox1.Text = result.ToString()
                    Else
                        TextBox1.Text = String.Empty
                    End If
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show("Error loading LOT folder configuration: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    Private Sub CBOffice2_KeyDown(sender As Object, e As KeyEventArgs) Handles CBOffice2.KeyDown

        If e.KeyCode = Keys.Back Then

        ElseIf e.KeyCode = Keys.Back Then

        End If

    End Sub


    ''' <summary>
    ''' CREATE TABLE IF NOT EXISTS makes repeated calls harmless, but an existing BOnewacc table
    ''' keeps its current columns even if they differ from this list.
    ''' </summary>
    Private Sub CreateBOnewaccTable()
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        If Not File.Exists(dbPath) Then
            MessageBox.Show("SOLLAZA.db not found.", "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        Dim connStr As String = "Data Source=" & dbPath & ";Version=3;"

        Try
            Using conn As New SQLiteConnection(connStr)
                conn.Open()
                Dim createTableSql As String = "CREATE TABLE IF NOT EXISTS [BOnewacc] (" &
                                               "[SNo] INTEGER, " &
                                               "[Type] TEXT, " &
                                               "[Account No] TEXT, " &
                                               "[Scheme] TEXT, " &
                                               "[Tran ID] TEXT, " &
                                               "[Value Date] TEXT, " &
                                               "[BO ID] TEXT, " &
                                               "[Deposit] INTEGER, " &
                                               "[Wdl] INTEGER, " &
                                               "[Trans Type] TEXT, " &
                                               "[DI] TEXT, " &
                                               "[RefNo] TEXT, " &
                                               "[Rebate] TEXT" &
                                               ")"
                Using cmd As New SQLiteCommand(createTableSql, conn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show("Error creating BOnewacc table." & vbCrLf & vbCrLf & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Ctrl+C copies only the current cell's value. An empty value leaves the clipboard unchanged,
    ''' but the key is still consumed.
    ''' </summary>
    Private Sub PBCover_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If e.Control AndAlso e.KeyCode = Keys.C AndAlso DgvSB5.Focused AndAlso DgvSB5.CurrentCell IsNot Nothing Then
            If DgvSB5.CurrentCell.Value IsNot Nothing AndAlso DgvSB5.CurrentCell.Value.ToString() <> "" Then
                Clipboard.Clear()
                Clipboard.SetText(DgvSB5.CurrentCell.Value.ToString())
            End If
            e.Handled = True
            e.SuppressKeyPress = True
        End If

        ' SelectNextControl moves forward through tab stops, including nested controls, and wraps
        ' to the first control after the last. Suppressing the key stops the Enter press from
        ' reaching the control that had focus.
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            e.Handled = True
            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        End If


    End Sub

    Private Sub DgvSB5_KeyDown(sender As Object, e As KeyEventArgs) Handles DgvSB5.KeyDown

        ' Unlike the form-level handler, this copies any non-null value, even an empty string.
        If e.Control AndAlso e.KeyCode = Keys.C Then
            If DgvSB5.CurrentCell IsNot Nothing AndAlso DgvSB5.CurrentCell.Value IsNot Nothing Then
                Clipboard.Clear()
                Clipboard.SetText(DgvSB5.CurrentCell.Value.ToString())
            End If
            e.Handled = True
            e.SuppressKeyPress = True

        ElseIf e.Control AndAlso e.KeyCode = Keys.V Then
            PasteClipboardData()
            e.Handled = True
            e.SuppressKeyPress = True
        End If

    End Sub

    ''' <summary>
    ''' Pasting starts at the first entry of SelectedCells and fills rightward and downward from
    ''' that cell.
    ''' </summary>
    Private Sub PasteClipboardData()
        Try
            Dim clipboardText As String = Clipboard.GetText()

            If String.IsNullOrEmpty(clipboardText) Then
                Exit Sub
            End If

            ' Splitting on both CR and LF and dropping empty entries turns "a<TAB>b CRLF c<TAB>d"
            ' into two rows, but it also drops blank lines that were meant as empty rows.
            Dim clipboardRows As String() = clipboardText.Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)

            If clipboardRows.Length = 0 Then Exit Sub

            If DgvSB5.SelectedCells.Count = 0 Then Exit Sub

            Dim targetRowIndex As Integer = DgvSB5.SelectedCells(0).RowIndex
            Dim targetColumnIndex As Integer = DgvSB5.SelectedCells(0).ColumnIndex

            For rowIndex As Integer = 0 To clipboardRows.Length - 1
                ' Rows past the end are skipped when user row adding is off.
                Dim currentDgvRow As Integer = targetRowIndex + rowIndex

                ' With user row adding on, the last row is the new-row placeholder, so a row is
                ' added before it is filled.
                If currentDgvRow < DgvSB5.Rows.Count OrElse DgvSB5.AllowUserToAddRows Then
                    If currentDgvRow >= DgvSB5.Rows.Count - 1 AndAlso DgvSB5.AllowUserToAddRows Then
                        DgvSB5.Rows.Add()
                    End If

                    ' Tabs separate the cells. With an anchor in column 2, three values go to
                    ' columns 2, 3 and 4. A value is dropped when its column is past the last one
                    ' or is read-only, and later values keep their own column positions.
                    Dim cells As String() = clipboardRows(rowIndex).Split(ControlChars.Tab)

                    For cellIndex As Integer = 0 To cells.Length - 1
                        Dim currentColumnIndex As Integer = targetColumnIndex + cellIndex

                        If currentColumnIndex < DgvSB5.Columns.Count AndAlso Not DgvSB5.Columns(currentColumnIndex).ReadOnly Then
                            DgvSB5.Rows(currentDgvRow).Cells(currentColumnIndex).Value = cells(cellIndex)
                        End If
                    Next
                End If
            Next

        Catch ex As Exception
            ' An exception stops the paste part-way, and rows already written keep their new
            ' values.
            MessageBox.Show("Error pasting data: " & ex.Message, "Paste Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The number of visible BO buttons follows the row count of BOFSI1. For example, 3 rows show
    ''' BO1 to BO3 and hide BO4 to BO20, and any count of 20 or more shows all twenty.
    ''' </summary>
    Private Sub UpdateButtonVisibilityBasedOnBO()

        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"

        Dim boCount As Integer = 0

        ' This method has no Try block, so a failure opening the database or querying BOFSI1
        ' propagates out to the Load handler.
        Using conn As New SQLiteConnection(connectionString)
            conn.Open()
            Dim query As String = "SELECT COUNT(*) FROM BOFSI1"
            Using cmd As New SQLiteCommand(query, conn)
                boCount = Convert.ToInt32(cmd.ExecuteScalar())
            End Using
        End Using

        For i As Integer = 1 To 20

            ' The recursive Find also searches nested containers, and only the first control with
            ' a matching name is changed. A missing button name is simply skipped.
            Dim foundButtons As Control() = Me.Controls.Find("BO" & i.ToString(), True)

            If foundButtons.Length > 0 Then

                If i <= boCount Then
                    foundButtons(0).Visible = True
                Else
                    foundButtons(0).Visible = False
                End If
            End If
        Next

    End Sub


End Class
