''' <summary>
''' Tests HVWmemo on the BOHVW memos dated today: listing them, renumbering them from a first
''' number, and writing RTF memos and an HTML letter to the IP into the Letters folder. Seed uses
''' BOHVWTests for the configuration and memo rows, adding two memos for today and one older memo.
''' Each test checks that the older memo is left out.
''' </summary>
Public Class HVWmemoTests
    ''' <summary>
    ''' Today's date in the dd-MM-yyyy form that the memo rows store.
    ''' </summary>
    Private Shared ReadOnly Today As String = Date.Now.ToString("dd-MM-yyyy")

    ''' <summary>Today's two memos, an older one and the office configuration.</summary>
    Private Shared Sub Seed()
        ' Today's memos are numbered 8 and 9, and the older memo is numbered 5.
        UI.FreshDb() : BOHVWTests.Config()
        BOHVWTests.Memo(1, "8", "0111111111", Today) : BOHVWTests.Memo(2, "9", "0222222222", Today)
        BOHVWTests.Memo(3, "5", "0333333333", "01-05-2025")
    End Sub

    ''' <summary>The newest file of the Letters folder whose name starts with prefix.</summary>
    Private Shared Function Newest(prefix As String) As String
        ' Picked by last write time, so files from earlier runs in Letters do not matter.
        Return File.ReadAllText(New DirectoryInfo(Path.Combine(UI.Dir, "Letters")).GetFiles(prefix & "*").OrderBy(Function(x) x.LastWriteTimeUtc).Last().FullName)
    End Function

    <Fact>
    Public Sub ListsTodaysMemosWithSaveDataHidden()
        Seed()
        ' Captured inside Run and asserted outside it, after the form is disposed.
        Dim accounts As String() = Nothing, saveShown = True
        UI.Run(Sub()
                   Dim f = UI.Open(Of HVWmemo)()
                   accounts = UI.C(Of DataGridView)(f, "Dgvfull").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Account Number").Value)).ToArray()
                   saveShown = UI.C(Of Button)(f, "Button1").Visible
               End Sub)
        Assert.Equal({"0111111111", "0222222222"}, accounts)
        Assert.False(saveShown)
    End Sub

    <Fact>
    Public Sub RenumberTodaysMemosFromTheFirstMemoNumber()
        Seed()
        UI.Run(Sub()
                   Dim f = UI.Open(Of HVWmemo)()
                   UI.Type(f, "TB1", "101")
                   UI.Click(f, "Button2")
               End Sub)
        ' Today's memos become 101 and 102 in SlNo order, and the older memo keeps 5.
        Assert.Equal({"101", "102", "5"}, UI.Sql("SELECT [Memo No] FROM BOHVW ORDER BY [SlNo]").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray())
    End Sub

    <Fact>
    Public Sub HalfMarginMemosOfTodayFromTheTemplate()
        Seed()
        UI.Run(Sub()
                   Dim f = UI.Open(Of HVWmemo)()
                   UI.Click(f, "Button6")
               End Sub)
        Assert.NotNull(UI.Said("2 memos generated"))
        Dim rtf = Newest("HVWmemo_")
        ' The RTF header sets margins in twips: 432 left, 144 right, 288 top and 144 bottom.
        Assert.StartsWith("{\rtf1\margl432\margr144\margt288\margb144", rtf)
        Assert.Contains("Memo No. 9", rtf)
        ' Amount, date, account and BO come from the rows seeded through BOHVWTests.
        Assert.Contains("Rs. 25000 was made on 02-06-2025 in SB Account No. 0222222222 at Rampur BO", rtf)
        Assert.Contains("Postmaster, Rampur SO - Dist X", rtf)
        Assert.Contains("IP, Sub Division\par", rtf)
        Assert.DoesNotContain("0333333333", rtf)
        ' With no << left, every template placeholder was filled.
        Assert.DoesNotContain("<<", rtf)
    End Sub

    <Fact>
    Public Sub LetterToTheIPListsTodaysMemos()
        Seed()
        UI.Run(Sub()
                   Dim f = UI.Open(Of HVWmemo)()
                   UI.Click(f, "Button5")
               End Sub)
        Assert.NotNull(UI.Said("Letter generated successfully"))
        Dim letter = Newest("HVWIP_")
        Assert.Contains("<b>From:</b><br>Postmaster<br>Rampur SO<br>Dist X", letter)
        Assert.Contains("<b>To:</b><br>IP<br>Sub Division<br>Dist Y", letter)
        ' The table row for memo 9 gives its number, account and date.
        Assert.Contains("<td>9</td><td>0222222222</td><td>02-06-2025</td>", letter)
        Assert.DoesNotContain("0333333333", letter)
    End Sub
End Class
