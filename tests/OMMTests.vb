''' <summary>
''' Exercises the OMM form's two queues. BO transactions listed for a date are moved into a queue
''' for certificates of credit, SO withdrawals are moved into the MAP queue, and each queue is
''' turned into RTF letters under the Letters folder. Configure sets the office keys the letters
''' print, Letter clears or reads the single letter a test writes, and SelectRow marks a grid row
''' before a button acts on it.
''' </summary>
Public Class OMMTests
    ''' <summary>The office's configuration keys the OMM lists read.</summary>
    Private Shared Sub Configure()
        UI.FreshDb()
        UI.Sql("INSERT INTO SystemConfig (Key, Value) VALUES ('From2', 'Rampur SO'), ('SOLID', '12345678'), ('From4', 'SPM')")
    End Sub

    ''' <summary>Text of the one file Letters/prefix*.rtf written by the test (earlier ones are removed first).</summary>
    Private Shared Function Letter(prefix As String, Optional clear As Boolean = False) As String
        Dim folder = Path.Combine(UI.Dir, "Letters")
        Dim files = If(Directory.Exists(folder), Directory.GetFiles(folder, prefix & "*.rtf"), New String() {})
        ' In a single-line If, both statements after Then run only when clearing. Otherwise the
        ' read below runs, and Single fails unless exactly one letter was written.
        If clear Then Array.ForEach(files, AddressOf File.Delete) : Return Nothing
        Return File.ReadAllText(files.Single())
    End Function

    Private Shared Sub SelectRow(f As OMM, account As String)
        Dim grid = UI.C(Of DataGridView)(f, "DgvData")
        Dim row = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Account No").Value) = account)
        ' Sets the current cell as well as the selection, so the row is marked both ways.
        grid.CurrentCell = row.Cells(0)
        row.Selected = True
    End Sub

    Private Shared Function Listed(f As OMM, grid As String) As Integer
        Return UI.C(Of DataGridView)(f, grid).Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
    End Function

    <Fact>
    Public Sub QueueABoTransactionAndWriteItsCertificateOfCredit()
        Configure()
        Letter("COC_COP_", True)
        UI.Sql("INSERT INTO BOnamesck ([Facility ID], [Name of the BO]) VALUES ('BO12345678901', 'Kalan BO')")
        ' Two BO transactions on different value dates; listing for the first date shows only the
        ' deposit of 1500.
        UI.Sql("INSERT INTO BOTrans ([Account No], [Tran ID], [Value Date], [BO ID], [Deposit], [Wdl], [Trans Type]) VALUES " &
               "('1234567890', 'S1', '15-01-2024', 'BO12345678901', 1500, 0, 'Deposit'), ('555', 'S2', '16-01-2024', 'BO12345678901', 0, 90, 'Withdrawal')")
        UI.Run(Sub()
                   Dim f = UI.Open(Of OMM)()
                   UI.Type(f, "TBDate", "15-01-2024")
                   UI.Click(f, "Button1")
                   Assert.Equal(1, Listed(f, "DgvData"))
                   SelectRow(f, "1234567890")
                   ' The reply is the OM number asked for on transfer, and it reappears at the top
                   ' of the certificate.
                   UI.Answer("OM-7")
                   UI.Click(f, "Button2")
                   Assert.NotNull(UI.Said("Record transferred successfully"))
                   Assert.Equal(1, Listed(f, "OMgrid"))
                   UI.Click(f, "Button6")
                   Assert.NotNull(UI.Said("1 Certificates generated"))
               End Sub)
        Dim rtf = Letter("COC_COP_")
        Assert.StartsWith("{\rtf1", rtf)
        ' 1500 is printed as 1,500.00 and in words. The office line joins the BO name from
        ' BOnamesck with the SO name and SOL ID set by Configure.
        For Each part In {"OM Number : OM-7", "CERTIFICATE OF CREDIT", "transaction ID No. S1 in Account No. 1234567890 for Rs. 1,500.00 (Rupees One Thousand Five Hundred Only) on 15-01-2024",
                          "carried out at Kalan BO a/w Rampur SO (SOL ID-12345678)", "BPM,Kalan BO"}
            Assert.Contains(part, rtf)
        Next
    End Sub

    <Fact>
    Public Sub QueueAnSoWithdrawalAndWriteItsMapLetter()
        Configure()
        Letter("MAP_", True)
        ' A withdrawal of 2000 with RDI 50, and a deposit that the MAP queue refuses.
        UI.Sql("INSERT INTO SOTrans ([Account No], [Tran ID], [Value Date], Deposit, Wdl, RDI, [Trans Type]) VALUES " &
               "('999', 'T9', '15-01-2024', 0, 2000, 50, 'Withdrawal'), ('888', 'T8', '15-01-2024', 700, 0, 0, 'Deposit')")
        UI.Run(Sub()
                   Dim f = UI.Open(Of OMM)()
                   UI.Click(f, "Button3")
                   SelectRow(f, "888")
                   UI.Click(f, "Button4")
                   Assert.NotNull(UI.Said("Only Withdrawal or Closed transactions allowed"))
                   SelectRow(f, "999")
                   ' Queued replies: the OM number and a second amount, 150; both appear in the
                   ' letter.
                   UI.Answer("OM-9", "150")
                   UI.Click(f, "Button4")
                   Assert.NotNull(UI.Said("Record transferred to MAP Table successfully"))
                   ' A second transfer of the same row is refused as a duplicate.
                   UI.Click(f, "Button4")
                   Assert.NotNull(UI.Said("already been transferred"))
                   UI.Click(f, "Button7")
                   Assert.NotNull(UI.Said("1 MAP(s) generated"))
               End Sub)
        Dim rtf = Letter("MAP_")
        Assert.DoesNotContain("<<", rtf)
        ' 2,050.00 matches the withdrawal of 2000 plus the RDI of 50, and the check above requires
        ' that no << marker remains.
        For Each part In {"Office of the Postmaster, Rampur SO", "OM No. OM-9", "The SPM,Rampur SO", "Account No. 999 at Rampur SO", "2,050.00", "150.00"}
            Assert.Contains(part, rtf)
        Next
    End Sub

    <Fact>
    Public Sub DeleteOldOmDataEmptiesBothQueuesOnlyWhenConfirmed()
        Configure()
        UI.Sql("INSERT INTO OMM (OMNo, AcctNo, Deposit, Wdl) VALUES ('1', '111', 10, 0)")
        UI.Sql("INSERT INTO OMMN (OMNo, AcctNo, Deposit, Wdl, BAT) VALUES ('2', '222', 0, 20, 5)")
        UI.Run(Sub()
                   Dim f = UI.Open(Of OMM)()
                   ' The first click is declined and must leave both queue tables as they were;
                   ' the second click empties them.
                   UI.Answer(DialogResult.No)
                   UI.Click(f, "Button5")
                   Assert.Equal(1, UI.Sql("SELECT * FROM OMMN").Rows.Count)
                   UI.Click(f, "Button5")
                   Assert.NotNull(UI.Said("deleted successfully"))
                   Assert.Equal(0, Listed(f, "DgvMAP"))
               End Sub)
        Assert.Empty(UI.Sql("SELECT * FROM OMM").Rows)
        Assert.Empty(UI.Sql("SELECT * FROM OMMN").Rows)
    End Sub
End Class
