Imports ClosedXML.Excel

Public Class SBLODTests
    ''' <summary>
    ''' Matches the dd-MM-yyyy text expected in stored dates.
    ''' </summary>
    Private Shared ReadOnly Today As String = Date.Today.ToString("dd-MM-yyyy")

    ''' <summary>Two entries are saved with the register's save button (fill types the fields a save clears, for the
    ''' account number given), the first is deleted with the delete button: the second stays, renumbered 1.</summary>
    Private Shared Sub SaveTwiceDeleteFirst(f As Form, fill As Action(Of String), save As String, delete As String, grid As String, table As String, accountColumn As String)
        ' The first digit of each account, 1 and then 2, is also the serial number each save
        ' should report, so acc(0) builds the expected tail "Sl.No: 1" and then "Sl.No: 2".
        For Each acc In {"1111111111", "2222222222"}
            fill(acc)
            UI.Click(f, save)
            Assert.EndsWith("Sl.No: " & acc(0), UI.Seen.Last())
        Next
        Dim dgv = UI.C(Of DataGridView)(f, grid)
        Assert.Equal(2, dgv.Rows.Count)
        ' Row 0 holds SlNo 1, and making it current decides which entry the delete button removes.
        dgv.CurrentCell = dgv.Rows(0).Cells("SlNo")
        UI.Click(f, delete)
        ' Both the confirmation prompt naming the serial and the renumbering notice must have been
        ' shown.
        Assert.NotNull(UI.Said("Are you sure you want to delete SlNo 1"))
        Assert.NotNull(UI.Said("serial numbers reassigned"))
        Assert.Equal(1, dgv.Rows.Count)
        Dim rows = UI.Sql("SELECT [SlNo], [" & accountColumn & "] FROM [" & table & "]")
        ' CStr turns the serial and the account into text, so the comparison holds whatever the
        ' column types are.
        Assert.Equal({"1", "2222222222"}, rows.Rows.Cast(Of DataRow).Single().ItemArray.Select(Function(v) CStr(v)).ToArray())
    End Sub

    ''' <summary>Opens the form (which makes its tables), then runs the seed SQL.</summary>
    Private Shared Function OpenSeeded(ParamArray seed() As String) As SBLOD
        Dim f = UI.Open(Of SBLOD)()
        For Each s In seed : UI.Sql(s) : Next
        Return f
    End Function

    ''' <summary>
    ''' Each export is expected to write its register on the first worksheet.
    ''' </summary>
    Private Shared Function Sheet(file As String) As IXLWorksheet
        Return New XLWorkbook(file).Worksheet(1)
    End Function

    ''' <summary>
    ''' Seeds the two configuration keys the exports read: From2 supplies the sending office and HO
    ''' the receiving one, as the expected titles ending "to Nellore HO from Rampur SO" and "of
    ''' Rampur SO" show.
    ''' </summary>
    Private Const Office As String = "INSERT INTO SystemConfig ([Key], [Value]) VALUES ('From2', 'Rampur SO'), ('HO', 'Nellore HO')"

    ''' <summary>
    ''' The five register tests share SaveTwiceDeleteFirst and differ only in the fields filled, the
    ''' button names and the account column, which is "Account No" in SilentAcc, DPB and Freeze but
    ''' "Account number" in NameChange and Transfer.
    ''' </summary>
    <Fact>
    Public Sub SilentRevivalEntriesAreSavedAndDeletedWithRenumbering()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim f = UI.Open(Of SBLOD)()
                   SaveTwiceDeleteFirst(f, Sub(acc)
                                               ' Office and account alone are expected to be enough
                                               ' for a silent-account save.
                                               UI.Type(f, "CB1", "Rampur BO") : UI.Type(f, "TB3", acc)
                                           End Sub, "btn26", "BtnDeleteLastReceipt", "DgvSilent", "SilentAcc", "Account No")
               End Sub)
    End Sub

    <Fact>
    Public Sub DpbEntriesAreSavedAndDeletedWithRenumbering()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim f = UI.Open(Of SBLOD)()
                   SaveTwiceDeleteFirst(f, Sub(acc)
                                               UI.Type(f, "CB2", "Rampur BO") : UI.Type(f, "TB8", acc) : UI.Type(f, "CB5", "SB")
                                               UI.Type(f, "TB9", "Ram Kumar") : UI.Type(f, "TB11", "Rs.60-IN")
                                           End Sub, "Button6", "Button5", "DgvDPB", "DPB", "Account No")
               End Sub)
    End Sub

    <Fact>
    Public Sub NameChangeEntriesAreSavedAndDeletedWithRenumbering()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim f = UI.Open(Of SBLOD)()
                   SaveTwiceDeleteFirst(f, Sub(acc)
                                               UI.Type(f, "CB3", "Rampur BO") : UI.Type(f, "TB15", acc) : UI.Type(f, "CB6", "SB")
                                               UI.Type(f, "TB16", "Ram") : UI.Type(f, "TB17", "Ram Kumar")
                                           End Sub, "Button9", "Button8", "DgvName", "NameChange", "Account number")
               End Sub)
    End Sub

    <Fact>
    Public Sub TransferEntriesAreSavedAndDeletedWithRenumbering()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim f = UI.Open(Of SBLOD)()
                   SaveTwiceDeleteFirst(f, Sub(acc)
                                               UI.Type(f, "TB21", "Ram Kumar") : UI.Type(f, "TB22", acc) : UI.Type(f, "CB7", "SB")
                                               UI.Type(f, "TB23", "52100001") : UI.Type(f, "TB24", "52200002") : UI.Type(f, "CB8", "Outward")
                                           End Sub, "Button2", "Button1", "DgvTransfer", "Transfer", "Account number")
               End Sub)
    End Sub

    <Fact>
    Public Sub FreezeAndPledgeEntriesAreSavedAndDeletedWithRenumbering()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim f = UI.Open(Of SBLOD)()
                   SaveTwiceDeleteFirst(f, Sub(acc)
                                               UI.Type(f, "CB4", "Rampur BO") : UI.Type(f, "TB33", acc) : UI.Type(f, "CB9", "SB")
                                               UI.Type(f, "CB10", "Pledge") : UI.Type(f, "TB34", "Pledged to SBI")
                                           End Sub, "Button15", "Button14", "DgvFreeze", "Freeze", "Account No")
               End Sub)
    End Sub

    <Fact>
    Public Sub EntrySaveRefusesEmptyFieldsAndDatesNotInDdMmYyyy()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim f = UI.Open(Of SBLOD)()
                   ' The office combo is still empty, so the first save is expected to stop at the
                   ' required-field check.
                   UI.Type(f, "TB3", "1111111111")
                   UI.Click(f, "btn26")
                   Assert.NotNull(UI.Said("Please fill in all required fields"))
                   UI.Type(f, "CB1", "Rampur BO")
                   ' 5-1-2025 lacks the two-digit day and month, so it is expected to fail the
                   ' format check even though it is a real date.
                   UI.Type(f, "TB1", "5-1-2025")
                   UI.Click(f, "btn26")
                   Assert.NotNull(UI.Said("TB1 (Entry Date) must be in DD-MM-YYYY format"))
               End Sub)
        ' Neither attempt may store a row; COUNT comes back as a 64-bit integer, hence the Long
        ' literal.
        Assert.Equal(0L, UI.Sql("SELECT COUNT(*) FROM SilentAcc").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub DpbGridEditsOnTheEntryScreenAreSaved()
        UI.FreshDb()
        UI.Run(Sub()
                   ' The seeded row has only its entry columns, so the later receipt-date column
                   ' starts empty for the edit.
                   Dim f = OpenSeeded("INSERT INTO DPB ([SlNo], [Entry Date], [Account No]) VALUES ('1', '05-01-2025', '1111111111')")
                   UI.Click(f, "Button18")
                   ' No save button follows the cell change, so the value must reach the DPB table
                   ' as soon as the cell is set.
                   UI.C(Of DataGridView)(f, "DgvDPB").Rows(0).Cells("Date of receipt of DPB from HO").Value = "09-01-2025"
               End Sub)
        Assert.Equal("09-01-2025", UI.Sql("SELECT [Date of receipt of DPB from HO] FROM DPB").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub DailyListShowsTheDocumentsOfTheDateAndExportsThem()
        UI.FreshDb()
        Dim file = Path.Combine(UI.TempDir(), "sblod.xlsx")
        UI.Run(Sub()
                   ' SilentAcc row 2 is dated 06-01-2025, so it must be left out of the list for
                   ' 05-01-2025.
                   Dim f = OpenSeeded(Office,
                       "INSERT INTO SilentAcc ([SlNo], [Entry Date], [Account No], [T1]) VALUES ('1', '05-01-2025', '1111111111', 'Original PB'), ('2', '06-01-2025', '9999999999', 'x')",
                       "INSERT INTO DPB ([SlNo], [Entry Date], [Account No], [Account Type], [T1]) VALUES ('1', '05-01-2025', '2222222222', 'RD', 'DPB Application')",
                       "INSERT INTO NameChange ([SlNo], [Date], [Account number], [Scheme], [Old Name], [New Name], [T1]) VALUES ('1', '05-01-2025', '3333333333', 'SB', 'Ram', 'Ram Kumar', 'Request')",
                       "INSERT INTO Transfer ([SlNo], [Entry Date], [Account number], [Scheme], [Source SOL ID], [Target SOL ID], [T1]) VALUES ('1', '05-01-2025', '4444444444', 'SB', 'S1', 'S2', 'AOF')",
                       "INSERT INTO Freeze ([SlNo], [Entry Date], [Account No], [Account Type], [Freeze or Unfreeze Type], [Remarks], [T1]) VALUES ('1', '05-01-2025', '5555555555', 'TD', 'Pledge', 'to SBI', 'PB')")
                   UI.Click(f, "Button19")
                   UI.Type(f, "TBDate11", "05-01-2025")
                   UI.Click(f, "Button12")
                   Dim grid = UI.C(Of DataGridView)(f, "DgvAll")
                   ' There is one row per register in this fixed order, with cells for account,
                   ' scheme or account type, and document kind; the silent row has no type seeded
                   ' yet shows SB, and the freeze row shows its Freeze or Unfreeze Type, Pledge.
                   Assert.Equal({"1111111111 SB Revival", "2222222222 RD DPB", "3333333333 SB Name Change", "4444444444 SB Transfer", "5555555555 TD Pledge"},
                                grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value & " " & r.Cells(2).Value & " " & r.Cells(3).Value).ToArray())
                   UI.Answer(file)
                   UI.Click(f, "Button17")
               End Sub)
        Dim ws = Sheet(file)
        ' The title joins the date from TBDate11 with the two SystemConfig office values.
        Assert.Equal("List of SB Documents to Nellore HO from Rampur SO datad 05-01-2025", ws.Cell("A1").GetString())
        ' E6 is the third entry, the name change, whose remark joins T1 with the old and new
        ' names.
        Assert.Equal("Request, Old name- Ram, New name- Ram Kumar", ws.Cell("E6").GetString())
        ' The five entries take rows 4 to 8, so the total lands in row 9 with the count also
        ' written in words.
        Assert.Equal("Total 5 -Five only", ws.Cell("B9").GetString())
    End Sub

    <Fact>
    Public Sub RegisterEditsOfLaterColumnsAreSavedAndUpdateThePendingCounts()
        UI.FreshDb()
        UI.Run(Sub()
                   ' Each register gets one row holding only serial and account, so every later
                   ' column starts empty and counts as pending.
                   Dim f = OpenSeeded("INSERT INTO SilentAcc ([SlNo], [Account No]) VALUES ('1', '1111111111')",
                                      "INSERT INTO DPB ([SlNo], [Account No]) VALUES ('1', '2222222222')",
                                      "INSERT INTO NameChange ([SlNo], [Account number]) VALUES ('1', '3333333333')",
                                      "INSERT INTO Transfer ([SlNo], [Account number]) VALUES ('1', '4444444444')",
                                      "INSERT INTO Freeze ([SlNo], [Account No]) VALUES ('1', '5555555555')")
                   UI.Click(f, "Button20")
                   For Each l In {"Labsilent", "Labdpb", "Labfreeze"}
                       Assert.Equal("No of Pending Records - 1", UI.C(Of Label)(f, l).Text)
                   Next
                   ' SilentAcc and DPB each get two later columns filled and the other registers
                   ' one, seven edits in all, matching the seven values read back below.
                   For Each edit In {("DgvSilent1", "Date of receipt from HO after revival"), ("DgvSilent1", "Date of return of PB to BO"),
                                     ("DgvDPB1", "Date of receipt of DPB from HO"), ("DgvDPB1", "Date of return of Passbook to BO"),
                                     ("DgvName1", "Initials of SOLLAZA"), ("DgvTransfer1", "Date of transfer"), ("DgvFreeze1", "Date of receipt of Application From HO")}
                       UI.C(Of DataGridView)(f, edit.Item1).Rows(0).Cells(edit.Item2).Value = "09-01-2025"
                   Next
                   ' With the later dates filled, each checked register must report nothing
                   ' pending.
                   For Each l In {"Labsilent", "Labdpb", "Labfreeze"}
                       Assert.Equal("No of Pending Records - 0", UI.C(Of Label)(f, l).Text)
                   Next
               End Sub)
        ' UNION ALL keeps every selected value, duplicates included, so exactly seven equal values
        ' must come back.
        Assert.Equal(Enumerable.Repeat("09-01-2025", 7), UI.Sql(
            "SELECT [Date of receipt from HO after revival] FROM SilentAcc UNION ALL SELECT [Date of return of PB to BO] FROM SilentAcc UNION ALL " &
            "SELECT [Date of receipt of DPB from HO] FROM DPB UNION ALL SELECT [Date of return of Passbook to BO] FROM DPB UNION ALL " &
            "SELECT [Initials of SOLLAZA] FROM NameChange UNION ALL SELECT [Date of transfer] FROM Transfer UNION ALL " &
            "SELECT [Date of receipt of Application From HO] FROM Freeze").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
    End Sub

    <Fact>
    Public Sub EachRegisterIsExportedToExcel()
        UI.FreshDb()
        ' Each pair holds an export button and the title its sheet is expected to start with.
        Dim exports = {("Button23", "Silent Account Register"), ("Button21", "DPB Register"), ("Button22", "Name Change Register"),
                       ("Button11", "Transfer Register"), ("Button35", "Freeze/Unfreeze Register")}
        Dim files = exports.Select(Function(x) Path.Combine(UI.TempDir(), "sblod.xlsx")).ToArray()
        UI.Run(Sub()
                   Dim f = OpenSeeded(Office, "INSERT INTO SilentAcc ([SlNo], [Account No]) VALUES ('1', '1111111111')",
                                      "INSERT INTO DPB ([SlNo], [Account No]) VALUES ('1', '2222222222')",
                                      "INSERT INTO NameChange ([SlNo], [Account number]) VALUES ('1', '3333333333')",
                                      "INSERT INTO Transfer ([SlNo], [Account number]) VALUES ('1', '4444444444')",
                                      "INSERT INTO Freeze ([SlNo], [Account No]) VALUES ('1', '5555555555')")
                   UI.Click(f, "Button20")
                   For i = 0 To exports.Length - 1
                       ' Each export gets its own file path, supplied just before its button is
                       ' pressed.
                       UI.Answer(files(i))
                       UI.Click(f, exports(i).Item1)
                   Next
               End Sub)
        For i = 0 To exports.Length - 1
            Dim ws = Sheet(files(i))
            Assert.Equal(exports(i).Item2 & " of Rampur SO", ws.Cell("A1").GetString())
            ' For i = 0 this repeats the first digit of i + 1 ten times, giving 1111111111, the
            ' account seeded in SilentAcc; i = 4 gives 5555555555 for Freeze, so export order must
            ' match seed order, and row 4 is the first data row.
            Assert.Contains(New String(CStr(i + 1)(0), 10), ws.Row(4).CellsUsed().Select(Function(c) c.GetString()))
        Next
    End Sub

    <Fact>
    Public Sub RegisterExportRefusesWithoutTheOfficeName()
        UI.FreshDb()
        UI.Run(Sub()
                   ' Without the Office seed, SystemConfig lacks the office name the export title
                   ' needs.
                   Dim f = OpenSeeded("INSERT INTO DPB ([SlNo], [Account No]) VALUES ('1', '2222222222')")
                   UI.Click(f, "Button20")
                   UI.Click(f, "Button21")
                   Assert.NotNull(UI.Said("Your office name is not available"))
               End Sub)
    End Sub

    ''' <summary>
    ''' One bundle, BundleID 1, of five kits numbered 00000000101 to 00000000105, with its date
    ''' stored both as dd-MM-yyyy text and as ISO text.
    ''' </summary>
    Private Const Kits As String = "INSERT INTO ATM_Bundles (BundleID, DateOfReceipt, DateOfReceipt_ISO, InvoiceNo, ReceivedFrom, FromNo, ToNo, Quantity) VALUES (1, '01-01-2025', '2025-01-01', 'INV1', 'CPC', '00000000101', '00000000105', 5)"
    ''' <summary>
    ''' No Status is given, yet later assertions count these kits as AVAILABLE with a null
    ''' AccountNo, so those values come from the column defaults.
    ''' </summary>
    Private Const Stock As String = "INSERT INTO ATM_Stock_Master (KitNo, BundleID) VALUES ('00000000101', 1), ('00000000102', 1), ('00000000103', 1), ('00000000104', 1), ('00000000105', 1)"

    <Fact>
    Public Sub AtmBundleIsReceivedIntoStock()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim f = UI.Open(Of SBLOD)()
                   UI.Click(f, "Button44")
                   ' With no kits in stock, Button44 is expected to show the same warning twice.
                   Assert.Equal(2, UI.Seen.Where(Function(s) s = "No available ATM kits in stock!").Count())
                   UI.Click(f, "Button42")
                   ' 201 to 203 is three kits, each stored left-padded with zeros to eleven
                   ' digits, as in 00000000201.
                   UI.Type(f, "TBB2", "INV7") : UI.Type(f, "TBB3", "CPC Nellore") : UI.Type(f, "TBB4", "201") : UI.Type(f, "TBB5", "203")
                   UI.Click(f, "Button34")
                   Assert.NotNull(UI.Said("Successfully saved 3 ATM Kits to stock"))
                   Assert.Equal("00000000201", UI.C(Of DataGridView)(f, "DgvAtm1").Rows(0).Cells("From Kit No").Value)
               End Sub)
        Assert.Equal({"00000000201", "00000000202", "00000000203"},
                     UI.Sql("SELECT KitNo FROM ATM_Stock_Master WHERE Status = 'AVAILABLE' AND BundleID = 1 ORDER BY KitNo").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
    End Sub

    <Fact>
    Public Sub AtmKitsAreIssuedReturnedDamagedAndDiverted()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim f = OpenSeeded(Kits, Stock)
                   UI.Click(f, "Button44")
                   ' Each pass issues the next kit with a ten-digit account and a nine-digit CIF
                   ' built from i, choosing CBB2 index i; indexes 0 to 3 give ISSUED, RETURNED,
                   ' DAMAGED and DIVERTED, as asserted below.
                   For i = 0 To 3
                       UI.Type(f, "TBB7", "123456789" & i) : UI.Type(f, "TBB8", "98765432" & i)
                       UI.C(Of ComboBox)(f, "CBB2").SelectedIndex = i
                       UI.Click(f, "Button31")
                   Next
                   Dim grid = UI.C(Of DataGridView)(f, "DataGridView3")
                   ' One receipt row plus four transactions, and the balance falls from 5 to 1, so
                   ' each of the four statuses takes a kit out of stock.
                   Assert.Equal(5, grid.Rows.Count)
                   Assert.Equal(1L, grid.Rows(4).Cells("Balance").Value)
                   ' The next kit offered is the only one still AVAILABLE, 105.
                   Assert.Equal("00000000105", UI.C(Of ComboBox)(f, "CBB1").Text)
               End Sub)
        Assert.Equal({"00000000101 ISSUED 1234567890 987654320", "00000000102 RETURNED 1234567891 987654321", "00000000103 DAMAGED 1234567892 987654322", "00000000104 DIVERTED 1234567893 987654323"},
                     UI.Sql("SELECT KitNo || ' ' || Status || ' ' || AccountNo || ' ' || CIFNo FROM ATM_Stock_Master WHERE Status <> 'AVAILABLE' ORDER BY KitNo").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
    End Sub

    <Fact>
    Public Sub UndoingTheLastIssueReturnsTheKitToStockButNeverUndoesAReceipt()
        UI.FreshDb()
        UI.Run(Sub()
                   ' Kit 101 starts issued, so there is one transaction to undo on top of the
                   ' bundle receipt.
                   Dim f = OpenSeeded(Kits, Stock, "UPDATE ATM_Stock_Master SET Status = 'ISSUED', AccountNo = '1234567890', IssuedDate = '02-01-2025', IssuedDate_ISO = '2025-01-02' WHERE KitNo = '00000000101'")
                   UI.Click(f, "Button44")
                   UI.Click(f, "Button30")
                   Assert.NotNull(UI.Said("Kit No 00000000101 has been successfully reset to AVAILABLE"))
                   ' The first undo has already reset kit 101, so the last entry left is the
                   ' receipt, which must not be undone.
                   UI.Click(f, "Button30")
                   Assert.NotNull(UI.Said("is a RECEIPT (Bundle Entry) and cannot be deleted"))
               End Sub)
        ' All five kits are AVAILABLE again, and the undo also cleared kit 101's account number.
        Assert.Equal(5L, UI.Sql("SELECT COUNT(*) FROM ATM_Stock_Master WHERE Status = 'AVAILABLE' AND AccountNo IS NULL").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub AtmRegisterIsExportedToExcel()
        UI.FreshDb()
        Dim file = Path.Combine(UI.TempDir(), "sblod.xlsx")
        UI.Run(Sub()
                   Dim f = OpenSeeded(Office, Kits, Stock, "UPDATE ATM_Stock_Master SET Status = 'DAMAGED', AccountNo = '1234567890', CIFNo = '987654321', IssuedDate = '02-01-2025', IssuedDate_ISO = '2025-01-02' WHERE KitNo = '00000000101'")
                   UI.Click(f, "Button44")
                   UI.Answer(file)
                   UI.Click(f, "Button24")
               End Sub)
        Dim ws = Sheet(file)
        Assert.Equal("ATM Card Register of Rampur SO", ws.Cell("A1").GetString())
        ' Row 4 is the receipt: serial, date, kit range, invoice, source, received 5, out 0,
        ' balance 5.
        Assert.Equal({"1", "01-01-2025", "00000000101-00000000105", "INV1", "CPC", "5", "0", "5"}, ws.Range("A4:H4").Cells().Select(Function(c) c.GetString()))
        ' Row 5 is the damaged kit: nothing received, 1 out, balance 5 - 1 = 4, so DAMAGED counts
        ' as a kit going out.
        Assert.Equal({"2", "02-01-2025", "00000000101", "1234567890", "987654321", "0", "1", "4"}, ws.Range("A5:H5").Cells().Select(Function(c) c.GetString()))
    End Sub

    <Fact>
    Public Sub AtmRefusesAnOverlappingBundleABadCifAndASkippedKitWhenNotConfirmed()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim f = OpenSeeded(Kits, Stock, "UPDATE ATM_Stock_Master SET Status = 'ISSUED' WHERE KitNo = '00000000101'")
                   UI.Click(f, "Button44")
                   ' A five-digit CIF must fail the nine-digit check before anything else runs.
                   UI.Type(f, "TBB7", "1234567890") : UI.Type(f, "TBB8", "98765")
                   UI.Click(f, "Button31")
                   Assert.NotNull(UI.Said("CIF ID must be exactly 9 digits"))
                   UI.Type(f, "TBB8", "987654321")
                   ' Index 2 is not kit 102, the one expected after the last processed 101;
                   ' answering No to the continuity question keeps the issue from going ahead.
                   UI.C(Of ComboBox)(f, "CBB1").SelectedIndex = 2
                   UI.Answer(DialogResult.No)
                   UI.Click(f, "Button31")
                   Assert.NotNull(UI.Said("Continuity is missing! The last processed kit was 00000000101. Expected next kit is 00000000102"))
                   UI.Click(f, "Button42")
                   ' Kits 90 to 101 include 101, already registered, so exactly one kit overlaps
                   ' and the whole bundle is refused.
                   UI.Type(f, "TBB2", "INV7") : UI.Type(f, "TBB3", "CPC") : UI.Type(f, "TBB4", "90") : UI.Type(f, "TBB5", "101")
                   UI.Click(f, "Button34")
                   Assert.NotNull(UI.Said("overlaps with 1 kit(s) already registered"))
               End Sub)
        ' Only the kit issued in the seed is out of stock, and no second bundle was added.
        Assert.Equal(1L, UI.Sql("SELECT COUNT(*) FROM ATM_Stock_Master WHERE Status <> 'AVAILABLE'").Rows(0)(0))
        Assert.Equal(1L, UI.Sql("SELECT COUNT(*) FROM ATM_Bundles").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub ChequeBooksAreReceivedIntoStock()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim f = UI.Open(Of SBLOD)()
                   UI.Click(f, "Button43")
                   ' Leaves 000101 to 000140 make 40 leaves, which at 10 per book is four books.
                   UI.Type(f, "tbb12", "INV9") : UI.Type(f, "tbb13", "CPC") : UI.Type(f, "tbb14", "000101") : UI.Type(f, "tbb15", "000140")
                   UI.Type(f, "cbb11", "10")
                   UI.Click(f, "Button47")
                   Assert.NotNull(UI.Said("Successfully received 4 Cheque Books (10 leaves each)"))
                   Assert.Equal(4, UI.C(Of DataGridView)(f, "dgvCqmaster").Rows.Count)
               End Sub)
        ' Each book spans ten consecutive leaves kept as six-digit text, listed in BookID order.
        Assert.Equal({"000101-000110", "000111-000120", "000121-000130", "000131-000140"},
                     UI.Sql("SELECT FromLeafNo || '-' || ToLeafNo FROM Cheque_Stock_Master WHERE Status = 'AVAILABLE' ORDER BY BookID").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
    End Sub

    <Fact>
    Public Sub ChequeReceiptRefusesARangeNotDividingIntoBooks()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim f = UI.Open(Of SBLOD)()
                   UI.Click(f, "Button43")
                   ' 000101 to 000135 is 35 leaves, which 10 does not divide, so nothing may be
                   ' stored.
                   UI.Type(f, "tbb14", "000101") : UI.Type(f, "tbb15", "000135") : UI.Type(f, "cbb11", "10")
                   UI.Click(f, "Button47")
                   Assert.NotNull(UI.Said("Total leaves (35) is not evenly divisible by 10"))
               End Sub)
        Assert.Equal(0L, UI.Sql("SELECT COUNT(*) FROM Cheque_Stock_Master").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub AChequeBookIsIssuedToAnAccount()
        UI.FreshDb()
        UI.Run(Sub()
                   ' Two ten-leaf books in bundle 1; neither is given a Status, so both are
                   ' available to issue.
                   Dim f = OpenSeeded("INSERT INTO Cheque_Bundles (BundleID, DateOfReceipt, DateOfReceipt_ISO, StartLeafNo, EndLeafNo, LeavesPerBook, TotalBooks) VALUES (1, '01-01-2025', '2025-01-01', '000101', '000120', 10, 2)",
                                      "INSERT INTO Cheque_Stock_Master (FromLeafNo, ToLeafNo, LeavesCount, BundleID) VALUES ('000101', '000110', 10, 1), ('000111', '000120', 10, 1)")
                   UI.Click(f, "Button43")
                   UI.Click(f, "Button60")
                   UI.Type(f, "tbb16", Today) : UI.Type(f, "tbb17", "1234567890")
                   ' The first available book, 000101 - 000110, is the one expected to go out.
                   UI.Click(f, "Button45")
                   Assert.NotNull(UI.Said("Cheque Book (000101 - 000110) issued successfully"))
                   Dim reg = UI.C(Of DataGridView)(f, "dgvCqreg")
                   ' The register shows the receipt row and then the issue, with the balance
                   ' dropping from 2 books to 1.
                   Assert.Equal(2, reg.Rows.Count)
                   Assert.Equal(1L, reg.Rows(1).Cells("Balance (Books)").Value)
               End Sub)
        ' BookID 1 is the book issued, now carrying the status, the account and the date typed
        ' into tbb16.
        Assert.Equal("ISSUED 1234567890 " & Today, UI.Sql("SELECT Status || ' ' || AccountNo || ' ' || IssuedDate FROM Cheque_Stock_Master WHERE BookID = 1").Rows(0)(0))
    End Sub
End Class
