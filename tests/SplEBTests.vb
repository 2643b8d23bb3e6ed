Imports DocumentFormat.OpenXml.Packaging

' BO interest posting (SplEB, with TempInt and frmDataEntry): one test per job of shared/JOBS.md.
Public Class SplEBTests
    ''' <summary>
    ''' This is the MasterTable column for the working year, which holds each account's passbook
    ''' receipt date or its closure mark.
    ''' </summary>
    Private Const FY As String = "FY_2025_2026"
    ''' <summary>
    ''' Receipts entered on the day of the run appear in dd/MM/yyyy form.
    ''' </summary>
    Private Shared ReadOnly Today As String = DateTime.Today.ToString("dd/MM/yyyy")

    ' The first job, as every later one needs it: working year 2025-2026 and the cutoff account.
    ' With keepOpen the window stays open, as when a user goes on to the import in it.
    Private Shared Function SaveYear(Optional cutoff As String = "2000000000", Optional keepOpen As Boolean = False) As SplEB
        Dim f = UI.Open(Of SplEB)()
        UI.Click(f, "Button7")
        UI.Click(f, "Button4")
        ' Index 0 is the first year offered, which the first test shows to be 2025-2026.
        UI.C(Of ComboBox)(f, "CBFY").SelectedIndex = 0
        UI.Type(f, "TextBox1", cutoff)
        ' Saving writes WorkingFY and the cutoff to SystemConfig and adds the year columns to
        ' MasterTable. The helpers below insert into the FY column, so this step has to come
        ' first.
        UI.Click(f, "btnSaveFY")
        If Not keepOpen Then f.Close()
        Return f
    End Function

    Private Shared Sub Account(acc As String, bo As String, Optional received As String = Nothing)
        ' The received date goes into the working-year column, and Nothing becomes DBNull, so the
        ' account counts as not yet received. Every account gets the same address, a balance of
        ' 1500 and the same balance date.
        UI.Sql("INSERT INTO MasterTable (AccountNo, BOName, Scheme, Name, Address, BAT, MDLT, [" & FY & "]) VALUES (@p0, @p1, 'SBBAS', 'Depositor ' || @p0, 'Near School, Kheri, 262701', '1500', '01-12-2026', @p2)",
               acc, bo, If(received, CObj(DBNull.Value)))
    End Sub

    Private Shared Sub Staged(acc As String, bo As String, dlt As String, mdlt As String)
        ' Each staged row has two transactions, a last amount of 2000 and a balance of 1500. DLT
        ' and MDLT are passed separately so a test can make them disagree.
        UI.Sql("INSERT INTO TempTrans (AccountNo, [No of Trans in this FY], DLT, Amount, BOName, Name, Address, BAT, MDLT) VALUES (@p0, 2, @p2, 2000.0, @p1, 'Depositor ' || @p0, 'Near School, Kheri, 262701', '1500', @p3)",
               acc, bo, dlt, mdlt)
    End Sub

    Private Shared Function Shown(since As DateTime) As ClosedXML.Excel.IXLWorksheet
        ' Opens the xlsx that the form wrote to ExcelShown since the given time and returns its
        ' first sheet.
        Return New ClosedXML.Excel.XLWorkbook(UI.Written(UI.ExcelShown, "*.xlsx", since)).Worksheet(1)
    End Function

    Private Shared Function Texts(r As DataRow) As String()
        ' DBNull becomes an empty string, so rows compare as plain string arrays.
        Return r.ItemArray.Select(Function(v) If(IsDBNull(v), "", CStr(v))).ToArray()
    End Function

    <Fact>
    Public Sub SavingTheWorkingYearStoresItWithTheCutoffAndBuildsTheYearColumns()
        UI.FreshDb()
        UI.Run(Sub()
                   SaveYear("2000000000")
                   Assert.NotNull(UI.Said("Configurations Saved Successfully"))
                   Dim f = UI.Open(Of SplEB)()
                   Assert.Equal("2025-2026", UI.C(Of TextBox)(f, "txtWorkingFY").Text)
                   Assert.Equal("2000000000", UI.C(Of TextBox)(f, "TextBox1").Text)
               End Sub)
        Assert.Equal("2025-2026", UI.Sql("SELECT Value FROM SystemConfig WHERE [Key] = 'WorkingFY'").Rows(0)(0))
        Dim cols = UI.Sql("PRAGMA table_info(MasterTable)").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("name"))).ToList()
        Assert.Equal({"AccountNo", "BOName", "Scheme", "FY_2025_2026"}, cols.Take(4))
        ' Columns for later years are added as well, reaching at least 2034-2035.
        Assert.Contains("FY_2034_2035", cols)
    End Sub

    <Fact>
    Public Sub ImportingTheLastBalanceCsvAddsAccountsAndClosesMissingOnes()
        UI.FreshDb()
        Dim row = Function(acc As String, name As String, bat As String, dlt As String, bo As String)
                      ' Builds a 23-field line with the account at index 1, the name at 3, the
                      ' quoted address at 12, the balance at 14, the balance date at 15 and the BO
                      ' name at 22, matching the header below.
                      Return String.Join(",", {"1", acc, "SBBAS", name, "CIF1", "", "", "", "", "", "", "", """Near School, Kheri, 262701""", "", bat, dlt, "", "", "", "", "", "", bo})
                  End Function
        ' The lines before the header carry no accounts. The last account is above the 2000000000
        ' cutoff and is not added, so 2 records are added.
        Dim csv = UI.TempFile("LastBalance.csv", String.Join(vbCrLf, {
            "India Post", "Last Balance Report including BO for Scheme Type - SBA", "", "Report Date,15-12-2026", "",
            "Scheme Type,:,SBBAS", "", "Office,:,,,,,Rampur SO",
            "S.No,Account No,Scheme,Name,CIF,a,b,c,d,e,f,g,Address,h,Balance,Balance Date,i,j,k,l,m,n,BO Name",
            row("12345678", "Ram Lal", "1500.75", "05-12-2026", "Rampur SO - Kheri BO"),
            row("123456789", "Sita Devi", "320.00", "20-11-2026", "Rampur SO (Kheri BO)"),
            row("2000000001", "Too New", "10.00", "01-12-2026", "Rampur SO - Kheri BO")}))
        Dim start = DateTime.Now.AddSeconds(-1)
        Dim pending As ClosedXML.Excel.IXLWorksheet = Nothing
        UI.Run(Sub()
                   Dim f = SaveYear("2000000000", keepOpen:=True)
                   ' This account is already in MasterTable but absent from the CSV, and it is
                   ' inserted before the import so that the import closes it.
                   Account("0099999999", "Kheri BO")
                   UI.Answer(csv)
                   UI.Click(f, "btnImport")
                   Assert.NotNull(UI.Said("Total records added: 2"))
                   ' Typing an account and pressing Enter records its receipt; the working-year
                   ' column below shows today's date for it.
                   UI.Type(f, "TBaccno", "0012345678")
                   PressEnter(UI.C(Of TextBox)(f, "TBaccno"))
                   Assert.NotNull(UI.Said("saved successfully"))
                   ' The Reports tab of the same window offers the working year and the imported office.
                   UI.ShowTab(f, "TabPage2")
                   Assert.Equal("2025-2026", UI.C(Of ComboBox)(f, "cbReportFY").Text)
                   ' Only one office appears, because both CSV forms of the office name, after a
                   ' dash or in brackets, reduce to the BO name.
                   Assert.Equal({"ALL", "Kheri BO"}, UI.C(Of ComboBox)(f, "cbReportBO").Items.Cast(Of String)())
                   UI.Click(f, "btnExportPending")
                   pending = Shown(start)
               End Sub)
        ' Only the account that is neither received nor closed is pending, so row 4 is empty.
        Assert.Equal({"0123456789", ""}, {pending.Cell(3, 2).GetString(), pending.Cell(4, 2).GetString()})
        Dim m = UI.Sql("SELECT AccountNo, BOName, Scheme, Name, BAT, MDLT, Status, [" & FY & "] FROM MasterTable ORDER BY AccountNo").Rows
        Assert.Equal(3, m.Count)
        ' The balance 1500.75 is stored as 1500, the short account is padded to ten digits, the
        ' status is ACTIVE, and the year column holds the receipt just entered.
        Assert.Equal({"0012345678", "Kheri BO", "SBBAS", "Ram Lal", "1500", "05-12-2026", "ACTIVE", Today}, Texts(m(0)))
        ' The account missing from the CSV is CLOSED, and its year column holds CLD/TFD in place
        ' of a date.
        Assert.Equal({"0099999999", "Kheri BO", "SBBAS", "Depositor 0099999999", "1500", "01-12-2026", "CLOSED", "CLD/TFD"}, Texts(m(1)))
        Assert.Equal({"0123456789", "Kheri BO", "SBBAS", "Sita Devi", "320", "20-11-2026", "ACTIVE", ""}, Texts(m(2)))
    End Sub

    <Fact>
    Public Sub EnteringAnAccountRecordsItsPassbookReceiptOnce()
        UI.FreshDb()
        UI.Run(Sub() SaveYear())
        Account("0012345678", "Kheri BO")
        ' This account already has a receipt, so it is listed before the one typed during the
        ' test.
        Account("0012345679", "Kheri BO", "05/12/2026")
        ' The list of passbooks received shows each receipt as soon as it is typed, and the year's receipts by date.
        Dim listed = Function(f As SplEB) UI.C(Of DataGridView)(f, "dgvEntries").Rows.Cast(Of DataGridViewRow)() _
                         .Select(Function(r) Convert.ToString(r.Cells(1).Value)).ToArray()
        UI.Run(Sub()
                   Dim f = UI.Open(Of SplEB)()
                   UI.Type(f, "TBdate", "10/12/2026")
                   UI.Type(f, "TBaccno", "0012345678")
                   PressEnter(UI.C(Of TextBox)(f, "TBaccno"))
                   Assert.NotNull(UI.Said("saved successfully"))
                   Assert.Equal({"0012345679", "0012345678"}, listed(f))
                   UI.Type(f, "TBaccno", "0012345678")
                   PressEnter(UI.C(Of TextBox)(f, "TBaccno"))
                   ' A second entry for the same account is refused, and the message names the
                   ' stored date.
                   Assert.NotNull(UI.Said("Already Received on: 10/12/2026"))
                   ' An account that is not in MasterTable is rejected.
                   UI.Type(f, "TBaccno", "0000000001")
                   PressEnter(UI.C(Of TextBox)(f, "TBaccno"))
                   Assert.NotNull(UI.Said("Invalid Account!"))
                   f.Close()
                   ' A new window lists the same receipts, so the list is read from the table and
                   ' not kept in the closed form.
                   Assert.Equal({"0012345679", "0012345678"}, listed(UI.Open(Of SplEB)()))
               End Sub)
        Assert.Equal("10/12/2026", UI.Sql("SELECT [" & FY & "] FROM MasterTable WHERE AccountNo = '0012345678'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub BulkReceiptDatesAreImportedCheckedAndTransferred()
        UI.FreshDb()
        UI.Run(Sub() SaveYear())
        Account("0123456789", "Kheri BO")
        Account("0012345678", "Kheri BO", "01/12/2026")
        Account("0111111111", "Kheri BO")
        ' There are four lines: an account written with .0 and a date written with dots, an
        ' account already received, an account not in MasterTable, and a date whose day its month
        ' does not have.
        Dim csv = UI.TempFile("receipts.csv", "123456789.0,05.12.2026" & vbCrLf & "0012345678,06/12/2026" & vbCrLf & "0555555555,06/12/2026" & vbCrLf & "0111111111,31/02/2026")
        ' Rows that did not transfer stay in TempInt with their status text.
        Dim left = Function() UI.Sql("SELECT AccountNo || ' ' || Status FROM TempInt ORDER BY AccountNo").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray()
        UI.Run(Sub()
                   Dim main = UI.Open(Of SplEB)()
                   UI.Click(main, "Button11")
                   Dim f = Application.OpenForms.OfType(Of TempInt)().Single()
                   UI.Answer(csv)
                   UI.Click(f, "Button4")
                   Assert.NotNull(UI.Said("4 rows imported"))
                   ' Only the first line is valid: 123456789.0 becomes 0123456789, and its dotted
                   ' date is still read.
                   Assert.Equal("Total no of valid accounts for transfer: 1", UI.C(Of Label)(f, "LB4").Text)
                   UI.Click(f, "Button3")
                   Assert.NotNull(UI.Said("1 Records Updated"))
                   ' Each remaining row gives its reason: an earlier receipt shown in dotted form,
                   ' a bad date, or an unknown account.
                   Assert.Equal({"0012345678 Already received on 01.12.2026", "0111111111 INVALID DATE", "0555555555 INVALID"}, left())
                   ' Saving the grid makes the row with the bad date VALID again; the next transfer keeps it for correction.
                   UI.Click(f, "Button2")
                   UI.Click(f, "Button3")
               End Sub)
        Dim m = UI.Sql("SELECT [" & FY & "] FROM MasterTable ORDER BY AccountNo").Rows.Cast(Of DataRow).Select(Function(r) Texts(r)(0))
        ' In account order, the earlier receipt is untouched, the bad-date account stays empty,
        ' and the valid account gets its date in slash form.
        Assert.Equal({"01/12/2026", "", "05/12/2026"}, m)
        ' The second transfer moved nothing, and the bad-date row is again marked INVALID DATE.
        Assert.Equal({"0111111111 INVALID DATE", "0555555555 INVALID"}, left())
    End Sub

    <Fact>
    Public Sub PendingAndReceivedListsGoToExcelByOffice()
        UI.FreshDb()
        UI.Run(Sub() SaveYear())
        Account("0012345678", "Kheri BO")
        Account("0012345679", "Kheri BO", "05/12/2026")
        Account("0022222222", "Bhira BO")
        Dim start = DateTime.Now.AddSeconds(-1)
        Dim pending As ClosedXML.Excel.IXLWorksheet = Nothing
        UI.Run(Sub()
                   Dim f = UI.ShowTab(UI.Open(Of SplEB)(), "TabPage2")
                   ' With no office chosen, the pending export covers every office, one block
                   ' each.
                   UI.Click(f, "btnExportPending")
                   pending = Shown(start)
                   ' The start time moves on, so the next Shown picks up the received list and not
                   ' the pending one.
                   start = DateTime.Now
                   UI.C(Of ComboBox)(f, "cbReportBO").SelectedItem = "Kheri BO"
                   UI.Click(f, "btnExportReceived")
               End Sub)
        ' Blocks run in office-name order. The title is in row 1, the header in row 2 and the
        ' first office's only account in row 3. After a blank row, the next office's title and
        ' header put its pending account on row 7.
        Assert.Equal("List of PBs not received for interest posting from Bhira BO BO", pending.Cell(1, 1).GetString())
        Assert.Equal("0022222222", pending.Cell(3, 2).GetString())
        Assert.Equal("0012345678", pending.Cell(7, 2).GetString())
        Assert.Equal("SBBAS", pending.Cell(7, 3).GetString())
        Dim received = Shown(start)
        Assert.Equal("List of PBs received for interest posting from Kheri BO BO", received.Cell(1, 1).GetString())
        ' Only the received account is listed, with its receipt date, and row 4 is empty.
        Assert.Equal({"0012345679", "05/12/2026"}, {received.Cell(3, 2).GetString(), received.Cell(3, 3).GetString()})
        Assert.Equal("", received.Cell(4, 2).GetString())
    End Sub

    <Fact>
    Public Sub LetterToTheInspectorCountsPendingPassbooksPerOffice()
        UI.FreshDb()
        UI.Run(Sub() SaveYear())
        ' The From and To keys in SystemConfig fill the letter's sender and addressee.
        For Each kv In {("From1", "Sub Postmaster"), ("From2", "Rampur SO"), ("To1", "Inspector of Posts"), ("To2", "Rampur Sub Division")}
            UI.Sql("INSERT INTO SystemConfig ([Key], Value) VALUES (@p0, @p1)", kv.Item1, kv.Item2)
        Next
        Account("0012345678", "Kheri BO")
        Account("0012345679", "Kheri BO")
        Account("0012345670", "Kheri BO", "05/12/2026")
        Account("0022222222", "Bhira BO")
        Dim start = DateTime.Now.AddSeconds(-1)
        UI.Run(Sub() UI.Click(UI.ShowTab(UI.Open(Of SplEB)(), "TabPage2"), "Button6"))
        ' The letter is HTML saved as .doc. Carriage returns are removed so the checks can match
        ' on line feeds alone.
        Dim letter = File.ReadAllText(UI.Written(Path.Combine(UI.Dir, "Letters"), "IP_Consolidated_Report_*.doc", start)).Replace(vbCr, "")
        Assert.Contains("Inspector of Posts<br />Rampur Sub Division", letter)
        ' Office names are upper-cased and each shows its pending passbooks: two of the three
        ' accounts in one office, and one in the other.
        Assert.Contains("<td>BHIRA BO</td>" & vbLf & "<td class='center'>1</td>", letter)
        Assert.Contains("<td>KHERI BO</td>" & vbLf & "<td class='center'>2</td>", letter)
        ' The last row closes the table with the total 1 + 2 = 3.
        Assert.Contains("<td class='center'>3</td>" & vbLf & "</tr>" & vbLf & "</table>", letter)
    End Sub

    <Fact>
    Public Sub SbAndSsaTransactionFilesAreStagedForAccountsNotReceived()
        UI.FreshDb()
        UI.Run(Sub() SaveYear())
        Account("0012345678", "Kheri BO")
        Account("0123456789", "Bhira BO")
        Account("0099999999", "Kheri BO", "05/12/2026")
        ' Both files share the report header and differ only in the GL head code; the form stamps
        ' today's date under that code in Tstaus.
        Dim head = "Transaction Inquiry Report" & vbCrLf & "Delivery Channel : SDP" & vbCrLf & "GL SbHead Code : "
        ' 0012345678 has two transactions. 0099999999 has already been received and 2000000001 is
        ' not in MasterTable, so neither of those is staged.
        Dim sb = UI.TempFile("sb.txt", head & "30001" & vbCrLf &
                          "02-12-2026 M1234567/ 1/T 0012345678 /INR  BY CASH  1,500.00" & vbCrLf &
                          "05-12-2026 M1234568/ 1/T 0012345678 /INR  BY CASH  2,000.00" & vbCrLf &
                          "05-12-2026 M1234569/ 1/T 0099999999 /INR  BY CASH  900.00" & vbCrLf &
                          "05-12-2026 M1234570/ 1/T 2000000001 /INR  BY CASH  900.00")
        Dim ssa = UI.TempFile("ssa.txt", head & "30042" & vbCrLf & "03-12-2026 M2234567/ 1/T 0123456789 /INR  BY CASH  700.00")
        UI.Run(Sub()
                   Dim f = UI.ShowTab(UI.Open(Of SplEB)(), "TabPage2")
                   UI.Answer(ssa)
                   UI.Click(f, "btnImportTrans")
                   UI.Answer(sb)
                   UI.Click(f, "btnImportTrans")
               End Sub)
        Dim t = UI.Sql("SELECT AccountNo, [No of Trans in this FY], DLT, Amount, BOName FROM TempTrans ORDER BY AccountNo").Rows
        Assert.Equal(2, t.Count)
        ' Two transactions give a count of 2, and DLT and Amount come from the later one: 2000,
        ' not 1500 + 2000. The office is taken from MasterTable.
        Assert.Equal({"0012345678", "2", "05-12-2026", "2000", "Kheri BO"}, Texts(t(0)))
        ' The SSA file, imported first, adds its single account.
        Assert.Equal({"0123456789", "1", "03-12-2026", "700", "Bhira BO"}, Texts(t(1)))
        Dim stamp = DateTime.Today.ToString("dd-MM-yyyy")
        Assert.Equal({stamp, stamp}, Texts(UI.Sql("SELECT [30001], [30042] FROM Tstaus WHERE rowid = 1").Rows(0)))
    End Sub

    <Fact>
    Public Sub WordListShowsTheStagedAccountsOfEachOffice()
        UI.FreshDb()
        UI.Run(Sub() SaveYear())
        Dim stamp = DateTime.Today.ToString("dd-MM-yyyy")
        ' Both imports are marked as done for today in Tstaus before the list is requested.
        UI.Sql("CREATE TABLE IF NOT EXISTS Tstaus ([30001] TEXT, [30042] TEXT, LRstatus TEXT)")
        UI.Sql("INSERT INTO Tstaus ([30001], [30042]) VALUES (@p0, @p0)", stamp)
        Staged("0012345678", "Kheri BO", "05-12-2026", "05-12-2026")
        Staged("0123456789", "Bhira BO", "03-12-2026", "03-12-2026")
        Dim start = DateTime.Now.AddSeconds(-1)
        UI.Run(Sub() UI.Click(UI.ShowTab(UI.Open(Of SplEB)(), "TabPage2"), "Button3"))
        Dim text As String
        Using doc = WordprocessingDocument.Open(UI.Written(Path.GetTempPath(), "Office_Wise_Transaction_Report_*.docx", start), False)
            ' InnerText runs paragraphs and cells together without separators, so each expected
            ' string joins the end of a title, the headers and one row.
            text = doc.MainDocumentPart.Document.Body.InnerText
        End Using
        ' The address column holds only the pin code at the end of the address. The row reads
        ' serial 1, account, name, pin code, count 2 and DLT.
        Assert.Contains("made at Bhira BO.S.No.Account NoNameAddressTrans CountDLT10123456789Depositor 0123456789262701203-12-2026", text)
        Assert.Contains("made at Kheri BO.S.No.Account NoNameAddressTrans CountDLT10012345678Depositor 0012345678262701205-12-2026", text)
    End Sub

    <Fact>
    Public Sub DepositorLettersAndBulkBookingCsvAreWrittenForStagedAccounts()
        UI.FreshDb()
        UI.Run(Sub() SaveYear())
        For Each kv In {("From1", "Sub Postmaster"), ("From2", "Rampur SO"), ("From3", "262701")}
            UI.Sql("INSERT INTO SystemConfig ([Key], Value) VALUES (@p0, @p1)", kv.Item1, kv.Item2)
        Next
        ' The transaction date falls before the balance date, and no correction window is answered
        ' in this test.
        Staged("0012345678", "Kheri BO", "01-12-2026", "05-12-2026")
        Dim start = DateTime.Now.AddSeconds(-1)
        UI.Run(Sub() UI.Click(UI.ShowTab(UI.Open(Of SplEB)(), "TabPage2"), "btnGenerateLetters"))
        Assert.NotNull(UI.Said("1 letters generated"))
        Dim letters = Path.Combine(UI.Dir, "Letters")
        Dim rtb As New RichTextBox
        ' Loading the RTF into a RichTextBox yields its plain text for matching.
        rtb.LoadFile(UI.Written(letters, "Letters to depositors_*.rtf", start))
        Assert.Contains("Rampur SO - 262701", rtb.Text)
        Assert.Contains("Savings Account No. 0012345678", rtb.Text)
        ' The letter names the staged amount, the MDLT date and the BAT balance.
        Assert.Contains("Rs. 2000 in the above account on 05-12-2026, and a balance of Rs. 1500", rtb.Text)
        Assert.Contains("Sub Postmaster", rtb.Text)
        ' The bulk booking CSV keeps leading zeros by writing the account as a quoted formula.
        Assert.Equal({"AccountNo,BOName,Name,Address", "=""0012345678"",""Kheri BO"",""Depositor 0012345678"",""Near School, Kheri, 262701"""},
                     File.ReadAllLines(UI.Written(letters, "Bulk_Booking_Data_*.csv", start)))
        ' Generating letters leaves a SplErrorBook row whose LRStatus is today's date, which is
        ' what the error book step checks for.
        Assert.Equal(Today, UI.Sql("SELECT LRStatus FROM SplErrorBook").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub MismatchedBalanceDatesAreCorrectedBeforeTheLetters()
        UI.FreshDb()
        UI.Run(Sub() SaveYear())
        For Each kv In {("From1", "Sub Postmaster"), ("From2", "Rampur SO"), ("From3", "262701")}
            UI.Sql("INSERT INTO SystemConfig ([Key], Value) VALUES (@p0, @p1)", kv.Item1, kv.Item2)
        Next
        ' Both transaction dates are later than the balance date, and one account has no balance
        ' date at all, so both are listed for correction.
        Staged("0012345678", "Kheri BO", "10-12-2026", "05-12-2026")
        Staged("0012345679", "Kheri BO", "10-12-2026", Nothing)
        Dim listed As New List(Of String)
        UI.Run(Sub()
                   ' The handler fills every listed row with the transaction date and a balance of
                   ' 3500. It then posts the save click with BeginInvoke, so the click runs after
                   ' the handler returns and while the correction window is showing.
                   UI.Answer(CType(Sub(d As Form)
                                       Dim g = UI.C(Of DataGridView)(d, "dgvCorrections")
                                       For Each r As DataGridViewRow In g.Rows
                                           listed.Add(CStr(r.Cells("AccountNo").Value))
                                           r.Cells("MDLT").Value = "10-12-2026"
                                           r.Cells("BAT").Value = "3500"
                                       Next
                                       d.BeginInvoke(New Action(Sub() UI.Click(d, "btnSaveCorrections")))
                                   End Sub, Action(Of Form)))
                   UI.Click(UI.ShowTab(UI.Open(Of SplEB)(), "TabPage2"), "btnGenerateLetters")
                   Assert.NotNull(UI.Said("corrections saved"))
                   Assert.NotNull(UI.Said("2 letters generated"))
               End Sub)
        Assert.Equal({"0012345678", "0012345679"}, listed)
        ' The corrections are written back to TempTrans for both accounts.
        Assert.Equal({"10-12-2026", "3500", "10-12-2026", "3500"}, UI.Sql("SELECT MDLT, BAT FROM TempTrans ORDER BY AccountNo").Rows.Cast(Of DataRow).SelectMany(Function(r) Texts(r)))
    End Sub

    <Fact>
    Public Sub SpecialErrorBookTakesTheStagedAccountsOnlyAfterTheLetters()
        UI.FreshDb()
        UI.Run(Sub() SaveYear())
        Staged("0012345678", "Kheri BO", "05-12-2026", "05-12-2026")
        Staged("0123456789", "Bhira BO", "03-12-2026", "03-12-2026")
        UI.Run(Sub()
                   Dim f = UI.ShowTab(UI.Open(Of SplEB)(), "TabPage2")
                   UI.Click(f, "btnGenerateSplErrorBook")
                   ' Without a letters row for today, the error book step is refused.
                   Assert.NotNull(UI.Said("Please generate letters first."))
                   ' Inserting the LRStatus row that letter generation would write is enough to
                   ' unblock the step.
                   UI.Sql("INSERT INTO SplErrorBook (LRStatus) VALUES (@p0)", Today)
                   UI.Click(f, "btnGenerateSplErrorBook")
                   Assert.NotNull(UI.Said("2 records added"))
                   Assert.Equal(2, UI.C(Of DataGridView)(f, "dgvErrors").Rows.Count)
               End Sub)
        ' The status row has no account and is left out.
        Dim rows = UI.Sql("SELECT AccountNo, BOName, DLT, [Date of Call] FROM SplErrorBook WHERE AccountNo IS NOT NULL ORDER BY AccountNo").Rows
        ' Date of Call is set to today for each copied account.
        Assert.Equal({"0012345678", "Kheri BO", "05-12-2026", Today}, Texts(rows(0)))
        Assert.Equal(2, rows.Count)
    End Sub

    <Fact>
    Public Sub RlNumbersAndReceiptDatesAreSavedInTheErrorBook()
        UI.FreshDb()
        UI.Sql("INSERT INTO SplErrorBook (LRStatus) VALUES (@p0)", Today)
        UI.Sql("INSERT INTO SplErrorBook (AccountNo, BOName, DLT, [Date of Call]) VALUES ('0012345678', 'Kheri BO', '05-12-2026', @p0), ('0123456789', 'Bhira BO', '03-12-2026', @p0)", Today)
        UI.Run(Sub()
                   Dim f = UI.ShowTab(UI.Open(Of SplEB)(), "TabPage4")
                   Dim g = UI.C(Of DataGridView)(f, "dgvErrors")
                   Assert.Equal(2, g.Rows.Count) ' the accounts, not the letters' run-date row
                   For i = 0 To 1
                       ' Each save comes before that row's RL number is typed. The first save
                       ' finds no RL numbers and the second finds the second row still empty, so
                       ' both are blocked.
                       UI.Click(f, "btnSave")
                       g.Rows(i).Cells("RL NO sent to Depositor").Value = "RL" & (i + 1)
                   Next
                   Assert.Equal(2, UI.Seen.Where(Function(s) s.StartsWith("Save Blocked!")).Count())
                   g.Rows(0).Cells("Date Receipt of PB").Value = "12/12/2026"
                   UI.Click(f, "btnSave")
                   ' With every row holding an RL number, the save goes through, and the missing
                   ' receipt date on the second row does not block it.
                   Assert.NotNull(UI.Said("All changes saved"))
               End Sub)
        Dim rows = UI.Sql("SELECT [RL NO sent to Depositor], [Date Receipt of PB] FROM SplErrorBook WHERE AccountNo IS NOT NULL ORDER BY AccountNo").Rows
        Assert.Equal({"RL1", "12/12/2026"}, Texts(rows(0)))
        Assert.Equal({"RL2", ""}, Texts(rows(1)))
    End Sub

    <Fact>
    Public Sub ErrorBookIsExportedToExcelWithoutItsStatusRow()
        UI.FreshDb()
        UI.Sql("INSERT INTO SplErrorBook (LRStatus) VALUES (@p0)", Today)
        UI.Sql("INSERT INTO SplErrorBook (AccountNo, BOName, DLT, [Date of Call], [RL NO sent to Depositor]) VALUES ('0012345678', 'Kheri BO', '05-12-2026', @p0, 'RL123IN')", Today)
        Dim start = DateTime.Now.AddSeconds(-1)
        UI.Run(Sub() UI.Click(UI.ShowTab(UI.Open(Of SplEB)(), "TabPage4"), "Button9"))
        Dim sheet = Shown(start)
        ' Five columns are exported in this order, with the RL number last.
        Assert.Equal({"Branch Office", "Account No", "DLT", "Date of Call", "RL Number"}, Enumerable.Range(1, 5).Select(Function(c) sheet.Cell(1, c).GetString()))
        Assert.Equal({"Kheri BO", "0012345678", "05-12-2026", Today, "RL123IN"}, Enumerable.Range(1, 5).Select(Function(c) sheet.Cell(2, c).GetString()))
        ' Only the account row is written; the LRStatus row is skipped.
        Assert.Equal("", sheet.Cell(3, 2).GetString())
    End Sub

    <Fact>
    Public Sub MasterDataIsShownCountedAndExported()
        UI.FreshDb()
        UI.Run(Sub() SaveYear())
        Account("0012345678", "Kheri BO", "05/12/2026")
        Account("0123456789", "Bhira BO")
        Dim start = DateTime.Now.AddSeconds(-1)
        UI.Run(Sub()
                   Dim f = UI.ShowTab(UI.Open(Of SplEB)(), "TabPage3")
                   UI.Click(f, "Button2")
                   Assert.NotNull(UI.Said("2 records loaded"))
                   ' Both accounts are live, and one passbook has been received.
                   Assert.Equal("Total Live Accounts : 2", UI.C(Of Label)(f, "lblLiveAccounts").Text)
                   Assert.StartsWith("Total No. of PBs received for interest posting - 1 ", UI.C(Of Label)(f, "lblPBReceived").Text)
                   UI.Click(f, "btnExportMaster")
               End Sub)
        Dim sheet = Shown(start)
        ' S.No comes first, then the table's columns in order, which puts the working-year column
        ' fifth.
        Assert.Equal({"S.No", "AccountNo", "BOName", "Scheme", FY}, Enumerable.Range(1, 5).Select(Function(c) sheet.Cell(1, c).GetString()))
        Assert.Equal({"1", "0012345678", "Kheri BO", "SBBAS", "05/12/2026"}, Enumerable.Range(1, 5).Select(Function(c) sheet.Cell(2, c).GetString()))
        Assert.Equal("0123456789", sheet.Cell(3, 2).GetString())
    End Sub

    <Fact>
    Public Sub WipingAllNeedsTheAdminPasswordThatItsPromptDoesNotShow()
        UI.FreshDb()
        UI.Run(Sub() SaveYear())
        Account("0012345678", "Kheri BO")
        Staged("0012345678", "Kheri BO", "05-12-2026", "05-12-2026")
        UI.Run(Sub()
                   Dim f = UI.ShowTab(UI.Open(Of SplEB)(), "TabPage3")
                   UI.Answer("secret")
                   UI.Click(f, "Button1")
                   ' The prompt's text is captured, and it must not show the string that later
                   ' answers it.
                   Assert.DoesNotContain("<ADMIN_PASSWORD>", UI.Said("Enter the Admin Password"))
                   ' A wrong answer leaves every table in place. COUNT(*) comes back as a Long,
                   ' hence 1L.
                   Assert.NotNull(UI.Said("Authorization Failed"))
                   Assert.Equal(1L, UI.Sql("SELECT COUNT(*) FROM MasterTable").Rows(0)(0))
                   UI.Answer("<ADMIN_PASSWORD>")
                   UI.Click(f, "Button1")
                   Assert.NotNull(UI.Said("permanently cleared"))
               End Sub)
        ' The correct answer empties all five of these tables, SystemConfig included.
        For Each table In {"MasterTable", "TempTrans", "SplErrorBook", "SystemConfig", "TempAccounts"}
            Assert.Equal(0L, UI.Sql("SELECT COUNT(*) FROM " & table).Rows(0)(0))
        Next
    End Sub

    <Fact>
    Public Sub ShowHelpOpensTheHelpPage()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim f = UI.Open(Of SplEB)()
                   ' Button10 opens the SPEB form.
                   UI.Click(f, "Button10")
                   Assert.Single(Application.OpenForms.OfType(Of SPEB)())
               End Sub)
    End Sub
End Class
