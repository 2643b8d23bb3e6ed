''' <summary>
''' Drives the BOHVWM form against a fresh database seeded with finished memo rows from
''' BOHVWTests.Memo, and checks the grid's order, its Excel export and its delete by memo date. Each
''' test seeds first, acts on the form inside UI.Run, and then checks the result once the run
''' returns.
''' </summary>
Public Class BOHVWMTests
    <Fact>
    Public Sub ShowTheMasterInMemoDateOrder()
        UI.FreshDb()
        ' Memo 2 has the earlier memo date, so a grid ordered by memo date lists its account first
        ' even though its SlNo is higher.
        BOHVWTests.Memo(1, "1", "0111111111", "02-05-2025") : BOHVWTests.Memo(2, "1", "0222222222", "01-05-2025")
        Dim accounts As String() = Nothing
        UI.Run(Sub()
                   Dim f = UI.Open(Of BOHVWM)()
                   UI.Click(f, "Button1")
                   ' The account numbers go into an array declared outside the run, so the
                   ' assertion below can read them afterwards.
                   accounts = UI.C(Of DataGridView)(f, "dgvBOHVWU").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Account Number").Value)).ToArray()
               End Sub)
        Assert.Equal({"0222222222", "0111111111"}, accounts)
    End Sub

    <Fact>
    Public Sub ExportTheMasterToExcel()
        UI.FreshDb()
        BOHVWTests.Memo(1, "7", "0111111111", "01-05-2025")
        UI.Run(Sub()
                   Dim f = UI.Open(Of BOHVWM)()
                   UI.Click(f, "Button2")
               End Sub)
        ' The success message is split on CRLF and its second line is used as the workbook path,
        ' so the test depends on the message putting the path on its own second line.
        Dim file = UI.Said("exported successfully").Split({vbCrLf}, StringSplitOptions.None)(1)
        Using wb As New ClosedXML.Excel.XLWorkbook(file)
            Dim ws = wb.Worksheet(1)
            ' Row 1 holds headers, column 3 the account number and column 7 the memo date, which
            ' must come back as the same dd-MM-yyyy text that was stored.
            Assert.Equal("Account Number", ws.Cell(1, 3).GetString())
            Assert.Equal("0111111111", ws.Cell(2, 3).GetString())
            Assert.Equal("01-05-2025", ws.Cell(2, 7).GetString())
        End Using
    End Sub

    <Fact>
    Public Sub DeleteTheMemosOfAMemoDate()
        UI.FreshDb()
        ' Only the second memo carries the date typed below, so exactly one row is deleted and the
        ' first account is the only one left.
        BOHVWTests.Memo(1, "1", "0111111111", "01-05-2025") : BOHVWTests.Memo(2, "1", "0222222222", "02-05-2025")
        UI.Run(Sub()
                   Dim f = UI.Open(Of BOHVWM)()
                   UI.Type(f, "TBdate", "02-05-2025")
                   UI.Click(f, "btnDelete")
               End Sub)
        Assert.NotNull(UI.Said("1 record(s) deleted"))
        Assert.Equal("0111111111", UI.Sql("SELECT [Account Number] FROM BOHVW").Rows.Cast(Of DataRow).Single()(0))
    End Sub
End Class
