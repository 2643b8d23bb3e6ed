Imports ClosedXML.Excel

''' <summary>
''' Tests Form2. Form2 imports the day's BO report from a saved LOT folder into BOTrans and shows
''' the vouchers in the BOVouchers viewer. It also fetches earlier dates, imports IPPB totals, and
''' refuses wrong folders and reports. SaveReport builds a workbook in the cell layout Form2 reads,
''' and Viewer and Shown read back the grid of the single open viewer. The LOT path stored in
''' SystemConfig is the source for both the report import and the IPPB import.
''' </summary>
Public Class Form2Tests
    ''' <summary>
    ''' Facility ID of the test BO; report rows name the office by this ID, sometimes followed by
    ''' more text.
    ''' </summary>
    Private Const Office As String = "BO12345678901"

    ''' <summary>The day's BO report as Form2 reads it: title in L3, SOLID in G11; per row S No (C), type (E),
    ''' account (F), scheme (I), Tran ID (M), date (O), office (P), deposit (U) and withdrawal (Y) of the Today layout.</summary>
    Private Shared Sub SaveReport(file As String, title As String, ParamArray rows()() As Object)
        Using wb As New XLWorkbook()
            Dim ws = wb.AddWorksheet("Sheet1")
            ws.Cell("L3").Value = title
            ws.Cell("G11").Value = "12345678"
            ws.Cell("C12").Value = "S No"
            ' Data rows start at row 13, under the S No header at C12; each row array holds the
            ' eight values for columns C, E, F, I, M, P, U and Y, in that order.
            For i = 0 To rows.Length - 1
                Dim r = rows(i)
                For Each col In {("C", 0), ("E", 1), ("F", 2), ("I", 3), ("M", 4), ("P", 5), ("U", 6), ("Y", 7)}
                    ' Nothing values go through FromObject, which gives a blank cell for null, so
                    ' a missing deposit or withdrawal stays empty.
                    ws.Cell(13 + i, col.Item1).Value = XLCellValue.FromObject(r(col.Item2))
                Next
                ' Every row gets the date 15-01-2024, which the BOTrans query below selects on.
                ws.Cell(13 + i, "O").Value = New DateTime(2024, 1, 15)
            Next
            wb.SaveAs(file)
        End Using
    End Sub

    Private Shared Function Viewer() As BOVouchers
        ' Single fails the test when no viewer, or more than one, is open.
        Return Application.OpenForms.OfType(Of BOVouchers)().Single()
    End Function

    Private Shared Function Shown(v As BOVouchers, field As String) As String
        ' Grid rows are field and value pairs: column 0 names the field and column 1 holds its
        ' shown value.
        Return UI.C(Of DataGridView)(v, "dgvVoucher").Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = field).Cells(1).Value.ToString()
    End Function

    <Fact>
    Public Sub ImportTheDaysReportFromTheLotFolderOpensItsVouchers()
        UI.FreshDb()
        UI.Sql("INSERT INTO BOnamesck ([Facility ID], [Name of the BO]) VALUES (@p0, 'Rampur BO')", Office)
        Dim lot = UI.TempDir("LOT")
        ' The second row, with a 12-digit account and an empty office, is not stored as a
        ' transaction of its own: its 20 appears as DI on the first row, leaving two rows and two
        ' vouchers.
        SaveReport(Path.Combine(lot, "REPORT.xlsx"), "Long Book Detailed Report - SDP & AO (Today)",
                   {1, "RICT", "1234567890", "SBGEN", "S1", Office & " Rampur", 1000, Nothing},
                   {2, "RICT", "123456780384", "SBGEN", "S1", "", 20, Nothing},
                   {3, "CWCT", "2233445566", "RD", "S2", Office, Nothing, 500})
        UI.Run(Sub()
                   Dim f = UI.Open(Of Form2)()
                   ' The queued path answers the folder dialog that Button2 opens.
                   UI.Answer(lot)
                   UI.Click(f, "Button2")
                   Assert.NotNull(UI.Said("Folder Saved Successfully"))
                   UI.Click(f, "Button9")
                   Dim v = Viewer()
                   Assert.Equal("Voucher 1 of 2", UI.C(Of Label)(v, "lblCount").Text)
                   Assert.Equal("1234567890", Shown(v, "Account No"))
                   Assert.Equal("Rampur BO", Shown(v, "Office"))
                   Dim grid = UI.C(Of DataGridView)(v, "dgvVoucher")
                   ' A WM_KEYDOWN (0x100) for Enter sent through PreProcessMessage moves the
                   ' viewer on to the next voucher.
                   grid.PreProcessMessage(Message.Create(grid.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero)) ' Enter pressed in the grid
                   Assert.Equal("Voucher 2 of 2", UI.C(Of Label)(v, "lblCount").Text)
                   Assert.Equal("2233445566", Shown(v, "Account No"))
               End Sub)
        Assert.Equal(lot, UI.Sql("SELECT Value FROM SystemConfig WHERE Key = 'LOT'").Rows(0)(0))
        Dim rows = UI.Sql("SELECT [SNo], [Account No], [BO ID], [Deposit], [Wdl], [DI], [Trans Type] FROM BOTrans WHERE [Value Date] = '15-01-2024' ORDER BY rowid").Rows
        Assert.Equal(2, rows.Count)
        ' A blank withdrawal is stored as Wdl 0, and Trans Type follows whichever amount is
        ' filled.
        Assert.Equal({1L, "1234567890", Office, 1000.0, 0.0, 20.0, "Deposit"}, rows(0).ItemArray)
        Assert.Equal({DBNull.Value, "2233445566", Office, 0.0, 500.0, 0.0, "Withdrawal"}, rows(1).ItemArray)
    End Sub

    <Fact>
    Public Sub FetchAnEarlierDateAndShowItsVouchersAgain()
        UI.FreshDb()
        UI.Sql("INSERT INTO BOnamesck ([Facility ID], [Name of the BO]) VALUES (@p0, 'Rampur BO')", Office)
        ' Two stored transactions on different dates; fetching 10-01-2024 must find only the
        ' first.
        UI.Sql("INSERT INTO BOTrans ([Type], [Account No], [Tran ID], [Value Date], [BO ID], [Deposit], [Wdl], [Trans Type]) VALUES " &
               "('CWCT', '111', 'T1', '10-01-2024', @p0, 0, 300, 'Withdrawal'), ('CWCT', '222', 'T2', '11-01-2024', @p0, 50, 0, 'Deposit')", Office)
        UI.Run(Sub()
                   Dim f = UI.Open(Of Form2)()
                   ' The date is typed with slashes, while the message and the stored values use
                   ' dd-MM-yyyy with dashes.
                   UI.Type(f, "TextBox2", "10/01/2024")
                   UI.Click(f, "Button4")
                   Assert.NotNull(UI.Said("1 records successfully retrived for the date 10-01-2024"))
                   Assert.Equal("111", Shown(Viewer(), "Account No"))
                   ' Closed so that Viewer's Single finds only the viewer Button5 opens.
                   Viewer().Close()
                   ' Button5 shows the vouchers of the fetched date again, here one.
                   UI.Click(f, "Button5")
                   Assert.Equal("Voucher 1 of 1", UI.C(Of Label)(Viewer(), "lblCount").Text)
                   Assert.Equal("Rampur BO", Shown(Viewer(), "Office"))
               End Sub)
    End Sub

    <Fact>
    Public Sub ImportIppbTotalsPerOffice()
        UI.FreshDb()
        Dim lot = UI.TempDir("LOT")
        UI.Sql("INSERT INTO BOnamesck ([Facility ID], [Name of the BO]) VALUES (@p0, 'Rampur BO')", Office)
        ' The LOT folder is stored directly, so Button8 reads IPPB_cash.xlsx from it with no
        ' dialog.
        UI.Sql("INSERT INTO SystemConfig (Key, Value) VALUES ('LOT', @p0)", lot)
        Using wb As New XLWorkbook()
            Dim ws = wb.AddWorksheet("Sheet1")
            ws.Cell("S6").Value = "ALL"
            ws.Cell("I13").Value = New DateTime(2024, 1, 15)
            ' Amounts come as text with a thousands comma or as numbers, and deposits of one
            ' office are summed: 1,500 + 2500 = 4000, with 700 in withdrawals.
            ws.Cell("R20").Value = "Total Amount of Deposits " & Office : ws.Cell("AB20").Value = "1,500"
            ws.Cell("R21").Value = "Total Amount of Withdrawals " & Office : ws.Cell("AB21").Value = 700
            ws.Cell("R22").Value = "Total Amount of Deposits " & Office : ws.Cell("AB22").Value = 2500
            wb.SaveAs(Path.Combine(lot, "IPPB_cash.xlsx"))
        End Using
        UI.Run(Sub()
                   Dim f = UI.Open(Of Form2)()
                   UI.Click(f, "Button8")
                   Assert.NotNull(UI.Said("IPPB Data Imported Successfully"))
                   Assert.Equal("IPPB Report Dated : 15-01-2024", UI.C(Of Label)(f, "Label3").Text)
                   Dim row = UI.C(Of DataGridView)(f, "DGIppb").Rows(0)
                   ' The grid row holds office ID, BO name, deposit total and withdrawal total.
                   Assert.Equal({Office, "Rampur BO", 4000.0, 700.0}, row.Cells.Cast(Of DataGridViewCell).Select(Function(x) x.Value).ToArray())
               End Sub)
        ' The report date from I13 is stored on the BO row.
        Assert.Equal("15-01-2024", UI.Sql("SELECT [Report Date] FROM BOnamesck").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub HelpAndCocCopMapButtonsOpenTheirPages()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim f = UI.Open(Of Form2)()
                   UI.Click(f, "Button6")
                   UI.Click(f, "Button7")
                   Assert.Single(Application.OpenForms.OfType(Of HelpVC)())
                   Assert.Single(Application.OpenForms.OfType(Of OMM)())
               End Sub)
    End Sub

    <Fact>
    Public Sub FolderAndReportAreRefusedWhenWrong()
        UI.FreshDb()
        Dim lot = UI.TempDir("LOT")
        ' A summary report in a REPORTMIS file, not the Today layout, is the mismatching report.
        SaveReport(Path.Combine(lot, "REPORTMIS.xlsx"), "Long Book Summary Report")
        UI.Run(Sub()
                   Dim f = UI.Open(Of Form2)()
                   ' With no BOnamesck row, choosing a folder is refused with a message.
                   UI.Click(f, "Button2")
                   Assert.NotNull(UI.Said("Please configure the BO names and details first"))
                   UI.Sql("INSERT INTO BOnamesck ([Facility ID], [Name of the BO]) VALUES (@p0, 'Rampur BO')", Office)
                   ' The parent of LOT is offered, and the form refuses it, asking for the LOT
                   ' folder.
                   UI.Answer(Path.GetDirectoryName(lot))
                   UI.Click(f, "Button2")
                   Assert.NotNull(UI.Said("Please select LOT folder only"))
                   ' Typed straight into the box, so the report itself gets checked without the
                   ' folder being saved.
                   UI.Type(f, "TextBox1", lot)
                   UI.Click(f, "Button9")
                   Assert.Equal("Report mismatch", UI.Seen.Last())
                   Assert.Empty(Application.OpenForms.OfType(Of BOVouchers)())
               End Sub)
        ' No folder was saved, since every attempt was refused.
        Assert.Empty(UI.Sql("SELECT * FROM SystemConfig WHERE Key = 'LOT'").Rows)
    End Sub
End Class
