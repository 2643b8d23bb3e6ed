''' <summary>
''' Exercises the BOHVW form step by step: clearing Last Balance and importing its CSV, importing an
''' HFTR withdrawal report, filling in a missing address, generating memos, deleting memos of a
''' date, and opening the related forms. Config and Memo are seeding helpers that the BOHVWM and
''' BOHVWU tests also call. Config writes the SystemConfig keys and the BO name that memo generation
''' reads, and Memo writes one finished memo row. Hftr writes a report file whose Tran Amt Low
''' header is compared with the configured HVWAmount.
''' </summary>
Public Class BOHVWTests
    ''' <summary>
    ''' Generated memos are stamped with the current day in dd-MM-yyyy, so they are looked up by
    ''' this value rather than a fixed one.
    ''' </summary>
    Private Shared ReadOnly Today As String = Date.Now.ToString("dd-MM-yyyy")
    ''' <summary>
    ''' A single report line with date, transaction ID, account, currency, channel with the facility
    ''' ID that Config maps to Rampur BO, and an amount of 25,000.00, above the 20000 threshold.
    ''' </summary>
    Private Const Wdl1 As String = "02-06-2025  S1234567/1  0123456789 /INR SDP_BO21360100001 CASH  25,000.00"

    ''' <summary>Office configuration and the office name the memos need.</summary>
    Friend Shared Sub Config()
        ' From1 to From4 and To1 to To3 are the parts the memos join into their From and To text,
        ' and HVWAmount is the amount an HFTR report must name.
        For Each kv In {("HVWAmount", "20000"), ("From1", "Postmaster"), ("From2", "Rampur SO"), ("From3", "Dist X"), ("From4", "SPM"),
                        ("To1", "IP"), ("To2", "Sub Division"), ("To3", "Dist Y")}
            UI.Sql("INSERT INTO SystemConfig ([Key],[Value]) VALUES (@p0,@p1)", kv.Item1, kv.Item2)
        Next
        UI.Sql("INSERT INTO BOnamesck ([Facility ID],[Name of the BO]) VALUES ('BO21360100001','Rampur BO')")
    End Sub

    ''' <summary>A memo as step 4 stores it.</summary>
    Friend Shared Sub Memo(slNo As Integer, memoNo As String, acc As String, memoDate As String)
        ' The transaction ID is built as S plus the serial, so every seeded memo gets a distinct
        ' one. The remaining columns are fixed text.
        UI.Sql("INSERT INTO BOHVW ([SlNo],[Memo No],[Memo Year],[Account Number],[Date of Transaction],[Amount of Transaction],[Transaction ID]," &
               "[Name of the Depositor],[Address],[Name of the BO],[Date of Memo],[From],[To]) VALUES (@p0,@p1,'2025-2026',@p2,'02-06-2025','25000.00',@p3," &
               "'Ram Kumar','Vill Rampur','Rampur BO',@p4,'SPM, Rampur SO','The IP, Sub Division')", slNo, memoNo, acc, "S" & slNo, memoDate)
    End Sub

    Private Shared Function Hftr(amountLow As String, ParamArray lines() As String) As String
        ' The header lines come in a fixed order and are followed by the data lines, each ending
        ' in CRLF. Only the Tran Amt Low value differs between reports.
        Return UI.TempFile("HFTR.txt", "Financial Transactions Inquiry Report" & vbCrLf & "Delivery Channel : SDP" & vbCrLf & "GL SbHead Code : 30001" & vbCrLf &
                        "Part Tran Type : D" & vbCrLf & "Tran Amt Low : " & amountLow & vbCrLf & "Tran Date   Tran ID   Account   Channel   Amount" & vbCrLf &
                        String.Join(vbCrLf, lines) & vbCrLf)
    End Function

    <Fact>
    Public Sub Steps1And2ClearLastBalanceAndImportTheCsv()
        UI.FreshDb() : Config()
        UI.Sql("INSERT INTO [Last Balance] ([Acc no],[Name]) VALUES ('0999999999','Old Row')")
        ' Twenty-three fields. The address is quoted because it holds a comma, and the last field
        ' is the BO name.
        Dim row = {"1", "123456789", "SB", "RAM KUMAR", "", "C001", "", "", "", "", "", "", """VILL RAMPUR,DIST X""", "", "5000", "01-04-2025", "Active",
                   "", "", "", "", "", "RAMPUR SO"}
        ' This row ends at the status field, so it has no BO name field and its BO Name is
        ' expected to be empty.
        Dim shortRow = "2,123456780,SB,SITA DEVI,,C002,,,,,,,VILL X,,700,01-04-2025,Active"
        Dim csv = UI.TempFile("LastBalance.csv", "S.No,Account No,Type,Name" & vbCrLf & String.Join(",", row) & vbCrLf & shortRow & vbCrLf)
        UI.Run(Sub()
                   Dim f = UI.Open(Of BOHVW)()
                   UI.Click(f, "Button2")
                   UI.Answer(csv) : UI.Click(f, "Button7")
               End Sub)
        ' The one row already in Last Balance must be reported as removed before the import adds
        ' the new rows.
        Assert.NotNull(UI.Said("1 records removed"))
        Dim lb = UI.Sql("SELECT [Acc no],[Name],[Address],[BAT],[BO Name] FROM [Last Balance] ORDER BY [Acc no]")
        Assert.Equal(2, lb.Rows.Count)
        ' Accounts are padded to ten digits with a leading zero. Names and addresses come back in
        ' title case, with a space after the comma, and ordering by account puts the short row
        ' first.
        Assert.Equal({"0123456780", "Sita Devi", "Vill X", "700", ""}, lb.Rows(0).ItemArray.Select(Function(v) CStr(v)).ToArray())
        Assert.Equal({"0123456789", "Ram Kumar", "Vill Rampur, Dist X", "5000", "Rampur SO"}, lb.Rows(1).ItemArray.Select(Function(v) CStr(v)).ToArray())
    End Sub

    <Fact>
    Public Sub Steps3And4ImportTheHftrReportTypeAMissingAddressAndGenerateMemos()
        UI.FreshDb() : Config()
        UI.Sql("INSERT INTO [Last Balance] ([Acc no],[Name],[Address]) VALUES ('0123456789','Ram Kumar','Vill Rampur')")
        ' The memo year is the financial year that starts in April. The seeded memo must be in the
        ' current year so that numbering continues from its Memo No 7.
        Dim year = If(Date.Now.Month >= 4, $"{Date.Now.Year}-{Date.Now.Year + 1}", $"{Date.Now.Year - 1}-{Date.Now.Year}")
        UI.Sql("INSERT INTO BOHVW ([SlNo],[Memo No],[Memo Year],[Account Number],[Date of Transaction],[Transaction ID],[Date of Memo]) VALUES (1,'7',@p0,'0111111111','01-05-2025','S1','01-05-2025')", year)
        ' The second account is not in Last Balance. Its amount uses Indian digit grouping,
        ' 1,30,000.00, and is expected to be stored as 130000.
        Dim report = Hftr("20000", Wdl1, "03-06-2025  S1234568/1  0987654321 /INR SDP_BO21360100001 CASH  1,30,000.00")
        Dim shown = -1
        UI.Run(Sub()
                   Dim f = UI.Open(Of BOHVW)()
                   ' After the first import, row 0 of DgvTempAddress is expected to be the account
                   ' missing from Last Balance. Its name and address are entered and saved to
                   ' TempAddress, and then the same report is imported again.
                   UI.Answer(report) : UI.Click(f, "Button5")
                   Dim grid = UI.C(Of DataGridView)(f, "DgvTempAddress")
                   grid.Rows(0).Cells("Name").Value = "Sita Devi"
                   grid.Rows(0).Cells("Address").Value = "Main Road, Rampur"
                   UI.Click(f, "tempsave")
                   UI.Answer(report) : UI.Click(f, "Button5")
                   ' The handler receives the form opened by Button6, records how many rows its
                   ' Dgvfull grid has, and closes it so the run can go on.
                   UI.Answer(CType(Sub(m As Form)
                                       shown = UI.C(Of DataGridView)(m, "Dgvfull").Rows.Count
                                       m.Close()
                                   End Sub, Action(Of Form)))
                   UI.Click(f, "Button6")
               End Sub)
        Assert.Equal("Sita Devi", UI.Sql("SELECT Name FROM TempAddress WHERE AccountNo='0987654321'").Rows(0)(0))
        Dim memos = UI.Sql("SELECT [Memo No],[Account Number],[Amount of Transaction],[Name of the Depositor],[Name of the BO],[From],[To] FROM BOHVW " &
                           "WHERE [Date of Memo]=@p0 ORDER BY [Memo No]", Today).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray()
        ' Memo numbers continue 8 and 9 after the seeded 7. From and To join the configured parts
        ' with commas, and the second depositor's name comes from TempAddress.
        Assert.Equal({"8|0123456789|25000|Ram Kumar|Rampur BO|SPM, Rampur SO, Dist X|IP, Sub Division, Dist Y",
                      "9|0987654321|130000|Sita Devi|Rampur BO|SPM, Rampur SO, Dist X|IP, Sub Division, Dist Y"}, memos)
        Assert.Equal(2, shown)
        ' Three distinct serials: the seeded memo plus the two generated ones.
        Assert.Equal(3L, UI.Sql("SELECT COUNT(DISTINCT [SlNo]) FROM BOHVW").Rows(0)(0))
        ' BOHVWTemp is expected to be empty once the memos have been generated.
        Assert.Equal(0L, UI.Sql("SELECT COUNT(*) FROM BOHVWTemp").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub HftrReportOfAnotherAmountIsRefused()
        UI.FreshDb() : Config()
        ' A row already in the temp table, which a refused report must leave untouched.
        UI.Sql("INSERT INTO BOHVWTemp ([SlNo],[Account Number]) VALUES (1,'0555555555')")
        ' 200000 holds the configured 20000 as its first digits.
        For Each amount In {"10000", "200000"}
            Dim report = Hftr(amount, Wdl1)
            UI.Run(Sub()
                       Dim f = UI.Open(Of BOHVW)()
                       UI.Answer(report) : UI.Click(f, "Button5")
                   End Sub)
            Assert.NotNull(UI.Said("Invalid HVW Text File"))
            ' This is checked after each amount, so neither refused import clears the temp table.
            Assert.Equal("0555555555", UI.Sql("SELECT [Account Number] FROM BOHVWTemp").Rows(0)(0))
        Next
    End Sub

    <Fact>
    Public Sub DeleteTheMemosOfAMemoDate()
        UI.FreshDb() : Config()
        ' Two memos share the date typed below and one has another, so 2 rows are deleted and one
        ' remains.
        Memo(1, "1", "0111111111", "01-05-2025") : Memo(2, "2", "0222222222", "01-05-2025") : Memo(3, "3", "0333333333", "02-05-2025")
        UI.Run(Sub()
                   Dim f = UI.Open(Of BOHVW)()
                   UI.Type(f, "TBdate", "01-05-2025")
                   UI.Click(f, "btnDelete")
               End Sub)
        Assert.NotNull(UI.Said("2 record(s) deleted"))
        Assert.Equal("02-05-2025", UI.Sql("SELECT [Date of Memo] FROM BOHVW").Rows.Cast(Of DataRow).Single()(0))
    End Sub

    <Fact>
    Public Sub OpensVerificationUpdateMasterDataAndHelp()
        UI.FreshDb() : Config()
        Dim opened As New List(Of String)
        UI.Run(Sub()
                   Dim f = UI.Open(Of BOHVW)()
                   Dim close = CType(Sub(m As Form)
                                         opened.Add(m.GetType().Name)
                                         m.Close()
                                     End Sub, Action(Of Form))
                   ' There are two handlers, one for each form expected to open from Button1 and
                   ' Button4, and each records the form type and closes it. HelpHVW is looked for
                   ' among the open forms instead, so it is expected to stay open without
                   ' blocking.
                   UI.Answer(close, close)
                   UI.Click(f, "Button1") : UI.Click(f, "Button4") : UI.Click(f, "Button3")
                   opened.AddRange(Application.OpenForms.OfType(Of HelpHVW)().Select(Function(h) h.GetType().Name))
               End Sub)
        Assert.Equal({"BOHVWU", "BOHVWM", "HelpHVW"}, opened)
    End Sub
End Class
