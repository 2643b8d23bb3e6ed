' Imports account numbers and receipt dates from a CSV file into a TempInt staging table in the
' SQLite database SOLLAZA.db in the startup folder. Each row is checked against MasterTable and a
' strict day/month/year date format, then shown in DgvInt with the problem rows first. The user
' can edit and save the grid, then transfer VALID rows into a per-financial-year column of
' MasterTable, which also removes them from staging. Every handler opens its own connection, and
' the TempInt table is the only state they share. Every handler that changes TempInt finishes by
' calling LoadTempIntGrid, so the grid is rebuilt from the database.
Imports System.Data.SQLite
Imports System.IO

Public Class TempInt

    ''' <summary>
    ''' Replaces the contents of TempInt with the rows of a chosen CSV file, giving each stored row
    ''' a status from the account lookup and the date check.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Try
            Dim ofd As New OpenFileDialog()
            ofd.Filter = "CSV Files (*.csv)|*.csv"
            ofd.Title = "Select CSV File"

            ' Cancelling the dialog leaves the database and the grid untouched.
            If ofd.ShowDialog() <> DialogResult.OK Then Exit Sub

            lblStatus.Text = "Preparing Import..."
            ' The import runs on the UI thread, so DoEvents lets the label repaint before the long
            ' work starts.
            Application.DoEvents()

            ' The chosen file is copied over a fixed TempCSV.csv in the startup folder, and only
            ' that copy is read; any earlier copy is deleted first.
            Dim csvPath As String = Application.StartupPath & "\TempCSV.csv"
            If File.Exists(csvPath) Then File.Delete(csvPath)
            File.Copy(ofd.FileName, csvPath)

            lblStatus.Text = "Importing Data..."
            Application.DoEvents()

            Dim connStr As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
            ' Counts rows actually inserted, so blank lines and rows whose account cleans up to
            ' nothing are not included.
            Dim total As Integer = 0

            Using conn As New SQLiteConnection(connStr)
                conn.Open()

                ' The clearing runs before and outside the transaction, so TempInt stays empty
                ' even if the import below is abandoned.
                Using cmd As New SQLiteCommand("DELETE FROM TempInt", conn)
                    cmd.ExecuteNonQuery()
                End Using

                Dim lines() As String = File.ReadAllLines(csvPath)

                ' If the loop exits early or throws, the transaction is disposed without Commit,
                ' which rolls back any inserts already made.
                Using tr As SQLiteTransaction = conn.BeginTransaction()

                    Dim insertSql As String =
                    "INSERT INTO TempInt ([AccountNo], [Date of Receipt], [Status]) " &
                    "VALUES (@acc,@dt,@status)"

                    Using ins As New SQLiteCommand(insertSql, conn, tr)

                        ' The three parameters are created once and their values are overwritten
                        ' for each row.
                        ins.Parameters.Add("@acc", DbType.String)
                        ins.Parameters.Add("@dt", DbType.String)
                        ins.Parameters.Add("@status", DbType.String)

                        For i As Integer = 0 To lines.Length - 1
                            If i Mod 50 = 0 Then
                                lblStatus.Text = "Imported " & total & " of " & lines.Length & " rows..."
                                Application.DoEvents()
                            End If

                            ' Blank or whitespace-only lines are skipped without aborting.
                            If String.IsNullOrWhiteSpace(lines(i)) Then Continue For

                            ' Splitting is on plain commas, so columns after the second are
                            ' ignored. A single line with fewer than two fields rejects the whole
                            ' file.
                            Dim parts() As String = lines(i).Split(","c)
                            If parts.Length < 2 Then
                                MsgBox("Invalid CSV File." & vbCrLf & vbCrLf &
                       "CSV must contain:" & vbCrLf &
                       "Column A = Account Number" & vbCrLf &
                       "Column B = Date of Receipt",
                       vbCritical, "Invalid File")
                                lblStatus.Text = "Invalid File"
                                Exit Sub
                            End If


                            Dim excelAcc As String = parts(0).Trim()

                            ' The keyword check runs on every line, ignoring case. A header row
                            ' such as "Account Number" therefore rejects the file, so the CSV must
                            ' contain data rows only.
                            If excelAcc.ToUpper().Contains("SOLID") OrElse
                                excelAcc.ToUpper().Contains("SCHEME") OrElse
                                excelAcc.ToUpper().Contains("OBRANCH") OrElse
                                excelAcc.ToUpper().Contains("ACCOUNT NUMBER") OrElse
                                excelAcc.ToUpper().Contains("SNO") OrElse
                                excelAcc.ToUpper().Contains("FRZD") Then
                                MsgBox("Invalid CSV File Selected." & vbCrLf & vbCrLf &
                       "Please select a CSV containing only:" & vbCrLf &
                       "Column A = Account Number" & vbCrLf &
                       "Column B = Date of Receipt",
                       vbCritical, "Wrong File")
                                lblStatus.Text = "Wrong File"
                                Exit Sub
                            End If

                            ' Quotes and spaces are stripped, and a trailing ".0" is removed. For
                            ' example, the cell "123456789.0" becomes "123456789".
                            excelAcc = excelAcc.Replace("""", "").Replace(" ", "")

                            If excelAcc.EndsWith(".0") Then
                                excelAcc = excelAcc.Substring(0, excelAcc.Length - 2)
                            End If

                            ' Nine-digit values become ten digits and eleven-digit values become
                            ' twelve, so "123456789" is stored as "0123456789". Other lengths are
                            ' kept as they are.
                            If excelAcc.Length = 9 Then
                                excelAcc = "0" & excelAcc
                            ElseIf excelAcc.Length = 11 Then
                                excelAcc = "0" & excelAcc
                            End If
                            ' Dots in the date become slashes, so a dd.MM.yyyy value can pass the
                            ' dd/MM/yyyy check below.
                            Dim dt As String = parts(1).Trim().Replace(".", "/")

                            ' An account that is empty after cleanup is skipped and not inserted.
                            If excelAcc <> "" Then

                                Dim acNo As Integer = 0

                                ' The count of MasterTable rows with this exact account string;
                                ' zero marks the account as unknown.
                                Dim checkSql As String = "SELECT COUNT(*) FROM MasterTable WHERE AccountNo=@acc"
                                Dim parsedDate As Date
                                Using c As New SQLiteCommand(checkSql, conn)
                                    c.Parameters.AddWithValue("@acc", excelAcc)
                                    acNo = Convert.ToInt32(c.ExecuteScalar())
                                End Using

                                ' The check needs an exact two-digit day and month and a
                                ' four-digit year, so "5/4/…" fails where "05/04/…" passes. The
                                ' date is stored as the text in dt, not as parsedDate.
                                Dim dateValid As Boolean =
                                    DateTime.TryParseExact(dt,
                                        "dd/MM/yyyy",
                                        Globalization.CultureInfo.InvariantCulture,
                                        Globalization.DateTimeStyles.None,
                                        parsedDate)
                                ' An unknown account with a bad date gives "INVALID ACCOUNT +
                                ' DATE", an unknown account alone gives "INVALID", and a bad date
                                ' alone gives "INVALID DATE".
                                Dim finalStatus As String = "VALID"

                                If acNo = 0 AndAlso Not dateValid Then
                                    finalStatus = "INVALID ACCOUNT + DATE"
                                ElseIf acNo = 0 Then
                                    finalStatus = "INVALID"
                                ElseIf Not dateValid Then
                                    finalStatus = "INVALID DATE"
                                End If

                                ins.Parameters("@acc").Value = excelAcc
                                ins.Parameters("@dt").Value = dt
                                ins.Parameters("@status").Value = finalStatus

                                ins.ExecuteNonQuery()
                                total += 1
                            End If

                        Next

                    End Using

                    tr.Commit()
                End Using

                conn.Close()
            End Using

            ' The grid is reloaded from TempInt, so it shows the stored rows in the problem-first
            ' order.
            LoadTempIntGrid()


            lblStatus.Text = "Import Completed"
            MsgBox(total & " rows imported successfully." & vbCrLf & vbCrLf &
            "Invalid accounts and invalid dates are shown on top.",
            vbInformation, "Import Completed")

        Catch ex As Exception
            lblStatus.Text = "Error"
            MsgBox(ex.Message, vbCritical, "Import Error")
        End Try
    End Sub

    ''' <summary>
    ''' Fills DgvInt from TempInt and marks problem rows. It is called after load, import, save and
    ''' transfer.
    ''' </summary>
    Private Sub LoadTempIntGrid()
        Try
            lblStatus.Text = "Loading Grid..."
            Application.DoEvents()


            Dim connStr As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"

            Using conn As New SQLiteConnection(connStr)
                conn.Open()
                ' The CASE sorts the combined failure first, then unknown accounts, then bad
                ' dates, then everything else, with AccountNo breaking ties inside each group.
                Dim query As String =
                "SELECT * FROM TempInt ORDER BY " &
                "CASE " &
                "WHEN Status='INVALID ACCOUNT + DATE' THEN 0 " &
                "WHEN Status='INVALID' THEN 1 " &
                "WHEN Status='INVALID DATE' THEN 2 " &
                "ELSE 3 END, AccountNo"
                Dim da As New SQLiteDataAdapter(query, conn)
                Dim dt As New DataTable()
                da.Fill(dt)

                DgvInt.DataSource = dt
                DgvInt.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                DgvInt.AllowUserToAddRows = False

                ' Rows are styled after DataSource is set because the grid rows only exist once
                ' the binding has been made.
                For Each row As DataGridViewRow In DgvInt.Rows
                    If Not row.IsNewRow Then

                        Dim status As String = ""
                        If row.Cells("Status").Value IsNot Nothing Then
                            status = row.Cells("Status").Value.ToString()
                        End If


                        ' Only the plain "INVALID" status turns the whole row yellow.
                        If status = "INVALID" Then
                            row.DefaultCellStyle.BackColor = Color.Yellow
                        End If

                        If row.Cells("Date of Receipt").Value IsNot Nothing Then
                            Dim dateVal As String = row.Cells("Date of Receipt").Value.ToString().Trim()

                            Dim is_date_valid As Date
                            ' The date is checked again here because rows saved from the grid keep
                            ' only an account-based status.
                            If Not Date.TryParseExact(dateVal,
                                    "dd/MM/yyyy",
                                    Globalization.CultureInfo.InvariantCulture,
                                    Globalization.DateTimeStyles.None,
                                    is_date_valid) Then

                                row.Cells("Date of Receipt").Style.BackColor = Color.Red
                                row.Cells("Date of Receipt").Style.ForeColor = Color.White

                                ' The new status goes only into the bound DataTable and is not
                                ' written to TempInt here. An unknown account keeps the combined
                                ' label.
                                If status = "INVALID" OrElse status = "INVALID ACCOUNT + DATE" Then
                                    row.Cells("Status").Value = "INVALID ACCOUNT + DATE"
                                Else
                                    row.Cells("Status").Value = "INVALID DATE"
                                End If

                            End If
                        End If


                    End If
                Next


                conn.Close()
            End Using

            lblStatus.Text = "Grid Loaded Successfully"

        Catch ex As Exception
            lblStatus.Text = "Error"
            MsgBox(ex.Message, vbCritical)
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

    End Sub

    ''' <summary>
    ''' Rewrites TempInt from the current grid contents, recomputing each row's status from the
    ''' account lookup.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            lblStatus.Text = "Saving Changes..."
            Application.DoEvents()
            ' EndEdit commits a cell still being edited, so its new value is read below.
            DgvInt.EndEdit()

            Dim connStr As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
            Using conn As New SQLiteConnection(connStr)
                conn.Open()
                ' The table is emptied outside the transaction and then rebuilt entirely from the
                ' grid.
                Dim deleteSql As String = "DELETE FROM TempInt"
                Using dcmd As New SQLiteCommand(deleteSql, conn)
                    dcmd.ExecuteNonQuery()
                End Using

                Using tr As SQLiteTransaction = conn.BeginTransaction()
                    Dim insertSql As String = "INSERT INTO TempInt ([AccountNo], [Date of Receipt], [Status]) VALUES (@acc,@dt,@status)"

                    Using cmd As New SQLiteCommand(insertSql, conn, tr)
                        cmd.Parameters.Add("@acc", DbType.String)
                        cmd.Parameters.Add("@dt", DbType.String)
                        cmd.Parameters.Add("@status", DbType.String)

                        For Each row As DataGridViewRow In DgvInt.Rows
                            If Not row.IsNewRow Then
                                ' Rows with a null account or date cell, or a blank account after
                                ' trimming, are not written back, so they disappear from TempInt.
                                If row.Cells("AccountNo").Value IsNot Nothing AndAlso row.Cells("Date of Receipt").Value IsNot Nothing Then
                                    Dim accNo As String = row.Cells("AccountNo").Value.ToString().Trim()
                                    Dim dateVal As String = row.Cells("Date of Receipt").Value.ToString().Trim()
                                    If accNo <> "" Then
                                        Dim accountExists As Integer = 0
                                        Dim accountSql As String = "SELECT COUNT(*) FROM MasterTable WHERE AccountNo=@acc"

                                        Using accCmd As New SQLiteCommand(accountSql, conn)
                                            accCmd.Parameters.AddWithValue("@acc", accNo)
                                            accountExists = Convert.ToInt32(accCmd.ExecuteScalar())
                                        End Using
                                        Dim status As String = ""

                                        ' Only the account is checked here, so the stored status
                                        ' is either VALID or INVALID. Bad dates are flagged again
                                        ' only on screen by LoadTempIntGrid.
                                        If accountExists = 0 Then
                                            status = "INVALID"
                                        Else
                                            status = "VALID"
                                        End If

                                        cmd.Parameters("@acc").Value = accNo
                                        cmd.Parameters("@dt").Value = dateVal
                                        cmd.Parameters("@status").Value = status

                                        cmd.ExecuteNonQuery()
                                    End If
                                End If
                            End If
                        Next
                    End Using

                    tr.Commit()
                End Using

                conn.Close()
            End Using

            ' The reload re-applies the sort order and the on-screen date marking to the saved
            ' rows.
            Call LoadTempIntGrid()

            lblStatus.Text = "Changes Saved"
            MsgBox("Grid Changes Saved Successfully", vbInformation)
        Catch ex As Exception
            lblStatus.Text = "Error"
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the dates of VALID TempInt rows into the MasterTable column for the working financial
    ''' year, then deletes those rows from TempInt.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Try
            lblStatus.Text = "Transferring Data..."
            Application.DoEvents()

            ' A financial year is required because it forms the target column name.
            If String.IsNullOrWhiteSpace(txtWorkingFY.Text) Then
                MsgBox("Enter Working Financial Year", vbExclamation)
                Exit Sub
            End If

            ' Hyphens become underscores, so a year text "A-B" targets column FY_A_B. The name
            ' cannot be a parameter, so "]" is doubled to keep it inside the brackets.
            Dim colName As String = "FY_" & txtWorkingFY.Text.Trim().Replace("-", "_")

            Dim connStr As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
            Dim totalRows As Integer = 0
            Dim transferred As New List(Of String())

            Using conn As New SQLiteConnection(connStr)
                conn.Open()

                Using tr As SQLiteTransaction = conn.BeginTransaction()
                    ' Only rows stored as VALID are read, inside the same transaction as the
                    ' updates.
                    Dim selectSql As String = "SELECT [AccountNo], [Date of Receipt] FROM TempInt WHERE Status='VALID'"

                    Using selCmd As New SQLiteCommand(selectSql, conn, tr)

                        Using reader As SQLiteDataReader = selCmd.ExecuteReader()

                            While reader.Read()
                                Dim accNo As String = reader("AccountNo").ToString()
                                Dim dateVal As String = reader("Date of Receipt").ToString().Trim()
                                Dim is_date_valid As Date
                                ' A VALID row whose date fails the exact format is skipped, so it
                                ' stays in TempInt and is not transferred.
                                If Date.TryParseExact(dateVal,
                                        "dd/MM/yyyy",
                                        Globalization.CultureInfo.InvariantCulture,
                                        Globalization.DateTimeStyles.None,
                                        is_date_valid) Then

                                    ' The untrimmed stored date is kept as the delete key so it
                                    ' matches the TempInt value exactly.
                                    transferred.Add(New String() {accNo, reader("Date of Receipt").ToString()})

                                    Dim updateSql As String =
                                "UPDATE MasterTable SET [" & colName.Replace("]", "]]") & "] = @dt WHERE AccountNo=@acc"

                                    Using upCmd As New SQLiteCommand(updateSql, conn, tr)
                                        upCmd.Parameters.AddWithValue("@dt", dateVal)
                                        upCmd.Parameters.AddWithValue("@acc", accNo)

                                        ' totalRows counts only updates that matched a MasterTable
                                        ' row. A row whose account matches nothing is still in
                                        ' transferred and is still deleted below.
                                        Dim r As Integer = upCmd.ExecuteNonQuery()
                                        If r > 0 Then
                                            totalRows += 1
                                        End If
                                    End Using
                                End If

                            End While
                        End Using
                    End Using

                    ' Deletion happens after the reader is disposed, using the keys collected
                    ' during the read.
                    Dim deleteSql As String = "DELETE FROM TempInt WHERE Status='VALID' AND AccountNo=@acc AND [Date of Receipt]=@dt"

                    Using delCmd As New SQLiteCommand(deleteSql, conn, tr)
                        delCmd.Parameters.Add("@acc", DbType.String)
                        delCmd.Parameters.Add("@dt", DbType.String)
                        For Each t As String() In transferred
                            delCmd.Parameters("@acc").Value = t(0)
                            delCmd.Parameters("@dt").Value = t(1)
                            delCmd.ExecuteNonQuery()
                        Next
                    End Using

                    ' Committing makes the MasterTable updates and the TempInt deletions take
                    ' effect together; an exception before this rolls both back.
                    tr.Commit()
                End Using

                conn.Close()
            End Using

            Call LoadTempIntGrid()

            lblStatus.Text = totalRows & " Records Transferred"
            MsgBox(totalRows & " Records Updated Successfully", vbInformation)

        Catch ex As Exception
            lblStatus.Text = "Error"
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Maximizes and centers the form, reads the working financial year, clears TempInt so each
    ''' session starts empty, and then loads the empty grid.
    ''' </summary>
    Private Sub TempInt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        CenterPanel()
        Try
            lblStatus.Text = "Loading System..."
            Application.DoEvents()
            Dim connStr As String =
            "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
            Using conn As New SQLiteConnection(connStr)
                conn.Open()
                Dim res As Object
                ' LIMIT 1 takes a single value even if the key appears more than once.
                Using cfgCmd As New SQLiteCommand(
                "SELECT Value FROM SystemConfig WHERE [Key]='WorkingFY' LIMIT 1", conn)
                    res = cfgCmd.ExecuteScalar()
                End Using
                ' ExecuteScalar gives Nothing when no row matches and DBNull when the stored Value
                ' is null; both leave the year box empty.
                If res IsNot Nothing AndAlso Not IsDBNull(res) Then
                    Dim workFY As String = res.ToString().Trim()
                    txtWorkingFY.Text = workFY
                Else
                    txtWorkingFY.Text = ""
                End If
                ' Clearing on every open means staged rows are never kept from one session to the
                ' next.
                Dim deleteSql As String = "DELETE FROM TempInt"
                Using dcmd As New SQLiteCommand(deleteSql, conn)
                    dcmd.ExecuteNonQuery()
                End Using

                conn.Close()
            End Using

            Call LoadTempIntGrid()

            DgvInt.AllowUserToAddRows = False
            DgvInt.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            DgvInt.MultiSelect = False
            DgvInt.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            Me.WindowState = FormWindowState.Maximized
            lblStatus.Text = "System Ready"
        Catch ex As Exception
            lblStatus.Text = "Load Failed"
            MsgBox(ex.Message, vbCritical, "System Error")
        End Try
    End Sub

    ''' <summary>
    ''' Halves the spare client space with integer division to center Panel1.
    ''' </summary>
    Private Sub CenterPanel()
        Panel1.Dock = DockStyle.Fill
        Panel1.Anchor = AnchorStyles.None
        Panel1.Left = (Me.ClientSize.Width - Panel1.Width) \ 2
        Panel1.Top = (Me.ClientSize.Height - Panel1.Height) \ 2
        ' A panel taller than the form would get a negative Top, so it is clamped to 0 to keep its
        ' top edge visible.
        If Panel1.Top < 0 Then Panel1.Top = 0
    End Sub

    ''' <summary>
    ''' Re-centers on every resize so the panel follows the window size.
    ''' </summary>
    Private Sub TempInt_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        CenterPanel()
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub
End Class
