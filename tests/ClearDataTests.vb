Public Class ClearDataTests
    <Fact>
    Public Sub DeleteOldDataKeepsLaterDatesAndStoresTheCounts()
        UI.FreshDb()
        For Each d In {"01-01-2024", "15-06-2024", "10-01-2025"}
            UI.Sql("INSERT INTO SOTrans ([Account No], [Value Date]) VALUES ('1', @p0)", d)
        Next
        For Each d In {"01-02-2024", "10-01-2025", "11-01-2025"}
            UI.Sql("INSERT INTO BOTrans ([Account No], [Value Date]) VALUES ('1', @p0)", d)
        Next
        UI.Run(Sub()
                   Dim f = UI.Open(Of ClearData)()
                   UI.C(Of DateTimePicker)(f, "dtpBefore").Value = New DateTime(2025, 1, 1)
                   UI.Click(f, "btnDelete")
                   Assert.NotNull(UI.Said("Transactions of 2 SO dates and 1 BO dates before 01-01-2025"))
                   Assert.NotNull(UI.Said("Old SO and BO transaction data deleted"))
                   UI.Click(f, "btnDelete")
                   Assert.NotNull(UI.Said("No SO or BO transactions found before 01-01-2025"))
               End Sub)
        Assert.Equal({"10-01-2025"}, UI.Sql("SELECT [Value Date] FROM SOTrans").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        Assert.Equal(2, UI.Sql("SELECT * FROM BOTrans").Rows.Count)
        Dim counts = UI.Sql("SELECT Key, Value FROM SystemConfig1").Rows.Cast(Of DataRow).ToDictionary(Function(r) CStr(r(0)), Function(r) CStr(r(1)))
        Assert.Equal("1", counts("SODATE"))
        Assert.Equal("2", counts("BODATE"))
    End Sub
End Class
