''' <summary>
''' Tests the BOdata setup form. It covers saving twelve SystemConfig keys from its text boxes,
''' fetching a pincode's offices from OfficeMaster into BOnamesck, the sample offices given to a new
''' install, saving and deleting edited office rows, and the closing guard. That guard refuses to
''' close while required fields are empty and saves the settings when the form closes validly.
''' </summary>
Public Class BOdataTests
    <Fact>
    Public Sub SaveDataStoresTheTwelveConfigurationKeys()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim f = UI.Open(Of BOdata)()
                   ' The assertions below check the text box to key mapping: TBSD maps to From4,
                   ' TBHigh to HVWAmount, and TB87 to Max87.
                   Dim values = {("TBF1", "Postmaster"), ("TBF2", "Rampur SO"), ("TBF3", "Dist X"), ("TBSD", "SPM"), ("TBT1", "IP"),
                                 ("TBT2", "Sub Division"), ("TBT3", "Dist Y"), ("SOLID", "12345678"), ("TB26", "100"),
                                 ("TB28", "200"), ("TB87", "300"), ("TBHigh", "20000")}
                   For Each v In values : UI.Type(f, v.Item1, v.Item2) : Next
                   UI.Click(f, "btnImport")
                   Assert.NotNull(UI.Said("updated successfully"))
               End Sub)
        Dim rows = UI.Sql("SELECT [Key], [Value] FROM SystemConfig").Rows.Cast(Of DataRow).ToDictionary(Function(r) CStr(r(0)), Function(r) CStr(r(1)))
        Assert.Equal(12, rows.Count)
        Assert.Equal("SPM", rows("From4"))
        Assert.Equal("20000", rows("HVWAmount"))
        Assert.Equal("300", rows("Max87"))
    End Sub

    <Fact>
    Public Sub FetchLoadsTheOfficesOfThePincodeFromOfficeMaster()
        UI.FreshDb()
        ' Three offices share pincode 521001 and one has another, so 3 rows are loaded and the
        ' existing BOnamesck row is replaced.
        UI.Sql("INSERT INTO OfficeMaster (fid, facilitydesc, ftype, pincode) VALUES ('BO21', 'Alipur BO', 'BO', '521001'), " &
               "('SO11', 'Rampur SO', 'SO', '521001'), ('BO22', 'Bakra BO', 'BO', '521001'), ('BO31', 'Other BO', 'BO', '999999')")
        UI.Sql("INSERT INTO BOnamesck ([Facility ID], [Name of the BO], [Office Type]) VALUES ('OLD1', 'Gone BO', 'BO')")
        UI.Run(Sub()
                   Dim f = UI.Open(Of BOdata)()
                   ' A five-digit pincode is refused before any lookup.
                   UI.Type(f, "TextBox1", "52100")
                   UI.Click(f, "Button3")
                   Assert.NotNull(UI.Said("valid 6-digit Pincode"))
                   UI.Type(f, "TextBox1", "521001")
                   UI.Click(f, "Button3")
                   Assert.NotNull(UI.Said("3 office records loaded"))
                   ' The SO comes first, followed by the BOs in facility ID order. The grid's
                   ' new-row placeholder is skipped.
                   Assert.Equal({"SO11", "BO21", "BO22"}, UI.C(Of DataGridView)(f, "dgvOffices").Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value)))
               End Sub)
        Dim rows = UI.Sql("SELECT [Facility ID], [Office Type] FROM BOnamesck ORDER BY rowid")
        Assert.Equal({"SO11", "BO21", "BO22"}, rows.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray())
        ' The SO is stored with office type SO999 rather than its OfficeMaster type.
        Assert.Equal("SO999", CStr(rows.Rows(0)(1)))
    End Sub

    <Fact>
    Public Sub ANewInstallFetchesTheSampleOfficesAndTheModulesThatNeedOfficesOpen()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim f = UI.Open(Of BOdata)()
                   ' With OfficeMaster empty, pincode 123456 is expected to load four sample
                   ' offices. These are enough for Form1's Button6 to open BOHVW without the
                   ' missing-configuration message.
                   UI.Type(f, "TextBox1", "123456")
                   UI.Click(f, "Button3")
                   Assert.NotNull(UI.Said("4 office records loaded"))
                   Dim home = UI.Open(Of Form1)()
                   UI.Click(home, "Button6")
                   Assert.Null(UI.Said("No configuration data found"))
                   Assert.True(Application.OpenForms.OfType(Of BOHVW)().Single().Visible)
               End Sub)
        ' Stored order is the SO first, then the three BOs sorted by name.
        Assert.Equal({"Sample SO", "Sample One BO", "Sample Three BO", "Sample Two BO"},
                     UI.Sql("SELECT [Name of the BO] FROM BOnamesck ORDER BY rowid").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
    End Sub

    <Fact>
    Public Sub SaveOfficeDataWritesTheEditedOfficeList()
        UI.FreshDb()
        UI.Sql("INSERT INTO BOnamesck ([Facility ID], [Name of the BO], [Office Type]) VALUES ('SO11', 'Rampur SO', 'SO999'), ('BO21', 'Alipur Branch Office', 'BO')")
        UI.Run(Sub()
                   Dim f = UI.Open(Of BOdata)()
                   Dim grid = UI.C(Of DataGridView)(f, "dgvOffices")
                   ' Blanking the office name in row 1 must make the save refuse. Filling it in
                   ' again lets the save go through.
                   grid.Rows(1).Cells(1).Value = ""
                   UI.Click(f, "Button2")
                   Assert.NotNull(UI.Said("Please enter Office Name and Office Type"))
                   grid.Rows(1).Cells(1).Value = "Alipur"
                   UI.Click(f, "Button2")
                   Assert.NotNull(UI.Said("Data saved successfully"))
               End Sub)
        Assert.Equal("Alipur", CStr(UI.Sql("SELECT [Name of the BO] FROM BOnamesck WHERE [Facility ID] = 'BO21'").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedOffices()
        UI.FreshDb()
        UI.Sql("INSERT INTO BOnamesck ([Facility ID], [Name of the BO], [Office Type]) VALUES ('BO21', 'Alipur BO', 'BO'), ('BO22', 'Bakra BO', 'BO'), ('BO23', 'Chota BO', 'BO')")
        UI.Run(Sub()
                   Dim f = UI.Open(Of BOdata)()
                   Dim grid = UI.C(Of DataGridView)(f, "dgvOffices")
                   grid.ClearSelection()
                   ' Rows 0 and 2 are selected, so only the middle office survives.
                   grid.Rows(0).Selected = True
                   grid.Rows(2).Selected = True
                   UI.Click(f, "Button1")
                   Assert.NotNull(UI.Said("delete the selected office"))
               End Sub)
        Assert.Equal({"BO22"}, UI.Sql("SELECT [Facility ID] FROM BOnamesck").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray())
    End Sub

    <Fact>
    Public Sub ClosingRefusesWhileFieldsAreEmptyThenSavesOnClose()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim f = UI.Open(Of BOdata)()
                   UI.Type(f, "TBF1", "Postmaster")
                   ' With only TBF1 filled, the close is cancelled: the form stays visible and no
                   ' SystemConfig key is written.
                   f.Close()
                   Application.DoEvents()
                   Assert.NotNull(UI.Said("must be filled before closing"))
                   Assert.True(f.Visible)
                   Assert.Equal(0, UI.Sql("SELECT * FROM SystemConfig WHERE [Key] = 'From1'").Rows.Count)
                   ' TBSD and the three book sizes are left empty, yet the second close succeeds,
                   ' so they are not among the fields the guard requires.
                   For Each name In {"TBF2", "TBF3", "TBT1", "TBT2", "TBT3", "TBHigh"} : UI.Type(f, name, name & " value") : Next
                   UI.Type(f, "SOLID", "12345678")
                   f.Close()
                   Application.DoEvents()
                   ' IsDisposed confirms that the second close went through.
                   Assert.True(f.IsDisposed)
               End Sub)
        Dim rows = UI.Sql("SELECT [Key], [Value] FROM SystemConfig").Rows.Cast(Of DataRow).ToDictionary(Function(r) CStr(r(0)), Function(r) CStr(r(1)))
        Assert.Equal("Postmaster", rows("From1"))
        ' HVWAmount stores the TBHigh text exactly as typed, without any numeric check.
        Assert.Equal("TBHigh value", rows("HVWAmount"))
        Assert.Equal("12345678", rows("SOLID"))
    End Sub
End Class
