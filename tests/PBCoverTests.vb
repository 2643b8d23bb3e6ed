''' <summary>
''' Covers the passbook cover form and the forms it opens. Printing a cover for a new account
''' records the issue in an SB5 or SB5a stock ledger and lowers its balance, and printer and
''' print-position settings are saved. BO short names and codes are kept in BOFSI1 and show as copy
''' buttons. The day's new accounts are imported from a LOT folder's report into the work grid,
''' which can then be saved, cleared and exported. Office seeds the one BO the tests name,
''' LotWithReport builds the report the import reads, and printed text is awaited by account number
''' from a time taken before the form opens.
''' </summary>
Public Class PBCoverTests
    Private Shared ReadOnly Today As String = DateTime.Today.ToString("dd-MM-yyyy")

    Private Shared Sub Office()
        ' This facility ID and name are what the import matches against the office column of the
        ' report.
        UI.Sql("INSERT INTO BOnamesck ([Facility ID], [Name of the BO], [Office Type]) VALUES ('BO21309111001', 'Rampur BO', 'BO')")
    End Sub

    <Fact>
    Public Sub PrintingAnSb5CoverRecordsTheIssueInTheStockLedger()
        UI.FreshDb()
        Office()
        ' The ledger opens with a receipt of 25, so one issue leaves 24.
        UI.Sql("INSERT INTO Pbstock (SNo, Date, Date1, Receipt, Balance) VALUES (1, @p0, @p1, 25, 25)", Today, DateTime.Today.ToString("yyyy-MM-dd"))
        Dim since = DateTime.Now
        Dim shownInStock As Boolean
        UI.Run(Sub()
                   Dim f = UI.Open(Of PBCover)()
                   UI.Type(f, "TBacc", "020012345678")
                   UI.Click(f, "BtnPrint")
                   Assert.StartsWith("SB5 stock is-24", UI.C(Of Label)(f, "lblsb5").Text)
                   UI.Click(f, "Button6")
                   Dim stock = Application.OpenForms.OfType(Of PBStock)().Single()
                   ' Captured while the stock form is open and asserted after UI.Run returns.
                   shownInStock = UI.C(Of DataGridView)(stock, "DgvSB5").Rows.Cast(Of DataGridViewRow).Any(Function(r) Convert.ToString(r.Cells("NewAccount").Value) = "020012345678")
               End Sub)
        Dim text = Printed.Text(Printed.WaitFor("020012345678", since))
        Assert.Contains("Rampur BO", text)
        ' The scheme is printed on a line of its own: SB followed by a line feed.
        Assert.Contains("SB" & vbLf, text)
        Dim issue = UI.Sql("SELECT OfficeName, Scheme, Balance FROM Pbstock WHERE NewAccount = '020012345678'").Rows(0)
        ' The issue row carries the office name from BOnamesck, the scheme and the balance after
        ' the issue, 25 minus 1.
        Assert.Equal({"Rampur BO", "SB", "24"}, issue.ItemArray.Select(Function(v) CStr(v)).ToArray())
        Assert.True(shownInStock)
    End Sub

    <Fact>
    Public Sub PrintingAnSb5aCoverRecordsTheIssueInTheSb5aLedger()
        UI.FreshDb()
        Office()
        ' The SB5a ledger starts at 10, and an NSC cover issue brings it to 9, read back as a
        ' 64-bit integer.
        UI.Sql("INSERT INTO Pbstock1 (SNo, Date, Date1, Receipt, Balance) VALUES (1, @p0, @p1, 10, 10)", Today, DateTime.Today.ToString("yyyy-MM-dd"))
        Dim since = DateTime.Now
        UI.Run(Sub()
                   Dim f = UI.Open(Of PBCover)()
                   UI.C(Of ComboBox)(f, "TBsch1").SelectedItem = "NSC"
                   UI.Type(f, "TBacc1", "NSC998877")
                   UI.Click(f, "Button2")
                   Assert.NotNull(UI.Said("Passbook stock saved successfully"))
               End Sub)
        Dim text = Printed.Text(Printed.WaitFor("NSC998877", since))
        Assert.Contains("NSC" & vbLf, text)
        Assert.Equal(9L, UI.Sql("SELECT Balance FROM Pbstock1 WHERE NewAccount = 'NSC998877' AND Scheme = 'NSC'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub SavePrinterKeepsTheChosenPrinter()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim f = UI.Open(Of PBCover)()
                   UI.C(Of ComboBox)(f, "CBPrinter").SelectedItem = "PDF"
                   UI.Click(f, "BtnSavePrinter")
                   Assert.NotNull(UI.Said("Printer saved successfully"))
               End Sub)
        ' The choice is stored per printer type, under PBCover for this form.
        Assert.Equal("PDF", UI.Sql("SELECT PrinterName FROM PrinterConfig WHERE PrinterType = 'PBCover'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub SizeSettingsSaveTheSb5AndSb5aPrintPositions()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim f = UI.Open(Of PBCover)()
                   UI.Click(f, "Button12")
                   Dim sb5 = Application.OpenForms.OfType(Of PBSize)().Single()
                   ' 145 is the OfficeLeft value shown before any setting has been saved.
                   Assert.Equal("145", UI.C(Of TextBox)(sb5, "TBOL").Text)
                   UI.Type(sb5, "TBOL", "150.5")
                   UI.Click(sb5, "BtnSave")
                   UI.Click(f, "Button1")
                   Dim sb5a = Application.OpenForms.OfType(Of PBSize5A)().Single()
                   UI.Type(sb5a, "TBAT", "99")
                   UI.Click(sb5a, "BtnSave")
                   Assert.Equal(2, UI.Seen.Where(Function(s) s = "Settings saved successfully.").Count())
               End Sub)
        ' The decimal is kept as a number, 150.5, and the SB5a position goes into its own table.
        Assert.Equal(150.5, UI.Sql("SELECT ConfigValue FROM PassbookPrintConfig WHERE ConfigKey = 'OfficeLeft'").Rows(0)(0))
        Assert.Equal(99.0, UI.Sql("SELECT ConfigValue FROM PassbookPrintConfig5A WHERE ConfigKey = 'AccountTop'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub ConfigSavesAndDeletesBoShortNamesAndCodesAndSavesEPostLogin()
        UI.FreshDb()
        Office()
        UI.Run(Sub()
                   Dim f = UI.Open(Of PBCover)()
                   UI.Click(f, "Button3")
                   Dim cfg = Application.OpenForms.OfType(Of BOFSI)().Single()
                   ' The same entry is saved twice: the second save is refused as a duplicate, and
                   ' one row, numbered 1, remains.
                   For i = 1 To 2
                       UI.Type(cfg, "CBON", "Rampur BO")
                       UI.Type(cfg, "TBON", "RMP")
                       UI.Type(cfg, "TBOF", "4001234N")
                       UI.Click(cfg, "BtnSaveBOFSI")
                   Next
                   Assert.NotNull(UI.Said("Duplicate entry found"))
                   Assert.Equal({"1", "Rampur BO", "RMP", "4001234N"}, UI.Sql("SELECT [S.NO], BOname1, BOname, BOcode FROM BOFSI1").Rows.Cast(Of DataRow).Single().ItemArray.Select(Function(v) CStr(v)).ToArray())
                   UI.Type(cfg, "CBON", "Sitapur BO")
                   UI.Type(cfg, "TBON", "STP")
                   UI.Type(cfg, "TBOF", "4005678N")
                   UI.Click(cfg, "BtnSaveBOFSI")
                   Dim grid = UI.C(Of DataGridView)(cfg, "DgvBOFSI")
                   ' The current cell, not a selected row, marks the first row for the delete.
                   grid.CurrentCell = grid.Rows(0).Cells("BOname")
                   UI.Click(cfg, "BtnDeleteBOFSI")
                   Assert.NotNull(UI.Said("Record deleted successfully"))
                   UI.Type(cfg, "epostu", "rampur.bo")
                   UI.Type(cfg, "epostpw", "secret")
                   UI.Click(cfg, "btnSaveEPost")
                   Assert.NotNull(UI.Said("ePost credentials updated"))
                   cfg.Close()
                   UI.Click(f, "Button3")
                   cfg = Application.OpenForms.OfType(Of BOFSI)().Single()
                   Assert.Equal("rampur.bo|secret", UI.C(Of TextBox)(cfg, "epostu").Text & "|" & UI.C(Of TextBox)(cfg, "epostpw").Text)
               End Sub)
        Assert.Equal({"1", "STP"}, UI.Sql("SELECT [S.NO], BOname FROM BOFSI1").Rows.Cast(Of DataRow).Single().ItemArray.Select(Function(v) CStr(v)))
        Assert.Equal("rampur.bo", UI.Sql("SELECT Value FROM SystemConfig WHERE Key = 'epostu'").Rows(0)(0))
        ' The login is stored as typed. The stored password value must not contain the typed text,
        ' yet the reopened form shows it again.
        Assert.DoesNotContain("secret", CStr(UI.Sql("SELECT Value FROM SystemConfig WHERE Key = 'epostpw'").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub BoButtonCopiesThatOfficesCode()
        UI.FreshDb()
        ' BOFSI1 is created by the test, as in LotWithReport, before the form opens.
        UI.Sql("CREATE TABLE BOFSI1 (ID INTEGER PRIMARY KEY AUTOINCREMENT, [S.NO] TEXT, BOname1 TEXT, BOname TEXT, BOcode TEXT)")
        UI.Sql("INSERT INTO BOFSI1 ([S.NO], BOname1, BOname, BOcode) VALUES ('1', 'Rampur BO', 'RMP', '4001234N'), ('2', 'Sitapur BO', 'STP', '4005678N')")
        UI.Run(Sub()
                   Dim f = UI.Open(Of PBCover)()
                   ' BO buttons take the short names in row order, so with two rows BO2 shows STP
                   ' and BO3 stays hidden.
                   Assert.Equal("STP", UI.C(Of Button)(f, "BO2").Text)
                   Assert.False(UI.C(Of Button)(f, "BO3").Visible)
                   UI.Click(f, "BO2")
                   Assert.Equal("4005678N", Clipboard.GetText())
                   Assert.NotNull(UI.Said("Copied to clipboard: 4005678N"))
               End Sub)
    End Sub

    ''' <summary>A LOT folder holding the day's REPORT.xlsx: a new account opened at the BO (RICT, code ending N, with its
    ''' DI row) and a cash deposit; SystemConfig points at it as Form2 leaves it.</summary>
    Private Shared Function LotWithReport(boName As String) As String
        Dim lot = UI.TempDir("LOT")
        Using wb As New ClosedXML.Excel.XLWorkbook()
            Dim ws = wb.AddWorksheet("Sheet1")
            ws.Cell("L3").Value = "Long Book Detailed Report - SDP & AO (Today)"
            ws.Cell("G11").Value = "SOL1"
            ws.Cell("C12").Value = "S.No"
            ' Each array holds S.No, type, account or code, reference and amount. The second row
            ' shares REF1 with the first, and its 20 shows up as the DI of account 4001234N after
            ' import.
            Dim rows = {({"1", "RICT", "4001234N", "REF1", "500"}), ({"2", "RICT", "SOL10384", "REF1", "20"}), ({"3", "CASH", "020000001234", "REF2", "100"})}
            For i = 0 To rows.Length - 1
                ' Data starts at row 13, under the S.No heading in C12. Columns C, E, F, I, M, O,
                ' P, U and AD hold serial, type, account, scheme, reference, date, office, amount
                ' and CC code.
                Dim r = rows(i), n = 13 + i
                ws.Cell(n, 3).Value = CInt(r(0)) : ws.Cell(n, 5).Value = r(1) : ws.Cell(n, 6).Value = r(2)
                ws.Cell(n, 9).Value = "SBGEN" : ws.Cell(n, 13).Value = r(3) : ws.Cell(n, 15).Value = DateTime.Today
                ' The office cell holds the BO name followed by its facility ID.
                ws.Cell(n, 16).Value = boName : ws.Cell(n, 21).Value = CInt(r(4)) : ws.Cell(n, 30).Value = "CC01"
            Next
            wb.SaveAs(Path.Combine(lot, "REPORT.xlsx"))
        End Using
        UI.Sql("INSERT INTO SystemConfig ([Key], [Value]) VALUES ('LOT', @p0)", lot)
        UI.Sql("CREATE TABLE BOFSI1 (ID INTEGER PRIMARY KEY AUTOINCREMENT, [S.NO] TEXT, BOname1 TEXT, BOname TEXT, BOcode TEXT)")
        Return lot
    End Function

    <Fact>
    Public Sub ImportBringsTheDaysNewAccountsIntoTheWorkGrid()
        UI.FreshDb()
        Office()
        ' The office cell names Rampur BO with the facility ID seeded by Office, so the import can
        ' resolve the BO.
        LotWithReport("Rampur BO BO21309111001")
        UI.Sql("INSERT INTO BOFSI1 ([S.NO], BOname1, BOname, BOcode) VALUES ('1', 'Rampur BO', 'RMP', '4001234N')")
        UI.Run(Sub()
                   Dim f = UI.Open(Of PBCover)()
                   UI.Click(f, "Button7")
                   ' Only the RICT account counts toward this message; the CASH row is still
                   ' written to BOnewacc, as the query below shows.
                   Assert.NotNull(UI.Said("1 new account record(s) successfully transferred"))
                   Assert.NotNull(UI.Said("Data copied"))
                   Dim top = UI.C(Of DataGridView)(f, "DgvSB5").Rows(0)
                   ' The top work-grid row takes the code as SNo, the short name RMP from BOFSI1,
                   ' the CC code as reference, the amount 500, today's date and the scheme SB.
                   Assert.Equal({"4001234N", "RMP", "CC01", "500", Today, "SB"}, {"SNo", "BO", "RefNo", "Amount", "Date", "Remarks"}.Select(Function(c) CStr(top.Cells(c).Value)).ToArray())
               End Sub)
        ' Sorting by type descending puts RICT before CASH.
        Dim imported = UI.Sql("SELECT [Type], [Account No], [BO ID], [Deposit], [DI] FROM BOnewacc ORDER BY [Type] DESC").Rows
        ' DI 20.0 is the amount of the second RICT row, which shares REF1.
        Assert.Equal("RICT|4001234N|BO21309111001|500|20.0", String.Join("|", imported(0).ItemArray))
        Assert.Equal("CASH|020000001234", String.Join("|", imported(1).ItemArray.Take(2)))
    End Sub

    <Fact>
    Public Sub ImportRefusesWhileVouchersAreOpenAndAsksForCodesAndNamesOfNewOffices()
        UI.FreshDb()
        ' A BO whose facility ID is not in BOnamesck and which has no code in BOFSI1.
        LotWithReport("Sitapur BO BO21309111002")
        UI.Run(Sub()
                   Dim f = UI.Open(Of PBCover)()
                   Dim vouchers As New BOVouchers()
                   vouchers.Show()
                   UI.Click(f, "Button7")
                   ' The import does nothing while a BOVouchers form is open.
                   Assert.NotNull(UI.Said("First close the BO Voucher Checking page"))
                   vouchers.Close()
                   Dim asked As Form = Nothing
                   ' The dialog the import opens is passed to this callback, which records it and
                   ' closes it.
                   UI.Answer(CType(Sub(d As Form)
                                             asked = d
                                             d.Close()
                                         End Sub, Action(Of Form)))
                   UI.Click(f, "Button7")
                   Assert.IsType(Of BOFSI)(asked)
                   Assert.True(asked.IsDisposed) ' a modal form left undisposed is finalized later, and Mono's finalizer then lays out its closed owner and ends the program
                   Assert.NotNull(UI.Said("No BO new account office code found"))
               End Sub)
        ' With a code in BOFSI1 and these config keys present, the next import gets past the code
        ' check and stops at the unknown office.
        UI.Sql("INSERT INTO BOFSI1 ([S.NO], BOname1, BOname, BOcode) VALUES ('1', 'Sitapur BO', 'STP', '4001234N')")
        For Each k In {"From1", "From2", "From3", "To1", "To2", "To3", "HVWAmount"}
            UI.Sql("INSERT INTO SystemConfig ([Key], [Value]) VALUES (@p0, 'x')", k)
        Next
        UI.Run(Sub()
                   Dim f = UI.Open(Of PBCover)()
                   UI.Answer(CType(Sub(d As Form)
                                       ' The first row of the office grid is given a name and
                                       ' type, which end up in BOnamesck.
                                       Dim row = UI.C(Of DataGridView)(d, "dgvOffices").Rows(0)
                                       row.Cells(1).Value = "Sitapur BO"
                                       row.Cells(2).Value = "BO"
                                       d.Close()
                                   End Sub, Action(Of Form)))
                   UI.Click(f, "Button7")
                   Assert.NotNull(UI.Said("Office name not available for 1 offices"))
               End Sub)
        Assert.Equal("BO21309111002|Sitapur BO|BO", String.Join("|", UI.Sql("SELECT [Facility ID], [Name of the BO], [Office Type] FROM BOnamesck").Rows(0).ItemArray))
    End Sub

    <Fact>
    Public Sub WorkGridEditsAreSavedAndClearAllEmptiesIt()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim f = UI.Open(Of PBCover)()
                   Dim grid = UI.C(Of DataGridView)(f, "DgvSB5")
                   ' The grid has rows even on an empty table. Row 0 is saved with SNo 1, and the
                   ' last row gets a code in place of its number.
                   Edit(grid, 0, "RefNo", "CC77")
                   Edit(grid, grid.Rows.Count - 1, "SNo", "4009999N")
                   grid.CurrentCell = grid.Rows(1).Cells("RefNo")
                   UI.Click(f, "BtnSave50Rows")
                   Assert.NotNull(UI.Said("Changes saved successfully"))
                   Assert.Equal(1, UI.Sql("SELECT * FROM MultiEntryTable1 WHERE SNo = 1 AND RefNo = 'CC77'").Rows.Count)
                   Assert.Equal(1, UI.Sql("SELECT * FROM MultiEntryTable1 WHERE SNo = '4009999N'").Rows.Count)
                   ' What the Delete key does to a selected row of the bound grid.
                   DirectCast(grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) Convert.ToString(r.Cells("RefNo").Value) = "CC77").DataBoundItem, DataRowView).Delete()
                   UI.Click(f, "BtnSave50Rows")
                   Assert.Equal(2, UI.Seen.Where(Function(m) m = "Changes saved successfully.").Count())
                   Assert.Equal(0, UI.Sql("SELECT * FROM MultiEntryTable1 WHERE RefNo = 'CC77'").Rows.Count)
                   UI.Click(f, "Button4")
                   Assert.Equal(0, UI.Sql("SELECT * FROM MultiEntryTable1").Rows.Count)
                   ' Clear All empties the table, yet two rows remain in the grid.
                   Assert.Equal(2, grid.Rows.Count)
               End Sub)
    End Sub

    ''' <summary>Types a value into a cell of the grid as the user does.</summary>
    Private Shared Sub Edit(grid As DataGridView, row As Integer, column As String, value As String)
        grid.Focus()
        grid.CurrentCell = grid.Rows(row).Cells(column)
        ' BeginEdit(True) selects the cell's text, so the assigned value replaces it, and EndEdit
        ' commits it to the cell.
        grid.BeginEdit(True)
        grid.EditingControl.Text = value
        grid.EndEdit()
    End Sub

    <Fact>
    Public Sub ExportWritesTheWorkGridToAnExcelFile()
        UI.FreshDb()
        ' A unique name under the temp folder, so runs do not clash over one file.
        Dim file = Path.Combine(Path.GetTempPath(), "pb" & Guid.NewGuid().ToString("N") & ".xlsx")
        UI.Run(Sub()
                   Dim f = UI.Open(Of PBCover)()
                   UI.Answer(file)
                   UI.Click(f, "Button5")
                   Assert.NotNull(UI.Said("Excel file created successfully"))
               End Sub)
        Using wb As New ClosedXML.Excel.XLWorkbook(file)
            Dim ws = wb.Worksheet(1)
            Assert.Equal("BOFSI REPORT", ws.Cell("A1").GetString())
            Assert.Equal("BO Code", ws.Cell("A3").GetString())
            Assert.Equal("1", ws.Cell("A4").GetString())
            ' A1 holds the title and A3 the headings. Rows 4 to 53 hold the 50 work-grid rows,
            ' numbered 1 to 50, even on a fresh database.
            Assert.Equal("50", ws.Cell("A53").GetString())
        End Using
    End Sub
End Class
