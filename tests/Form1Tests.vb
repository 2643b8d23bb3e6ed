Imports System.Diagnostics

''' <summary>
''' Exercises the home form Form1. It covers program start-up, each module button, a module refused
''' at load, the 200-date limit on voucher checks, the guarded close with recount and backup, the
''' Chrome bookmark install and the clearing of old transactions. Most tests start from FreshDb and
''' run inside UI.Run, so the harness answers their dialogs. The first test instead starts the
''' executable as a process of its own, deletes the database itself and watches for the window with
''' xwininfo. Database effects are checked with UI.Sql after the run returns.
''' </summary>
Public Class Form1Tests
    <Fact>
    Public Sub ProgramStartsToItsHomePageWithTheSchemaApplied()
        ' Pools are cleared before the file is deleted, as FreshDb does, so the started program
        ' builds the database itself.
        SQLiteConnection.ClearAllPools()
        File.Delete(Path.Combine(UI.Dir, "SOLLAZA.db"))
        ' The program runs in its own process from its own folder, so the harness's dialog
        ' answering does not reach it.
        Dim psi As New ProcessStartInfo("mono", "RenveRex.exe") With {.WorkingDirectory = UI.Dir, .UseShellExecute = False}
        Using p = Process.Start(psi)
            Try
                Dim shown = False
                ' Polls up to 60 times every 500 ms, about 30 seconds, for a Home Page window in
                ' the X window tree, and stops early once it is found or the program has exited.
                For i = 1 To 60
                    Threading.Thread.Sleep(500)
                    Dim x = Process.Start(New ProcessStartInfo("xwininfo", "-root -tree") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                    shown = x.StandardOutput.ReadToEnd().Contains("Home Page")
                    x.WaitForExit()
                    If shown OrElse p.HasExited Then Exit For
                Next
                Assert.True(shown, "the home page window did not appear")
            Finally
                ' Kill sits in Finally so that a failed assertion does not leave the program
                ' running.
                If Not p.HasExited Then p.Kill()
            End Try
        End Using
        ' The database was deleted before start-up, so a BOnamesck table here shows that the
        ' program applied its schema.
        Assert.Equal(1, UI.Sql("SELECT COUNT(*) FROM sqlite_master WHERE name = 'BOnamesck'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub EachModuleButtonOpensItsModule()
        UI.FreshDb()
        ' One BO row is seeded first; the next test shows that a module can refuse to open when
        ' configuration is missing.
        UI.Sql("INSERT INTO BOnamesck ([Facility ID], [Name of the BO], [Office Type]) VALUES ('BO1', 'Rampur BO', 'BO')")
        ' Maps each home button to the form type it must open; forms stay open through the loop,
        ' so the check only needs one form of that type to exist.
        Dim modules As New Dictionary(Of String, Type) From {
            {"Button3", GetType(Form2)}, {"Button2", GetType(SOV)}, {"Button5", GetType(SplEB)}, {"Button6", GetType(BOHVW)},
            {"Button1", GetType(BOdata)}, {"Button8", GetType(BOPRR)}, {"Button10", GetType(ExcelUtilities)},
            {"Button13", GetType(Ordinary)}, {"Button14", GetType(Barcode)}, {"Button15", GetType(PBStock)},
            {"Button16", GetType(kyc)}, {"Button17", GetType(SBLOD)}, {"Button18", GetType(Silent)},
            {"Button19", GetType(Forms)}, {"Button20", GetType(PBCover)}}
        UI.Run(Sub()
                   Dim home = UI.Open(Of Form1)()
                   For Each m In modules
                       UI.Click(home, m.Key)
                       Assert.True(Application.OpenForms.Cast(Of Form).Any(Function(f) f.GetType() Is m.Value), m.Key & " did not open " & m.Value.Name)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub AModuleRefusedAtItsLoadOpensOnceTheOfficeIsConfigured()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim home = UI.Open(Of Form1)()
                   ' Button13 opens Ordinary, and on a fresh database it is refused with a
                   ' message.
                   UI.Click(home, "Button13")
                   Assert.NotNull(UI.Said("configure the Office Details first"))
                   ' Adding the From3 key mid-run is enough for the second click to succeed,
                   ' without reopening the home form.
                   UI.Sql("INSERT INTO SystemConfig ([Key], [Value]) VALUES ('From3', '521001')")
                   UI.Click(home, "Button13")
                   ' Only a visible, undisposed instance counts, so a form refused and closed at
                   ' load is not mistaken for success.
                   Assert.True(Application.OpenForms.OfType(Of Ordinary)().Any(Function(o) Not o.IsDisposed AndAlso o.Visible))
               End Sub)
    End Sub

    <Fact>
    Public Sub VoucherChecksAreRefusedPast200StoredDates()
        UI.FreshDb()
        UI.Sql("INSERT INTO BOnamesck ([Facility ID], [Name of the BO], [Office Type]) VALUES ('BO1', 'Rampur BO', 'BO')")
        ' Both stored counts are 201, one past the 200 limit, so both voucher buttons must refuse.
        UI.Sql("INSERT INTO SystemConfig1 (Key, Value) VALUES ('BODATE', '201'), ('SODATE', '201')")
        UI.Run(Sub()
                   Dim home = UI.Open(Of Form1)()
                   UI.Click(home, "Button3")
                   UI.Click(home, "Button2")
                   ' Button3 (Form2) and Button2 (SOV) each show the limit message once, making
                   ' two.
                   Assert.Equal(2, UI.Seen.Where(Function(s) s.Contains("(201) exceeds the limit of 200")).Count())
                   Assert.False(Application.OpenForms.Cast(Of Form).Any(Function(f) TypeOf f Is Form2 OrElse TypeOf f Is SOV))
               End Sub)
    End Sub

    <Fact>
    Public Sub CloseApplicationRecountsBacksUpAndExitsWhileOtherClosesAreRefused()
        UI.FreshDb()
        ' Two distinct SO dates and one BO date are seeded, matching the SODATE 2 and BODATE 1
        ' expected after the close.
        UI.Sql("INSERT INTO SOTrans ([Account No], [Value Date]) VALUES ('1', '01-01-2025'), ('2', '02-01-2025')")
        UI.Sql("INSERT INTO BOTrans ([Account No], [Value Date]) VALUES ('1', '01-01-2025')")
        Dim backups = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "RenveRex", "Backup")
        ' Existing backups are counted first, so the later check tolerates files left by earlier
        ' runs.
        Dim before = If(Directory.Exists(backups), Directory.GetFiles(backups).Length, 0)
        UI.Run(Sub()
                   Dim home = UI.Open(Of Form1)()
                   ' A plain Close is refused with a message, and the form stays visible.
                   home.Close()
                   Assert.NotNull(UI.Said("Please use the application's 'Close' button"))
                   Assert.True(home.Visible)
                   ' Button4 is the application's own close: it recounts, backs up and then closes
                   ' the form.
                   UI.Click(home, "Button4")
                   Assert.NotNull(UI.Said("Backup successfully saved"))
                   Assert.True(home.IsDisposed OrElse Not home.Visible)
               End Sub)
        Dim counts = UI.Sql("SELECT Key, Value FROM SystemConfig1").Rows.Cast(Of DataRow).ToDictionary(Function(r) CStr(r(0)), Function(r) CStr(r(1)))
        Assert.Equal("2", counts("SODATE"))
        Assert.Equal("1", counts("BODATE"))
        ' Backups are named SOLLAZA_*.db under the per-user RenveRex\Backup folder.
        Assert.True(Directory.GetFiles(backups, "SOLLAZA_*.db").Length > 0 AndAlso Directory.GetFiles(backups).Length >= before)
    End Sub

    <Fact>
    Public Sub AptLinksAreInstalledInChromeWithABackupAndChromeStarts()
        ' Default Chrome profile; a user bookmarks file is written here so that its backup can be
        ' checked.
        Dim profile = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Google", "Chrome", "User Data", "Default")
        Directory.CreateDirectory(profile)
        File.WriteAllText(Path.Combine(profile, "Bookmarks"), "{""user"": 1}")
        Dim log = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "chrome-stand-in.log")
        ' Lines already in the log are counted, so a new Chrome start shows up as an extra line.
        Dim starts = If(File.Exists(log), File.ReadAllLines(log).Length, 0)
        UI.Run(Sub()
                   UI.Click(UI.Open(Of Form1)(), "Button11")
                   Assert.NotNull(UI.Said("APT 2.0 links created successfully"))
               End Sub)
        ' The packaged Bookmarks replace the user's file, and the earlier contents are kept as
        ' Bookmarks_UserBackup.
        Assert.Equal(File.ReadAllText(Path.Combine(UI.Dir, "supporting_files", "Bookmarks")), File.ReadAllText(Path.Combine(profile, "Bookmarks")))
        Assert.Equal("{""user"": 1}", File.ReadAllText(Path.Combine(profile, "Bookmarks_UserBackup")))
        ' Chrome starts apart from the form, so this polls up to 20 times every 250 ms, about 5
        ' seconds.
        For i = 1 To 20
            If File.Exists(log) AndAlso File.ReadAllLines(log).Length > starts Then Exit For
            Threading.Thread.Sleep(250)
        Next
        Assert.True(File.ReadAllLines(log).Length > starts, "chrome.exe was not started")
    End Sub

    <Fact>
    Public Sub DeleteOldTransDataOpensClearDataThatDeletesTheChosenDates()
        UI.FreshDb()
        ' One SO date and one BO date fall before the 01-01-2025 cutoff (dd-MM-yyyy); the SO row
        ' of 10-01-2025 is after it and must remain.
        UI.Sql("INSERT INTO SOTrans ([Account No], [Value Date]) VALUES ('1', '01-01-2024'), ('2', '10-01-2025')")
        UI.Sql("INSERT INTO BOTrans ([Account No], [Value Date]) VALUES ('1', '01-02-2024')")
        UI.Run(Sub()
                   ' The Action answers the modal form that Button9 opens. It sets the cutoff and,
                   ' after the watcher's tick, clicks delete twice, the second click finding
                   ' nothing left, then closes the form.
                   UI.Answer(CType(Sub(f As Form)
                                       UI.C(Of DateTimePicker)(f, "dtpBefore").Value = New DateTime(2025, 1, 1)
                                       f.BeginInvoke(Sub()
                                                         UI.Click(f, "btnDelete")
                                                         UI.Click(f, "btnDelete")
                                                         f.Close()
                                                     End Sub)
                                   End Sub, Action(Of Form)))
                   UI.Click(UI.Open(Of Form1)(), "Button9")
                   ' The confirmation counts dates, not rows: one SO date and one BO date.
                   Assert.NotNull(UI.Said("Transactions of 1 SO dates and 1 BO dates before 01-01-2025"))
                   Assert.NotNull(UI.Said("Old SO and BO transaction data deleted"))
                   Assert.NotNull(UI.Said("No SO or BO transactions found before 01-01-2025"))
               End Sub)
        Assert.Equal({"10-01-2025"}, UI.Sql("SELECT [Value Date] FROM SOTrans").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        ' SODATE and BODATE are recounted after the delete: one SO date remains and no BO dates.
        Assert.Equal("1", UI.Sql("SELECT Value FROM SystemConfig1 WHERE Key = 'SODATE'").Rows(0)(0))
        Assert.Equal("0", UI.Sql("SELECT Value FROM SystemConfig1 WHERE Key = 'BODATE'").Rows(0)(0))
    End Sub
End Class
