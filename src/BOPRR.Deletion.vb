' Deletes records from the BOPR and BOPRC SQLite tables behind the form's grids. Each delete
' handler takes the last data row of one grid, asks for confirmation and then runs a parameterized
' DELETE over the shared Conn connection. Conn is opened on demand when it is not already open and
' is left open afterwards. After a successful delete, the matching loader (LoadBOPRCData,
' LoadDgv28 or LoadDgv87) re-reads the grid so it reflects the table. The form also turns Enter
' into a move to the next control and opens a help window.
Imports System.Data.SQLite

Partial Public Class BOPRR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes the last row of DataGridView2 from the BOPRC table and from the DataTable bound to
    ''' the grid, keyed on the text of its first cell.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs)

        If DataGridView2.Rows.Count = 0 Then
            MessageBox.Show("No data to delete.")
            Exit Sub
        End If


        ' Rows.Count includes the grid's blank entry row when adding rows is allowed, so this
        ' index can point at that row.
        Dim lastRowIndex As Integer = DataGridView2.Rows.Count - 1
        Dim rowIdValue As Object = DataGridView2.Rows(lastRowIndex).Cells(0).Value

        ' A Nothing cell becomes an empty string, so the check below treats it the same as a blank
        ' identifier.
        Dim rowId As String = If(rowIdValue IsNot Nothing, rowIdValue.ToString(), "")

        If String.IsNullOrEmpty(rowId) Then
            MessageBox.Show("The identifier for this row is empty and cannot be deleted.")
            Exit Sub
        End If


        Dim confirmResult As DialogResult = MessageBox.Show("Are you sure you want to delete the last record?",
                                                            "Confirm Delete",
                                                            MessageBoxButtons.YesNo,
                                                            MessageBoxIcon.Warning)
        If confirmResult = DialogResult.No Then
            Exit Sub
        End If

        Try
            If Conn.State <> ConnectionState.Open Then
                Conn.Open()
            End If


            Dim query As String = "DELETE FROM BOPRC WHERE YourColumnName = @id"
            Using cmd As New SQLiteCommand(query, Conn)
                cmd.Parameters.AddWithValue("@id", rowId)
                cmd.ExecuteNonQuery()
            End Using

            ' The cast requires DataSource to be a DataTable, and the row is removed by grid
            ' index. Because this runs after the DELETE, a failure here is reported below even
            ' though the table row is already gone.
            CType(DataGridView2.DataSource, DataTable).Rows.RemoveAt(lastRowIndex)

            MessageBox.Show("Last record deleted successfully.")


            ' The reload replaces the grid contents with what BOPRC now holds.
            LoadBOPRCData()

        Catch ex As Exception
            MessageBox.Show("Error deleting record: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the SB28 row of BOPR that matches the book and receipt numbers in the last filled
    ''' row of Dgv28.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click

        If Dgv28.Rows.Count = 0 Then
            MessageBox.Show("No records to delete.")
            Exit Sub
        End If


        ' A last row with a blank book number in column 1 is skipped by stepping back once. For
        ' example, with 4 rows where row 3 is blank, idx ends as 2.
        Dim idx As Integer = Dgv28.Rows.Count - 1
        If Dgv28.Rows(idx).Cells(1).Value Is Nothing OrElse
           String.IsNullOrWhiteSpace(Dgv28.Rows(idx).Cells(1).Value.ToString()) Then
            idx -= 1
        End If

        If idx < 0 Then
            MessageBox.Show("No valid records found to delete.")
            Exit Sub
        End If

        Dim row As DataGridViewRow = Dgv28.Rows(idx)
        ' Column 1 holds the book number and column 2 the receipt number; both are trimmed before
        ' they are shown and matched.
        Dim bookNo As String = row.Cells(1).Value.ToString().Trim()
        Dim receiptNo As String = row.Cells(2).Value.ToString().Trim()


        Dim confirm As DialogResult = MessageBox.Show(
            "Are you sure you want to delete SB28 record:" & vbCrLf &
            "Book No: " & bookNo & vbCrLf & "Receipt No: " & receiptNo & "?",
            "Confirm Delete",
            MessageBoxButtons.YesNo,
            MessageBoxIcon.Warning
        )
        If confirm = DialogResult.No Then Exit Sub

        Try
            If Conn.State = ConnectionState.Closed Then Conn.Open()

            ' BookNo and PRNo are cast to text and compared with the trimmed strings, so a stored
            ' 15 matches "15". PRType is trimmed on both sides, so padded values still match.
            Dim query As String =
                "DELETE FROM BOPR" & vbCrLf &
                " WHERE TRIM(PRType)=TRIM(@PRType)" & vbCrLf &
                " AND CAST(BookNo AS TEXT)=@bNo" & vbCrLf &
                " AND CAST(PRNo AS TEXT)=@rNo"

            Using cmd As New SQLiteCommand(query, Conn)
                cmd.Parameters.AddWithValue("@PRType", "SB28")
                cmd.Parameters.AddWithValue("@bNo", bookNo.Trim())
                cmd.Parameters.AddWithValue("@rNo", receiptNo.Trim())

                ' ExecuteNonQuery returns the number of deleted rows. Zero means no row had this
                ' type, book and receipt, and the grid is then left as it was.
                Dim affectedRows As Integer = cmd.ExecuteNonQuery()

                If affectedRows > 0 Then
                    MessageBox.Show("Deleted successfully")
                    LoadDgv28()
                Else
                    MessageBox.Show("No matching record found in DB. Delete failed.")
                End If
            End Using

        Catch ex As Exception
            MessageBox.Show("Error deleting record: " & ex.Message, "Database Error",
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same steps as the SB28 handler, but reads Dgv87 and deletes rows whose PRType is
    ''' MS87.
    ''' </summary>
    Private Sub Button9_Click_1(sender As Object, e As EventArgs) Handles Button9.Click

        If Dgv87.Rows.Count = 0 Then
            MessageBox.Show("No records to delete.")
            Exit Sub
        End If


        Dim idx As Integer = Dgv87.Rows.Count - 1
        If Dgv87.Rows(idx).Cells(1).Value Is Nothing OrElse
           String.IsNullOrWhiteSpace(Dgv87.Rows(idx).Cells(1).Value.ToString()) Then
            idx -= 1
        End If

        If idx < 0 Then
            MessageBox.Show("No valid records found to delete.")
            Exit Sub
        End If

        Dim row As DataGridViewRow = Dgv87.Rows(idx)
        Dim bookNo As String = row.Cells(1).Value.ToString().Trim()
        Dim receiptNo As String = row.Cells(2).Value.ToString().Trim()


        Dim confirm As DialogResult = MessageBox.Show(
            "Are you sure you want to delete MS87 record:" & vbCrLf &
            "Book No: " & bookNo & vbCrLf & "Receipt No: " & receiptNo & "?",
            "Confirm Delete",
            MessageBoxButtons.YesNo,
            MessageBoxIcon.Warning
        )
        If confirm = DialogResult.No Then Exit Sub

        Try
            If Conn.State = ConnectionState.Closed Then Conn.Open()

            Dim query As String =
                "DELETE FROM BOPR" & vbCrLf &
                " WHERE TRIM(PRType)=TRIM(@PRType)" & vbCrLf &
                " AND CAST(BookNo AS TEXT)=@bNo" & vbCrLf &
                " AND CAST(PRNo AS TEXT)=@rNo"

            Using cmd As New SQLiteCommand(query, Conn)
                ' The type constant is the only difference from the SB28 query. Every BOPR row
                ' matching type, book and receipt is deleted, not just one.
                cmd.Parameters.AddWithValue("@PRType", "MS87")
                cmd.Parameters.AddWithValue("@bNo", bookNo.Trim())
                cmd.Parameters.AddWithValue("@rNo", receiptNo.Trim())

                Dim affectedRows As Integer = cmd.ExecuteNonQuery()

                If affectedRows > 0 Then
                    MessageBox.Show("Deleted successfully")
                    LoadDgv87()
                Else
                    MessageBox.Show("No matching record found in DB. Delete failed.")
                End If
            End Using

        Catch ex As Exception
            MessageBox.Show("Error deleting record: " & ex.Message, "Database Error",
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the last real row of DataGridView2 from BOPRC, reading type, book and receipt by
    ''' column name rather than by position.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click

        If DataGridView2.Rows.Count = 0 Then
            MessageBox.Show("No records to delete.")
            Exit Sub
        End If

        Dim idx As Integer = DataGridView2.Rows.Count - 1
        ' IsNewRow identifies the grid's blank entry row directly, unlike the empty-cell test used
        ' for Dgv28 and Dgv87.
        If DataGridView2.Rows(idx).IsNewRow Then idx -= 1
        If idx < 0 Then
            MessageBox.Show("No valid records found.")
            Exit Sub
        End If

        Dim row = DataGridView2.Rows(idx)
        ' Convert.ToString turns a Nothing cell into an empty string, so Trim does not throw here.
        Dim prType As String = Convert.ToString(row.Cells("PRType").Value).Trim()
        Dim bookNo As String = Convert.ToString(row.Cells("BookNo").Value).Trim()
        Dim receiptNo As String = Convert.ToString(row.Cells("PRNo").Value).Trim()

        If MessageBox.Show("Delete record?" & vbCrLf &
                           prType & " / " & bookNo & " / " & receiptNo,
                           "Confirm", MessageBoxButtons.YesNo,
                           MessageBoxIcon.Warning) = DialogResult.No Then Exit Sub

        Try
            If Conn.State = ConnectionState.Closed Then Conn.Open()

            Dim query = "DELETE FROM BOPRC" & vbCrLf &
                        " WHERE TRIM(PRType)=TRIM(@PRType)" & vbCrLf &
                        " AND BookNo=@bNo" & vbCrLf &
                        " AND PRNo=@rNo"

            Using cmd As New SQLiteCommand(query, Conn)
                cmd.Parameters.AddWithValue("@PRType", prType)
                ' Book and receipt are bound as integers, so non-numeric text such as "" or "12a"
                ' throws a FormatException. The Catch reports it before any row is deleted.
                cmd.Parameters.AddWithValue("@bNo", Convert.ToInt32(bookNo))
                cmd.Parameters.AddWithValue("@rNo", Convert.ToInt32(receiptNo))

                If cmd.ExecuteNonQuery() > 0 Then
                    MessageBox.Show("Deleted successfully")
                    LoadBOPRCData()
                Else
                    MessageBox.Show("No matching record found")
                End If
            End Using

        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Enter moves focus forward to the next tab-stop control, including nested ones, and wraps at
    ''' the end. Suppressing the key press keeps Enter from also reaching the focused control.
    ''' </summary>
    Private Sub BOPRR_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        End If
    End Sub
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

    End Sub
    Private Sub Button10_Click_2(sender As Object, e As EventArgs) Handles Button10.Click
        ' A new help window is created and shown modelessly on each click, so repeated clicks open
        ' several windows.
        Dim BOPRhelpform As New BOPRHelp
        BOPRhelpform.Show()
    End Sub

    Private Sub Dgv26_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Dgv26.CellContentClick

    End Sub
End Class
