''' <summary>
''' Drives the Silent window against a fresh database. The tests cover wiping its tables, importing
''' a last balance CSV and a silent account report CSV, deleting accounts below a balance, listing
''' one office, and writing letters, a bulk booking CSV and an Excel export. Most tests share Seed's
''' three accounts, two of which belong to one office, and they pick that office in the CBOffice1
''' combo before acting on the shown list. CSV inputs are written to temporary files and handed to
''' the form by queuing their paths as answers to its file prompt.
''' </summary>
Public Class SilentTests
    ''' <summary>A new database with the Silent table the form makes at load, holding three silent accounts.</summary>
    Private Shared Sub Seed()
        UI.FreshDb()
        UI.Run(Sub() UI.Open(Of Silent)())
        ' Balances are stored as text; 1234.50, 50 and 300 are the values the delete and letter
        ' tests work from.
        UI.Sql("INSERT INTO Silent (SNo, AccountNo, Type, BOName, Name, Address, Balance, DLT, Pincode) VALUES " &
               "('1', '0123456789', 'SB', 'Rampur BO', 'Ram Kumar', 'H No 5, Main St', '1234.50', NULL, '521001'), " &
               "('2', '1122334455', 'SB', 'Alipur BO', 'Sita Devi', 'W/O Gopal, Alipur', '50', NULL, '521002'), " &
               "('3', '5566778899', 'SB', 'Rampur BO', 'Hari Lal', 'Near Temple', '300', NULL, '521001')")
    End Sub

    Private Shared Function TempCsv(ParamArray lines() As String) As String
        ' A GUID in N form makes every file name distinct, so repeated runs never read each
        ' other's CSV; the files are left in the temp folder.
        Dim file = Path.Combine(Path.GetTempPath(), "silent-" & Guid.NewGuid().ToString("N") & ".csv")
        IO.File.WriteAllLines(file, lines)
        Return file
    End Function

    Private Shared Function Accounts() As String()
        ' SNo is cast for sorting so that 10 would follow 2. Each entry reads as the serial, a
        ' space, then the account number.
        Return UI.Sql("SELECT SNo || ' ' || AccountNo FROM Silent ORDER BY CAST(SNo AS INTEGER)").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray()
    End Function

    Private Shared Sub PickOffice(f As Form, office As String)
        Dim cb = UI.C(Of ComboBox)(f, "CBOffice1")
        ' FindStringExact returns -1 when the office is not listed, which leaves nothing selected.
        cb.SelectedIndex = cb.FindStringExact(office)
    End Sub

    <Fact>
    Public Sub WipeEmptiesLastBalanceAndSilent()
        Seed()
        ' One Last Balance row plus the three seeded Silent rows make the 4 records the message
        ' reports.
        UI.Sql("INSERT INTO [Last Balance] ([S.NO], [Acc no], [BO Name]) VALUES (1, '0123456789', 'Rampur BO')")
        UI.Run(Sub()
                   Dim f = UI.Open(Of Silent)()
                   UI.Click(f, "Button2")
                   Assert.NotNull(UI.Said("4 total records removed"))
               End Sub)
        Assert.Equal(0, UI.Sql("SELECT COUNT(*) FROM [Last Balance]").Rows(0)(0))
        Assert.Empty(Accounts())
    End Sub

    <Fact>
    Public Sub ImportLastBalanceStoresTheAccountsOfTheCsv()
        UI.FreshDb()
        ' Of the three data rows, the second has a five-digit account and is not stored. The third
        ' lacks the trailing fields up to BO Name and is still kept, so 2 accounts result.
        Dim csv = TempCsv("Last Balance Report,,,,,,,,,,,,,,,,,,,,,,",
                          "S.No,Account No,,Name,,CIF Id,,,,,,,Address,,Balance,DLT,Status,,,,,,BO Name",
                          "1,123456789,,RAM KUMAR,,C100,,,,,,,""H NO 5,,MAIN ST"",,""1,234.50"",15-03-2020,Silent,,,,,,RAMPUR BO",
                          "2,12345,,TOO SHORT,,C101,,,,,,,X,,10,15-03-2020,Silent,,,,,,RAMPUR BO",
                          "3,123456780,,SITA DEVI,,C102,,,,,,,Y,,20,15-03-2020,Silent")
        UI.Run(Sub()
                   Dim f = UI.Open(Of Silent)()
                   UI.Answer(csv)
                   UI.Click(f, "Button7")
                   Assert.NotNull(UI.Said("Adress Data for 2 accounts"))
               End Sub)
        Dim rows = UI.Sql("SELECT [Acc no], Name, [CIF Id], Address, BAT, Status, [BO Name] FROM [Last Balance] ORDER BY [Acc no]").Rows
        Assert.Equal(2, rows.Count)
        ' Nine-digit accounts gain a leading zero to reach ten digits.
        Assert.Equal("0123456780", rows(0)(0))
        Dim row = rows(1)
        ' The first account shows the clean-up. Name and office are title-cased. The quoted
        ' address, with an empty part between its pieces, becomes one comma-separated line. The
        ' quoted balance 1,234.50 loses its grouping comma and its trailing zero.
        Assert.Equal({"0123456789", "Ram Kumar", "C100", "H No 5, Main St", "1234.5", "Silent", "Rampur Bo"}, row.ItemArray.Select(Function(v) Convert.ToString(v)).ToArray())
    End Sub

    <Fact>
    Public Sub ImportSilentReportTakesOfficesFromLastBalanceOrTheSectionHeader()
        UI.FreshDb()
        ' Only the first report account is known in Last Balance, so it takes the office name
        ' stored there.
        UI.Sql("INSERT INTO [Last Balance] ([S.NO], [Acc no], [BO Name]) VALUES (1, '0123456789', 'Rampur BO')")
        ' The Sol Id/Set Id line names the office for accounts not found in Last Balance, and the
        ' Total line ends the data.
        Dim csv = TempCsv("Silent Account Report",
                          "Sol Id/Set Id,52100100,ALIPUR SO",
                          "Sl. No,Account Number,Account Name,Account Balance,Address Line,City,Pin Code",
                          "1,123456789,RAM KUMAR,""1,234.50"",""H NO 5,,MAIN ST"",RAMPUR,521001",
                          "2,1122334455,SITA DEVI,50.00,W/O  GOPAL,ALIPUR,521002",
                          "Total,,,,,,")
        UI.Run(Sub()
                   Dim f = UI.Open(Of Silent)()
                   UI.Answer(csv)
                   UI.Click(f, "Button5")
                   Assert.NotNull(UI.Said("Imported 2 accounts"))
                   ' Rows are counted without the grid's blank new-entry row.
                   Assert.Equal(2, UI.C(Of DataGridView)(f, "DgvTempAddress").Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
               End Sub)
        Dim rows = UI.Sql("SELECT SNo, AccountNo, BOName, Name, Address, Balance, Pincode FROM Silent ORDER BY rowid").Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray()
        ' Address Line and City are joined with a comma, and doubled spaces collapse to one. The
        ' unknown account's office is the section header's name, title-cased. Balances keep the
        ' two decimals written in the report.
        Assert.Equal({"1|0123456789|Rampur BO|Ram Kumar|H No 5, Main St, Rampur|1234.50|521001",
                      "2|1122334455|Alipur So|Sita Devi|W/O Gopal, Alipur|50.00|521002"}, rows)
    End Sub

    <Fact>
    Public Sub DeleteRemovesAccountsBelowTheBalanceAndRenumbers()
        Seed()
        UI.Run(Sub()
                   Dim f = UI.Open(Of Silent)()
                   ' 501 is outside the accepted range of 0 to 500, so it is rejected before
                   ' anything is deleted.
                   UI.Type(f, "TBbalance", "501")
                   UI.Click(f, "Button1")
                   Assert.NotNull(UI.Said("between 0 and 500"))
                   UI.Type(f, "TBbalance", "300")
                   UI.Click(f, "Button1")
                   ' Only the balance of 50 is below 300; a balance of exactly 300 is kept. One
                   ' row goes, and the third account is renumbered from 3 to 2.
                   Assert.NotNull(UI.Said("1 record(s) deleted"))
               End Sub)
        Assert.Equal({"1 0123456789", "2 5566778899"}, Accounts())
    End Sub

    <Fact>
    Public Sub ShowOfficeListsOnlyThatOfficesAccounts()
        Seed()
        UI.Run(Sub()
                   Dim f = UI.Open(Of Silent)()
                   PickOffice(f, "Rampur BO")
                   UI.Click(f, "Button3")
                   Dim shown = UI.C(Of DataGridView)(f, "DgvTempAddress").Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow)
                   ' The grid numbers its rows afresh, so the office's second account shows 2
                   ' although its stored SNo is 3.
                   Assert.Equal({"1 0123456789", "2 5566778899"}, shown.Select(Function(r) r.Cells("SNo").Value.ToString() & " " & CStr(r.Cells("AccountNo").Value)).ToArray())
               End Sub)
    End Sub

    <Fact>
    Public Sub LettersAndBulkBookingCsvAreWrittenForTheShownAccounts()
        Seed()
        ' From1 to From3 fill the sender block that the letter ends with.
        UI.Sql("INSERT INTO SystemConfig ([Key], [Value]) VALUES ('From1', 'Postmaster'), ('From2', 'Rampur SO'), ('From3', '521001')")
        Dim letters = Path.Combine(UI.Dir, "Letters")
        ' Files already in Letters are recorded, so only the ones written by this run are
        ' examined.
        Dim before = If(Directory.Exists(letters), Directory.GetFiles(letters), {})
        UI.Run(Sub()
                   Dim f = UI.Open(Of Silent)()
                   PickOffice(f, "Rampur BO")
                   UI.Click(f, "Button3")
                   UI.Click(f, "btnGenerateLetters")
                   Assert.NotNull(UI.Said("2 letters generated"))
                   Assert.NotNull(UI.Said("CSV generated successfully with 2 records"))
               End Sub)
        Dim made = Directory.GetFiles(letters).Except(before).ToArray()
        Dim rtf = File.ReadAllText(made.Single(Function(m) m.EndsWith(".rtf")))
        ' The letter carries both names, the account with its office, the balance 1234.50 rounded
        ' to whole rupees, and the sender lines joined with a comma and a dash.
        For Each part In {"Ram Kumar", "Hari Lal", "0123456789 at Rampur BO", ".1235/-", "Postmaster, Rampur SO - 521001"}
            Assert.Contains(part, rtf)
        Next
        ' No << placeholder is left in the letter.
        Assert.DoesNotContain("<<", rtf)
        Dim csv = File.ReadAllLines(made.Single(Function(m) m.EndsWith(".csv")))
        ' The account is written as a quoted value after an equals sign, so a spreadsheet keeps
        ' its leading zero. Serials start at 1 for the shown list.
        Assert.Equal({"S.No,AccountNo,Name,Address,Pincode", "1,=""0123456789"",""Ram Kumar"",""H No 5, Main St"",""521001""", "2,=""5566778899"",""Hari Lal"",""Near Temple"",""521001"""}, csv)
    End Sub

    <Fact>
    Public Sub ExportWritesTheOfficesAccountsToExcel()
        Seed()
        ' A second of slack lets the file written during the click pass the write-time filter,
        ' while older exports are left out.
        Dim since = DateTime.Now.AddSeconds(-1)
        UI.Run(Sub()
                   Dim f = UI.Open(Of Silent)()
                   PickOffice(f, "Rampur BO")
                   UI.Click(f, "Button4")
                   Assert.NotNull(UI.Said("exported successfully"))
               End Sub)
        Dim shown = Directory.GetFiles(UI.ExcelShown, "*_Silent Data_*.xlsx").Where(Function(x) File.GetLastWriteTime(x) >= since).ToArray()
        Using book As New ClosedXML.Excel.XLWorkbook(shown.Single())
            Dim sheet = book.Worksheet("Silent Data")
            Assert.Equal("Account No", sheet.Cell(1, 2).GetString())
            ' The leading apostrophe that marks text cells is stripped before comparing. Row 4 is
            ' empty because the third seeded account belongs to another office.
            Assert.Equal({"0123456789", "5566778899", ""}, {2, 3, 4}.Select(Function(r) sheet.Cell(r, 2).GetString().TrimStart("'"c)).ToArray())
        End Using
    End Sub
End Class
