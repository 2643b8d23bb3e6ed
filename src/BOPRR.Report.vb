' Records cancelled receipt entries in the BOPRC table, shows that table in DataGridView2, and
' builds Excel index registers from the BOPR table for a chosen office and date range. The cancel
' handler checks its inputs, inserts one row through the shared Conn and then calls LoadBOPRCData
' to rebind the grid. Changing CBOffice4 also rebinds the grid. Button7_Click checks the office
' and a dd-MM-yyyy date range before calling GenerateBOPRReport_Fast. GenerateBOPRReport loops
' over three fixed codes, reads each code's rows with GetBOPRData on a separate connection, and
' writes them with ExportBOToExcel, which moves a row counter shared through ByRef.
Imports System.Data.SQLite
Partial Public Class BOPRR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads every BOPRC row, with no filter, into a new DataTable and binds it, then reapplies the
    ''' grid styling on each call. On any error a message box is shown and the grid keeps its
    ''' previous source.
    ''' </summary>
    Private Sub LoadBOPRCData()
        Try
            ' Conn is opened only when it is not already open, and it is left open afterwards for
            ' the other handlers.
            If Conn.State <> ConnectionState.Open Then Conn.Open()

            Dim query As String = "SELECT * FROM BOPRC"
            Dim dt As New DataTable()

            Using cmd As New SQLiteCommand(query, Conn)
                Using adapter As New SQLiteDataAdapter(cmd)
                    adapter.Fill(dt)
                End Using
            End Using

            ' Auto-sizing is off while the new table is bound and is switched to AllCells
            ' afterwards, so column widths are fitted to the loaded rows.
            DataGridView2.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            DataGridView2.DataSource = dt

            With DataGridView2
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                .DefaultCellStyle.Font = New Font("Segoe UI", 12)
                .ColumnHeadersDefaultCellStyle.Font = New Font("Segoe UI", 9, FontStyle.Bold)
                .RowTemplate.Height = 25
            End With

        Catch ex As Exception
            MsgBox("Error loading Cancelled Receipts: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btncancelled_Click(sender As Object, e As EventArgs) Handles btncancelled.Click
        ' Only these four fields are required, and whitespace-only text counts as empty. Remarks
        ' may be blank.
        If CBPRType.Text.Trim() = "" OrElse
       CBOffice4.Text.Trim() = "" OrElse
       TBRno4.Text.Trim() = "" OrElse
       TBRBno4.Text.Trim() = "" Then

            MsgBox("Please fill all required fields for cancellation.", vbExclamation)
            Exit Sub
        End If

        Try
            If Conn.State <> ConnectionState.Open Then Conn.Open()

            Dim insertQuery As String =
            "INSERT INTO BOPRC (PRType, BOName, BookNo, PRNo, Remarks) VALUES (@PRType, @BOName, @BookNo, @PRNo, @Remarks)"

            Using cmd As New SQLiteCommand(insertQuery, Conn)
                With cmd.Parameters
                    .AddWithValue("@PRType", CBPRType.Text.Trim())
                    .AddWithValue("@BOName", CBOffice4.Text.Trim())
                    ' Integer.Parse throws on text such as "12a" or on values outside Integer
                    ' range. The Catch below reports this, and no row is inserted because the
                    ' parse runs before ExecuteNonQuery.
                    .AddWithValue("@BookNo", Integer.Parse(TBRBno4.Text.Trim()))
                    .AddWithValue("@PRNo", Integer.Parse(TBRno4.Text.Trim()))
                    .AddWithValue("@Remarks", CBremarks4.Text.Trim())
                End With
                cmd.ExecuteNonQuery()
            End Using

            MsgBox("Receipt cancelled and saved successfully!", vbInformation)

            ' Rebinds the whole table so the new row appears in the grid.
            LoadBOPRCData()

            ' Clear input fields
            TBRno4.Clear()
            ' Only the two number fields are cleared, so type, office and remarks stay filled for
            ' the next entry.
            TBRBno4.Clear()
        Catch ex As Exception
            MsgBox("Error saving cancellation: " & ex.Message, vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Returns the Value column for the key as text. A missing key, a NULL value (DBNull gives an
    ''' empty string) or a query error all give "". The Open call sits outside the Try, so a failure
    ''' to open the connection reaches the caller.
    ''' </summary>
    Private Function GetConfigValue(key As String) As String
        If Conn.State <> ConnectionState.Open Then Conn.Open()
        Try
            Dim sql As String = "SELECT Value FROM SystemConfig WHERE Key = @Key"
            Using cmd As New SQLiteCommand(sql, Conn)
                cmd.Parameters.AddWithValue("@Key", key)
                Dim result = cmd.ExecuteScalar()
                If result IsNot Nothing Then
                    Return result.ToString()
                End If
            End Using
        Catch ex As Exception
            Return ""
        End Try
        Return ""
    End Function

    Private Sub CBOffice4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBOffice4.SelectedIndexChanged
        ' The selected office is not passed on, so every change reloads the full table.
        LoadBOPRCData()
    End Sub

    Private Sub GroupBox4_Enter(sender As Object, e As EventArgs) Handles GroupBox4.Enter

    End Sub

    Private Sub GroupBox3_Enter(sender As Object, e As EventArgs) Handles GroupBox3.Enter

    End Sub

    ' Function to get BOPR data for a specific BO and date range
    Private Function GetBOPRData(boType As String, office As String, fromDate As Date, toDate As Date) As DataTable
        ' BETWEEN includes both ends, so rows on the from date and on the to date are returned.
        ' date(Date1) drops any time part, so a time late on the last day still matches. A Date1
        ' value that SQLite's date() cannot read gives NULL and that row is left out.
        Dim dt As New DataTable()
        Dim query As String = _
            "SELECT PRType, BOName, Date, PRNo, BookNo, Remarks, Date1 " & _
            "FROM BOPR " & _
            "WHERE PRType = @bo AND BOName = @office AND date(Date1) BETWEEN date(@fromDate) AND date(@toDate) " & _
            "ORDER BY Date1, PRNo"

        ' Each call opens its own connection to SOLLAZA.db in the startup folder and closes it on
        ' exit, so the shared Conn is not used here.
        Using sqlConn As New SQLiteConnection("Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;")
            sqlConn.Open()
            Using cmd As New SQLiteCommand(query, sqlConn)
                cmd.Parameters.AddWithValue("@bo", boType)
                cmd.Parameters.AddWithValue("@office", office)
                ' Both bounds are passed as yyyy-MM-dd text, the form that date() reads and
                ' returns.
                cmd.Parameters.AddWithValue("@fromDate", fromDate.ToString("yyyy-MM-dd"))
                cmd.Parameters.AddWithValue("@toDate", toDate.ToString("yyyy-MM-dd"))
                Using adapter As New SQLiteDataAdapter(cmd)
                    adapter.Fill(dt)
                End Using
            End Using
        End Using
        Return dt
    End Function

    ' Generate BOPR report in a new Excel workbook
    Private Sub GenerateBOPRReport()
        Dim fromDate As Date, toDate As Date
        ' The return values are not checked. Text that does not match dd-MM-yyyy leaves the date
        ' at its default value, and the current culture is used.
        Date.TryParseExact(TBFrom.Text, "dd-MM-yyyy", Nothing, Globalization.DateTimeStyles.None, fromDate)
        Date.TryParseExact(TBTo.Text, "dd-MM-yyyy", Nothing, Globalization.DateTimeStyles.None, toDate)
        Dim office As String = CBOffice11.Text

        ' List of BOs to process
        Dim boList As String() = {"SB26", "SB28", "MS87"}

        ' Create new Excel application
        Dim xlApp As Object = CreateObject("Excel.Application")
        Dim xlWB As Object = xlApp.Workbooks.Add()
        Dim xlWS As Object = xlWB.Sheets(1)

        ' Starts at the first row and passes by reference through each ExportBOToExcel call, so
        ' each code's block begins below the one before it.
        Dim currentRow As Integer = 1

        Try
            ' Set Excel to visible
            xlApp.Visible = True
            ' Screen updating is turned off during the writes and turned back on in both the
            ' success and the Catch paths.
            xlApp.ScreenUpdating = False

            ' Process each BO
            For Each boType As String In boList
                ' Get data for this BO
                Dim dt As DataTable = GetBOPRData(boType, office, fromDate, toDate)

                ' A code with no rows gets no title or header at all.
                If dt.Rows.Count > 0 Then ' Only process if data exists
                    ' Export BO data to Excel with header, table header, and breaks
                    ExportBOToExcel(xlWS, dt, boType, currentRow)
                End If
            Next

            ' Refresh Excel to show changes
            xlApp.ScreenUpdating = True
        Catch ex As Exception
            xlApp.ScreenUpdating = True
            MsgBox(ex.Message)
        End Try
    End Sub

    ' Export BO data to Excel with header, table header, and breaks
    Private Sub ExportBOToExcel(xlWS As Object, dt As DataTable, boCode As String, ByRef currentRow As Integer)
        ' Each block holds a title row, a header row, up to 50 data rows, then a page break and
        ' one skipped row. With 120 rows you get blocks of 50, 50 and 20, so currentRow moves
        ' 3×3+120 = 129 rows.
        Dim breakInterval As Integer = 50  ' Break page every 50 rows
        Dim row As Integer = 0

        ' Export rows with breaks every breakInterval
        While row < dt.Rows.Count
            ' BO Header
            With xlWS.Range(xlWS.Cells(currentRow, 1), xlWS.Cells(currentRow, 6))
                .Merge()
                ' The title reads the office from CBOffice11 at write time, not from the office
                ' used in the query.
                .Value = boCode & " Index Register of " & CBOffice11.Text
                .Font.Bold = True
            End With
            currentRow += 1

            ' Table Header
            xlWS.Cells(currentRow, 1).Value = "S.No"
            xlWS.Cells(currentRow, 2).Value = "BO Name"
            xlWS.Cells(currentRow, 3).Value = "Date"
            xlWS.Cells(currentRow, 4).Value = "Receipt No"
            xlWS.Cells(currentRow, 5).Value = "Ref No"
            xlWS.Cells(currentRow, 6).Value = "Status"

            ' Bold the header row
            xlWS.Range(xlWS.Cells(currentRow, 1), xlWS.Cells(currentRow, 6)).Font.Bold = True
            currentRow += 1

            ' Add rows for current page or remaining data
            For i As Integer = 1 To breakInterval
                If row >= dt.Rows.Count Then Exit For

                ' The serial number comes from the running row index, so it continues across
                ' blocks, from 1 to 120 in the example above.
                xlWS.Cells(currentRow, 1).Value = (row + 1)
                xlWS.Cells(currentRow, 2).Value = dt.Rows(row)("BOName").ToString
                xlWS.Cells(currentRow, 3).Value = dt.Rows(row)("Date").ToString()
                xlWS.Cells(currentRow, 4).Value = dt.Rows(row)("PRNo").ToString()
                ' The "Ref No" column holds BookNo. PRType and Date1 are fetched but not written.
                xlWS.Cells(currentRow, 5).Value = dt.Rows(row)("BookNo").ToString()
                xlWS.Cells(currentRow, 6).Value = dt.Rows(row)("Remarks").ToString()

                currentRow += 1
                row += 1
            Next

            ' Add page break before the next block
            xlWS.HPageBreaks.Add(Before:=xlWS.Cells(currentRow, 1))
            currentRow += 1
        End While
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' The checks run in order: office, from date, to date, then range. The first one that
        ' fails shows a message and stops. Dates are parsed with the invariant culture.
        If CBOffice11.Text.Trim() = "" Then
            MsgBox("Please select office")
            Exit Sub
        End If

        Dim fromDate As DateTime, toDate As DateTime
        If Not DateTime.TryParseExact(TBFrom.Text.Trim(), "dd-MM-yyyy",
                         System.Globalization.CultureInfo.InvariantCulture,
                         Globalization.DateTimeStyles.None, fromDate) Then
            MsgBox("Invalid From Date. Use DD-MM-YYYY (Example: 01-06-2026)")
            TBFrom.Focus()
            Exit Sub
        End If

        If Not DateTime.TryParseExact(TBTo.Text.Trim(), "dd-MM-yyyy",
                         System.Globalization.CultureInfo.InvariantCulture,
                         Globalization.DateTimeStyles.None, toDate) Then
            MsgBox("Invalid To Date. Use DD-MM-YYYY (Example: 30-06-2026)")
            TBTo.Focus()
            Exit Sub
        End If

        ' Equal dates pass, which gives a one-day report.
        If fromDate > toDate Then
            MsgBox("From Date cannot be greater than To Date")
            Exit Sub
        End If

        ' The label is shown before the report call and hidden after it returns.
        lblstatusreport.Visible = True
        lblstatusreport.Text = "Please wait Generating Report"

        GenerateBOPRReport_Fast(fromDate, toDate)

        lblstatusreport.Visible = False
    End Sub

End Class
