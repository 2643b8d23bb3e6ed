''' <summary>
''' Drives the SOV window through the UI harness against a fresh database in each test. The tests
''' cover saving the lot folder, importing a spreadsheet report into SOTrans, fetching an earlier
''' day, reopening the last fetched vouchers, the RD calculator and the two page buttons. Each test
''' seeds tables with UI.Sql, acts on named controls inside UI.Run and checks shown messages with
''' UI.Said, then reads the tables back. SOTrans keeps every imported day, while SOTrans1 holds only
''' the rows last fetched, which is the set the voucher window pages through.
''' </summary>
Public Class SOVTests
    ''' <summary>
    ''' Inserts one SB deposit of 100 under a fixed transaction id, so seeded rows differ only by
    ''' serial, account and value date. The date is passed as dd-MM-yyyy text because the fetch
    ''' compares it with the text typed into the form.
    ''' </summary>
    Private Shared Sub AddSOTrans(sno As Integer, acc As String, valueDate As String)
        UI.Sql("INSERT INTO SOTrans (SNo, [Account No], Scheme, [Tran ID], [Value Date], Deposit, Wdl, [Trans Type]) VALUES (@p0, @p1, 'SB', 'S1', @p2, 100, 0, 'Deposit')", sno, acc, valueDate)
    End Sub

    <Fact>
    Public Sub SelectLotFolderSavesThePath()
        UI.FreshDb()
        ' A branch office row exists before the form loads.
        UI.Sql("INSERT INTO BOnamesck ([Facility ID], [Name of the BO]) VALUES ('B1', 'Rampur BO')")
        Dim lot = UI.TempDir("LOT")
        UI.Run(Sub()
                   Dim f = UI.Open(Of SOV)()
                   ' The folder path is queued as the answer before the click, because Button2
                   ' asks for a folder and would otherwise wait for a user.
                   UI.Answer(lot)
                   UI.Click(f, "Button2")
                   Assert.NotNull(UI.Said("Folder Saved Successfully"))
                   Assert.Equal(lot, UI.C(Of TextBox)(f, "TextBox1").Text)
               End Sub)
        ' After the window has closed, the path is read back from SystemConfig under the key LOT,
        ' which is where the import test below expects to find its folder.
        Assert.Equal(lot, CStr(UI.Sql("SELECT Value FROM SystemConfig WHERE Key = 'LOT'").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub ImportSOReportMergesAndStoresTheDayAndOpensVouchers()
        UI.FreshDb()
        Dim lot = UI.TempDir("LOT")
        ' The import reads from the folder stored under LOT, so the test writes that key directly
        ' instead of going through Button2.
        UI.Sql("INSERT INTO SystemConfig (Key, Value) VALUES ('LOT', @p0)", lot)
        Using wb As New ClosedXML.Excel.XLWorkbook()
            Dim ws = wb.AddWorksheet("Sheet1")
            ' Only a few cells are filled: a title in J3, the report day in G11 and the S.No
            ' header in D13, which the data rows follow.
            ws.Cell("J3").Value = "Long Book Detailed report - BRN (Today)"
            ws.Cell("G11").Value = New DateTime(2025, 3, 14)
            ws.Cell("D13").Value = "S.No"
            ' D serial, E account, F scheme, H tran id, I value date, N remarks, O deposit, T withdrawal
            Dim rows = {(1, "1234567890", "SBCHQ", "S100", "By cash", 5000, 0),
                        (2, "", "INCOM", "S100", "Commission", 20, 0),
                        (3, "2222222222", "RD", "S101", "CLOSURE", 0, 3000),
                        (4, "2222222222", "RD", "S102", "INTEREST 2222222222", 0, 150),
                        (5, "3333333333", "SB", "S103", "By clg 9876543210", 3000, 0),
                        (6, "3333333333", "SB", "S104", "By clg 9876543210", 500, 0),
                        (7, "3333333333", "SB", "S105", "By clg 9876543210", 200, 0)}
            For Each r In rows
                ' Serial n lands on sheet row 13 + n, so serial 1 sits on row 14, directly under
                ' the header.
                Dim n = 13 + r.Item1
                ws.Cell(n, "D").Value = r.Item1 : ws.Cell(n, "E").Value = r.Item2 : ws.Cell(n, "F").Value = r.Item3
                ws.Cell(n, "H").Value = r.Item4 : ws.Cell(n, "I").Value = New DateTime(2025, 3, 14) : ws.Cell(n, "N").Value = r.Item5
                ws.Cell(n, "O").Value = r.Item6 : ws.Cell(n, "T").Value = r.Item7
            Next
            ' SOREPORT.xlsx inside the lot folder is the file Button3 imports.
            wb.SaveAs(Path.Combine(lot, "SOREPORT.xlsx"))
        End Using
        UI.Run(Sub()
                   Dim f = UI.Open(Of SOV)()
                   UI.Click(f, "Button3")
                   ' The day comes from G11 and is reported in dd-MM-yyyy form.
                   Assert.NotNull(UI.Said("Transactions fetched for the date: 14-03-2025"))
                   Dim v = Application.OpenForms.OfType(Of SOVouchers)().Single()
                   ' Seven report rows collapse into three vouchers, as the table checks below
                   ' trace.
                   Assert.Equal("Voucher 1 of 3", UI.C(Of Label)(v, "lblCount").Text)
               End Sub)
        Dim got = UI.Sql("SELECT SNo, [Account No], Deposit, Wdl, DI, [Trans Type] FROM SOTrans WHERE [Value Date] = '14-03-2025' ORDER BY SNo")
        ' Rows merge by account. The commission row has no account and goes into the first row's
        ' DI as 20. The closure and interest withdrawals of the RD account add up to 3000 + 150 =
        ' 3150, with type Closed. The three clearing deposits of the third account add up to 3000
        ' + 500 + 200 = 3700. Serials restart at 1 through 3.
        Assert.Equal(3, got.Rows.Count)
        ' Each cell is turned into a string, so numbers and text compare alike whatever type the
        ' column holds.
        Assert.Equal({"1", "1234567890", "5000", "0", "20", "Deposit"}, got.Rows(0).ItemArray.Select(Function(x) CStr(x)))
        Assert.Equal({"2", "2222222222", "0", "3150", "0", "Closed"}, got.Rows(1).ItemArray.Select(Function(x) CStr(x)))
        Assert.Equal({"3333333333", "3700"}, {got.Rows(2)(1), got.Rows(2)(2)}.Select(Function(x) CStr(x)))
        ' SOTrans1 receives the same three merged rows that the voucher window shows.
        Assert.Equal(3, UI.Sql("SELECT * FROM SOTrans1").Rows.Count)
    End Sub

    <Fact>
    Public Sub FetchEarlierDateShowsThatDaysVouchers()
        UI.FreshDb()
        ' Two transactions fall on one day and one on the next day, so fetching the first day must
        ' leave out the third account even though it repeats serial 1.
        AddSOTrans(1, "111", "10-03-2025") : AddSOTrans(2, "222", "10-03-2025") : AddSOTrans(1, "333", "11-03-2025")
        Dim shown As String = Nothing
        UI.Run(Sub()
                   Dim f = UI.Open(Of SOV)()
                   UI.Type(f, "TextBox2", "10-03-2025")
                   ' The queued answer here is a handler. It is given the voucher window, keeps
                   ' its counter text and closes the window so the click on Button4 can return.
                   UI.Answer(CType(Sub(v As Form)
                                       shown = UI.C(Of Label)(v, "lblCount").Text
                                       v.Close()
                                   End Sub, Action(Of Form)))
                   UI.Click(f, "Button4")
                   Assert.NotNull(UI.Said("2 transactions fetched"))
               End Sub)
        Assert.Equal("Voucher 1 of 2", shown)
        ' Fetching fills SOTrans1 with exactly that day's rows, in serial order.
        Assert.Equal({"111", "222"}, UI.Sql("SELECT [Account No] FROM SOTrans1 ORDER BY SNo").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
    End Sub

    <Fact>
    Public Sub ShowSOTransactionsOpensTheLastFetchedVouchers()
        UI.FreshDb()
        ' Button5 shows vouchers from SOTrans1 alone, so only that table is seeded.
        UI.Sql("INSERT INTO SOTrans1 (SNo, [Account No], [Value Date]) VALUES (1, '555', '10-03-2025'), (2, '666', '10-03-2025')")
        UI.Run(Sub()
                   Dim f = UI.Open(Of SOV)()
                   UI.Click(f, "Button5")
                   Dim v = Application.OpenForms.OfType(Of SOVouchers)().Single()
                   Assert.Equal("Voucher 1 of 2", UI.C(Of Label)(v, "lblCount").Text)
                   Dim grid = UI.C(Of DataGridView)(v, "dgvVoucher")
                   ' The second grid column holds the account number of the voucher on show.
                   Assert.Contains(grid.Rows.Cast(Of DataGridViewRow)(), Function(r) CStr(r.Cells(1).Value) = "555")
               End Sub)
    End Sub

    <Fact>
    Public Sub RDCalculatorGivesMonthsDueAndDefaultFee()
        UI.FreshDb()
        ' Opened after the 15th three months ago with one installment paid: two delayed months and the current one due.
        Dim opened = New DateTime(Date.Today.Year, Date.Today.Month, 20).AddMonths(-3)
        UI.Run(Sub()
                   Dim f = UI.Open(Of SOV)()
                   UI.Type(f, "Tb111", opened.ToString("dd-MM-yyyy"))
                   UI.Type(f, "Tb222", "500")
                   UI.Type(f, "Tb333", "500")
                   UI.Click(f, "Button6")
                   Dim msg = UI.Said("Default fee")
                   ' Three months at the 500 denomination give 3 × 500 = 1500 due, and the default
                   ' fee expected for them is 15.
                   Assert.Contains("To be paid for 3 month(s)", msg)
                   Assert.Contains("Total amount to be paid: Rs.1500.00", msg)
                   Assert.Contains("Default fee: Rs.15.00", msg)
                   ' A deposit of 700 is not a multiple of the 500 denomination, so the calculator
                   ' refuses it.
                   UI.Type(f, "Tb333", "700")
                   UI.Click(f, "Button6")
                   Assert.NotNull(UI.Said("must be an exact multiple"))
               End Sub)
    End Sub

    <Fact>
    Public Sub HelpAndCOCButtonsOpenTheirPages()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim f = UI.Open(Of SOV)()
                   ' Button1 opens HelpVC and Button7 opens OMM; each is checked by counting open
                   ' forms of that type.
                   UI.Click(f, "Button1")
                   Assert.Single(Application.OpenForms.OfType(Of HelpVC)())
                   UI.Click(f, "Button7")
                   Assert.Single(Application.OpenForms.OfType(Of OMM)())
               End Sub)
    End Sub
End Class
