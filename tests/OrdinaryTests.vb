''' <summary>
''' Checks the Ordinary article entry form. A barcode typed into an article box and confirmed with
''' Enter is saved for today with the chosen type, the sender pin from configuration, the receiver
''' pin and a bulk reference. Rows can be deleted one at a time or all at once, and the day's
''' articles are exported as one workbook per type. Today reads the day's rows back in insertion
''' order.
''' </summary>
Public Class OrdinaryTests
    Private Shared Sub Configure()
        UI.FreshDb()
        ' From3 is the sender pin the form fills into TBF1.
        UI.Sql("INSERT INTO SystemConfig ([Key], [Value]) VALUES ('From3', '521001')")
        UI.Sql("INSERT INTO OfficeMaster (fid, facilitydesc, ftype, pincode) VALUES ('BO1', 'A BO', 'BO', '522002'), ('BO2', 'B BO', 'BO', '533003')")
    End Sub

    ''' <summary>Types into a text box and presses Enter there.</summary>
    Private Shared Sub Enter(f As Form, box As String, text As String)
        UI.Type(f, box, text)
        UI.PressEnter(UI.C(Of TextBox)(f, box))
    End Sub

    Private Shared Function Today() As DataTable
        ' Rows are matched by today's date as dd-MM-yyyy text and ordered by rowid, which follows
        ' the order of the inserts.
        Return UI.Sql("SELECT Type, SenderPin, ReceiverPin, ArticleBarcode, BulkRef FROM Ordinary WHERE Date = @p0 ORDER BY rowid", DateTime.Now.ToString("dd-MM-yyyy"))
    End Function

    <Fact>
    Public Sub EnterSavesTodaysArticlesFromBothPanels()
        Configure()
        UI.Run(Sub()
                   Dim f = UI.Open(Of Ordinary)()
                   Assert.Equal("521001", UI.C(Of TextBox)(f, "TBF1").Text)
                   UI.C(Of ComboBox)(f, "CBT1").SelectedItem = "SPC"
                   UI.Type(f, "TBT1", "522002")
                   ' Lowercase input is stored upper-cased, so the third entry counts as a
                   ' duplicate of the first.
                   Enter(f, "TBA1", "ea100000001in")
                   Enter(f, "TBA1", "EA100000002IN")
                   Assert.Equal("", UI.C(Of TextBox)(f, "TBA1").Text)
                   Enter(f, "TBA1", "EA100000001IN")
                   Assert.NotNull(UI.Said("'EA100000001IN' already exists"))
                   UI.Type(f, "TBT2", "533003")
                   ' With no type chosen on the second panel, the entry saves as Letter, and its
                   ' bulk reference continues at 3 after the first panel's 1 and 2.
                   Enter(f, "TBA2", "RL100000003IN")
                   Assert.Equal("", UI.C(Of TextBox)(f, "TBT2").Text)
                   Assert.Equal(3, UI.C(Of DataGridView)(f, "dgvarticles").Rows.Count)
               End Sub)
        Dim rows = Today().Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray()
        Assert.Equal({"SPC|521001|522002|EA100000001IN|1", "SPC|521001|522002|EA100000002IN|2", "Letter|521001|533003|RL100000003IN|3"}, rows)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedArticleThenAll()
        Configure()
        UI.Run(Sub()
                   Dim f = UI.Open(Of Ordinary)()
                   UI.Type(f, "TBT1", "522002")
                   For Each b In {"EA1", "EA2", "EA3"} : Enter(f, "TBA1", b) : Next
                   Dim grid = UI.C(Of DataGridView)(f, "dgvarticles")
                   grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Article Number").Value) = "EA2").Selected = True
                   UI.Click(f, "Button1")
                   Assert.NotNull(UI.Said("Record deleted successfully"))
                   Assert.Equal({"EA1", "EA3"}, Today().Rows.Cast(Of DataRow).Select(Function(r) CStr(r("ArticleBarcode"))).ToArray())
                   ' The next article's bulk reference follows the highest of the day, not the count.
                   Enter(f, "TBA1", "EA4")
                   ' With 1 and 3 left, the highest plus one gives 4, where the count plus one
                   ' would give 3.
                   Assert.Equal({"1", "3", "4"}, Today().Rows.Cast(Of DataRow).Select(Function(r) CStr(r("BulkRef"))).ToArray())
                   ' Delete-all asks twice, so Yes then No leaves all three rows in place.
                   UI.Answer(DialogResult.Yes, DialogResult.No)
                   UI.Click(f, "btnDeleteAll")
                   Assert.Equal(3, Today().Rows.Count)
                   UI.Click(f, "btnDeleteAll")
                   Assert.NotNull(UI.Said("purged 3 record(s)"))
                   Assert.Equal(0, grid.Rows.Count)
               End Sub)
        Assert.Equal(0, Today().Rows.Count)
    End Sub

    <Fact>
    Public Sub GenerateReportWritesOneWorkbookPerArticleType()
        Configure()
        Dim letters = Path.Combine(UI.Dir, "Letters")
        ' Files already in Letters are set aside so only this run's workbooks are counted.
        Dim before = If(Directory.Exists(letters), Directory.GetFiles(letters), {})
        UI.Run(Sub()
                   Dim f = UI.Open(Of Ordinary)()
                   UI.Type(f, "TBT1", "522002")
                   Enter(f, "TBA1", "EA1")
                   UI.C(Of ComboBox)(f, "CBT1").SelectedItem = "Book Post"
                   Enter(f, "TBA1", "BP2")
                   Enter(f, "TBA1", "BP3")
                   UI.Click(f, "btnExportToday")
                   Assert.NotNull(UI.Said("Total Files Generated: 2"))
               End Sub)
        Dim made = Directory.GetFiles(letters, "*.xls").Except(before).ToArray()
        Assert.Equal(2, made.Length)
        ' The file is read from its bytes through a memory stream rather than opened by path.
        Using book As New ClosedXML.Excel.XLWorkbook(New MemoryStream(File.ReadAllBytes(made.Single(Function(m) Path.GetFileName(m).StartsWith("Book Post-")))))
            Dim sheet = book.Worksheet(1)
            Assert.Equal("ARTICLE BARCODE", sheet.Cell(1, 8).GetString())
            Assert.Equal({"BP2", "BP3", ""}, {sheet.Cell(2, 8).GetString(), sheet.Cell(3, 8).GetString(), sheet.Cell(4, 8).GetString()})
            ' Row 3 is BP3: receiver pin 522002 in column 7 and bulk reference 3, since EA1 and
            ' BP2 took 1 and 2 that day.
            Assert.Equal({"522002", "3"}, {sheet.Cell(3, 7).GetString(), sheet.Cell(3, 9).GetString()})
        End Using
    End Sub
End Class
