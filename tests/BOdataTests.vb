Public Class BOdataTests
    <Fact>
    Public Sub SaveDataStoresTheTwelveConfigurationKeys()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim f = UI.Open(Of BOdata)()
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
End Class
