''' <summary>
''' Tests the BOPRR receipt register across its tabs. It covers saving used SB26, SB28 and MS87
''' receipts, refusing receipt numbers that break the series or that were cancelled, starting a new
''' book, deleting the last entry, registering and deleting cancelled receipts, writing the
''' index-register workbook, and opening help. Seed resets the database with two BOs and the book
''' sizes Max26, Max28 and Max87, and adds any given BOPR rows dated yesterday. The controls of each
''' tab share its suffix, so a test shows the tab before filling CBOffice, TBdate, TBRno and TBRBno
''' with that number.
''' </summary>
Public Class BOPRRTests
    Private Shared ReadOnly Today As String = DateTime.Today.ToString("dd-MM-yyyy")
    ''' <summary>
    ''' Kept as a Date so Seed can write it in both dd-MM-yyyy and yyyy-MM-dd.
    ''' </summary>
    Private Shared ReadOnly Yesterday As Date = DateTime.Today.AddDays(-1)

    ''' <summary>Two BOs (Rampur BO first), the receipts per book, and BOPR rows (type, office, receipt, book) dated yesterday.</summary>
    Private Shared Sub Seed(ParamArray receipts() As (String, String, Integer, Integer))
        UI.FreshDb()
        UI.Sql("INSERT INTO BOnamesck ([Facility ID], [Name of the BO], [Office Type]) VALUES ('B1', 'Rampur BO', 'BO'), ('B2', 'Sitapur BO', 'BO')")
        ' Book sizes per receipt type. A book counts as complete once its receipts reach this
        ' size, which the month-end test lowers to 3.
        UI.Sql("INSERT INTO SystemConfig ([Key], [Value]) VALUES ('Max26', '50'), ('Max28', '50'), ('Max87', '100')")
        For Each r In receipts
            ' Each tuple gives type, office, receipt number and book number. Date and Date1 hold
            ' the same day in two formats.
            UI.Sql("INSERT INTO BOPR (PRType, BOName, Date, Date1, PRNo, BookNo, Remarks) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, 'Used')",
                   r.Item1, r.Item2, Yesterday.ToString("dd-MM-yyyy"), Yesterday.ToString("yyyy-MM-dd"), r.Item3, r.Item4)
        Next
    End Sub

    <Fact>
    Public Sub SaveRecordsAUsedReceiptOnEachTab()
        Seed()
        UI.Run(Sub()
                   Dim f = UI.Open(Of BOPRR)()
                   For Each n In {"1", "2", "3"}
                       ' Suffix 1, 2 and 3 pairs with TabPage1, TabPage5 and TabPage3 and with
                       ' btn26, btn28 and btn87, in that order.
                       UI.ShowTab(f, {"TabPage1", "TabPage5", "TabPage3"}(CInt(n) - 1))
                       UI.C(Of ComboBox)(f, "CBOffice" & n).SelectedIndex = 0
                       UI.Type(f, "TBdate" & n, Today)
                       UI.Type(f, "TBRno" & n, "1")
                       UI.Type(f, "TBRBno" & n, "7")
                       UI.Click(f, "btn" & {"26", "28", "87"}(CInt(n) - 1))
                   Next
                   ' Counts how many of the three save messages appeared, and all three are
                   ' required.
                   Assert.Equal(3, {"SB26", "SB28", "MS87"}.Count(Function(t) UI.Said(t & " Receipt saved") IsNot Nothing))
                   ' After the MS87 save, the grid holds the one receipt plus the new-row
                   ' placeholder.
                   Assert.Equal(2, UI.C(Of DataGridView)(f, "Dgv87").Rows.Count) ' the receipt and the blank row
               End Sub)
        Dim rows = UI.Sql("SELECT PRType, BOName, Date, Date1, PRNo, BookNo, Remarks FROM BOPR ORDER BY PRType").Rows.Cast(Of DataRow).ToList()
        Assert.Equal({"MS87", "SB26", "SB28"}, rows.Select(Function(r) CStr(r(0))))
        ' Every saved row has the first office, today's date in both formats, receipt 1 of book 7
        ' and the Used remark. Receipt and book numbers are compared as text.
        Assert.All(rows, Sub(r) Assert.Equal({"Rampur BO", Today, DateTime.Today.ToString("yyyy-MM-dd"), "1", "7", "Used"},
                                             r.ItemArray.Skip(1).Select(Function(v) v.ToString())))
    End Sub

    <Fact>
    Public Sub SaveRefusesBreaksInTheSeriesAndUsedRemarksOnCancelledReceipts()
        ' Book 7 already has receipts 1 and 2, and receipt 3 is registered as cancelled.
        Seed(("SB26", "Rampur BO", 1, 7), ("SB26", "Rampur BO", 2, 7))
        UI.Sql("INSERT INTO BOPRC (PRType, BOName, BookNo, PRNo, Remarks) VALUES ('SB26', 'Rampur BO', 7, 3, 'Cancelled')")
        UI.Run(Sub()
                   Dim f = UI.Open(Of BOPRR)()
                   UI.C(Of ComboBox)(f, "CBOffice1").SelectedIndex = 0
                   Assert.Equal("7", UI.C(Of TextBox)(f, "TBRBno1").Text) ' the open book is filled in
                   UI.Type(f, "TBdate1", Today)
                   ' Three refusals in turn. Receipt 4 skips the expected 3. Receipt 3 saved as
                   ' Used clashes with its cancellation. Receipt 1 of book 8 starts a new book
                   ' while book 7 has used 2 of its 50.
                   For Each tried In {("4", "7", "Expected Receipt No : 3"), ("3", "7", "is marked as Cancelled"), ("1", "8", "book 7 is not complete")}
                       UI.Type(f, "TBRno1", tried.Item1) : UI.Type(f, "TBRBno1", tried.Item2)
                       UI.Click(f, "btn26")
                       Assert.NotNull(UI.Said(tried.Item3))
                   Next
                   UI.Type(f, "TBRno1", "3") : UI.Type(f, "TBRBno1", "7")
                   ' Remark index 1 is expected to be Cancelled, which lets receipt 3 be saved, so
                   ' BOPR ends with 3 rows.
                   UI.C(Of ComboBox)(f, "CBremarks1").SelectedIndex = 1
                   UI.Click(f, "btn26")
               End Sub)
        Assert.Equal("Cancelled", UI.Sql("SELECT Remarks FROM BOPR WHERE PRNo = 3").Rows(0)(0))
        Assert.Equal(3L, UI.Sql("SELECT COUNT(*) FROM BOPR").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub ANewSB28OrMS87BookStartsAfterABookCompletedAcrossAMonthEnd()
        Seed()
        ' With books of size 3, book 20 is complete after receipts 1 to 3, and their dates cross a
        ' month end.
        UI.Sql("UPDATE SystemConfig SET [Value] = '3' WHERE [Key] IN ('Max28', 'Max87')")
        For Each used In {(1, "29-10-2026"), (2, "01-11-2026"), (3, "02-11-2026")}
            For Each prType In {"SB28", "MS87"}
                UI.Sql("INSERT INTO BOPR (PRType, BOName, Date, PRNo, BookNo, Remarks) VALUES (@p0, 'Rampur BO', @p1, @p2, 20, 'Used')", prType, used.Item2, used.Item1)
            Next
        Next
        UI.Run(Sub()
                   Dim f = UI.Open(Of BOPRR)()
                   For Each t In {("2", "btn28", "TabPage5"), ("3", "btn87", "TabPage3")}
                       UI.ShowTab(f, t.Item3)
                       UI.C(Of ComboBox)(f, "CBOffice" & t.Item1).SelectedIndex = 0
                       ' Receipt 1 of book 21 is dated after the completed book, on both the SB28
                       ' and MS87 tabs.
                       UI.Type(f, "TBdate" & t.Item1, "03-11-2026")
                       UI.Type(f, "TBRno" & t.Item1, "1")
                       UI.Type(f, "TBRBno" & t.Item1, "21")
                       UI.Click(f, t.Item2)
                   Next
                   ' Neither tab may show the incomplete-book refusal, and both saves must land in
                   ' book 21.
                   Assert.Null(UI.Said("is not complete"))
               End Sub)
        Assert.Equal(2L, UI.Sql("SELECT COUNT(*) FROM BOPR WHERE BookNo = 21").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheLastEntryOfEachTab()
        ' Two receipts per type, so deleting the last entry of each type leaves only receipt 1 of
        ' each.
        Seed(("SB26", "Rampur BO", 1, 7), ("SB26", "Rampur BO", 2, 7), ("SB28", "Rampur BO", 1, 4), ("SB28", "Rampur BO", 2, 4),
             ("MS87", "Rampur BO", 1, 9), ("MS87", "Rampur BO", 2, 9))
        UI.Run(Sub()
                   Dim f = UI.Open(Of BOPRR)()
                   For Each t In {("1", "Button8", "TabPage1"), ("2", "Button12", "TabPage5"), ("3", "Button9", "TabPage3")}
                       UI.ShowTab(f, t.Item3)
                       UI.C(Of ComboBox)(f, "CBOffice" & t.Item1).SelectedIndex = 0
                       UI.Click(f, t.Item2)
                   Next
                   ' Only messages exactly equal to this text are counted, and there must be one
                   ' per tab.
                   Assert.Equal(3, UI.Seen.Where(Function(s) s = "Deleted successfully").Count())
               End Sub)
        Assert.Equal({"MS87", "SB26", "SB28"}, UI.Sql("SELECT PRType FROM BOPR WHERE PRNo = 1 ORDER BY PRType").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        Assert.Equal(3L, UI.Sql("SELECT COUNT(*) FROM BOPR").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub SaveRegistersACancelledReceipt()
        Seed()
        UI.Run(Sub()
                   Dim f = UI.Open(Of BOPRR)()
                   UI.ShowTab(f, "TabPage2")
                   ' Index 1 of the type list is expected to be SB28, and index 1 of the offices
                   ' is Sitapur BO, the second BO that Seed adds.
                   UI.C(Of ComboBox)(f, "CBPRType").SelectedIndex = 1
                   UI.C(Of ComboBox)(f, "CBOffice4").SelectedIndex = 1
                   UI.Type(f, "TBRno4", "7")
                   UI.Type(f, "TBRBno4", "3")
                   UI.Click(f, "btncancelled")
                   Assert.NotNull(UI.Said("cancelled and saved"))
                   Assert.Null(UI.Said("Error loading"))
                   ' After the save, the grid shows the one cancelled receipt plus the new-row
                   ' placeholder.
                   Assert.Equal(2, UI.C(Of DataGridView)(f, "DataGridView2").Rows.Count) ' the receipt and the blank row
               End Sub)
        ' SELECT * depends on the BOPRC column order of type, office, book, receipt and remark, so
        ' book 3 comes before receipt 7.
        Assert.Equal({"SB28", "Sitapur BO", "3", "7", "Cancelled"}, UI.Sql("SELECT * FROM BOPRC").Rows(0).ItemArray.Select(Function(v) v.ToString()))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheLastCancelledEntry()
        Seed()
        ' Both cancelled entries belong to Rampur BO. Deleting the last one removes the MS87 row
        ' and leaves SB26.
        UI.Sql("INSERT INTO BOPRC (PRType, BOName, BookNo, PRNo, Remarks) VALUES ('SB26', 'Rampur BO', 7, 3, 'Cancelled'), ('MS87', 'Rampur BO', 9, 5, 'Cancelled')")
        UI.Run(Sub()
                   Dim f = UI.Open(Of BOPRR)()
                   UI.ShowTab(f, "TabPage2")
                   UI.C(Of ComboBox)(f, "CBOffice4").SelectedIndex = 0
                   UI.Click(f, "Button13")
                   Assert.NotNull(UI.Said("Deleted successfully"))
                   Assert.Null(UI.Said("Error loading"))
               End Sub)
        Assert.Equal("SB26", UI.Sql("SELECT PRType FROM BOPRC").Rows.Cast(Of DataRow).Single()(0))
    End Sub

    <Fact>
    Public Sub GenerateReportWritesTheIndexRegisterOfTheOfficeAndPeriod()
        ' In the period, Rampur BO has SB26 receipts 1 and 2 and MS87 receipt 1. The Sitapur row
        ' is for another office.
        Seed(("SB26", "Rampur BO", 1, 7), ("SB26", "Rampur BO", 2, 7), ("MS87", "Rampur BO", 1, 9), ("SB28", "Sitapur BO", 1, 4))
        ' This Rampur SB28 row is dated long before the period, so no SB28 block is expected.
        UI.Sql("INSERT INTO BOPR (PRType, BOName, Date, Date1, PRNo, BookNo, Remarks) VALUES ('SB28', 'Rampur BO', '01-01-2020', '2020-01-01', 5, 4, 'Used')")
        ' One second before the run, used as the lower time bound for finding the written
        ' workbook.
        Dim started = DateTime.Now.AddSeconds(-1)
        UI.Run(Sub()
                   Dim f = UI.Open(Of BOPRR)()
                   UI.ShowTab(f, "TabPage4")
                   UI.C(Of ComboBox)(f, "CBOffice11").SelectedIndex = 0
                   UI.Type(f, "TBFrom", Yesterday.ToString("dd-MM-yyyy"))
                   UI.Type(f, "TBTo", Today)
                   UI.Click(f, "Button7")
               End Sub)
        Using book As New ClosedXML.Excel.XLWorkbook(UI.Written(UI.ExcelShown, "*.xlsx", started))
            Dim ws = book.Worksheet(1)
            ' Each type gets its own block of a title row, a header row and then the data, so row
            ' 3 is the first SB26 receipt.
            Assert.Equal("SB26 Index Register of Rampur BO", ws.Cell(1, 1).GetString())
            Assert.Equal({"1", "SB26", Yesterday.ToString("dd-MM-yyyy"), "1", "7", "Used"}, Enumerable.Range(1, 6).Select(Function(c) ws.Cell(3, c).GetString()))
            Dim types = ws.Column(2).CellsUsed().Select(Function(c) c.GetString()).ToList()
            ' Used cells in column 2 run through the SB26 header, two SB26 receipts, the MS87
            ' block's header, and one MS87 receipt.
            Assert.Equal({"PRType", "SB26", "SB26", "PRType", "MS87"}, types)
        End Using
    End Sub

    <Fact>
    Public Sub ShowHelpOpensTheHelpPage()
        Seed()
        UI.Run(Sub()
                   UI.Click(UI.Open(Of BOPRR)(), "Button10")
                   Dim help = Application.OpenForms.OfType(Of BOPRHelp)().Single()
                   Assert.True(help.Visible)
                   ' The help text must include the section on cancelling receipts.
                   Assert.Contains("RECEIPTS CANCELLATION", UI.C(Of TextBox)(help, "txtHelp").Text)
               End Sub)
    End Sub
End Class
