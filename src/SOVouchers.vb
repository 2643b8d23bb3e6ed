''' <summary>
''' SO voucher check: the transactions SOV has just put into SOTrans1.
''' </summary>
Public Class SOVouchers
    Inherits VoucherView

    Public Sub New()
        Query = "SELECT SNo, [Account No], Scheme, [Tran ID], [Value Date], Tvaluedate, Remarks, Deposit, Wdl, [Trans Type], DI, Rebate, RDI, T1, T2 FROM SOTrans1 ORDER BY rowid"
        Text = "SO Voucher Checking"
    End Sub
End Class
