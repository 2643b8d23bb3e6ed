' Main window of the application: its buttons open the other module windows, mostly reusing an
' open instance instead of creating a second one, and several of them first query SOLLAZA.db in
' the startup folder. Before some modules open, the handlers check that BOnamesck has rows, or
' that a date count stored in SystemConfig1 is at most 200. Those counts are written only by
' UpdateSystemConfigDates, which runs from the close button before PerformBackup copies the
' database. The close button then sets allowClose so FormClosing lets the window shut, while other
' user closes are cancelled. Further buttons wipe most tables, show a modal cleanup dialog, or
' replace a browser bookmarks file.
Imports System.Data.SQLite
Imports System.IO
Public Class Form1
    ''' <summary>
    ''' Set only by Button4_Click just before Me.Close. While it is False, Form1_FormClosing cancels
    ''' any close whose reason is UserClosing.
    ''' </summary>
    Private allowClose As Boolean = False
    ''' <summary>
    ''' Opens Form2 only after two gates pass: BOnamesck must hold at least one row, and the BODATE
    ''' count in SystemConfig1 must not exceed 200.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim appPath As String = System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = String.Format("Data Source={0};Version=3;", appPath)
        Using connection As New System.Data.SQLite.SQLiteConnection(connectionString)
            ' Any failure lands in the Catch, which shows the message and leaves the handler
            ' without opening anything. This includes a missing BOnamesck table or a file that
            ' cannot be opened.
            Try
                connection.Open()
                Dim query As String = "SELECT COUNT(*) FROM BOnamesck;"
                Using cmd As New System.Data.SQLite.SQLiteCommand(query, connection)
                    Dim count As Integer = Convert.ToInt32(cmd.ExecuteScalar())
                    If count = 0 Then
                        MessageBox.Show("No configuration data found. Please configure the BO names and details first.", "Configuration Missing", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return
                    End If
                End Using
            Catch ex As Exception
                MessageBox.Show("Error checking configuration: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try
        End Using

        ' Stays 0 when the BODATE row is missing or its text does not parse, so both cases pass
        ' the limit check. The value is the distinct-date count UpdateSystemConfigDates last
        ' stored; stored text "57" becomes 57.
        Dim sodateValue As Integer = 0
        Using conn As New System.Data.SQLite.SQLiteConnection("Data Source=" & appPath)
            conn.Open()
            Dim select1 As String = "SELECT Value FROM SystemConfig1 WHERE Key = 'BODATE'"
            Using comm As New System.Data.SQLite.SQLiteCommand(select1, conn)
                Dim SODate As Object = comm.ExecuteScalar()
                If SODate IsNot Nothing Then
                    Integer.TryParse(SODate.ToString(), sodateValue)
                End If
            End Using
        End Using
        ' The limit is exclusive: a count of 200 still opens the form, while 201 is refused.
        If sodateValue > 200 Then
            MessageBox.Show("Please delete old data. The number transaction dates (" & sodateValue & ") exceeds the limit of 200.", "Access Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' The IsDisposed filter skips a closed instance that may still be listed, so a fresh Form2
        ' is created instead of activating a dead one.
        Dim existingForm2 As Form2 = Application.OpenForms.OfType(Of Form2).FirstOrDefault(Function(f) Not f.IsDisposed)
        If existingForm2 IsNot Nothing Then
            ' Restoring from Minimized first puts the reused window back on screen before it is
            ' raised and given focus.
            If existingForm2.WindowState = FormWindowState.Minimized Then
                existingForm2.WindowState = FormWindowState.Normal
            End If
            existingForm2.BringToFront()
            existingForm2.Activate()
        Else
            Dim form2 As New Form2
            form2.Show()
        End If
    End Sub

    ''' <summary>
    ''' Same reuse pattern as Form2 but with no database check, and FirstOrDefault has no IsDisposed
    ''' filter here.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim existingSplEB As SplEB = Application.OpenForms.OfType(Of SplEB).FirstOrDefault
        If existingSplEB IsNot Nothing Then
            If existingSplEB.WindowState = FormWindowState.Minimized Then
                existingSplEB.WindowState = FormWindowState.Normal
            End If
            existingSplEB.BringToFront()
            existingSplEB.Activate()
        Else
            Dim splEB As New SplEB
            splEB.Show()
        End If
    End Sub

    ''' <summary>
    ''' Opens BOHVW behind the same BOnamesck row check as Button3_Click, but with no date-count
    ''' limit.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim appPath As String = System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = String.Format("Data Source={0};Version=3;", appPath)
        Using connection As New System.Data.SQLite.SQLiteConnection(connectionString)
            Try
                connection.Open()
                Dim query As String = "SELECT COUNT(*) FROM BOnamesck;"
                Using cmd As New System.Data.SQLite.SQLiteCommand(query, connection)
                    Dim count As Integer = Convert.ToInt32(cmd.ExecuteScalar())
                    If count = 0 Then
                        MessageBox.Show("No configuration data found. Please configure the BO names and details first.", "Configuration Missing", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return
                    End If
                End Using
            Catch ex As Exception
                MessageBox.Show("Error checking configuration: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try
        End Using

        Dim existingBOHVW As BOHVW = Application.OpenForms.OfType(Of BOHVW).FirstOrDefault(Function(f) Not f.IsDisposed)
        If existingBOHVW IsNot Nothing Then
            If existingBOHVW.WindowState = FormWindowState.Minimized Then
                existingBOHVW.WindowState = FormWindowState.Normal
            End If
            existingBOHVW.BringToFront()
            existingBOHVW.Activate()
        Else
            Dim boHVW As New BOHVW
            boHVW.Show()
        End If
    End Sub

    ''' <summary>
    ''' CenterPanel runs once here after maximizing and again on every Resize. Button7 (wipe all
    ''' data) and Button12 start hidden, so their handlers are reachable only if the buttons are
    ''' made visible.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        CenterPanel()
        Button7.Visible = False
        Button12.Visible = False
    End Sub

    ''' <summary>
    ''' A new BOdata window is created on every click; no existing instance is looked up or reused.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim config1 As New BOdata
        config1.Show()
    End Sub

    ''' <summary>
    ''' Opens SOV only while the SODATE count is 200 or less. Unlike Button3_Click, it skips the
    ''' BOnamesck check.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim dbPath As String = System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        ' A missing SODATE row or non-numeric text leaves this at 0, which passes the limit check
        ' below.
        Dim sodateValue As Integer = 0
        Using conn As New System.Data.SQLite.SQLiteConnection("Data Source=" & dbPath)
            conn.Open()
            Dim select1 As String = "SELECT Value FROM SystemConfig1 WHERE Key = 'SODATE'"
            Using comm As New System.Data.SQLite.SQLiteCommand(select1, conn)
                Dim SODate As Object = comm.ExecuteScalar()
                If SODate IsNot Nothing Then
                    Integer.TryParse(SODate.ToString(), sodateValue)
                End If
            End Using
        End Using
        If sodateValue > 200 Then
            MessageBox.Show("Please delete old data. The number transaction dates (" & sodateValue & ") exceeds the limit of 200.", "Access Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim existingSOV As SOV = Application.OpenForms.OfType(Of SOV).FirstOrDefault
        If existingSOV IsNot Nothing Then
            If existingSOV.WindowState = FormWindowState.Minimized Then
                existingSOV.WindowState = FormWindowState.Normal
            End If
            existingSOV.BringToFront()
            existingSOV.Activate()
        Else
            Dim sov As New SOV
            sov.Show()
        End If
    End Sub

    ''' <summary>
    ''' Copies SOLLAZA.db into a timestamped backup and then prunes old backups. Every error is caught
    ''' and shown here, so the caller always goes on to close.
    ''' </summary>
    Public Sub PerformBackup()
        Try
            ' Backups go under the user's local application data folder, separate from the startup
            ' folder that holds the live database.
            Dim backupPath As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "RenveRex", "Backup")
            Dim sourceDbPath As String = System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")

            If Not Directory.Exists(backupPath) Then
                Directory.CreateDirectory(backupPath)
            End If

            ' Pooled connections are cleared first so that no pooled handle still holds SOLLAZA.db
            ' open while it is copied.
            SQLiteConnection.ClearAllPools()
            ' The name has one-second resolution. Two backups in the same second share a file
            ' name, and the True overwrite flag below then replaces the earlier one.
            Dim timestamp As String = DateTime.Now.ToString("dd-MM-yyyy_HHmmss")
            Dim backupFileName As String = "SOLLAZA_" & timestamp & ".db"
            Dim destinationDbPath As String = System.IO.Path.Combine(backupPath, backupFileName)
            ' The missing-source branch returns before pruning, so old backups are not deleted
            ' when there is nothing new to copy.
            If File.Exists(sourceDbPath) Then
                File.Copy(sourceDbPath, destinationDbPath, True)
            Else
                MessageBox.Show("Source database file not found at: " & sourceDbPath)
                Return
            End If
            Dim backupDirectory As New DirectoryInfo(backupPath)
            ' Pruning is by file creation time. A run at 10:00 deletes every SOLLAZA_*.db created
            ' before 10:00 fifteen days earlier; the copy just made is always kept.
            Dim thresholdDate As DateTime = DateTime.Now.AddDays(-15)
            ' Only names matching SOLLAZA_*.db are examined; any other file in the backup folder
            ' is left alone.
            For Each backupFile As FileInfo In backupDirectory.GetFiles("SOLLAZA_*.db")
                If backupFile.CreationTime < thresholdDate Then
                    backupFile.Delete()
                End If
            Next
            MessageBox.Show("Backup successfully saved to: " & backupPath, "Backup Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show("Error during backup: " & ex.Message, "Backup Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. Counts are refreshed first so the backup copy carries current SODATE and
    ''' BODATE values. allowClose is set just before Close so FormClosing does not cancel it. Both
    ''' called methods catch their own errors, so closing goes ahead even if they fail.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        UpdateSystemConfigDates()
        PerformBackup()
        allowClose = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only CloseReason.UserClosing is blocked; closes for any other reason, such as system
    ''' shutdown, pass through unchanged.
    ''' </summary>
    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If e.CloseReason = CloseReason.UserClosing AndAlso Not allowClose Then
            e.Cancel = True
            MessageBox.Show("ALT+F4 is disabled. Please use the application's 'Close' button.", "Action Required")
        End If
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs)
        Dim OMM As New OMM
        OMM.Show()
    End Sub

    Private Sub Button7_Click_1(sender As Object, e As EventArgs)
        Dim BOPRR As New BOPRR
        BOPRR.Show()
    End Sub

    ''' <summary>
    ''' Needs the password and then a Yes confirmation before anything is deleted. Each refusal
    ''' returns without touching the database.
    ''' </summary>
    Private Sub Button7_Click_2(sender As Object, e As EventArgs) Handles Button7.Click
        Try
            Dim adminPassword As String = "ADMIN_PASSWORD_PLACEHOLDER"
            Dim enteredPassword As String = InputBox("Enter the Administrator password to proceed:", "Password Required")

            ' Plain VB string comparison, which is exact and case-sensitive under the default
            ' Option Compare Binary.
            If enteredPassword <> adminPassword Then
                MessageBox.Show("Incorrect password. Access denied.", "Security Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            If MessageBox.Show("Delete all data from database?" & vbCrLf & vbCrLf &
                               "OfficeMaster and SystemConfig will be retained.",
                               "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Exit Sub
            End If

            ' The existence check stops SQLiteConnection from opening a new, empty SOLLAZA.db at
            ' this path.
            Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")

            If Not File.Exists(dbPath) Then
                MessageBox.Show("SOLLAZA.db not found.")
                Exit Sub
            End If

            Using con As New SQLiteConnection("Data Source=" & dbPath)
                con.Open()
                ' The table list is read in full and the reader closed before any DELETE runs, so
                ' no reader is still open on the connection during the deletes. Only OfficeMaster
                ' and SystemConfig keep their rows. SystemConfig1 is not in the exclusion list, so
                ' the stored SODATE and BODATE counts are cleared too.
                Dim tables As New List(Of String)
                Dim listCmd As New SQLiteCommand(
            "SELECT name FROM sqlite_master " &
            "WHERE type='table' AND name NOT IN ('OfficeMaster', 'SystemConfig', 'sqlite_sequence')",
            con)
                Dim rdr As SQLiteDataReader = listCmd.ExecuteReader()
                While rdr.Read()
                    tables.Add(rdr("name").ToString())
                End While
                rdr.Close()

                ' All deletes run inside one transaction on this connection. If any DELETE throws,
                ' the Using disposes the transaction uncommitted and every table keeps its rows;
                ' the outer Catch then reports the error.
                Using tr = con.BeginTransaction()
                    For Each t In tables
                        ' Square brackets quote the table name so names with spaces or reserved
                        ' words still form valid SQL.
                        Dim delCmd As New SQLiteCommand("DELETE FROM [" & t & "]", con)
                        delCmd.ExecuteNonQuery()
                    Next
                    tr.Commit()
                End Using

                ' Deleting sqlite_sequence rows restarts AUTOINCREMENT numbering for the emptied
                ' tables. The empty Catch ignores failures such as sqlite_sequence not existing,
                ' which is the case when no table uses AUTOINCREMENT.
                Try
                    ' Filters out OfficeMaster and SystemConfig from sqlite_sequence as well
                    Dim seqCmd As New SQLiteCommand("DELETE FROM sqlite_sequence WHERE name NOT IN ('OfficeMaster', 'SystemConfig')", con)
                    seqCmd.ExecuteNonQuery()
                Catch
                End Try

                con.Close()
            End Using

            MessageBox.Show(
        "All data deleted successfully." & vbCrLf &
        "OfficeMaster and SystemConfig retained.",
        "Completed", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim appPath As String = System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = String.Format("Data Source={0};Version=3;", appPath)
        Using connection As New System.Data.SQLite.SQLiteConnection(connectionString)
            Try
                connection.Open()
                Dim query As String = "SELECT COUNT(*) FROM BOnamesck;"
                Using cmd As New System.Data.SQLite.SQLiteCommand(query, connection)
                    Dim count As Integer = Convert.ToInt32(cmd.ExecuteScalar())
                    If count = 0 Then
                        MessageBox.Show("No configuration data found. Please configure the BO names and details first.", "Configuration Missing", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return
                    End If
                End Using
            Catch ex As Exception
                MessageBox.Show("Error checking configuration: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try
        End Using

        Dim existingBOPRR As BOPRR = Application.OpenForms.OfType(Of BOPRR).FirstOrDefault
        If existingBOPRR IsNot Nothing Then
            If existingBOPRR.WindowState = FormWindowState.Minimized Then
                existingBOPRR.WindowState = FormWindowState.Normal
            End If
            existingBOPRR.BringToFront()
            existingBOPRR.Activate()
        Else
            Dim boPRR As New BOPRR
            boPRR.Show()
        End If
    End Sub

    ''' <summary>
    ''' ShowDialog blocks until ClearData closes. A form shown modally is not disposed when it
    ''' closes, hence the explicit Dispose afterwards.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim clear As New ClearData
        clear.ShowDialog()
        clear.Dispose()
    End Sub
    ''' <summary>
    ''' Counts distinct [Value Date] values in SOTrans and BOTrans in one query and stores them as
    ''' SODATE and BODATE. Button2_Click and Button3_Click compare those stored values against 200.
    ''' For example, BOTrans rows on three different days give BO_Count 3, stored as the text "3".
    ''' An error shows a message and leaves any value not yet written unchanged.
    ''' </summary>
    Private Sub UpdateSystemConfigDates()
        Dim dbPath As String = System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = "Data Source=" & dbPath

        Try
            Using connection As New SQLiteConnection(connectionString)
                connection.Open()
                Dim queryCount As String = "SELECT (SELECT COUNT(DISTINCT [Value Date]) FROM SOTrans) as SO_Count, " &
                "(SELECT COUNT(DISTINCT [Value Date]) FROM BOTrans) as BO_Count"
                ' These "0" defaults are what gets written if the reader returns no row.
                Dim soCount As String = "0"
                Dim boCount As String = "0"
                Using cmd As New SQLiteCommand(queryCount, connection)
                    Using reader As SQLiteDataReader = cmd.ExecuteReader()
                        If reader.Read() Then
                            soCount = reader("SO_Count").ToString()
                            boCount = reader("BO_Count").ToString()
                        End If
                    End Using
                End Using
                UpdateConfig(connection, "SODATE", soCount)
                UpdateConfig(connection, "BODATE", boCount)
            End Using
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Works as update-then-insert. When no row has the key, the UPDATE affects 0 rows and the
    ''' INSERT adds one, so after a successful call the key is present. If several rows share the
    ''' key, the UPDATE changes them all. Runs on the caller's open connection with no transaction
    ''' of its own.
    ''' </summary>
    Private Sub UpdateConfig(con As SQLiteConnection, keyName As String, val As String)
        Dim query As String = "UPDATE SystemConfig1 SET Value = @Val WHERE Key = @Key"
        Using cmd As New SQLiteCommand(query, con)
            cmd.Parameters.AddWithValue("@Val", val)
            cmd.Parameters.AddWithValue("@Key", keyName)
            If cmd.ExecuteNonQuery() = 0 Then
                Dim insertQuery As String = "INSERT INTO SystemConfig1 (Key, Value) VALUES (@Key, @Val)"
                Using insCmd As New SQLiteCommand(insertQuery, con)
                    insCmd.Parameters.AddWithValue("@Key", keyName)
                    insCmd.Parameters.AddWithValue("@Val", val)
                    insCmd.ExecuteNonQuery()
                End Using
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Reuses an open ExcelUtilities window if one is listed, otherwise creates one; no database
    ''' check is made.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Dim existingExcel As ExcelUtilities = Application.OpenForms.OfType(Of ExcelUtilities).FirstOrDefault
        If existingExcel IsNot Nothing Then
            If existingExcel.WindowState = FormWindowState.Minimized Then
                existingExcel.WindowState = FormWindowState.Normal
            End If
            existingExcel.BringToFront()
            existingExcel.Activate()
        Else
            Dim excel As New ExcelUtilities
            excel.Show()
        End If
    End Sub

    ''' <summary>
    ''' After the user confirms, replaces the browser's Default-profile Bookmarks file with the copy
    ''' shipped in the supporting_files folder, then starts the browser.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Try
            If MessageBox.Show("First close the Chrome browser if Chrome is running, then click 'Yes' to create APT 2.0 links.", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            ' Every process named chrome is killed and each is given up to 3000 ms to exit, with
            ' per-process failures ignored. The extra 1500 ms pause afterwards gives file handles
            ' time to be released before the copy.
            Dim chromeProcesses = System.Diagnostics.Process.GetProcessesByName("chrome")
            For Each proc In chromeProcesses
                Try
                    proc.Kill()
                    proc.WaitForExit(3000)
                Catch
                End Try
            Next
            System.Threading.Thread.Sleep(1500)
            Dim startupFolder As String = Application.StartupPath
            Dim sourceBookmarksPath As String = Path.Combine(startupFolder, "supporting_files", "Bookmarks")
            ' This check comes after the processes are killed, so a missing source file still
            ' leaves the browser closed.
            If Not File.Exists(sourceBookmarksPath) Then
                MessageBox.Show("Bookmarks file not found in supporting_files folder.", "File Missing", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' The profile folder is created when absent so the copy can still succeed.
            Dim userDataPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Google\Chrome\User Data\Default")
            If Not Directory.Exists(userDataPath) Then
                Directory.CreateDirectory(userDataPath)
            End If
            Dim userBookmarksPath As String = Path.Combine(userDataPath, "Bookmarks")
            Dim success As Boolean = False
            Dim retryCount As Integer = 0
            ' Makes up to 5 attempts, 1000 ms apart, and retries only on IOException; any other
            ' exception goes to the outer Catch. Each attempt first copies the current file to
            ' Bookmarks_UserBackup, overwriting any earlier backup.
            While success = False AndAlso retryCount < 5
                Try
                    If File.Exists(userBookmarksPath) Then
                        File.Copy(userBookmarksPath, userBookmarksPath & "_UserBackup", True)
                    End If
                    File.Copy(sourceBookmarksPath, userBookmarksPath, True)
                    success = True
                Catch ex As IOException
                    retryCount += 1
                    System.Threading.Thread.Sleep(1000)
                End Try
            End While
            If success = False Then
                MessageBox.Show("Could not overwrite Chrome Bookmarks file because Chrome is still locking it. Please restart your PC or close Chrome via Task Manager.", "Access Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            System.Diagnostics.Process.Start("chrome.exe")
            MessageBox.Show("APT 2.0 links created successfully in Chrome Browser. Chrome will open now." & vbCrLf & vbCrLf & "If Chrome asks to 'Restore pages', click CANCEL or NO.", "Completed", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same reuse pattern, with the IsDisposed filter so a closed Ordinary window is replaced by a
    ''' new one.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Dim existingOR As Ordinary = Application.OpenForms.OfType(Of Ordinary).FirstOrDefault(Function(f) Not f.IsDisposed)
        If existingOR IsNot Nothing Then
            If existingOR.WindowState = FormWindowState.Minimized Then
                existingOR.WindowState = FormWindowState.Normal
            End If
            existingOR.BringToFront()
            existingOR.Activate()
        Else
            Dim ordi As New Ordinary
            ordi.Show()
        End If
    End Sub

    ''' <summary>
    ''' Reuses an open Barcode window or creates one; no database check is made.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Dim existingBarcode As Barcode = Application.OpenForms.OfType(Of Barcode).FirstOrDefault
        If existingBarcode IsNot Nothing Then
            If existingBarcode.WindowState = FormWindowState.Minimized Then
                existingBarcode.WindowState = FormWindowState.Normal
            End If
            existingBarcode.BringToFront()
            existingBarcode.Activate()
        Else
            Dim bar As New Barcode
            bar.Show()
        End If
    End Sub

    ''' <summary>
    ''' Setting Anchor after Dock cancels the Fill docking, since WinForms keeps only one of the
    ''' two. The panel therefore keeps its own size and is placed by hand. With a 1920x1040 client
    ''' area and an 800x600 panel, Left is 560 and Top is 220. A client 500 high gives Top -50,
    ''' which is clamped to 0 so the top stays visible; Left is not clamped.
    ''' </summary>
    Private Sub CenterPanel()
        Panel1.Dock = DockStyle.Fill
        Panel1.Anchor = AnchorStyles.None
        Panel1.Left = (Me.ClientSize.Width - Panel1.Width) \ 2
        Panel1.Top = (Me.ClientSize.Height - Panel1.Height) \ 2
        If Panel1.Top < 0 Then Panel1.Top = 0
    End Sub

    Private Sub Form1_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        CenterPanel()
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click

    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub

    ''' <summary>
    ''' Opens PBCover behind the BOnamesck row check. The button is hidden at load, so
    ''' Button20_Click is the visible route to the same window.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Dim appPath As String = System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = String.Format("Data Source={0};Version=3;", appPath)
        Using connection As New System.Data.SQLite.SQLiteConnection(connectionString)
            Try
                connection.Open()
                Dim query As String = "SELECT COUNT(*) FROM BOnamesck;"
                Using cmd As New System.Data.SQLite.SQLiteCommand(query, connection)
                    Dim count As Integer = Convert.ToInt32(cmd.ExecuteScalar())
                    If count = 0 Then
                        MessageBox.Show("No configuration data found. Please configure the BO names and details first.", "Configuration Missing", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return
                    End If
                End Using
            Catch ex As Exception
                MessageBox.Show("Error checking configuration: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try
        End Using

        Dim existingPBCover As PBCover = Application.OpenForms.OfType(Of PBCover).FirstOrDefault
        If existingPBCover IsNot Nothing Then
            If existingPBCover.WindowState = FormWindowState.Minimized Then
                existingPBCover.WindowState = FormWindowState.Normal
            End If
            existingPBCover.BringToFront()
            existingPBCover.Activate()
        Else
            Dim PBC As New PBCover
            PBC.Show()
        End If
    End Sub

    ''' <summary>
    ''' Reuses an open PBStock window or creates one; no database check is made.
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Dim existingPBStock As PBStock = Application.OpenForms.OfType(Of PBStock).FirstOrDefault
        If existingPBStock IsNot Nothing Then
            If existingPBStock.WindowState = FormWindowState.Minimized Then
                existingPBStock.WindowState = FormWindowState.Normal
            End If
            existingPBStock.BringToFront()
            existingPBStock.Activate()
        Else
            Dim stockForm As New PBStock
            stockForm.Show()
        End If
    End Sub

    ''' <summary>
    ''' Reuses an open kyc window or creates one; no database check is made.
    ''' </summary>
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        Dim existingkyc As kyc = Application.OpenForms.OfType(Of kyc).FirstOrDefault
        If existingkyc IsNot Nothing Then
            If existingkyc.WindowState = FormWindowState.Minimized Then
                existingkyc.WindowState = FormWindowState.Normal
            End If
            existingkyc.BringToFront()
            existingkyc.Activate()
        Else
            Dim KYC1 As New kyc
            KYC1.Show()
        End If
    End Sub

    ''' <summary>
    ''' Reuses an open SBLOD window or creates one; no database check is made.
    ''' </summary>
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        Dim existingSBLOD As SBLOD = Application.OpenForms.OfType(Of SBLOD).FirstOrDefault
        If existingSBLOD IsNot Nothing Then
            If existingSBLOD.WindowState = FormWindowState.Minimized Then
                existingSBLOD.WindowState = FormWindowState.Normal
            End If
            existingSBLOD.BringToFront()
            existingSBLOD.Activate()
        Else
            Dim SBLOD As New SBLOD
            SBLOD.Show()
        End If
    End Sub

    ''' <summary>
    ''' Opens Silent behind the same BOnamesck row check used by Button3_Click and Button6_Click.
    ''' </summary>
    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click
        Dim appPath As String = System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = String.Format("Data Source={0};Version=3;", appPath)
        Using connection As New System.Data.SQLite.SQLiteConnection(connectionString)
            Try
                connection.Open()
                Dim query As String = "SELECT COUNT(*) FROM BOnamesck;"
                Using cmd As New System.Data.SQLite.SQLiteCommand(query, connection)
                    Dim count As Integer = Convert.ToInt32(cmd.ExecuteScalar())
                    If count = 0 Then
                        MessageBox.Show("No configuration data found. Please configure the BO names and details first.", "Configuration Missing", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return
                    End If
                End Using
            Catch ex As Exception
                MessageBox.Show("Error checking configuration: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try
        End Using
        Dim existingsilent As Silent = Application.OpenForms.OfType(Of Silent).FirstOrDefault
        If existingsilent IsNot Nothing Then
            If existingsilent.WindowState = FormWindowState.Minimized Then
                existingsilent.WindowState = FormWindowState.Normal
            End If
            existingsilent.BringToFront()
            existingsilent.Activate()
        Else
            Dim silent As New Silent
            silent.Show()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other buttons, an open Forms window is not brought forward: the click only
    ''' reports that it is open and returns. Any listed instance counts, with no IsDisposed filter.
    ''' </summary>
    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        If Application.OpenForms.OfType(Of Forms).Any Then
            MessageBox.Show("Forms Print module is already open.", "Forms", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Dim Frm As New Forms
        Frm.Show()
    End Sub

    ''' <summary>
    ''' Opens the same PBCover window as Button12_Click but without the BOnamesck check, so it works
    ''' even when that table is empty or missing.
    ''' </summary>
    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        Dim existingBOPRR As PBCover = Application.OpenForms.OfType(Of PBCover).FirstOrDefault
        If existingBOPRR IsNot Nothing Then
            If existingBOPRR.WindowState = FormWindowState.Minimized Then
                existingBOPRR.WindowState = FormWindowState.Normal
            End If
            existingBOPRR.BringToFront()
            existingBOPRR.Activate()
        Else
            Dim boPRR As New PBCover
            boPRR.Show()
        End If
    End Sub
End Class
