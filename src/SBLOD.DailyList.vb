' Exports the rows of DgvAll to a formatted Excel workbook through COM interop, with a title built
' from two SystemConfig values read from the SQLite database and the record total written out in
' words. The button handlers bring one group box to the front, position it over the form and
' reload the grids it contains. Grid edit and delete events save changes back to SQLite through
' the per-grid data adapters held in adapters, guarded by the shared isSaving flag, and then
' refresh pending-record labels for some grids. ReleaseObject frees each Excel COM reference once
' Excel has been closed, on both the success and the error paths.
Imports System.Data.SQLite
Imports PdfiumViewer
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Partial Public Class SBLOD
    Inherits System.Windows.Forms.Form

    Public Sub ExportDgvAllToExcel(tbDate As TextBox)
        ' 1. Validate record count
        Dim recordCount As Integer = 0
        ' Counts only real data rows and skips the empty new-row placeholder, so three filled rows
        ' plus the placeholder give 3, matching the rows written to the sheet below.
        For Each row As DataGridViewRow In DgvAll.Rows
            If Not row.IsNewRow Then recordCount += 1
        Next

        ' An empty grid stops here, before LB1 is shown and before any database or Excel work.
        If recordCount = 0 Then
            MsgBox("No data available to export.", vbExclamation)
            Exit Sub
        End If

        ' 2. Validate date input (Empty check only)
        Dim dateText As String = tbDate.Text.Trim()
        ' Only emptiness is checked; whatever text was typed goes into the title unchanged.
        If String.IsNullOrWhiteSpace(dateText) Then
            MsgBox("Please enter a valid date in TBDate11.", vbExclamation)
            Exit Sub
        End If

        ' 3. Get data from database
        Dim ho As String = ""
        Dim office2 As String = ""

        ' The database file is expected in the application's startup folder.
        Dim connStr As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
        ' LB1 stays visible until the export ends, and every exit path below hides it again, so
        ' any new early return must also set LB1.Visible = False.
        LB1.Visible = True

        Try
            Using conn As New SQLiteConnection(connStr)
                conn.Open()

                ' Get HO value
                Dim queryHo As String = "SELECT [Value] FROM [SystemConfig] WHERE [Key] = 'HO';"
                Using command As New SQLiteCommand(queryHo, conn)
                    Dim result = command.ExecuteScalar()
                    ' ExecuteScalar gives Nothing when no row matches and DBNull when the value is
                    ' NULL; both leave ho empty, which the check after the Try catches.
                    If result IsNot Nothing AndAlso Not IsDBNull(result) Then
                        ho = result.ToString().Trim()
                    End If
                End Using

                ' Get Office2 value
                Dim queryOffice As String = "SELECT [Value] FROM [SystemConfig] WHERE [Key] = 'From2';"
                Using command As New SQLiteCommand(queryOffice, conn)
                    Dim result = command.ExecuteScalar()
                    If result IsNot Nothing AndAlso Not IsDBNull(result) Then
                        office2 = result.ToString().Trim()
                    End If
                End Using

                conn.Close()
            End Using
        Catch ex As Exception
            ' A database failure aborts before Excel is started, so no COM cleanup is needed here.
            MsgBox("Database configuration check error: " & ex.Message, vbCritical)
            LB1.Visible = False
            Exit Sub
        End Try

        ' Validate entries
        If String.IsNullOrWhiteSpace(ho) Then
            MsgBox("HO data is not available. Goto Office Configuration module and Update your HO Name.", vbCritical, "Configuration Missing")
            LB1.Visible = False
            Exit Sub
        End If

        If String.IsNullOrWhiteSpace(office2) Then
            MsgBox("Your office name is not available, Goto Office Configuration module and update your office name.", vbCritical, "Configuration Missing")
            LB1.Visible = False
            Exit Sub
        End If

        ' Get header text
        Dim headerText As String = $"List of SB Documents to {ho} from {office2} datad {dateText}"
        ' Declared outside the Try so the Catch can close and release whatever was already
        ' created.
        Dim excelApp As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim workbook As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim worksheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing

        Try
            ' Initialize Excel
            excelApp = New Microsoft.Office.Interop.Excel.Application()
            workbook = excelApp.Workbooks.Add()
            worksheet = workbook.Sheets(1)

            ' Create header
            worksheet.Cells(1, 1) = headerText

            ' SET HEADER STYLES
            Dim colCount As Integer = 0
            ' Hidden columns are skipped in the same way in this count, the header loop and the
            ' data loop, so sheet column positions stay aligned.
            For Each col As DataGridViewColumn In DgvAll.Columns
                If col.Visible Then colCount += 1
            Next
            ' With 6 visible columns this gives "F", so the title is merged across A1:F1.
            Dim lastColLetter As String = GetExcelColumnLetter(colCount)

            worksheet.Range("A1:" & lastColLetter & "1").Merge()
            worksheet.Range("A1").Font.Bold = True
            worksheet.Range("A1").Font.Size = 12
            ' -4108 is Excel's xlCenter constant.
            worksheet.Range("A1").HorizontalAlignment = -4108

            ' Add column headers
            Dim colIndex As Integer = 1
            For Each col As DataGridViewColumn In DgvAll.Columns
                If col.Visible Then
                    ' Column headers go in row 3, and row 2 stays blank under the title.
                    worksheet.Cells(3, colIndex) = col.HeaderText
                    ' FORCE HEADER STYLING (Blue background, Bold, Wrap)
                    worksheet.Cells(3, colIndex).Font.Bold = True
                    worksheet.Cells(3, colIndex).Interior.Color = RGB(220, 230, 241)
                    worksheet.Cells(3, colIndex).WrapText = True
                    colIndex += 1
                End If
            Next


            ' *** FORCE ALL DATA CELLS AS TEXT ***
            Dim currentRow As Integer = 4

            ' Data starts on row 4 and currentRow advances only for real rows, so after the loop
            ' currentRow equals 4 + recordCount.
            For Each dpbRow As DataGridViewRow In DgvAll.Rows
                If Not dpbRow.IsNewRow Then
                    colIndex = 1
                    For Each col As DataGridViewColumn In DgvAll.Columns
                        If col.Visible Then
                            Dim cellValue As String = ""
                            If dpbRow.Cells(col.Index).Value IsNot Nothing Then
                                cellValue = dpbRow.Cells(col.Index).Value.ToString()
                            End If
                            ' Force the entire cell (row + column) as text format FIRST
                            worksheet.Cells(currentRow, colIndex).NumberFormat = "@"
                            worksheet.Cells(currentRow, colIndex).Value = cellValue

                            colIndex += 1
                        End If
                    Next
                    currentRow += 1
                End If
            Next

            ' With 3 records currentRow is 7, so borders cover A3:F6, the header and data rows,
            ' and leave out the summary row.
            worksheet.Range("A3:" & lastColLetter & (currentRow - 1).ToString()).Borders.LineStyle = 1

            Dim summaryRowIndex As Integer = currentRow
            ' Add total Documents count
            Dim totalStr As String = ConvertNumberToWords(recordCount)
            ' For 23 records this gives "Total 23 -Twenty Three only".
            Dim totalText As String = $"Total {recordCount} -{totalStr} only"

            ' The summary goes in column B of the first row after the data.
            worksheet.Cells(summaryRowIndex, 2).Value = totalText
            worksheet.Cells(summaryRowIndex, 2).Font.Bold = True

            ' Optimize column widths and row heights
            worksheet.Columns.AutoFit()
            ' After AutoFit, column E gets a fixed width with wrapping so long text in the fifth
            ' visible column wraps instead of widening the page; the row AutoFit runs afterwards
            ' so row heights grow to fit the wrapped text.
            worksheet.Columns("E:E").ColumnWidth = 48.14
            worksheet.Columns("E:E").WrapText = True
            worksheet.Rows.AutoFit()

            ' 4. Validate Visual Height (Only if fewer than 15 entries, copy the list to A27)
            If recordCount < 15 Then
                Dim sourceRange As Microsoft.Office.Interop.Excel.Range = worksheet.Range("A1:" & lastColLetter & summaryRowIndex)
                Dim destRange As Microsoft.Office.Interop.Excel.Range = worksheet.Range("A27")
                sourceRange.Copy(destRange)
            End If

            ' Print-friendly page setup
            With worksheet.PageSetup
                .Orientation = Microsoft.Office.Interop.Excel.XlPageOrientation.xlPortrait
                .PaperSize = Microsoft.Office.Interop.Excel.XlPaperSize.xlPaperA4

                ' SPECIFIC CENTERING AND FIT LOGIC
                .Zoom = False ' Disable Zoom to use Fit to Pages
                .FitToPagesWide = 1 ' Fit to 1 page wide
                .FitToPagesTall = False ' No limit on pages tall


                .LeftMargin = excelApp.InchesToPoints(0.25)
                .RightMargin = excelApp.InchesToPoints(0.25)
                .TopMargin = excelApp.InchesToPoints(0.4)
                .BottomMargin = excelApp.InchesToPoints(0.4)
                .CenterHorizontally = True
            End With

            ' Save and open the file
            Dim saveDialog As New SaveFileDialog()
            saveDialog.Filter = "Excel Workbook (*.xlsx)|*.xlsx"
            ' The timestamp in the default name keeps repeated exports from proposing the same
            ' file.
            saveDialog.FileName = "List_Of_Documents_" & DateTime.Now.ToString("yyyyMMdd_HHmmss") & ".xlsx"

            If saveDialog.ShowDialog() = DialogResult.OK Then
                workbook.SaveAs(saveDialog.FileName)
                ' SaveChanges is False because SaveAs has already written the file, so closing
                ' raises no prompt.
                workbook.Close(SaveChanges:=False)
                excelApp.Quit()

                ' Release COM objects
                ReleaseObject(worksheet)
                ReleaseObject(workbook)
                ReleaseObject(excelApp)

                ' Open the file automatically
                Process.Start(New ProcessStartInfo() With {.FileName = saveDialog.FileName, .UseShellExecute = True})

                MsgBox("Excel file created successfully.", vbInformation)
                LB1.Visible = False
            Else
                ' Cancelling discards the workbook, quits Excel and releases the references, so no
                ' Excel process is left running.
                LB1.Visible = False
                workbook.Close(SaveChanges:=False)
                excelApp.Quit()

                ' Release COM objects
                ReleaseObject(worksheet)
                ReleaseObject(workbook)
                ReleaseObject(excelApp)
            End If

        Catch ex As Exception
            ' Cleanup runs in an inner Try whose own errors are ignored, so the references are
            ' still released when Close or Quit fails.
            MsgBox("Error exporting to Excel: " & ex.Message, vbCritical)
            LB1.Visible = False
            Try
                If workbook IsNot Nothing Then workbook.Close(SaveChanges:=False)
                If excelApp IsNot Nothing Then excelApp.Quit()
            Catch
            End Try
            ReleaseObject(worksheet)
            ReleaseObject(workbook)
            ReleaseObject(excelApp)
        End Try
    End Sub
    ''' <summary>
    ''' Covers 0 to 999; larger values fall through to plain digits, so 345 gives "Three Hundred and
    ''' Forty Five" and 1200 gives "1200".
    ''' </summary>
    Private Function ConvertNumberToWords(ByVal number As Integer) As String
        If number = 0 Then Return "Zero"

        ' Words for 0 to 19 are stored in full because the teens don't follow the tens pattern.
        Dim units() As String = {"Zero", "One", "Two", "Three", "Four", "Five", "Six", "Seven", "Eight", "Nine", "Ten",
                         "Eleven", "Twelve", "Thirteen", "Fourteen", "Fifteen", "Sixteen", "Seventeen", "Eighteen", "Nineteen"}
        Dim tens() As String = {"Zero", "Ten", "Twenty", "Thirty", "Forty", "Fifty", "Sixty", "Seventy", "Eighty", "Ninety"}

        If number < 20 Then
            Return units(number)
        ElseIf number < 100 Then
            ' For 47 this takes tens(4) "Forty" and adds units(7) to give "Forty Seven"; 40 stays
            ' "Forty".
            Dim word As String = tens(number \ 10)
            If number Mod 10 > 0 Then
                word += " " & units(number Mod 10)
            End If
            Return word
        ElseIf number < 1000 Then
            Dim word As String = units(number \ 100) & " Hundred"
            If number Mod 100 > 0 Then
                ' The remainder goes back through the same function, so 105 gives "One Hundred and
                ' Five".
                word += " and " & ConvertNumberToWords(number Mod 100)
            End If
            Return word
        End If

        Return number.ToString()
    End Function
    ''' <summary>
    ''' Converts a 1-based column number to Excel letters in base 26 without a zero digit: 1 is A,
    ''' 26 is Z and 27 is AA. Tracing 28: modulo 1 gives "B" and dividend 1, then modulo 0 gives
    ''' "AB" and dividend 0. Zero or a negative input returns an empty string.
    ''' </summary>
    Private Function GetExcelColumnLetter(ByVal colIndex As Integer) As String
        Dim dividend As Integer = colIndex
        Dim columnName As String = String.Empty
        Dim modulo As Integer

        While dividend > 0
            modulo = (dividend - 1) Mod 26
            columnName = Chr(65 + modulo) & columnName
            dividend = (dividend - modulo) \ 26
        End While

        Return columnName
    End Function
    ''' <summary>
    ''' Releases the given COM reference. Because obj is passed ByVal, setting it to Nothing clears
    ''' only the local copy and not the caller's variable. GC.Collect in the Finally runs on every
    ''' call, including calls with Nothing.
    ''' </summary>
    Private Sub ReleaseObject(ByVal obj As Object)
        Try
            If obj IsNot Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
                obj = Nothing
            End If
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        ' TBDate11 supplies the date text used in the title.
        ExportDgvAllToExcel(TBDate11)
    End Sub

    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click

        ' Each group box is moved onto the form itself, so the Location set below is measured in
        ' the form's client coordinates.
        CenterPanel2()
        GroupBox1.Parent = Me
        GroupBox3.Parent = Me
        GroupBox9.Parent = Me
        GroupBox11.Parent = Me
        GroupBox11.Visible = False
        GroupBox21.Visible = False
        GroupBox1.Visible = False
        GroupBox9.Visible = False

        Dim topSpacing As Integer = 60

        ' The position is computed from GroupBox9's size but applied to GroupBox3. With a 1200x800
        ' client area and a 1000x600 GroupBox9, x is 100 and y is Max(60, 100) = 100; on a small
        ' form x is clamped to 0 and y to 60.
        Dim xPos As Integer = Math.Max(0, (Me.ClientSize.Width - GroupBox9.Width) \ 2)
        Dim yPos As Integer = Math.Max(topSpacing, (Me.ClientSize.Height - GroupBox9.Height) \ 2)

        GroupBox3.Location = New Point(xPos, yPos)
        GroupBox3.BringToFront()
        GroupBox3.Visible = True
        FixDgvAllTextColor(DgvAll)
    End Sub
    Private Sub FixDgvAllTextColor(ByVal dgv As DataGridView)
        ' These are grid-level defaults, so any style set on a column or cell still takes
        ' precedence over them.
        dgv.Enabled = True

        ' IMPORTANT: Reset the default cell style of the grid to black text
        dgv.DefaultCellStyle.ForeColor = Color.Black
        dgv.DefaultCellStyle.SelectionForeColor = Color.White
        dgv.DefaultCellStyle.SelectionBackColor = Color.Navy

        ' Also reset header styles
        dgv.ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
        ' The bold header font is built from the grid's current font, so family and size are kept.
        dgv.ColumnHeadersDefaultCellStyle.Font = New Font(dgv.Font, FontStyle.Bold)

        ' Force a refresh of the grid
        dgv.Refresh()
    End Sub

    ''' <summary>
    ''' Shows GroupBox1 and GroupBox2, hides the others, and reloads all five grids on every click.
    ''' </summary>
    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click

        CenterPanel2()
        GroupBox1.Parent = Me
        GroupBox3.Parent = Me
        GroupBox9.Parent = Me
        GroupBox11.Parent = Me
        GroupBox11.Visible = False
        GroupBox21.Visible = False
        GroupBox9.Visible = False
        GroupBox2.Visible = True
        GroupBox3.Visible = False

        Dim topSpacing As Integer = 60

        Dim xPos As Integer = Math.Max(0, (Me.ClientSize.Width - GroupBox9.Width) \ 2)
        Dim yPos As Integer = Math.Max(topSpacing, (Me.ClientSize.Height - GroupBox9.Height) \ 2)

        GroupBox1.Location = New Point(xPos, yPos)
        GroupBox1.BringToFront()
        GroupBox1.Visible = True
        LoadSilentAccGrid(DgvSilent)
        LoadDPBGrid(DgvDPB)
        LoadNameChangeGrid(DgvName)
        LoadTransferGrid(DgvTransfer)
        LoadFreezeGrid(DgvFreeze)
    End Sub

    ''' <summary>
    ''' Shows GroupBox9 with the second set of grids; three of the loaders also receive the label
    ''' they update.
    ''' </summary>
    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        CenterPanel2()
        GroupBox1.Parent = Me
        GroupBox3.Parent = Me
        GroupBox9.Parent = Me
        GroupBox11.Parent = Me
        GroupBox11.Visible = False
        GroupBox21.Visible = False
        GroupBox1.Visible = False
        GroupBox3.Visible = False

        Dim topSpacing As Integer = 60

        ' Find the center (dynamic)
        Dim xPos As Integer = Math.Max(0, (Me.ClientSize.Width - GroupBox9.Width) \ 2)
        Dim yPos As Integer = Math.Max(topSpacing, (Me.ClientSize.Height - GroupBox9.Height) \ 2)

        GroupBox9.Location = New Point(xPos, yPos)
        GroupBox9.BringToFront()
        GroupBox9.Visible = True
        LoadSilentAccGrid1(DgvSilent1, Labsilent)
        LoadDPBGrid1(DgvDPB1, Labdpb)
        LoadFreezeGrid1(DgvFreeze1, Labfreeze)
        LoadTransferGrid1(DgvTransfer1)
        LoadNameChangeGrid1(DgvName1)
    End Sub
    ''' <summary>
    ''' With no Handles clause, this runs only for grids it has been attached to with AddHandler,
    ''' and it saves after each committed cell change.
    ''' </summary>
    Private Sub Grid_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
        Dim dgv As DataGridView = CType(sender, DataGridView)
        SaveGridChangesRealtime(dgv)
    End Sub

    ''' <summary>
    ''' The removed row is marked Deleted in the bound DataTable, so adapter.Update sends a DELETE
    ''' for it.
    ''' </summary>
    Private Sub Grid_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs)
        Dim dgv As DataGridView = CType(sender, DataGridView)
        SaveGridChangesRealtime(dgv)
    End Sub
    Private Sub SaveGridChangesRealtime(dgv As DataGridView)
        ' isSaving blocks re-entry, since committing edits and updating can raise CellValueChanged
        ' again while a save is running; the Finally clears it even after an error.
        If isSaving OrElse dgv Is Nothing Then Return
        Try
            isSaving = True
            ' The editing cell is committed first so its value reaches the DataTable before Update
            ' reads the row states.
            If dgv.CurrentCell IsNot Nothing AndAlso dgv.CurrentRow IsNot Nothing AndAlso dgv.IsCurrentCellInEditMode Then
                dgv.EndEdit(DataGridViewDataErrorContexts.Commit)
            End If
            If dgv.DataSource IsNot Nothing Then
                Dim dt = TryCast(dgv.DataSource, DataTable)
                If dt IsNot Nothing Then
                    Dim cm = TryCast(dgv.BindingContext(dt), CurrencyManager)
                    ' EndCurrentEdit moves any pending edit on the current row from the binding
                    ' into the DataRow.
                    If cm IsNot Nothing AndAlso cm.Position >= 0 Then cm.EndCurrentEdit()
                    ' Grids with no adapter entry are never written to the database.
                    If adapters.ContainsKey(dgv) AndAlso adapters(dgv) IsNot Nothing Then
                        Dim adapter = adapters(dgv)
                        Using con As New SQLiteConnection(conStr)
                            con.Open()
                            ' The command builder creates INSERT, UPDATE and DELETE commands from
                            ' the adapter's SelectCommand for any that are missing, and it needs
                            ' that query to return a primary key or unique column.
                            Dim builder As New SQLiteCommandBuilder(adapter)
                            If adapter.SelectCommand IsNot Nothing Then adapter.SelectCommand.Connection = con
                            If adapter.InsertCommand IsNot Nothing Then adapter.InsertCommand.Connection = con Else adapter.InsertCommand = builder.GetInsertCommand()
                            If adapter.UpdateCommand IsNot Nothing Then adapter.UpdateCommand.Connection = con Else adapter.UpdateCommand = builder.GetUpdateCommand()
                            If adapter.DeleteCommand IsNot Nothing Then adapter.DeleteCommand.Connection = con Else adapter.DeleteCommand = builder.GetDeleteCommand()
                            ' Each save opens a new connection, so every command is pointed at it,
                            ' because earlier connections have already been disposed.
                            adapter.InsertCommand.Connection = con
                            adapter.UpdateCommand.Connection = con
                            adapter.DeleteCommand.Connection = con
                            adapter.Update(dt)
                            ' After a successful Update, AcceptChanges marks rows Unchanged and
                            ' removes deleted ones, so the next save doesn't send them again.
                            dt.AcceptChanges()
                        End Using
                        ' Both grid sets are matched by name, so a save from either one refreshes
                        ' the same pending label.
                        If dgv.Name = "DgvSilent1" OrElse dgv.Name = "DgvSilent" Then
                            UpdateSilentPendingCount(dt)
                        ElseIf dgv.Name = "DgvDPB1" OrElse dgv.Name = "DgvDPB" Then
                            UpdateDPBPendingCount(dt)
                        ElseIf dgv.Name = "DgvFreeze1" OrElse dgv.Name = "DgvFreeze" Then
                            UpdateFreezePendingCount(dt)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox("Error auto-saving changes to database: " & ex.Message, vbCritical, "Auto-Save Error")
        Finally
            isSaving = False
        End Try
    End Sub

    ''' <summary>
    ''' A row is pending when either of its two date columns is missing. Deleted rows are skipped
    ''' because reading their values throws; for example, a row with a receipt date but no return
    ''' date counts as 1.
    ''' </summary>
    Private Sub UpdateSilentPendingCount(dt As DataTable)
        Dim pendingCount As Integer = 0

        For Each row As DataRow In dt.Rows
            If row.RowState <> DataRowState.Deleted Then
                ' DBNull and blank or whitespace-only text both count as a missing date.
                Dim dateReceived As String = If(row("Date of receipt from HO after revival") IsNot DBNull.Value, row("Date of receipt from HO after revival").ToString().Trim(), "")
                Dim dateReturned As String = If(row("Date of return of PB to BO") IsNot DBNull.Value, row("Date of return of PB to BO").ToString().Trim(), "")
                If String.IsNullOrWhiteSpace(dateReceived) OrElse String.IsNullOrWhiteSpace(dateReturned) Then
                    pendingCount += 1
                End If
            End If
        Next

        If Labsilent IsNot Nothing Then Labsilent.Text = "No of Pending Records - " & pendingCount.ToString()
    End Sub
End Class
