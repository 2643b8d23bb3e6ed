''' <summary>
''' Creates the tables of SOLLAZA.db that no form creates itself, from Schema.sql in the program
''' folder. Its tables are CREATE TABLE IF NOT EXISTS, so a new SOLLAZA.db gets empty tables (and
''' OfficeMaster its placeholder offices) and an existing one keeps its tables and rows.
''' </summary>
Public Module Schema
    Public Sub Apply()
        Dim connString As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
        Dim sql As String = IO.File.ReadAllText(Application.StartupPath & "\Schema.sql")
        Using conn As New System.Data.SQLite.SQLiteConnection(connString)
            conn.Open()
            Using cmd As New System.Data.SQLite.SQLiteCommand(sql, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
End Module
