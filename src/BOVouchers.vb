''' <summary>
''' BO voucher check: the transactions Form2 has just put into BOTranstemp, where [BO ID] holds
''' the office name.
''' </summary>
Public Class BOVouchers
    Inherits VoucherView

    Public Sub New()
        Query = "SELECT [SNo], [Type], [Account No], [Scheme], [Tran ID], [Value Date], [BO ID] AS [Office], [Deposit], [Wdl], [Trans Type], [DI], [Rebate] FROM BOTranstemp ORDER BY rowid"
        Text = "BO Voucher Checking"
    End Sub
End Class
