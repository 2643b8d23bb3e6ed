Imports System.Data.SQLite

''' <summary>
''' Deletes the SO and BO transactions older than a chosen date, so that the number of stored
''' dates comes back under the 200 that Form1 allows, and stores the new counts at once.
''' </summary>
Public Class ClearData
    Private ReadOnly constr As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
    ' [Value Date] is dd-MM-yyyy text. It is rebuilt as yyyy-MM-dd so that SQLite compares it as a
    ' date; text in another layout gives NULL and is never deleted.
    Private Const ValueDate As String = "date(substr([Value Date],7,4) || '-' || substr([Value Date],4,2) || '-' || substr([Value Date],1,2))"

    Private Sub ClearData_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ShowCounts()
    End Sub

    Private Sub ShowCounts()
        Try
            Using con As New SQLiteConnection(constr)
                con.Open()
                lblCounts.Text = "SO transaction dates stored: " & CountDates(con, Nothing, "SOTrans") & vbCrLf &
                                 "BO transaction dates stored: " & CountDates(con, Nothing, "BOTrans") & vbCrLf &
                                 "Oldest date: " & OldestDate(con)
            End Using
        Catch ex As Exception
            MessageBox.Show("Error reading transaction dates: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' COUNT(DISTINCT [Value Date]) of a table as Form1 counts it, or only the dates before
    ''' before (yyyy-MM-dd) when one is given.
    ''' </summary>
    Private Function CountDates(con As SQLiteConnection, tran As SQLiteTransaction, table As String, Optional before As String = Nothing) As Integer
        Dim sql As String = "SELECT COUNT(DISTINCT [Value Date]) FROM " & table
        If before IsNot Nothing Then sql &= " WHERE " & ValueDate & " < @Before"
        Using cmd As New SQLiteCommand(sql, con, tran)
            cmd.Parameters.AddWithValue("@Before", before)
            Return Convert.ToInt32(cmd.ExecuteScalar())
        End Using
    End Function

    Private Function OldestDate(con As SQLiteConnection) As String
        Dim sql As String = "SELECT MIN(d) FROM (SELECT " & ValueDate & " AS d FROM SOTrans UNION ALL SELECT " & ValueDate & " AS d FROM BOTrans)"
        Using cmd As New SQLiteCommand(sql, con)
            Dim oldest As Object = cmd.ExecuteScalar()
            If oldest Is Nothing OrElse IsDBNull(oldest) Then Return "-"
            Return Date.ParseExact(oldest.ToString(), "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture).ToString("dd-MM-yyyy")
        End Using
    End Function

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim before As String = dtpBefore.Value.ToString("yyyy-MM-dd")
        Dim shown As String = dtpBefore.Value.ToString("dd-MM-yyyy")
        Try
            Using con As New SQLiteConnection(constr)
                con.Open()
                Dim soDates As Integer = CountDates(con, Nothing, "SOTrans", before)
                Dim boDates As Integer = CountDates(con, Nothing, "BOTrans", before)
                If soDates + boDates = 0 Then
                    MessageBox.Show("No SO or BO transactions found before " & shown & ".", "Nothing to Delete", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
                If MessageBox.Show("Transactions of " & soDates & " SO dates and " & boDates & " BO dates before " & shown & " will be deleted permanently." & vbCrLf & vbCrLf & "Do you want to continue?",
                                   "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Return

                Using tran As SQLiteTransaction = con.BeginTransaction()
                    For Each table As String In {"SOTrans", "BOTrans"}
                        Using cmd As New SQLiteCommand("DELETE FROM " & table & " WHERE " & ValueDate & " < @Before", con, tran)
                            cmd.Parameters.AddWithValue("@Before", before)
                            cmd.ExecuteNonQuery()
                        End Using
                    Next
                    ' The new counts are stored as Form1's exit stores them, so the BO and SO
                    ' modules open again without restarting the program.
                    SaveCount(con, tran, "SODATE", CountDates(con, tran, "SOTrans"))
                    SaveCount(con, tran, "BODATE", CountDates(con, tran, "BOTrans"))
                    tran.Commit()
                End Using
            End Using
            MessageBox.Show("Old SO and BO transaction data deleted.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show("Error deleting old data: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ShowCounts()
    End Sub

    ''' <summary>Update by key, and insert the key when no row had it.</summary>
    Private Sub SaveCount(con As SQLiteConnection, tran As SQLiteTransaction, keyName As String, count As Integer)
        Using cmd As New SQLiteCommand("UPDATE SystemConfig1 SET Value = @Val WHERE Key = @Key", con, tran)
            cmd.Parameters.AddWithValue("@Val", count.ToString())
            cmd.Parameters.AddWithValue("@Key", keyName)
            If cmd.ExecuteNonQuery() = 0 Then
                cmd.CommandText = "INSERT INTO SystemConfig1 (Key, Value) VALUES (@Key, @Val)"
                cmd.ExecuteNonQuery()
            End If
        End Using
    End Sub
End Class
