''' <summary>
''' Drives the kyc form end to end against a fresh database. Seed writes the office keys, lets the
''' form create its table, then inserts rows dated a given number of days before today. Each test
''' then opens the form inside UI.Run, moves to a tab, types and clicks, and checks the messages
''' shown, the grids and the table. RowOf reads back rows of the workbooks the form writes. Today
''' and Earlier are taken once, when the class is first used, and give the date strings the form is
''' expected to store and filter on.
''' </summary>
Public Class KYCTests
    ''' <summary>
    ''' Day-month-year text, the form the Entry Date column holds and the date boxes are typed in.
    ''' </summary>
    Private Shared ReadOnly Today As String = DateTime.Today.ToString("dd-MM-yyyy")
    ''' <summary>
    ''' Three days back, the start of a range that takes in rows seeded 3, 1 or 0 days ago but not
    ''' 9.
    ''' </summary>
    Private Shared ReadOnly Earlier As Date = DateTime.Today.AddDays(-3)

    ''' <summary>A new database with the SO, HO and CPC keys, the kyc table made by the form itself, and kyc rows
    ''' (CIF ID, account number, days before today, sent on).</summary>
    Private Shared Sub Seed(ParamArray rows() As (String, String, Integer, String))
        UI.FreshDb()
        ' From2 and From3 come out joined as the SO name in row 3 of the covering list; HO and CPC
        ' come out in rows 4 and 5.
        UI.Sql("INSERT INTO SystemConfig ([Key], [Value]) VALUES ('From2', 'Rampur'), ('From3', 'SO'), ('HO', 'Bareilly HO'), ('CPC', 'CPC Lucknow')")
        UI.Run(Sub() UI.Open(Of kyc)())
        For Each r In rows
            ' A days value of 3 gives an Entry Date three days back as dd-MM-yyyy and the same day
            ' as yyyy-MM-dd in Date1. The fourth item goes into Sent to HO on, where an empty
            ' value means not yet sent.
            Dim d = DateTime.Today.AddDays(-r.Item3)
            UI.Sql("INSERT INTO kyc ([Entry Date], Date1, CIFID, [Account Number], [Sent to HO on], Remarks) VALUES (@p0, @p1, @p2, @p3, @p4, '')",
                   d.ToString("dd-MM-yyyy"), d.ToString("yyyy-MM-dd"), r.Item1, r.Item2, r.Item4)
        Next
    End Sub

    ''' <summary>The texts of one sheet row, from column A to the last used cell.</summary>
    Private Shared Function RowOf(file As String, row As Integer) As String()
        Using book As New ClosedXML.Excel.XLWorkbook(file)
            ' The span runs to the sheet's last used column, not this row's, so a shorter row
            ' comes back padded with empty strings.
            Return book.Worksheet(1).Row(row).Cells(1, book.Worksheet(1).LastColumnUsed().ColumnNumber()).Select(Function(c) c.GetString()).ToArray()
        End Using
    End Function

    <Fact>
    Public Sub SaveEntersAPendingKYCRecord()
        ' The older seeded row means the new entries are told apart by ID, newest first.
        Seed(("123456789", "1111111111", 2, ""))
        UI.Run(Sub()
                   Dim f = UI.ShowTab(UI.Open(Of kyc)(), "TabPage1")
                   ' Eight digits, so the save is refused with the nine-digit message and nothing
                   ' is written.
                   UI.Type(f, "TBB2", "98765432")
                   UI.Type(f, "TBB3", "222222222222")
                   UI.Click(f, "BtnSaveKYC")
                   Assert.NotNull(UI.Said("exactly 9 digits"))
                   UI.Type(f, "TBB2", "987654321")
                   UI.Click(f, "BtnSaveKYC")
                   Assert.NotNull(UI.Said("saved successfully"))
                   ' Enter typed in the account number box, through the form's key preview, saves too.
                   UI.Type(f, "TBB2", "555555555")
                   UI.Type(f, "TBB3", "333333333333")
                   Dim box = UI.C(Of TextBox)(f, "TBB3")
                   box.Focus()
                   ' ProcessKeyMessage is not public, so it is reached by reflection. &H100 is the
                   ' key-down message, and the key code travels in wParam.
                   GetType(Control).GetMethod("ProcessKeyMessage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                       Invoke(box, {Message.Create(box.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero)})
                   ' Pumps pending window messages before UI.Run returns.
                   Application.DoEvents()
               End Sub)
        ' Ordered by ID descending, row 0 is the entry saved by Enter, row 1 the one saved by the
        ' button, and the seeded row comes last. Both date columns carry today in their two
        ' formats, and the sent date starts empty.
        Assert.Equal({Today, DateTime.Today.ToString("yyyy-MM-dd"), "987654321", "222222222222", ""},
                     UI.Sql("SELECT [Entry Date], Date1, CIFID, [Account Number], [Sent to HO on] FROM kyc ORDER BY ID DESC").Rows(1).ItemArray.Select(Function(v) v.ToString()))
        Assert.Equal("555555555", UI.Sql("SELECT CIFID FROM kyc ORDER BY ID DESC").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedPendingEntry()
        Seed(("123456789", "1111111111", 2, ""), ("987654321", "2222222222", 1, ""))
        UI.Run(Sub()
                   Dim grid = UI.C(Of DataGridView)(UI.ShowTab(UI.Open(Of kyc)(), "TabPage1"), "DgvKYC")
                   grid.ClearSelection()
                   ' The grid's row 0 is the first seeded entry: once it is deleted, only the
                   ' second, 987654321, remains in the table.
                   grid.Rows(0).Selected = True
                   UI.Click(grid.FindForm(), "BtnDeleteKYC")
                   Assert.NotNull(UI.Said("deleted successfully"))
               End Sub)
        Assert.Equal("987654321", UI.Sql("SELECT CIFID FROM kyc").Rows.Cast(Of DataRow).Single()(0))
    End Sub

    <Fact>
    Public Sub GridsReloadAfterEachSaveEnterDeleteAndShow()
        Seed()
        Dim counts As New List(Of Integer)
        ' Counts data rows only, leaving out the grid's blank row for new entries.
        Dim rowsOf = Function(f As Form, grid As String) UI.C(Of DataGridView)(f, grid).Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
        UI.Run(Sub()
                   Dim f = UI.ShowTab(UI.Open(Of kyc)(), "TabPage1")
                   For Each cif In {"111111111", "222222222", "333333333"}
                       UI.Type(f, "TBB2", cif)
                       UI.Type(f, "TBB3", cif & "0")
                       ' The third CIF is saved with Enter and the first two with the button, so
                       ' both save paths are counted.
                       If cif.StartsWith("3") Then UI.PressEnter(UI.C(Of TextBox)(f, "TBB3")) Else UI.Click(f, "BtnSaveKYC")
                   Next
                   UI.C(Of DataGridView)(f, "DgvKYC").Rows(0).Selected = True
                   UI.Click(f, "BtnDeleteKYC")
                   ' Three saved minus one deleted leaves 2 in the pending grid.
                   counts.Add(rowsOf(f, "DgvKYC"))
                   UI.ShowTab(f, "TabPage5")
                   UI.Type(f, "TBDatefrom", Today)
                   ' Show is clicked twice. A count of 2 rather than 4 shows that the second load
                   ' replaces the grid's rows instead of adding to them.
                   UI.Click(f, "Button10") : UI.Click(f, "Button10")
                   counts.Add(rowsOf(f, "DgvKYC1"))
                   UI.ShowTab(f, "TabPage3")
                   ' The same double click checks that the master grid also reloads rather than
                   ' appends.
                   UI.Click(f, "btn87") : UI.Click(f, "btn87")
                   counts.Add(rowsOf(f, "DgvKYC2"))
               End Sub)
        ' Three saves must give three success messages, and no load along the way may report an
        ' error.
        Assert.Equal(3, UI.Seen.Where(Function(s) s.Contains("saved successfully")).Count())
        Assert.Null(UI.Said("Error loading"))
        Assert.Equal({2, 2, 2}, counts)
    End Sub

    <Fact>
    Public Sub SaveConfigStoresHONameAndCPCAddress()
        Seed()
        UI.Run(Sub()
                   Dim f = UI.ShowTab(UI.Open(Of kyc)(), "TabPage5")
                   UI.Type(f, "TBHO", "Shahjahanpur HO")
                   UI.Type(f, "TBCPC", "CPC Kanpur")
                   UI.Click(f, "btnSaveConfig")
                   Assert.NotNull(UI.Said("saved successfully"))
               End Sub)
        ' Ordered by key, CPC comes before HO, which fixes the order of the expected values.
        Dim rows = UI.Sql("SELECT [Key], [Value] FROM SystemConfig WHERE [Key] IN ('HO', 'CPC') ORDER BY [Key]").Rows.Cast(Of DataRow)
        Assert.Equal({"CPC Kanpur", "Shahjahanpur HO"}, rows.Select(Function(r) CStr(r(1))))
    End Sub

    <Fact>
    Public Sub ShowDataListsTheEntriesOfTheDateRange()
        ' Entries 9, 3 and 0 days back, against a range from Earlier (3 days back) to today. The
        ' 9-day entry falls outside; the other two appear whether sent or not.
        Seed(("111111111", "1111111111", 9, ""), ("222222222", "2222222222", 3, "01-01-2025"), ("333333333", "3333333333", 0, ""))
        UI.Run(Sub()
                   Dim f = UI.ShowTab(UI.Open(Of kyc)(), "TabPage5")
                   UI.Type(f, "TBDatefrom", Earlier.ToString("dd-MM-yyyy"))
                   UI.Type(f, "TBDateto", Today)
                   UI.Click(f, "Button10")
                   Dim grid = UI.C(Of DataGridView)(f, "DgvKYC1")
                   Assert.Equal({"222222222", "333333333"}, grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells("CIFID").Value)))
               End Sub)
    End Sub

    <Fact>
    Public Sub GenerateReportStampsTheSentDateAndWritesTheCoveringList()
        ' In order: outside the range; in range and unsent; in range but already sent; in range
        ' and unsent.
        Seed(("111111111", "1111111111", 9, ""), ("222222222", "222222222222", 1, ""), ("333333333", "3333333333", 0, "01-01-2025"), ("444444444", "4444444444", 0, ""))
        Dim file = Path.Combine(UI.TempDir(), "kyc.xlsx")
        UI.Run(Sub()
                   Dim f = UI.ShowTab(UI.Open(Of kyc)(), "TabPage5")
                   UI.Type(f, "TBDatefrom", Earlier.ToString("dd-MM-yyyy"))
                   UI.Click(f, "Button10")
                   ' What the Delete key does to a selected row of the report grid.
                   DirectCast(UI.C(Of DataGridView)(f, "DgvKYC1").Rows(2).DataBoundItem, DataRowView).Delete()
                   ' The Yes reply and the save path are queued before the click that asks for
                   ' them.
                   UI.Answer(DialogResult.Yes, file)
                   UI.Click(f, "Button1")
                   Assert.NotNull(UI.Said("created successfully"))
               End Sub)
        ' Only 222222222 is stamped with today. 111111111 lies before the range, 333333333 keeps
        ' its earlier sent date, and 444444444 left the grid and stays unstamped.
        Assert.Equal({"", Today, "01-01-2025", ""}, UI.Sql("SELECT [Sent to HO on] FROM kyc ORDER BY ID").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        Assert.Equal("Name of the SO- Rampur SO", RowOf(file, 3)(0))
        Assert.Equal("Name of the HO - Bareilly HO", RowOf(file, 4)(0))
        Assert.Equal("To: The In-Charge, CBS-CPC, CPC Lucknow", RowOf(file, 5)(0))
        Assert.Equal({"S.No", "CIFID", "Account Number"}, RowOf(file, 8).Take(3))
        ' The first data row of the covering list holds the stamped entry, numbered 1.
        Assert.Equal({"1", "222222222", "222222222222"}, RowOf(file, 9).Take(3))
    End Sub

    <Fact>
    Public Sub ReprintWritesTheListOfASentDate()
        ' Two entries share one sent date and a third has another, so the reprint for the shared
        ' date counts 2.
        Seed(("111111111", "1111111111", 9, "05-01-2025"), ("222222222", "2222222222", 8, "06-01-2025"), ("333333333", "3333333333", 7, "06-01-2025"))
        Dim file = Path.Combine(UI.TempDir(), "kyc.xlsx")
        UI.Run(Sub()
                   Dim f = UI.ShowTab(UI.Open(Of kyc)(), "TabPage3")
                   UI.Type(f, "tbsenton", "06-01-2025")
                   UI.Answer(file)
                   UI.Click(f, "Button6")
                   Assert.NotNull(UI.Said("Total KYC Records: 2"))
               End Sub)
        Assert.Equal("List of KYC Documents Sent to CPC dated 06-01-2025", RowOf(file, 7)(0))
        Assert.Equal({"CIFID", "Account Number"}, RowOf(file, 8).Take(2))
        ' Row 9 holds the first match, so row 10 holds the second, 333333333.
        Assert.Equal({"333333333", "3333333333"}, RowOf(file, 10).Take(2))
    End Sub

    <Fact>
    Public Sub ShowMasterDataListsAllEntries()
        Seed(("111111111", "1111111111", 9, "05-01-2025"), ("222222222", "2222222222", 1, ""))
        UI.Run(Sub()
                   Dim f = UI.ShowTab(UI.Open(Of kyc)(), "TabPage3")
                   UI.Click(f, "btn87")
                   ' Both rows are listed, sent or not.
                   Assert.Equal(2, UI.C(Of DataGridView)(f, "DgvKYC2").Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
               End Sub)
    End Sub

    <Fact>
    Public Sub SearchReportsTheLatestEntryOfACIFIDOrAccount()
        ' One CIF with two entries: the older one was sent, the newer one not.
        Seed(("123456789", "1111111111", 9, "05-01-2025"), ("123456789", "2222222222", 1, ""))
        UI.Run(Sub()
                   Dim f = UI.ShowTab(UI.Open(Of kyc)(), "TabPage3")
                   UI.Type(f, "TBcif1", "123456789")
                   UI.Click(f, "BtnCheckKYC")
                   Assert.Contains("Total times sent/entered for CPC: 2", UI.Seen.Last())
                   ' The CIF search counts both entries but reports the sent state of the newest
                   ' one.
                   Assert.Contains("Last Sent to HO on: not yet sent", UI.Seen.Last())
                   UI.Type(f, "TBacc1", "1111111111")
                   UI.Click(f, "Button3")
                   Assert.Contains("CIF ID: 123456789", UI.Seen.Last())
                   ' The account search finds the older entry and reports that entry's own sent
                   ' date.
                   Assert.Contains("Latest Sent to HO on: 05-01-2025", UI.Seen.Last())
               End Sub)
    End Sub

    <Fact>
    Public Sub ExportMasterDataWritesTheWholeTable()
        Seed(("111111111", "1111111111", 9, "05-01-2025"), ("222222222", "2222222222", 1, ""))
        Dim file = Path.Combine(UI.TempDir(), "kyc.xlsx")
        UI.Run(Sub()
                   UI.Answer(file)
                   UI.Click(UI.ShowTab(UI.Open(Of kyc)(), "TabPage3"), "Button7")
                   Assert.NotNull(UI.Said("exported successfully"))
               End Sub)
        Assert.Equal({"S.No", "ID", "Entry Date", "Date1", "CIFID", "Account Number", "Sent to HO on", "Remarks"}, RowOf(file, 1))
        ' Row 3 is the second record. Indices 2 and 3, the two date columns that vary with today,
        ' are skipped, leaving S.No, ID, CIFID and Account Number.
        Assert.Equal({"2", "2", "222222222", "2222222222"}, RowOf(file, 3).Where(Function(s, i) i < 2 OrElse i > 3).Take(4))
    End Sub
End Class
