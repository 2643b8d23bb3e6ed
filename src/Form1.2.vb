' Main menu window: a maximized form whose buttons open the other forms, wipe or back up the
' SOLLAZA.db SQLite file next to the executable, and replace the browser's bookmarks file. Several
' launchers first require at least one row in BOnamesck. The BO and SO launchers refuse to open
' once the BODATE or SODATE value in SystemConfig1 exceeds 200. Those two values are recomputed
' only when the Close button runs UpdateSystemConfigDates, which is followed by PerformBackup
' before the form may close. FormClosing cancels any other user-started close, so the allowClose
' flag links the whole exit path.
Imports System.Data.SQLite
Imports System.Diagnostics
Imports System.IO

Public Class Form1
    ''' <summary>
    ''' Set to True only by the Close button, just before it calls Close. FormClosing reads it to
    ''' tell that close apart from the title-bar X or Alt+F4.
    ''' </summary>
    Dim allowClose As Boolean = False

    ''' <summary>
    ''' Opens the BO check form, but only after two gates pass: BOnamesck must hold at least one
    ''' row, and the stored BODATE count must be 200 or less.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        ' --- DATABASE CONFIGURATION CHECK ---
        Dim appPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connString As String = $"Data Source={appPath};Version=3;"

        Using con As New Data.SQLite.SQLiteConnection(connString)
            Try
                ' A Return inside the Try or the Using still disposes the connection, so each
                ' early exit below leaves no open handle.
                con.Open()

                ' Checks if any records exist in BOnamesck table
                Dim sql1 As String = "SELECT COUNT(*) FROM BOnamesck;"
                Using cmd1 As New Data.SQLite.SQLiteCommand(sql1, con)
                    Dim count As Integer = Convert.ToInt32(cmd1.ExecuteScalar())
                    If count = 0 Then
                        MessageBox.Show("No configuration data found. Please configure the BO names and details first.", "Configuration Missing", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return ' Error found, stop execution
                    End If
                End Using

            Catch ex As Exception
                MessageBox.Show("Error checking configuration: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try
        End Using

        ' Starts at 0, so a missing key or unparsable text counts as within the limit. TryParse
        ' leaves the value at 0 when it fails.
        Dim BODATE As Integer = 0

        Using conn As New SQLiteConnection("Data Source=" & appPath)
            conn.Open()

            ' The value is the count of distinct BOTrans value dates. It was written the last time
            ' the Close button ran, so it can lag behind the live table.
            Dim sql As String = "SELECT Value FROM SystemConfig1 WHERE Key = 'BODATE'"
            Using cmd As New SQLiteCommand(sql, conn)
                Dim result = cmd.ExecuteScalar()
                If result IsNot Nothing Then Integer.TryParse(result.ToString(), BODATE)
            End Using
        End Using

        ' A stored "201" blocks the form, while "200" still lets it open.
        If BODATE > 200 Then

            MessageBox.Show("Please delete old data. The number transaction dates (" & BODATE & ") exceeds the limit of 200.", "Access Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        ' Only one Form2 may exist at a time. If one is open, the user gets a message, and the
        ' existing window is not brought to the front.
        If Application.OpenForms.OfType(Of Form2)().Any() Then
            MessageBox.Show("BO Check is already open.", "BO Check", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Else
            ' --- Open a new instance ---
            Dim VehicleInwardForm As New Form2()
            VehicleInwardForm.Show()
        End If
    End Sub

    ''' <summary>
    ''' Opens a new SplEB window on every click, with no configuration or single-instance check.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim VehicleInwardForm As New SplEB()
        VehicleInwardForm.Show()
    End Sub

    ''' <summary>
    ''' Runs the same BOnamesck gate as Button3, then shows BOHVW modally. There is no BODATE limit
    ''' here, and this menu stays blocked until BOHVW closes.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click

        ' --- DATABASE CONFIGURATION CHECK ---
        Dim appPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connString As String = $"Data Source={appPath};Version=3;"

        Using con As New Data.SQLite.SQLiteConnection(connString)
            Try
                con.Open()

                ' Checks if any records exist in BOnamesck table
                Dim sql1 As String = "SELECT COUNT(*) FROM BOnamesck;"
                Using cmd1 As New Data.SQLite.SQLiteCommand(sql1, con)
                    Dim count As Integer = Convert.ToInt32(cmd1.ExecuteScalar())
                    If count = 0 Then
                        MessageBox.Show("No configuration data found. Please configure the BO names and details first.", "Configuration Missing", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return ' Error found, stop execution
                    End If
                End Using

            Catch ex As Exception
                MessageBox.Show("Error checking configuration: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try
        End Using


        Dim VehicleInwardForm As New BOHVW()
        VehicleInwardForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Maximizes first so that CenterPanel measures the final client size. Button7, the data-wipe
    ''' button, is hidden at startup.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.WindowState = FormWindowState.Maximized

        CenterPanel()
        Button7.Visible = False
    End Sub

    ''' <summary>
    ''' Opens a new BOdata window on each click, without any checks.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim openbaldataform As New BOdata()

        openbaldataform.Show()

    End Sub

    ''' <summary>
    ''' The SO counterpart of Button3. It checks the SODATE count against the same limit of 200 but
    ''' skips the BOnamesck check. Opening the connection is not wrapped in a Try, so a failure here
    ''' surfaces outside this handler.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim p As String = System.IO.Path.Combine(
           Application.StartupPath, "SOLLAZA.db")

        Dim SODATE As Integer = 0

        Using conn As New SQLiteConnection("Data Source=" & p)
            conn.Open()

            Dim sql As String = "SELECT Value FROM SystemConfig1 WHERE Key = 'SODATE'"
            Using cmd As New SQLiteCommand(sql, conn)
                Dim result = cmd.ExecuteScalar()
                ' Text that won't parse leaves SODATE at 0, which lets the form open.
                If result IsNot Nothing Then Integer.TryParse(result.ToString(), SODATE)
            End Using
        End Using

        If SODATE > 200 Then

            MessageBox.Show("Please delete old data. The number transaction dates (" & SODATE & ") exceeds the limit of 200.", "Access Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        ' Allows a single SOV instance, matched by type among the forms that are currently open.
        If Application.OpenForms.OfType(Of SOV)().Any() Then
            MessageBox.Show("SO Check is already open.", "SO Check", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Else
            ' --- Open a new instance ---
            Dim openSOVform As New SOV()
            openSOVform.Show()

        End If
    End Sub

    ''' <summary>
    ''' Copies SOLLAZA.db into LocalApplicationData\RenveRex\Backup under a time-stamped name, then
    ''' deletes backups there created more than 15 days ago. Every error ends in a message box and
    ''' is swallowed, so the caller carries on either way.
    ''' </summary>
    Public Sub PerformBackup()
        ' Every failure below, including a failed copy or delete, ends in the Catch with a
        ' message. No exception reaches the caller.
        Try
            ' 1. CREATE DESTINATION FOLDER
            ' Save to: C:\Users\YourUser\AppData\Local\RenveRex\Backup
            Dim folder As String = System.IO.Path.Combine(
                Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
                "RenveRex", "Backup")

            ' Path to Source (Where SOLLAZA.db actually is right now)
            Dim sourceFile As String = System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")

            ' Ensure folder exists
            If Not Directory.Exists(folder) Then
                Directory.CreateDirectory(folder)
            End If

            ' 3. RELEASE LOCKS
            ' Clear the connection pool to ensure the file is not "locked" by the app
            SQLiteConnection.ClearAllPools()

            ' 4. CREATE DATE-TIME STAMPED NAME
            ' Removes slashes (/) because they are invalid in Windows filenames
            ' Uses DD-MM-YYYY and Time for a readable "serial" record
            Dim dateTimeStamp As String = DateTime.Now.ToString("dd-MM-yyyy_HHmmss")
            ' The stamp has one-second resolution. Two backups in the same second produce the same
            ' name, and the overwrite flag on the copy lets the later one replace the earlier.
            Dim backupFileName As String = "SOLLAZA_" & dateTimeStamp & ".db"
            Dim backupFile As String = System.IO.Path.Combine(folder, backupFileName)

            ' 5. COPY FILE
            ' If Source exists, copy to backup
            If File.Exists(sourceFile) Then
                File.Copy(sourceFile, backupFile, True) ' True = Overwrite if exists
            Else
                MessageBox.Show("Source database file not found at: " & sourceFile)
                ' Leaving here skips both the old-backup cleanup and the success message.
                Return
            End If

            ' 6. AUTO-DELETE FILES OLDER THAN 15 DAYS
            Dim di As New DirectoryInfo(folder)
            ' With a 15-day window, a backup created 16 days ago is deleted and one created 14
            ' days ago is kept.
            Dim cutoffDate As DateTime = DateTime.Now.AddDays(-15) ' 15 Days ago

            ' Only look at files matching our Backup pattern "SOLLAZA_*.db"
            For Each file As FileInfo In di.GetFiles("SOLLAZA_*.db")
                ' Age is judged by CreationTime, not by the stamp in the name. The file just
                ' written is newer than the cutoff and is never removed here. Only names matching
                ' SOLLAZA_*.db are touched, so other files in the folder remain.
                If file.CreationTime < cutoffDate Then
                    file.Delete()
                End If
            Next

            ' The message is shown even when the run deleted nothing.
            MessageBox.Show("Backup successfully saved to: " & folder, "Backup Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show("Error during backup: " & ex.Message, "Backup Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' --- CLOSE BUTTON: BACKUP AND CLOSE APP ---
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        ' 1. Update the Count in the Database
        UpdateSystemConfigDates()

        ' 2. Call the Backup Worker
        PerformBackup()

        ' 3. Allow the form to close
        allowClose = True ' 4. Close the application (Using Close instead of End is cleaner for cleanup)
        ' allowClose must already be True at this point, or FormClosing cancels the close.
        ' PerformBackup swallows its own errors, so the form still closes after a failed backup.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only CloseReason.UserClosing is blocked. Other reasons, such as a Windows shutdown or
    ''' Application.Exit, pass through without a backup.
    ''' </summary>
    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Check if the user clicked "X" or used ALT+F4
        ' and ensure it isn't the "allowClose" trigger from the Exit button
        If e.CloseReason = CloseReason.UserClosing AndAlso allowClose = False Then
            e.Cancel = True ' This "cancels" the ALT+F4 command
            MessageBox.Show("ALT+F4 is disabled. Please use the application's 'Close' button.", "Action Required")
        End If
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs)

        Dim DEMOform As New OMM()


        DEMOform.Show()
    End Sub

    Private Sub Button7_Click_1(sender As Object, e As EventArgs)

        Dim DEMOform As New BOPRR()

        DEMOform.Show()
    End Sub

    ''' <summary>
    ''' Wipes the rows of almost every table after a password and a Yes/No confirmation. It is
    ''' reachable only through Button7, which Form1_Load hides.
    ''' </summary>
    Private Sub Button7_Click_2(sender As Object, e As EventArgs) Handles Button7.Click
        Try
            Dim Secpass As String = "ADMIN_PASSWORD_PLACEHOLDER"
            Dim inputPassword As String = InputBox("Enter the Administrator password to proceed:", "Password Required")
            ' Any input that differs from the stored string ends the handler before the database
            ' is touched.
            If inputPassword <> Secpass Then
                MessageBox.Show("Incorrect password. Access denied.", "Security Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim confirm = MessageBox.Show("Delete all data from database?" & vbCrLf & vbCrLf &
          "OfficeMaster and SystemConfig will be retained.",
          "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If confirm = DialogResult.No Then Exit Sub

            ' An existence check is made first, so a missing file gets a clear message instead of
            ' an empty database being created by Open.
            Dim appPath As String = IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
            If Not IO.File.Exists(appPath) Then
                MessageBox.Show("SOLLAZA.db not found.") : Exit Sub
            End If

            Using con As New SQLite.SQLiteConnection("Data Source=" & appPath)
                con.Open()

                ' Get all tables except those to keep
                Dim tablesToDelete As New List(Of String)
                ' Keeps OfficeMaster, SystemConfig and the internal sqlite_sequence. SystemConfig1
                ' is not on the list, so its SODATE and BODATE rows are deleted too, and both
                ' launchers read 0 until the next exit through the Close button.
                Dim rdr As SQLite.SQLiteDataReader = New SQLite.SQLiteCommand(
            "SELECT name FROM sqlite_master WHERE type='table' AND name NOT IN ('OfficeMaster', 'SystemConfig', 'sqlite_sequence')",
            con).ExecuteReader()
                While rdr.Read() : tablesToDelete.Add(rdr("name").ToString()) : End While
                ' The table list is read in full and the reader closed before any DELETE runs, so
                ' the schema query is never being read while rows are removed.
                rdr.Close()

                ' Delete from each table
                Using tran = con.BeginTransaction()
                    For Each tbl In tablesToDelete
                        ' Brackets quote each table name, so names with spaces still form valid
                        ' SQL.
                        Call New SQLite.SQLiteCommand("DELETE FROM [" & tbl & "]", con).ExecuteNonQuery()
                    Next
                    tran.Commit()
                End Using

                ' Reset auto-increment for deleted tables only
                Try
                    ' Removing a sqlite_sequence row resets that table's AUTOINCREMENT counter, so
                    ' new ids start from 1 again. The empty Catch covers databases where
                    ' sqlite_sequence does not exist because no table uses AUTOINCREMENT.
                    Call New SQLite.SQLiteCommand(
                "DELETE FROM sqlite_sequence WHERE name NOT IN ('OfficeMaster', 'SystemConfig')", con).ExecuteNonQuery()
                Catch
                End Try

                con.Close()
            End Using

            MessageBox.Show("All data deleted successfully." & vbCrLf & "OfficeMaster and SystemConfig retained.", "Completed", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Same BOnamesck gate as Button3, then opens a new BOPRR on each click. There is no BODATE
    ''' limit and no single-instance check.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim appPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connString As String = $"Data Source={appPath};Version=3;"

        Using con As New Data.SQLite.SQLiteConnection(connString)
            Try
                con.Open()

                ' Checks if any records exist in BOnamesck table
                Dim sql1 As String = "SELECT COUNT(*) FROM BOnamesck;"
                Using cmd1 As New Data.SQLite.SQLiteCommand(sql1, con)
                    Dim count As Integer = Convert.ToInt32(cmd1.ExecuteScalar())
                    If count = 0 Then
                        MessageBox.Show("No configuration data found. Please configure the BO names and details first.", "Configuration Missing", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return ' Error found, stop execution
                    End If
                End Using

            Catch ex As Exception
                MessageBox.Show("Error checking configuration: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try
        End Using

        Dim DEMOform As New BOPRR()

        DEMOform.Show()
    End Sub

    ''' <summary>
    ''' Shows ClearData modally, so this menu is blocked until that form closes.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim cleardataform As New ClearData()
        cleardataform.ShowDialog()
    End Sub

    ''' <summary>
    ''' Stores the number of distinct [Value Date] values in SOTrans and BOTrans as SODATE and
    ''' BODATE. These are the figures the Button2 and Button3 limits test. For example, 500 SOTrans
    ''' rows spread over 3 dates store "3".
    ''' </summary>
    Private Sub UpdateSystemConfigDates()
        Dim dbPath As String = System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connStr As String = "Data Source=" & dbPath

        Try
            Using con As New Data.SQLite.SQLiteConnection(connStr)
                ' Both counts come from one query. If either table is missing, neither key is
                ' updated, and only a message box reports the failure.
                con.Open()

                ' 1. Calculate Counts from the Transaction Tables
                ' Counts unique Value Dates in both tables
                Dim sqlCount As String = "SELECT " &
                                    "(SELECT COUNT(DISTINCT [Value Date]) FROM SOTrans) as SO_Count, " &
                                    "(SELECT COUNT(DISTINCT [Value Date]) FROM BOTrans) as BO_Count"

                ' These defaults are only kept if Read returns no row. A SELECT with no FROM
                ' always yields one row, so in practice the query sets both.
                Dim soCount As String = "0"
                Dim boCount As String = "0"

                Using cmd As New Data.SQLite.SQLiteCommand(sqlCount, con)
                    Using reader As Data.SQLite.SQLiteDataReader = cmd.ExecuteReader()
                        If reader.Read() Then
                            soCount = reader("SO_Count").ToString()
                            boCount = reader("BO_Count").ToString()
                        End If
                    End Using
                End Using

                ' 2. Update SystemConfig1 Table
                ' We will do an UPSERT (Update, or Insert if missing) for both keys
                UpdateConfig(con, "SODATE", soCount)
                ' Each key is written by its own statement with no shared transaction, so a
                ' failure after SODATE leaves BODATE at its old value.
                UpdateConfig(con, "BODATE", boCount)

            End Using
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub

    ' Helper function to handle the Update/Insert logic
    Private Sub UpdateConfig(con As Data.SQLite.SQLiteConnection, keyName As String, val As String)
        ' Try Updating first
        Dim sqlUpdate As String = "UPDATE SystemConfig1 SET Value = @Val WHERE Key = @Key"
        Using cmd As New Data.SQLite.SQLiteCommand(sqlUpdate, con)
            cmd.Parameters.AddWithValue("@Val", val)
            cmd.Parameters.AddWithValue("@Key", keyName)

            ' If no rows were updated (meaning key doesn't exist), Insert it
            If cmd.ExecuteNonQuery() = 0 Then
                Dim sqlInsert As String = "INSERT INTO SystemConfig1 (Key, Value) VALUES (@Key, @Val)"
                Using cmdIns As New Data.SQLite.SQLiteCommand(sqlInsert, con)
                    cmdIns.Parameters.AddWithValue("@Key", keyName)
                    cmdIns.Parameters.AddWithValue("@Val", val)
                    cmdIns.ExecuteNonQuery()
                End Using
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Opens a new Excel form on each click, without any checks.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Dim Bstlookform As New Excel()
        Bstlookform.Show()
    End Sub

    ''' <summary>
    ''' Replaces the browser's Bookmarks file in the default profile with the copy in
    ''' supporting_files. It ends the browser first because the running browser keeps the file open.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Try
            If MessageBox.Show("First close the Chrome browser if Chrome is running, then click 'Yes' to create APT 2.0 links.",
                           "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                Exit Sub
            End If

            ' 2. Close Chrome Forcefully
            Dim chromeProcesses = Process.GetProcessesByName("chrome")
            ' Each process gets up to 3 seconds to exit. A kill that fails, for example because
            ' the process already ended, is ignored.
            For Each proc In chromeProcesses
                Try
                    proc.Kill()
                    proc.WaitForExit(3000)
                Catch
                End Try
            Next
            Threading.Thread.Sleep(1500) ' Wait 1.5s for locks to release

            ' 3. Locate Source File
            Dim sourceFile As String = System.IO.Path.Combine(Application.StartupPath, "supporting_files", "Bookmarks")
            If Not File.Exists(sourceFile) Then
                MessageBox.Show("Bookmarks file not found in supporting_files folder.", "File Missing", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' 4. Locate Destination
            Dim chromeUserData As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Google\Chrome\User Data\Default")
            ' Creating the profile folder lets the copy succeed even on a machine where the
            ' browser has never been run.
            If Not Directory.Exists(chromeUserData) Then Directory.CreateDirectory(chromeUserData)
            Dim targetFile As String = System.IO.Path.Combine(chromeUserData, "Bookmarks")

            ' 5. Overwrite with Retry Logic
            Dim copySuccess As Boolean = False
            Dim retryCount As Integer = 0
            ' Up to 5 attempts, with a 1-second sleep after each IOException. Any other exception,
            ' such as access denied, skips the retries and goes to the outer Catch.
            Do While Not copySuccess AndAlso retryCount < 5
                Try
                    ' The user's current bookmarks are kept as Bookmarks_UserBackup and replaced
                    ' on each run. After a failed attempt, the target is unchanged, so copying it
                    ' again is harmless.
                    If File.Exists(targetFile) Then File.Copy(targetFile, targetFile & "_UserBackup", True)
                    File.Copy(sourceFile, targetFile, True)
                    copySuccess = True
                Catch ex As IOException
                    retryCount += 1
                    Threading.Thread.Sleep(1000)
                End Try
            Loop

            If Not copySuccess Then
                MessageBox.Show("Could not overwrite Chrome Bookmarks file because Chrome is still locking it. Please restart your PC or close Chrome via Task Manager.", "Access Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' 6. Relaunch Chrome
            Process.Start("chrome.exe")
            MessageBox.Show("APT 2.0 links created successfully in Chrome Browser. Chrome will open now." & vbCrLf & vbCrLf &
                        "If Chrome asks to 'Restore pages', click CANCEL or NO.", "Completed", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Starting here, each launcher allows one instance of its form type. A second click only shows
    ''' a message and does not activate the open window.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        If Application.OpenForms.OfType(Of Ordinary)().Any() Then
            MessageBox.Show("Ordinary Data entry is already open.", "Ordinary", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim openform13 As New Ordinary()
            openform13.Show()
        End If
    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        If Application.OpenForms.OfType(Of Barcode)().Any() Then
            MessageBox.Show("Barcode generation page is already open.", "Barcode", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim openform14 As New Barcode()
            openform14.Show()
        End If
    End Sub

    ''' <summary>
    ''' Called on load and on every resize, so the panel stays centered in the client area.
    ''' </summary>
    Private Sub CenterPanel()
        Panel1.Dock = DockStyle.Fill   ' Fill the entire form
        Panel1.Anchor = AnchorStyles.None  ' No anchoring, keep it centered manually

        ' Calculate the offset to center the panel
        Panel1.Left = (Me.ClientSize.Width - Panel1.Width) \ 2
        Panel1.Top = (Me.ClientSize.Height - Panel1.Height) \ 2

        ' Ensure Panel1 does not go out of bounds
        If Panel1.Top < 0 Then Panel1.Top = 0
    End Sub

    Private Sub Form1_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        CenterPanel()
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click

    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub
    ''' <summary>
    ''' Single-instance launcher for PBCover, the same pattern as Button13.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click

        If Application.OpenForms.OfType(Of PBCover)().Any() Then
            MessageBox.Show("PBCover is already open.", "PBCover", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim openform14 As New PBCover()
            openform14.Show()
        End If
    End Sub

    ''' <summary>
    ''' Single-instance launcher for PBStock.
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        If Application.OpenForms.OfType(Of PBStock)().Any() Then
            MessageBox.Show("PBStock is already open.", "PBStock", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim openform14 As New PBStock()
            openform14.Show()
        End If
    End Sub

    ''' <summary>
    ''' Single-instance launcher for kyc.
    ''' </summary>
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        If Application.OpenForms.OfType(Of kyc)().Any() Then
            MessageBox.Show("KYC Data Entry is already open.", "KYC", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim openform14 As New kyc()
            openform14.Show()
        End If
    End Sub

    ''' <summary>
    ''' Single-instance launcher for SOVouchers.
    ''' </summary>
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        If Application.OpenForms.OfType(Of SOVouchers)().Any() Then
            MessageBox.Show("SOVouchers Check page is already open.", "SOVouchers", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim openform As New SOVouchers()
            openform.Show()
        End If
    End Sub

End Class
