Imports System.Data.SQLite

''' <summary>
''' Shows the transactions an import or fetch has just stored, one voucher at a time, so they can
''' be checked against the paper vouchers. BOVouchers and SOVouchers set Query; Enter moves to
''' the next voucher.
''' </summary>
Public Class VoucherView
    ''' <summary>The SELECT that gives the vouchers, in the order the caller stored them.</summary>
    Protected Query As String
    Private ReadOnly vouchers As New DataTable()
    Private current As Integer = 0

    Private Sub VoucherView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Using con As New SQLiteConnection("Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;")
                Using da As New SQLiteDataAdapter(Query, con)
                    da.Fill(vouchers)
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show("Error loading vouchers: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        If vouchers.Rows.Count > 0 Then ShowVoucher()
    End Sub

    ''' <summary>
    ''' Enter shows the next voucher wherever the focus is; the grid would otherwise take the key
    ''' to move its own selection.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        If keyData = Keys.Enter Then
            btnNext_Click(btnNext, EventArgs.Empty)
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        ' Past the last voucher the page stays on it and says the check is complete.
        If current + 1 >= vouchers.Rows.Count Then
            MessageBox.Show("All " & vouchers.Rows.Count & " vouchers displayed.", "Voucher Checking", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        current += 1
        ShowVoucher()
    End Sub

    Private Sub ShowVoucher()
        dgvVoucher.Rows.Clear()
        For Each col As DataColumn In vouchers.Columns
            dgvVoucher.Rows.Add(col.ColumnName, vouchers.Rows(current)(col).ToString())
        Next
        dgvVoucher.ClearSelection()
        lblCount.Text = "Voucher " & (current + 1) & " of " & vouchers.Rows.Count
    End Sub
End Class
