' Form logic for a depositor-letter workflow built on the SOLLAZA.db SQLite file. It provides a
' landscape Word report grouping TempTrans accounts by office, a check for balance-report CSV
' files, a letter mail merge with a bulk-booking CSV, and a step that copies TempTrans accounts
' into SplErrorBook. The letter run first reconciles DLT against MDLT in TempTrans and may pass
' leftover mismatches to frmDataEntry. It then fills Template.rtf once per row and finally stamps
' today's date into SplErrorBook.LRStatus. The SplErrorBook step reads that stamp and refuses to
' run unless it equals today's date, so letters must be generated the same day first.
Imports System.IO
Imports System.Text
Imports System.Data.SQLite
Imports Xceed.Words.NET
Imports Xceed.Document.NET
Partial Public Class SplEB
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one landscape Word document in the temp folder, then saves and opens it. For each
    ''' distinct BOName in TempTrans it adds a bold heading followed by a five-column table of that
    ''' office's accounts. Nothing is built unless both import dates in Tstaus equal today.
    ''' </summary>
    Private Sub GenerateOfficeWiseWordReportold()
        ' The timestamp to the second in the file name keeps runs apart; two runs in the same
        ' second would target the same path.
        Dim finalDocxPath As String = Path.Combine(Path.GetTempPath(), $"Office_Wise_Transaction_Report_{DateTime.Now.ToString("yyyyMMdd_HHmmss")}.docx")
        Dim connString As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"

        lblStatus.Text = "Generating Word Document..."
        ' DoEvents lets the status label repaint before the blocking database and document work
        ' starts.
        Application.DoEvents()

        Try
            Using doc As Xceed.Words.NET.DocX = Xceed.Words.NET.DocX.Create(finalDocxPath)
                doc.PageLayout.Orientation = Xceed.Document.NET.Orientation.Landscape
                doc.MarginTop = 36
                doc.MarginBottom = 36
                doc.MarginLeft = 36
                doc.MarginRight = 36
                Using conn As New SQLiteConnection
                    conn.ConnectionString = connString
                    conn.Open()

                    ' This format must match how [30001] and [30042] are stored: two-digit day,
                    ' two-digit month and four-digit year separated by dashes. A value stored any
                    ' other way fails the check even for today's import.
                    Dim todaydate As String = Date.Now.ToString("dd-MM-yyyy")
                    Using cmdb4 As New SQLiteCommand
                        cmdb4.Connection = conn
                        ' Only the row with rowid 1 is read; if Tstaus has no such row, the Else
                        ' branch reports the SB import as missing.
                        cmdb4.CommandText = "SELECT [30001], [30042] FROM Tstaus WHERE rowid = 1"
                        Using reader4 As SQLiteDataReader = cmdb4.ExecuteReader
                            If reader4.Read Then
                                Dim b30701 As String = reader4("30001").ToString
                                Dim b30742 As String = reader4("30042").ToString
                                ' The SB date is checked first, so when both imports are stale
                                ' only the SB message appears.
                                If b30701 <> todaydate Then
                                    MsgBox("Please import SB transactions file and then try.", vbCritical, "Import Validation Failed")
                                    ' Returning here leaves through the Using blocks, so doc.Save
                                    ' and the Process.Start below are skipped.
                                    Return
                                End If
                                If b30742 <> todaydate Then
                                    MsgBox("Please import SSA transactions file and then try.", vbCritical, "Import Validation Failed")
                                    Return
                                End If
                            Else
                                MsgBox("Please import SB transactions file and then try.", vbCritical, "Import Validation Failed")
                                Return
                            End If
                        End Using
                    End Using


                    Dim offices As New List(Of String)

                    ' 2. First, gather all unique office names
                    Using cmdGetOffices As New SQLiteCommand()
                        cmdGetOffices.Connection = conn
                        ' We select the BOName, replacing NULL with "UNASSIGNED"
                        cmdGetOffices.CommandText = "SELECT DISTINCT IFNULL(BOName, 'UNASSIGNED') FROM TempTrans ORDER BY BOName ASC"

                        Using officeReader As SQLiteDataReader = cmdGetOffices.ExecuteReader()
                            While officeReader.Read()
                                ' Each entry is either a real BOName or the literal UNASSIGNED,
                                ' which stands for every row whose BOName is NULL.
                                offices.Add(officeReader.GetString(0))
                            End While
                        End Using
                    End Using

                    ' Exit Sub inside the Using blocks also skips saving and opening the document.
                    If offices.Count = 0 Then
                        MsgBox("No data available in TempTrans to generate a report.", vbExclamation)
                        Exit Sub
                    End If

                    ' 3. Now, loop through EACH office
                    For officeIndex As Integer = 0 To offices.Count - 1
                        Dim currentOfficeName As String = offices(officeIndex) ' This is the original name from DB

                        ' Apply your exact required formatting for the Paragraph title
                        Dim processedText As String = currentOfficeName.ToUpper().Trim()
                        ' Worked example: " main road bo" becomes "MAIN ROAD BO", loses the
                        ' trailing " BO" to give "MAIN ROAD", and then becomes "Main Road". The
                        ' heading adds " BO." back; a name without the suffix is only title-cased.
                        If processedText.EndsWith(" BO") Then processedText = processedText.Substring(0, processedText.Length - 3).Trim()
                        ' The text is lower-cased first because ToTitleCase leaves words that are
                        ' entirely upper case unchanged.
                        Dim titleText As String = New System.Globalization.CultureInfo("en-US", False).TextInfo.ToTitleCase(processedText.ToLower())

                        Dim reportHeading As String = $"List of Passbooks not received for interest posting in Which transaction was made at {titleText} BO."

                        ' Insert and format the Paragraph (Heading)
                        Dim paragraph1 As Paragraph = doc.InsertParagraph(reportHeading)
                        paragraph1.Bold(True)
                        paragraph1.FontSize(13)
                        Dim font1 As New Xceed.Document.NET.Font("Arial")
                        paragraph1.Font(font1)
                        paragraph1.SpacingAfter(15)

                        ' Use the original currentOfficeName directly in the SQL WHERE clause
                        Dim sqlQuery As String = "SELECT AccountNo, Name, Address, [No of Trans in this FY], DLT " &
                                         "FROM TempTrans WHERE IFNULL(BOName, 'UNASSIGNED') = @office ORDER BY AccountNo ASC"

                        ' The query applies the same IFNULL expression used to gather offices, so
                        ' the UNASSIGNED group matches exactly the rows with a NULL BOName.
                        Using cmd As New SQLiteCommand()
                            cmd.Connection = conn
                            cmd.CommandText = sqlQuery
                            ' Pass the exact database string to the parameter
                            cmd.Parameters.AddWithValue("@office", currentOfficeName)

                            Using adapter As New SQLiteDataAdapter()
                                adapter.SelectCommand = cmd
                                Dim dt As New DataTable()
                                ' The whole office is loaded into memory first so the Word table
                                ' can be sized before any cell is written.
                                adapter.Fill(dt)

                                ' Table Generation Logic
                                Dim htable As Xceed.Document.NET.Table = doc.AddTable(dt.Rows.Count + 1, 5)
                                ' The table was created with a header row at index 0 plus one row
                                ' per record, which is why data rows are written at rowIndex + 1;
                                ' for example, 12 accounts give 13 rows.
                                htable.Alignment = Xceed.Document.NET.Alignment.center
                                htable.Design = Xceed.Document.NET.TableDesign.TableGrid

                                ' Add Headers
                                Dim headers() As String = {"Account No", "Name", "Address", "Trans Count", "Last Trans Date"}
                                For colIndex As Integer = 0 To headers.Length - 1
                                    Dim p = htable.Rows(0).Cells(colIndex).Paragraphs(0)
                                    p.Append(headers(colIndex))
                                    p.Bold(True)
                                    Dim f As New Xceed.Document.NET.Font("Arial")
                                    p.Font(f)
                                    p.FontSize(10)
                                Next

                                ' Fill Data Rows
                                For rowIndex As Integer = 0 To dt.Rows.Count - 1
                                    Dim dbRow As DataRow = dt.Rows(rowIndex)
                                    ' Every value goes in as text via ToString, so NULL columns
                                    ' appear as empty cells and DLT keeps whatever text format it
                                    ' was stored in.
                                    htable.Rows(rowIndex + 1).Cells(0).Paragraphs(0).Append(dbRow("AccountNo").ToString())
                                    htable.Rows(rowIndex + 1).Cells(1).Paragraphs(0).Append(dbRow("Name").ToString())
                                    htable.Rows(rowIndex + 1).Cells(2).Paragraphs(0).Append(dbRow("Address").ToString())
                                    htable.Rows(rowIndex + 1).Cells(3).Paragraphs(0).Append(dbRow("No of Trans in this FY").ToString())
                                    htable.Rows(rowIndex + 1).Cells(4).Paragraphs(0).Append(dbRow("DLT").ToString())
                                Next

                                ' Column Widths
                                Dim headerWidths() As Double = {140, 180, 220, 75, 105}
                                ' Widths are set cell by cell on every row, header included; the
                                ' Cells.Count guard skips any column a row does not have.
                                For rowIndex As Integer = 0 To htable.Rows.Count - 1
                                    For colIndex As Integer = 0 To headerWidths.Length - 1
                                        If colIndex < htable.Rows(rowIndex).Cells.Count Then
                                            htable.Rows(rowIndex).Cells(colIndex).Width = headerWidths(colIndex)
                                        End If
                                    Next
                                Next

                                ' AddTable only creates the table; InsertTable places it in the
                                ' body after the heading just inserted.
                                doc.InsertTable(htable)
                            End Using
                        End Using

                        ' Page Break after the table if this is NOT the last office in the list
                        If officeIndex < offices.Count - 1 Then
                            ' The break follows an empty paragraph and is added only between
                            ' offices, so the document does not end on a blank page.
                            doc.InsertParagraph("").InsertPageBreakAfterSelf()
                        End If

                    Next 'End of Office Loop

                End Using
                ' Save runs only after every office has been written; any exception jumps to the
                ' Catch without saving or opening the file.
                doc.Save()
            End Using
            lblStatus.Text = ""
            ' UseShellExecute lets the shell open the .docx with whatever application is
            ' associated with it.
            Process.Start(New ProcessStartInfo(finalDocxPath) With {.UseShellExecute = True})
        Catch ex As Exception
            MsgBox("Error generating document file structure: " & ex.Message, vbCritical)
        End Try

    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        GenerateOfficeWiseWordReport()
    End Sub
    Private Sub TabControl1_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles TabControl1.DrawItem
        Dim page1 As TabPage = TabControl1.TabPages(e.Index)
        Dim r As Rectangle = TabControl1.GetTabRect(e.Index)

        ' Set background colors based on selection
        Dim tabBg As Color = If(e.State = DrawItemState.Selected, Color.LightSkyBlue, Color.LightGray)

        ' Fill custom background
        Using b As New SolidBrush(tabBg)
            ' The whole tab rectangle is painted before the text. Blue is used only when e.State
            ' equals Selected exactly, and any other state value paints gray.
            e.Graphics.FillRectangle(b, r)
        End Using

        ' Draw the label text precisely in the center
        TextRenderer.DrawText(e.Graphics, page1.Text, TabControl1.Font, r, Color.Black, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)

    End Sub

    ''' <summary>
    ''' Returns True only when the file exists, its first ten lines contain the SBA balance-report
    ''' title, and one of those ten lines has a known scheme code in its third comma-separated
    ''' field. Any exception while reading gives False.
    ''' </summary>
    Private Function IsValidIndiaPostCSV(filePath As String) As Boolean
        Try
            If Not IO.File.Exists(filePath) Then Return False

            ' Read the first 10 lines to verify format structure
            Dim lines = IO.File.ReadLines(filePath).Take(10).ToList()
            ' An empty file fails here, before either pattern check.
            If lines.Count = 0 Then Return False

            ' 1. Check for the exact report signature in the title area
            Dim hasReportTitle As Boolean = False
            Dim signatureText As String = "Last Balance Report including BO for Scheme Type - SBA"

            For i As Integer = 0 To lines.Count - 1
                If lines(i).Contains(signatureText) Then
                    hasReportTitle = True
                    Exit For
                End If
            Next

            ' Both checks scan the same ten lines, so the title and the data line must both appear
            ' near the top of the file.
            If Not hasReportTitle Then Return False

            ' 2. Validate column header alignment layout
            Dim hasExpectedLayout As Boolean = False
            ' Contains on this list is an exact, case-sensitive match, which is why the field is
            ' upper-cased before the lookup.
            Dim validPlanTypes As New List(Of String) From {"SBBAS", "SBGEN", "SSA", "SBCHQ"}

            ' Look at lines after the header body fields to check the columns
            For i As Integer = 0 To lines.Count - 1
                ' Split by commas
                Dim columns = lines(i).Split(","c)

                ' We expect at least 3 columns (index 0, 1, 2 corresponding to B, C, D)
                If columns.Length >= 3 Then
                    ' Strip out standard spreadsheet string tags (double quotes) before checking
                    Dim planType As String = columns(2).Trim().ToUpper().Replace("""", "")

                    ' Worked example: the line a,b, "sbgen" ,c gives columns(2) as  "sbgen" with
                    ' spaces; trimming, upper-casing and removing quotes give SBGEN, which
                    ' matches. Quotes are removed after trimming, so a space inside the quotes
                    ' remains and that code does not match.
                    If validPlanTypes.Contains(planType) Then
                        hasExpectedLayout = True
                        Exit For
                    End If
                End If
            Next

            Return hasExpectedLayout
        Catch ex As Exception
            ' Return false if reading unexpected formatting errors or sharing violations
            Return False
        End Try
    End Function

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        GroupBox1.Visible = True
    End Sub

    Private Sub TabPage1_Click(sender As Object, e As EventArgs) Handles TabPage1.Click

    End Sub

    ''' <summary>
    ''' Only the carriage-return character is swallowed; every other key reaches the TextBox
    ''' unchanged.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' 13 is the character code for the Enter key
        If e.KeyChar = Convert.ToChar(13) Then
            ' Mark the event as handled so the TextBox event is not generated.
            e.Handled = True
        End If
    End Sub

    Private Sub RichTextBox1_TextChanged(sender As Object, e As EventArgs)

    End Sub
    ''' <summary>
    ''' One click first reconciles DLT with MDLT, then stops or passes leftover mismatches to
    ''' frmDataEntry, and checks the three text boxes. It then merges Template.rtf for each
    ''' TempTrans row into one RTF in the Letters folder, exports a bulk-booking CSV, and records
    ''' today's date in SplErrorBook.
    ''' </summary>
    Private Sub btnGenerateLetters_Click(sender As Object, e As EventArgs) Handles btnGenerateLetters.Click
        Dim cString As String = "Data Source=" & IO.Path.Combine(Application.StartupPath, "SOLLAZA.db") & ";Version=3;"
        Dim unmatchedCount As Integer = 0

        ' Step 1: Automatically synchronize and correct MDLT when AccountNo matches across databases
        Using conn As New SQLite.SQLiteConnection(cString)
            conn.Open()
            Dim totalCorrectedRows As Integer = 0

            ' Traverse through the TempTrans rows from top to bottom
            Dim readQuery As String = "SELECT rowid, DLT, MDLT FROM TempTrans"
            Using readCmd As New SQLite.SQLiteCommand(readQuery, conn)
                Using readerKey As SQLite.SQLiteDataReader = readCmd.ExecuteReader()
                    ' Rows are corrected one at a time while the reader is still open on the same
                    ' connection; each UPDATE targets only the current rowid.
                    While readerKey.Read()
                        Dim rowId As String = readerKey("rowid").ToString()
                        Dim batText As String = readerKey("DLT").ToString().Trim()
                        Dim mdltText As String = readerKey("MDLT").ToString().Trim()

                        ' Compare transaction date (BAT) data with balance date (MDLT) data
                        If batText <> "" And mdltText <> "" Then
                            ' TryParse follows the current culture, so whether a stored text
                            ' parses, and which part is read as the day, depends on the machine's
                            ' regional settings.
                            Dim batDate As Date
                            Dim mdltDate As Date

                            If Date.TryParse(batText, batDate) And Date.TryParse(mdltText, mdltDate) Then
                                ' Replace BAT data with the same account's MDLT if date difference is positive
                                If mdltDate > batDate Then
                                    ' Worked example: if DLT parses to the 3rd and MDLT to the
                                    ' 10th of the same month, DLT takes MDLT's text exactly. If
                                    ' DLT is the later date, or either text is blank or fails to
                                    ' parse, the row is left alone and remains in the mismatch
                                    ' count below.
                                    Dim updateQuery As String = "UPDATE TempTrans SET DLT=@mdlt WHERE rowid=@id"
                                    Using updateCmd As New SQLite.SQLiteCommand(updateQuery, conn)
                                        updateCmd.Parameters.AddWithValue("@mdlt", mdltText)
                                        updateCmd.Parameters.AddWithValue("@id", rowId)
                                        updateCmd.ExecuteNonQuery()
                                    End Using
                                    totalCorrectedRows += 1
                                End If
                            End If
                        End If
                    End While
                End Using
            End Using

            ' Step 2: Execute a final audit pass to identify any persistent discrepancies
            Dim countQuery As String = "SELECT COUNT(*) FROM TempTrans WHERE DLT IS NOT MDLT"
            ' This compares text, not dates. IS NOT compares NULL as a value, so a row with only
            ' one of the two NULL is counted, as frmDataEntry lists it. Unparseable dates stay counted.
            Using countCmd As New SQLite.SQLiteCommand(countQuery, conn)
                ' ExecuteScalar returns the count as a 64-bit value, which Convert.ToInt32 narrows
                ' for the comparisons below.
                unmatchedCount = Convert.ToInt32(countCmd.ExecuteScalar())
            End Using

            conn.Close()
        End Using

        ' Step 3: Handle unmatched rows count
        If unmatchedCount > 0 Then
            ' Up to 10 mismatches opens the data entry form and carries on once it is saved. Letters
            ' are produced after the dialog closes, without counting again. More than 10 stops the
            ' run.
            If unmatchedCount <= 10 Then
                MsgBox("Found " & unmatchedCount & " transaction(s) where DLT and MDLT dates do not match." & vbCrLf &
                   "Please verify and fill in the correct BAT and MDLT data in the workspace window.",
                   vbInformation, "Data Sync Warning")

                ' The form gets the same connection string so its edits land in the same
                ' TempTrans; any result other than OK ends the click before letters are made.
                Using frm As New frmDataEntry()
                    frm.ConnectionString = cString
                    If frm.ShowDialog() <> DialogResult.OK Then Return
                End Using
            Else
                ' Above ten mismatches nothing after this message runs, though the DLT corrections
                ' from step 1 are already written.
                MsgBox("Warning: DLT and BAT data do not match for " & unmatchedCount & " rows." & vbCrLf & vbCrLf &
               "Action Required:" & vbCrLf &
               "1. Please download the latest lastbalance CSV files." & vbCrLf &
               "2. Import the lastbalance CSV files into the tool." & vbCrLf &
                   "3. Generate the transactions report again and ensure that the to date must be less than 2 days from today.Re-import the transaction files and try again.",
               vbCritical, "Critical Data Desync")
                Return
            End If
        End If

        ' The text-box checks come after reconciliation, so an empty field stops the run only
        ' after DLT values have already been updated.
        Try
            ' 1. Validate Manual Input Fields
            If TBdesignation.Text.Trim() = "" Then
                MsgBox("Enter Designation.")
                TBdesignation.Focus()
                Return
            End If
            If TBOffice.Text.Trim() = "" Then
                MsgBox("Enter Office Name.")
                TBOffice.Focus()
                Return
            End If
            If TBPincode.Text.Trim() = "" Then
                MsgBox("Enter Pincode.")
                TBPincode.Focus()
                Return
            End If

            ' The template is looked up in a supporting_files folder beside the executable.
            Dim templatePath As String = IO.Path.Combine(Application.StartupPath, "supporting_files", "Template.rtf")
            If Not IO.File.Exists(templatePath) Then
                MsgBox("Template.rtf not found in application folder.")
                Return
            End If

            ' 2. Define Output Paths
            Dim dateTimeID As String = DateTime.Now.ToString("dd_MM_yyyy_HHmmss")
            Dim lettersFolder As String = IO.Path.Combine(Application.StartupPath, "Letters")
            Dim outputPath As String = IO.Path.Combine(lettersFolder, "Letters to depositors" & "_" & dateTimeID & ".rtf")
            cString = "Data Source=" & IO.Path.Combine(Application.StartupPath, "SOLLAZA.db") & ";Version=3;"
            Dim counter As Integer = 0

            lblLetter.Text = "Generating letters..."
            ' Refresh repaints just the label without pumping other messages, unlike the DoEvents
            ' calls elsewhere in this form.
            lblLetter.Refresh()

            ' 3. Mail Merge Logic
            Using mergedDocument As New RichTextBox()
                Using conn As New SQLite.SQLiteConnection(cString)
                    conn.Open()
                    ' All columns are fetched because the merge reads Name, Address, AccountNo,
                    ' Amount, BAT and DLT or MDLT by name; a missing column throws and lands in
                    ' the outer Catch.
                    Dim str As String = "SELECT * FROM TempTrans"
                    Using cmd As New SQLite.SQLiteCommand(str, conn)
                        Using r As SQLite.SQLiteDataReader = cmd.ExecuteReader()
                            ' One tempDoc is reused for all rows; reloading the template at the
                            ' top of each pass discards the previous account's replacements.
                            Using tempDoc As New RichTextBox()
                                While r.Read()
                                    Dim accNoText As String = r("AccountNo").ToString().Trim()
                                    lblLetter.Text = "Processing : " & accNoText
                                    lblLetter.Refresh()

                                    ' 1. Template File Loading
                                    tempDoc.LoadFile(templatePath, RichTextBoxStreamType.RichText)

                                    ' 2. Numeric Processing for Amount (no decimals)
                                    Dim rawAmount As String = r("Amount").ToString().Trim()
                                    Dim formattedAmount As String = rawAmount
                                    Dim numericVal As Decimal = 0
                                    ' Parsing follows the current culture; text that is not a
                                    ' number goes into the letter exactly as stored.
                                    If Decimal.TryParse(rawAmount, numericVal) Then
                                        ' Formats without decimals (e.g., 14500.00 becomes 14500)
                                        formattedAmount = numericVal.ToString("F0")
                                    End If

                                    ' 3. Dynamically check if MDLT exists in the schema table, fallback to DLT
                                    Dim rowDateData As String = ""
                                    ' The schema is checked for every row; when an MDLT column
                                    ' exists its value is used even if empty, and DLT is used only
                                    ' when the column is absent.
                                    If r.GetSchemaTable().Select("ColumnName = 'MDLT'").Length > 0 Then
                                        rowDateData = r("MDLT").ToString().Trim()
                                    Else
                                        rowDateData = r("DLT").ToString().Trim()
                                    End If

                                    ' 4. Replace all placeholders
                                    ReplaceRTFText(tempDoc, "<<NAME>>", r("Name").ToString().Trim())
                                    ' Each call replaces every occurrence of its placeholder, in
                                    ' this order, on the same document; the designation, office
                                    ' and pincode are the same in every letter.
                                    ReplaceRTFText(tempDoc, "<<ADDRESS>>", r("Address").ToString().Trim())
                                    ReplaceRTFText(tempDoc, "<<ACCOUNTNO>>", accNoText)
                                    ReplaceRTFText(tempDoc, "<<AMOUNT>>", formattedAmount) ' Directly injects formatted number
                                    ReplaceRTFText(tempDoc, "<<TRANSACTIONDATE>>", rowDateData)
                                    ReplaceRTFText(tempDoc, "<<BAT>>", r("BAT").ToString().Trim())
                                    ' The "/" in this format is the current culture's date
                                    ' separator, so the printed date follows the machine's
                                    ' regional settings.
                                    ReplaceRTFText(tempDoc, "<<TODAY>>", DateTime.Today.ToString("dd/MM/yyyy"))
                                    ReplaceRTFText(tempDoc, "<<DESIGNATION>>", TBdesignation.Text.Trim())
                                    ReplaceRTFText(tempDoc, "<<OFFICENAME>>", TBOffice.Text.Trim())
                                    ReplaceRTFText(tempDoc, "<<PINCODE>>", TBPincode.Text.Trim())

                                    ' 5.Smart Layout Page Break (Avoids blank pages between letters in RichTextBox containers)
                                    mergedDocument.Select(mergedDocument.TextLength, 0)
                                    ' Putting the caret at the end makes the next SelectedText or
                                    ' SelectedRtf assignment append rather than overwrite. A form
                                    ' feed goes in only before the second and later letters, so
                                    ' three rows give two separators.
                                    If counter > 0 Then
                                        mergedDocument.SelectedText = vbFormFeed
                                    End If
                                    ' Assigning SelectedRtf inserts the filled template at the
                                    ' caret with its formatting intact.
                                    mergedDocument.SelectedRtf = tempDoc.Rtf

                                    counter += 1
                                End While
                            End Using
                        End Using
                    End Using
                    conn.Close()
                End Using

                ' With no rows the method returns before SaveFile, so no RTF is written and the
                ' CSV export and date stamp are skipped too.
                If counter = 0 Then
                    lblLetter.Text = "No records found."
                    MsgBox("No records found in TempTrans.")
                    Return
                End If
                mergedDocument.SaveFile(outputPath, RichTextBoxStreamType.RichText)
            End Using

            'update counter on lblLetter
            lblLetter.Text = counter & " letters generated in Letter Folder."

            ' 4. Open Output File
            Process.Start(New ProcessStartInfo(outputPath) With {.UseShellExecute = True})
            ' MsgBox blocks until it is dismissed, so the CSV export starts only after the user
            ' closes it.
            MsgBox(counter & " letters generated successfully and saved in Letter Folder!", vbInformation, "Success")
            'Saving data in the bulk booking format
            'Generate Export Path to the Letters Directory
            Dim bulkCsvFileName As String = "Bulk_Booking_Data_" & DateTime.Now.ToString("ddMMyyyy_HHmmss") & ".csv"
            ' The CSV goes to the same Letters folder with its own timestamp, date first and then
            ' time.
            Dim bulkCsvPath As String = IO.Path.Combine(lettersFolder, bulkCsvFileName)

            Try
                ' A fresh connection re-reads TempTrans, including any DLT or MDLT edits made
                ' earlier in this click.
                Using conn2 As New SQLite.SQLiteConnection(cString)
                    conn2.Open()

                    Dim exportQuery As String = "SELECT AccountNo, BOName, Name, Address FROM TempTrans"

                    Using cmdExport As New SQLite.SQLiteCommand(exportQuery, conn2)
                        Using readerExport As SQLite.SQLiteDataReader = cmdExport.ExecuteReader()

                            ' Open a file writer stream configured with UTF8 Encoding to handle unicode special chars (Hindi/Regional characters in Name/Address)
                            Using writer As New IO.StreamWriter(bulkCsvPath, False, Encoding.UTF8)

                                ' Write explicit column headers
                                writer.WriteLine("AccountNo,BOName,Name,Address")

                                While readerExport.Read()
                                    ' Escape internal double quotes by replacing single " instances with ""
                                    Dim accNo As String = readerExport("AccountNo").ToString().Trim().Replace("""", """""")
                                    Dim boName As String = readerExport("BOName").ToString().Trim().Replace("""", """""")
                                    Dim personName As String = readerExport("Name").ToString().Trim().Replace("""", """""")
                                    Dim detailedAddress As String = readerExport("Address").ToString().Trim().Replace("""", """""")

                                    ' Format Account No with a CSV guard (="0000123") to prevent spreadsheets from truncating leading zeros
                                    Dim formattedAccNo As String = $"=""{accNo}"""

                                    ' Combine records matching standard commas delimited layout
                                    writer.WriteLine($"{formattedAccNo},""{boName}"",""{personName}"",""{detailedAddress}""")
                                End While

                                writer.Flush()
                            End Using
                        End Using
                    End Using

                    conn2.Close()
                End Using

                ' Open or pop up the exported file immediately for review
                Process.Start(New ProcessStartInfo(bulkCsvPath) With {.UseShellExecute = True})
                MsgBox("Data exported in CSV." & vbCrLf & "Please use the name and address data for booking bulk letters.", vbInformation, "CSV Export Complete")

            Catch ex As Exception
                ' A failure here only warns, and the flow carries on to record the run date.
                MsgBox("Letters generated, but failed to export Bulk Booking CSV: " & ex.Message, vbExclamation, "Export Warning")
            End Try

            ' 5. Update Today's Date once at the end of processing (updates whichever row is at the top)
            Try
                ' The stamp written here is what btnGenerateSplErrorBook_Click_1 reads back. Both
                ' sides build the text with the same dd/MM/yyyy format, so the string comparison
                ' succeeds on the same day.
                Using conn2 As New SQLiteConnection(cString)
                    conn2.Open()
                    ' Locate the single row available at the top of the database using MIN(rowid)
                    Dim updateDateQuery As String = "UPDATE SplErrorBook SET LRStatus = @todayDate WHERE rowid = (SELECT MIN(rowid) FROM SplErrorBook)"

                    Using cmdUpdate As New SQLiteCommand(updateDateQuery, conn2)
                        cmdUpdate.Parameters.AddWithValue("@todayDate", DateTime.Today.ToString("dd/MM/yyyy"))
                        ' Zero rows are affected only when SplErrorBook is empty, because
                        ' MIN(rowid) is then NULL and the WHERE matches nothing.
                        Dim rowsAffected As Integer = cmdUpdate.ExecuteNonQuery()

                        ' In case the database table is completely empty, insert the initial row
                        If rowsAffected = 0 Then
                            Dim insertDateQuery As String = "INSERT INTO SplErrorBook (LRStatus) VALUES (@todayDate)"
                            Using cmdInsert As New SQLiteCommand(insertDateQuery, conn2)
                                cmdInsert.Parameters.AddWithValue("@todayDate", DateTime.Today.ToString("dd/MM/yyyy"))
                                cmdInsert.ExecuteNonQuery()
                            End Using
                        End If
                    End Using
                    conn2.Close()
                End Using
            Catch ex As Exception
                MsgBox("Letters generated, but failed to log run date in database: " & ex.Message, vbExclamation, "Log Warning")
            End Try

        Catch ex As Exception
            ' Any exception from validation, template loading, merging or saving lands here; the
            ' CSV and date steps catch their own.
            lblLetter.Text = "Error"
            MsgBox("Generation Error: " & ex.Message, vbCritical, "System Error")
        End Try
    End Sub
    ''' <summary>
    ''' Each pass searches from the start of the text, so every occurrence is replaced in turn; the
    ''' loop ends when Find returns -1.
    ''' </summary>
    Private Sub ReplaceRTFText(ByVal rtb As RichTextBox, ByVal findText As String, ByVal replaceText As String)
        Dim index As Integer = rtb.Find(findText)
        While index <> -1
            rtb.Select(index, findText.Length)
            ' Replacing through the selection makes the inserted text take on the placeholder's
            ' character formatting.
            rtb.SelectedText = replaceText
            index = rtb.Find(findText)
        End While
    End Sub

    Private Sub Label13_Click(sender As Object, e As EventArgs) Handles Label13.Click

    End Sub

    ''' <summary>
    ''' Copies every TempTrans account into SplErrorBook with today's date as [Date of Call],
    ''' skipping accounts already logged today. It runs only after the letter run has stamped
    ''' today's date into LRStatus.
    ''' </summary>
    Private Sub btnGenerateSplErrorBook_Click_1(sender As Object, e As EventArgs) Handles btnGenerateSplErrorBook.Click
        Try
            lblLetter.Text = "Checking Letter Status..."
            ' DoEvents lets the label repaint and also lets the form handle queued messages,
            ' including clicks, while this handler is still running.
            Application.DoEvents()

            Dim connectionString As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
            Dim todayDate As String = DateTime.Today.ToString("dd/MM/yyyy")
            Dim insertCount As Integer = 0

            Using conn As New SQLiteConnection(connectionString)
                conn.Open()

                ' 1. Safe Letter Status Evaluation Check
                Dim lastLetterDate As String = ""
                ' An empty table makes ExecuteScalar return Nothing, which leaves lastLetterDate
                ' empty and fails the date check below.
                Dim checkQuery As String = "SELECT LRStatus FROM SplErrorBook LIMIT 1"
                Using cmdCheck As New SQLiteCommand(checkQuery, conn)
                    Dim dbResult As Object = cmdCheck.ExecuteScalar()

                    If dbResult IsNot Nothing Then
                        lastLetterDate = dbResult.ToString().Trim()
                    End If
                End Using

                ' Exit gracefully if status does not target today's date
                If lastLetterDate <> todayDate Then
                    ' The check compares strings built the same way as the stamp written by the
                    ' letter run, so only a stamp made today passes.
                    lblLetter.Text = "Generate Letters First"
                    MsgBox("Please generate letters first.", MsgBoxStyle.Critical)
                    Exit Sub
                End If

                lblLetter.Text = "Loading TempTrans..."
                Application.DoEvents()

                ' 2. Fetch target records locally
                Dim dt As New DataTable()
                Dim selectQuery As String = "SELECT AccountNo, BOName, DLT FROM TempTrans"
                Using da As New SQLiteDataAdapter(selectQuery, conn)
                    ' Loading into a DataTable first frees the connection for the duplicate checks
                    ' and inserts issued inside the loop.
                    da.Fill(dt)
                End Using

                ' 3. Process Records with State UI Management
                For Each row As DataRow In dt.Rows
                    Dim acc As String = row("AccountNo").ToString()
                    Dim bo As String = row("BOName").ToString()
                    Dim dlt As String = row("DLT").ToString()

                    ' Update UI status frame-by-frame
                    lblLetter.Text = "Processing : " & acc
                    Application.DoEvents()

                    ' Prevent duplicate processing constraints for today
                    Dim checkDuplicateQuery As String = "SELECT COUNT(*) FROM SplErrorBook WHERE AccountNo=@acc AND [Date of Call]=@dt"
                    ' Worked example: if TempTrans lists three accounts and one already has a row
                    ' dated today, two rows are inserted and insertCount ends at 2. An account
                    ' listed twice in TempTrans is inserted once, since the second check finds the
                    ' first insert.
                    Using cmdCheckDup As New SQLiteCommand(checkDuplicateQuery, conn)
                        cmdCheckDup.Parameters.AddWithValue("@acc", acc)
                        cmdCheckDup.Parameters.AddWithValue("@dt", todayDate)

                        Dim exists As Integer = Convert.ToInt32(cmdCheckDup.ExecuteScalar())
                        If exists = 0 Then
                            ' The new row is given only these four columns; LRStatus and any other
                            ' columns take their defaults.
                            Dim insertQuery As String = "INSERT INTO SplErrorBook (AccountNo, BOName, DLT, [Date of Call]) VALUES (@acc,@bo,@dlt,@doc)"
                            Using cmdInsert As New SQLiteCommand(insertQuery, conn)
                                cmdInsert.Parameters.AddWithValue("@acc", acc)
                                cmdInsert.Parameters.AddWithValue("@bo", bo)
                                cmdInsert.Parameters.AddWithValue("@dlt", dlt)
                                cmdInsert.Parameters.AddWithValue("@doc", todayDate)
                                cmdInsert.ExecuteNonQuery()
                            End Using
                            insertCount += 1
                        End If
                    End Using
                Next

                conn.Close()
            End Using

            lblLetter.Text = insertCount & " records added."
            MsgBox(insertCount & " records added successfully.")
            ' Switching to TabPage4 when it is not already selected raises TabControl1_Selected,
            ' which configures and reloads the grid.
            TabControl1.SelectedTab = TabPage4
        Catch ex As Exception
            lblLetter.Text = "Error"
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Limits dgvErrors to its loaded rows: users cannot add or delete rows, selection is by cell,
    ''' and editing starts on a keystroke or F2.
    ''' </summary>
    Private Sub ConfigureGridRules()
        dgvErrors.AllowUserToAddRows = False
        dgvErrors.AllowUserToDeleteRows = False
        dgvErrors.SelectionMode = DataGridViewSelectionMode.CellSelect
        dgvErrors.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
    End Sub

    Private Sub TabControl1_Selected(sender As Object, e As TabControlEventArgs) Handles TabControl1.Selected
        ' Grid rules and data are applied again every time TabPage4 is selected, so the grid is
        ' reloaded on each visit.
        If e.TabPage Is TabPage4 Then
            ConfigureGridRules()
            LoadAllErrorBookData()
        End If
    End Sub

End Class
