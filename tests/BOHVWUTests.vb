''' <summary>
''' Covers the BOHVWU form, which records the outcome of each memo. It tests the pending and
''' all-memo views of its grid, the receipt date and result for a range of memo numbers, the two
''' reminder dates, and editing the grid directly. Rows are seeded with BOHVWTests.Memo and checked
''' column by column through Col, which reads one column in SlNo order.
''' </summary>
Public Class BOHVWUTests
    Private Shared Function Col(name As String) As String()
        ' IFNULL turns unset columns into empty strings so the arrays compare without null
        ' entries. The column name is pasted into the SQL text, and every caller passes a literal.
        Return UI.Sql("SELECT IFNULL([" & name & "],'') FROM BOHVW ORDER BY [SlNo]").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray()
    End Function

    <Fact>
    Public Sub PendingViewHidesAnsweredMemosAndShowAllListsEvery()
        UI.FreshDb()
        BOHVWTests.Memo(1, "1", "0111111111", "01-05-2025") : BOHVWTests.Memo(2, "2", "0222222222", "01-05-2025")
        ' Memo 1 is marked as answered, so the first view shows 1 row, Button1 shows both, and
        ' Button4 goes back to 1.
        UI.Sql("UPDATE BOHVW SET [Received back on]='10-05-2025' WHERE [SlNo]=1")
        Dim counts As New List(Of Integer)
        UI.Run(Sub()
                   Dim f = UI.Open(Of BOHVWU)()
                   Dim grid = UI.C(Of DataGridView)(f, "dgvBOHVWU")
                   counts.Add(grid.Rows.Count)
                   UI.Click(f, "Button1") : counts.Add(grid.Rows.Count)
                   UI.Click(f, "Button4") : counts.Add(grid.Rows.Count)
               End Sub)
        Assert.Equal({1, 2, 1}, counts)
    End Sub

    <Fact>
    Public Sub ReceiptDateAndResultForARangeOfMemosOfOneMemoDate()
        UI.FreshDb()
        BOHVWTests.Memo(1, "1", "0111111111", "01-05-2025") : BOHVWTests.Memo(2, "2", "0222222222", "01-05-2025")
        BOHVWTests.Memo(3, "1", "0333333333", "02-05-2025")
        UI.Run(Sub()
                   Dim f = UI.Open(Of BOHVWU)()
                   ' Memo numbers 1 to 2 of the date in TBB1 are chosen. Memo 3 also has Memo No 1
                   ' but a different date, so it stays untouched and 2 rows are updated.
                   UI.Type(f, "TBdate", "15-05-2025") : UI.Type(f, "TB1", "1") : UI.Type(f, "TB2", "2") : UI.Type(f, "TBB1", "01-05-2025")
                   ' Index 1 of CBstatus is expected to be Not Satisfactory.
                   UI.C(Of ComboBox)(f, "CBstatus").SelectedIndex = 1
                   UI.Click(f, "Button2")
               End Sub)
        Assert.NotNull(UI.Said("2 record(s) updated"))
        Assert.Equal({"15-05-2025", "15-05-2025", ""}, Col("Received back on"))
        Assert.Equal({"Not Satisfactory", "Not Satisfactory", ""}, Col("Result of Verification"))
    End Sub

    <Fact>
    Public Sub Reminder1AndReminder2ForAMemoDate()
        UI.FreshDb()
        BOHVWTests.Memo(1, "1", "0111111111", "01-05-2025") : BOHVWTests.Memo(2, "1", "0222222222", "02-05-2025")
        UI.Run(Sub()
                   Dim f = UI.Open(Of BOHVWU)()
                   ' Memo No 1 exists on both dates, and TBB2 selects only the first. The date
                   ' typed before each button goes into Reminder1 and then Reminder2.
                   UI.Type(f, "TB3", "1") : UI.Type(f, "TBdate1", "20-05-2025") : UI.Type(f, "TBB2", "01-05-2025")
                   UI.Click(f, "Button5")
                   UI.Type(f, "TBdate1", "30-05-2025")
                   UI.Click(f, "Button6")
               End Sub)
        Assert.Equal({"20-05-2025", ""}, Col("Reminder1"))
        Assert.Equal({"30-05-2025", ""}, Col("Reminder2"))
    End Sub

    <Fact>
    Public Sub UnlockTheGridEditAResultAndSave()
        UI.FreshDb()
        BOHVWTests.Memo(1, "1", "0111111111", "01-05-2025")
        Dim unlocked = False
        UI.Run(Sub()
                   Dim f = UI.Open(Of BOHVWU)()
                   Dim grid = UI.C(Of DataGridView)(f, "dgvBOHVWU")
                   UI.Click(f, "Button3")
                   ' Button3 must clear ReadOnly on both the grid and the result column, or the
                   ' cell edits below could not be made from the form.
                   unlocked = Not grid.ReadOnly AndAlso Not grid.Columns("Result of Verification").ReadOnly
                   grid.Rows(0).Cells("Received back on").Value = "12-05-2025"
                   grid.Rows(0).Cells("Result of Verification").Value = "Satisfactory"
                   UI.Click(f, "Button7")
               End Sub)
        Assert.True(unlocked)
        Assert.NotNull(UI.Said("All changes saved"))
        Assert.Equal({"12-05-2025"}, Col("Received back on"))
        Assert.Equal({"Satisfactory"}, Col("Result of Verification"))
    End Sub
End Class
