' Edits the office list in BOnamesck and the key/value settings in SystemConfig, both held in the
' SQLite file SOLLAZA.db. The form load fills the shared DataTable dt, which is bound to
' dgvOffices, and copies SystemConfig values into the text boxes. Button3 replaces the whole
' office table with the offices for one pincode taken from OfficeMaster, then reloads. Button2
' upserts the grid rows, btnImport writes all twelve settings, and Button1 deletes the selected
' offices at once. Each method opens its own short-lived connection, and the multi-row writes in
' Button2, btnImport and SaveData each run inside one transaction.
Imports System.Data.SQLite
Imports System.IO

''' <summary>
''' Settings form for office rows in BOnamesck and key/value pairs in SystemConfig, all in SOLLAZA.db.
''' Closing the form runs SaveData once its checks pass, so every close path, including the one after
''' Button2 saves, writes the grid and text boxes again.
''' </summary>
Public Class BOdata
    ''' <summary>
    ''' Relative Data Source used only by BtnSave_Click_1; every other method builds its own
    ''' connection string from Application.StartupPath.
    ''' </summary>
    Private connString As String = "Data Source=SOLLAZA.db;Version=3;"
    ''' <summary>
    ''' Shared between LoadData, which refills it, and dgvOffices, which displays it;
    ''' BtnSave_Click_1 writes its changes back.
    ''' </summary>
    Private dt As New DataTable()
    ''' <summary>
    ''' Created by LoadData from the BOnamesck SELECT, so it is Nothing until LoadData has run at
    ''' least once.
    ''' </summary>
    Private adapter As SQLiteDataAdapter
    Private dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")


    ' Load Data Function

    Private Sub LoadData()
        ' Database Connection String mein bhi compatibility ke liye Version fix kiya hai

        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        ' These locals shadow the fields of the same name, so this method always opens SOLLAZA.db from
        ' the startup folder.
        Dim connString As String = $"Data Source={dbPath};Version=3;"

        ' Errors are shown in a message box and not rethrown, so callers such as the form load and
        ' Button3 carry on with whatever the grid and boxes already hold.
        Try
            ' Pehle Connection ko Create karein
            Using conn As New SQLiteConnection(connString)
                conn.Open()

                'Office names
                Dim sqlBOnames As String = "SELECT [Facility ID], [Name of the BO], [Office Type] FROM BOnamesck"
                ' Kept in the field so BtnSave_Click_1 can later reuse this SELECT to generate its
                ' write commands.
                adapter = New SQLiteDataAdapter(sqlBOnames, conn)

                ' Unbinding before Clear and Fill stops the grid from redrawing against a
                ' half-filled table. Clear keeps dt's columns, so repeated loads replace rows
                ' instead of adding to them.
                dgvOffices.DataSource = Nothing
                dt.Clear()
                adapter.Fill(dt)
                dgvOffices.DataSource = dt

                ' Only the first two captions are changed; the third column keeps the query's name
                ' "Office Type".
                If dgvOffices.Columns.Count > 0 Then
                    dgvOffices.Columns(0).HeaderText = "Facility ID"
                    dgvOffices.Columns(1).HeaderText = "Office Name"
                    dgvOffices.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                End If

                'SystemConfig data load karne ka logic

                ' Load data from SystemConfig and map to controls
                Dim sqlConfig As String = "SELECT [Key], [Value] FROM SystemConfig;"

                ' Each SystemConfig row is matched to a text box by its key. Keys not listed below
                ' are ignored, and a key missing from the table leaves that box's current text in
                ' place.
                Using cmdConfig As New SQLiteCommand(sqlConfig, conn)
                    Using reader As SQLiteDataReader = cmdConfig.ExecuteReader()
                        While reader.Read()
                            ' Check for null values to prevent errors
                            If Not IsDBNull(reader("Key")) AndAlso Not IsDBNull(reader("Value")) Then

                                ' Both key and value are trimmed, so a stored key " SOLID " still
                                ' matches. The match is case-sensitive, so "solid" would not.
                                Dim keyName As String = reader("Key").ToString().Trim()
                                Dim keyValue As String = reader("Value").ToString().Trim()

                                Select Case keyName
                                    Case "From1"
                                        TBF1.Text = keyValue
                                    Case "From2"
                                        TBF2.Text = keyValue
                                    Case "From3"
                                        TBF3.Text = keyValue
                                    Case "To1"
                                        TBT1.Text = keyValue
                                    Case "To2"
                                        TBT2.Text = keyValue
                                    Case "To3"
                                        TBT3.Text = keyValue
                                    Case "SOLID"
                                        SOLID.Text = keyValue
                                    ' The stored key "From4" feeds the short-designation box TBSD,
                                    ' and btnImport_Click and SaveData write it back under the
                                    ' same key.
                                    Case "From4"
                                        TBSD.Text = keyValue
                                    Case "Max26"
                                        TB26.Text = keyValue
                                    Case "Max28"
                                        TB28.Text = keyValue
                                    Case "Max87"
                                        TB87.Text = keyValue
                                    Case "HVWAmount"
                                        TBHigh.Text = keyValue
                                End Select
                            End If
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
            MessageBox.Show("Error loading data: " & ex.Message, "Load Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Pushes dt's added, modified and deleted rows back through the adapter from LoadData.
    ''' SQLiteCommandBuilder derives INSERT, UPDATE and DELETE from the adapter's SELECT, and UPDATE
    ''' and DELETE need a primary-key or unique column in that result.
    ''' </summary>
    Private Sub BtnSave_Click_1(sender As Object, e As EventArgs)
        Try
            dgvOffices.EndEdit() ' Editing complete karein

            Using conn As New SQLiteConnection(connString)
                ' Binds the stored SELECT to a fresh connection so the builder's generated
                ' commands use it.
                adapter.SelectCommand.Connection = conn
                ' Builder set rakhna DataAdapter ke liye safe hai
                Dim builder As New SQLiteCommandBuilder(adapter)
                adapter.Update(dt)
                MessageBox.Show("All records updated/added successfully!", "Save Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Using
        Catch ex As Exception
            MessageBox.Show("Save failed: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' Form Load Event
    Private Sub BOdata_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Maximizing first means CenterPanel works from the maximized client size.
        Me.WindowState = FormWindowState.Maximized
        CenterPanel()
        LoadData()
    End Sub

    ' Save Office Details (BO names ka data save karne ka logic)
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' Validate commits the focused control's pending input, and EndEdit pushes any open cell
        ' edit into its row, so the loops below read current values.
        Me.Validate()
        dgvOffices.EndEdit()

        ' File path
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connString As String = "Data Source=" & dbPath & ";Version=3;"

        ' --- 1. Data Validation ---
        For Each row As DataGridViewRow In dgvOffices.Rows
            ' Skips the empty placeholder row the grid shows for new entries.
            If Not row.IsNewRow Then
                ' If(...,"") turns a Nothing cell into "", and a DBNull cell also gives "" from
                ' ToString, so both count as blank.
                Dim name = (If(row.Cells(1).Value, "")).ToString()
                Dim type = (If(row.Cells(2).Value, "")).ToString()

                ' The first row with a blank name or type aborts the whole save before any
                ' database write.
                If String.IsNullOrWhiteSpace(name) OrElse String.IsNullOrWhiteSpace(type) Then
                    MessageBox.Show("Please enter Office Name and Office Type.", "Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return
                End If
            End If
        Next

        ' --- 2. Database Operation (INSERT/UPDATE ALL) ---
        Try
            ' Upserts every grid row: COUNT(*) on the Facility ID picks INSERT or UPDATE. For
            ' example, a row with ID "X1" that is not yet in the table gives count 0 and is
            ' inserted.
            Using conn As New SQLiteConnection(connString)
                conn.Open()

                Using tx As SQLiteTransaction = conn.BeginTransaction()
                    For Each row As DataGridViewRow In dgvOffices.Rows
                        If Not row.IsNewRow Then
                            ' The ID is not checked above, so a blank ID is stored or matched as
                            ' the empty string.
                            Dim id = (If(row.Cells(0).Value, "")).ToString().Trim()
                            Dim name = (If(row.Cells(1).Value, "")).ToString().Trim()
                            Dim type = (If(row.Cells(2).Value, "")).ToString().Trim()

                            ' Check if ID exists
                            Dim count As Integer
                            Using cmdCheck As New SQLiteCommand("SELECT COUNT(*) FROM BOnamesck WHERE [Facility ID]=@ID", conn, tx)
                                cmdCheck.Parameters.AddWithValue("@ID", id)
                                count = Convert.ToInt32(cmdCheck.ExecuteScalar())
                            End Using

                            If count = 0 Then
                                ' INSERT
                                Using cmdInsert As New SQLiteCommand("INSERT INTO BOnamesck([Facility ID],[Name of the BO],[Office Type]) VALUES(@ID,@NAME,@TYPE)", conn, tx)
                                    cmdInsert.Parameters.AddWithValue("@ID", id)
                                    cmdInsert.Parameters.AddWithValue("@NAME", name)
                                    cmdInsert.Parameters.AddWithValue("@TYPE", type)
                                    cmdInsert.ExecuteNonQuery()
                                End Using
                            Else
                                ' UPDATE
                                Using cmdUpdate As New SQLiteCommand("UPDATE BOnamesck SET [Name of the BO]=@NAME,[Office Type]=@TYPE WHERE [Facility ID]=@ID", conn, tx)
                                    cmdUpdate.Parameters.AddWithValue("@ID", id)
                                    cmdUpdate.Parameters.AddWithValue("@NAME", name)
                                    cmdUpdate.Parameters.AddWithValue("@TYPE", type)
                                    cmdUpdate.ExecuteNonQuery()
                                End Using
                            End If
                        End If
                    Next

                    ' Commits only after every row succeeds. An exception before this leaves the
                    ' transaction uncommitted, and disposing it rolls back every row.
                    tx.Commit()
                End Using
            End Using

            ' The Me.Close() after this message raises FormClosing, which validates again and runs
            ' SaveData, so a successful save here is followed by a second write on close.
            MessageBox.Show("Data saved successfully.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

            'IMPORTANT: Form close karega
            Me.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    'Fetchoffices

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' The trimmed input must be exactly 6 characters and pass IsNumeric; otherwise nothing is
        ' deleted.
        Dim pincode As String = TextBox1.Text.Trim()
        If pincode.Length <> 6 OrElse Not IsNumeric(pincode) Then
            MessageBox.Show("Please enter a valid 6-digit Pincode.", "Input Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ' Despite its name, this holds a connection string, not a file path.
        Dim dbPath As String = "Data Source=" & Path.Combine(Application.StartupPath, "SOLLAZA.db") & ";Version=3;"
        ' The Using sits outside the Try, so the connection is disposed even when an error message
        ' is shown.
        Using conn As New SQLiteConnection(dbPath)
            Try
                conn.Open()
                ' IMPORTANT - pehle DELETE all existing data
                Dim deleteAllData As String = "DELETE FROM BOnamesck"
                ' The delete and the insert below run as separate statements with no transaction,
                ' so a failed insert leaves BOnamesck empty.
                Using delcmd As New SQLiteCommand(deleteAllData, conn)
                    delcmd.ExecuteNonQuery()
                End Using

                ' Fectch in the Pincode and forward to BOnames
                ' SO offices ka facility ID 'SO999' hoga
                Dim sql As String = "INSERT INTO BOnamesck ([Facility ID], [Name of the BO], [Office Type]) " &
                                     "SELECT fid, facilitydesc, CASE WHEN ftype='SO' THEN 'SO999' ELSE ftype END " &
                                     "FROM OfficeMaster " &
                                     "WHERE pincode=@pincode AND ftype IS NOT NULL AND ftype <> '' " &
                                     "ORDER BY CASE WHEN ftype='SO' THEN 0 ELSE 1 END, facilitydesc"
                ' The CASE writes 'SO999' into the Office Type column for SO offices and copies
                ' ftype otherwise; for example, ftype 'SO' becomes 'SO999' and 'BO' stays 'BO'.
                ' Rows with null or empty ftype are left out. SO offices are inserted first, then
                ' the rest in facilitydesc order.
                Using cmd As New SQLiteCommand(sql, conn)
                    cmd.Parameters.AddWithValue("@pincode", pincode)

                    ' ExecuteNonQuery returns the number of rows inserted by the INSERT…SELECT.
                    Dim rows As Integer = cmd.ExecuteNonQuery()

                    ' Load karo
                    LoadData()

                    ' Zero means the pincode has no offices with a type, and the table has already
                    ' been emptied above.
                    If rows > 0 Then
                        MessageBox.Show(CStr(rows) & " office records loaded.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("No office records found.", "No Data", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End Using

            Catch ex As Exception
                MessageBox.Show("Error : " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End Using

        ' Data load karney k liye dubara call
        LoadData()

    End Sub

    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click

        ' → SOLID
        If String.IsNullOrWhiteSpace(SOLID.Text) Then
            ' The single-box checks run in this order, and each one moves focus to the first blank
            ' box so the user lands on it.
            MessageBox.Show("SOLID cannot be blank.")
            SOLID.Focus()
            Return
        End If
        ' → Sb28 Max Receipt No
        If String.IsNullOrWhiteSpace(TB28.Text) Then
            MessageBox.Show("Enter SB28 Maximum receipt no.")
            TB28.Focus()
            Return
        End If
        ' → Ms87 Max Receipt No
        If String.IsNullOrWhiteSpace(TB87.Text) Then
            MessageBox.Show("Enter MS87 Maximum receipt no.")
            TB87.Focus()
            Return
        End If
        ' → Sb26 Max Receipt No
        If String.IsNullOrWhiteSpace(TB26.Text) Then
            MessageBox.Show("Enter SB26 Maximum receipt no.")
            TB26.Focus()
            Return
        End If

        ' → Short Designation (TBSD → e.g. APM) (From4)
        If String.IsNullOrWhiteSpace(TBSD.Text) Then
            MessageBox.Show("Short Designation cannot be blank.")
            TBSD.Focus()
            Return
        End If
        ' 🔸 Validation: saare required textbox blank nahi hone chahiye
        If String.IsNullOrWhiteSpace(TBF1.Text) OrElse
           String.IsNullOrWhiteSpace(TBF2.Text) OrElse
           String.IsNullOrWhiteSpace(TBF3.Text) OrElse
           String.IsNullOrWhiteSpace(TBT1.Text) OrElse
           String.IsNullOrWhiteSpace(TBT2.Text) OrElse
           String.IsNullOrWhiteSpace(TBT3.Text) OrElse
           String.IsNullOrWhiteSpace(TBHigh.Text) Then

            ' This grouped check names no box and moves no focus.
            MessageBox.Show("All configuration textboxes (including TBHigh) must be filled before saving!", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        '' ✅ Yahan code already validate ho chuka hai aur sab fields filled hain
        Dim dbPath As String = System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connString As String = $"Data Source={dbPath};Version=3;"
        ' Save karne ke liye data ko ek Dictionary mein store karein
        Dim dataToSave As New Dictionary(Of String, String) From {
            {"From1", TBF1.Text.Trim()},
            {"From2", TBF2.Text.Trim()},
            {"From3", TBF3.Text.Trim()},
            {"To1", TBT1.Text.Trim()},
            {"To2", TBT2.Text.Trim()},
            {"To3", TBT3.Text.Trim()},
            {"SOLID", SOLID.Text.Trim()},
            {"From4", TBSD.Text.Trim()},
            {"Max26", TB26.Text.Trim()},
            {"Max28", TB28.Text.Trim()},
            {"Max87", TB87.Text.Trim()},
            {"HVWAmount", TBHigh.Text.Trim()}
        }

        ' The Using sits outside the Try, so the connection is closed even when the error message
        ' is shown.
        Using conn As New SQLiteConnection(connString)
            Try
                conn.Open()

                ' Har value ke liye "INSERT OR REPLACE" ka istemal
                Dim sql As String = "INSERT OR REPLACE INTO SystemConfig ([Key], [Value]) VALUES (@Key, @Value);"

                ' All twelve keys are written in one transaction. INSERT OR REPLACE overwrites an
                ' existing row only when [Key] conflicts with a unique constraint in SystemConfig.
                Using tran As SQLiteTransaction = conn.BeginTransaction()
                    Using cmd As New SQLiteCommand(sql, conn, tran)
                        For Each item In dataToSave
                            ' One command is reused for every key, so its parameters are cleared
                            ' before each pair is bound.
                            cmd.Parameters.Clear() ' Purane parameters saaf karein
                            cmd.Parameters.AddWithValue("@Key", item.Key)
                            cmd.Parameters.AddWithValue("@Value", item.Value)
                            cmd.ExecuteNonQuery()
                        Next
                    End Using
                    ' Nothing is committed unless all twelve writes succeed. On failure the
                    ' undisposed-commit rollback applies and the error goes to the message box
                    ' below. This handler does not close the form.
                    tran.Commit()
                End Using

                MessageBox.Show("All configuration settings updated successfully!", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Catch ex As Exception
                MessageBox.Show("Error recorded while updating configuration: " & ex.Message, "Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Sub

    'btnImport end

    ' SAVE DATA FUNTION
    Public Sub SaveData()
        ' Database Path
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connString As String = $"Data Source={dbPath};Version=3;"

        ' The grid rows and the settings are written in one transaction, so a failure in either
        ' leaves both unchanged.
        Try
            Using conn As New SQLiteConnection(connString)
                conn.Open()

                ' Transaction start karna
                Using tran As SQLiteTransaction = conn.BeginTransaction()
                    Try
                        ' Only UPDATE is issued here, so a grid row whose Facility ID is not
                        ' already in BOnamesck matches nothing and is not inserted.
                        For Each row As DataGridViewRow In dgvOffices.Rows

                            ' Rows with a Nothing ID are skipped. A DBNull ID is not Nothing, so
                            ' it passes and is matched as "".
                            If Not row.IsNewRow AndAlso row.Cells(0).Value IsNot Nothing Then
                                Dim facilityID As String = row.Cells(0).Value.ToString()
                                Dim boName As String = If(row.Cells(1).Value?.ToString(), "")
                                Dim officeType As String = If(row.Cells(2).Value?.ToString(), "")

                                Dim sqlUpdate As String = "UPDATE BOnamesck SET [Name of the BO] = @NAME, [Office Type] = @TYPE WHERE [Facility ID] = @ID"
                                Using cmd As New SQLiteCommand(sqlUpdate, conn, tran)
                                    cmd.Parameters.AddWithValue("@NAME", boName)
                                    cmd.Parameters.AddWithValue("@TYPE", officeType)
                                    cmd.Parameters.AddWithValue("@ID", facilityID)
                                    cmd.ExecuteNonQuery()
                                End Using
                            End If
                        Next

                        ' Textboxes se system config data save karna
                        Dim dataToSave As New Dictionary(Of String, String) From {
                        {"From1", TBF1.Text.Trim()},
                        {"From2", TBF2.Text.Trim()},
                        {"From3", TBF3.Text.Trim()},
                        {"From4", TBSD.Text.Trim()},
                        {"To1", TBT1.Text.Trim()},
                        {"To2", TBT2.Text.Trim()},
                        {"To3", TBT3.Text.Trim()},
                        {"SOLID", SOLID.Text.Trim()},
                        {"HVWAmount", TBHigh.Text.Trim()}
                                          }

                        ' The dictionary above holds nine keys without Max26, Max28 and Max87, so
                        ' closing leaves those three as last written by btnImport_Click.
                        Dim sqlConfig As String = "INSERT OR REPLACE INTO SystemConfig ([Key], [Value]) VALUES (@Key, @Value);"
                        Using cmdConfig As New SQLiteCommand(sqlConfig, conn, tran)
                            For Each item In dataToSave
                                cmdConfig.Parameters.Clear()
                                cmdConfig.Parameters.AddWithValue("@Key", item.Key)
                                cmdConfig.Parameters.AddWithValue("@Value", item.Value)
                                cmdConfig.ExecuteNonQuery()
                            Next
                        End Using

                        ' Sab kuch theek hai to transaction commit kar dein
                        tran.Commit()

                    Catch ex As Exception
                        ' Agar kuch bhi galat hota hai to puura transaction rollback kar dein
                        tran.Rollback()
                        ' Rolls back before rethrowing, so no half-written rows stay in the
                        ' database, and the outer Catch still sees the failure.
                        Throw ex ' Error ko phir se throw karne se form close logic pakad lega
                    End Try
                End Using
            End Using

        Catch ex As Exception
            ' The wrapped exception reaches BOdata_FormClosing, which reports it and keeps the
            ' form open.
            Throw New Exception("Error saving data: " & ex.Message) ' Taaki form_closing isko pakad sake
        End Try
    End Sub

    'private close
    Private Sub BOdata_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connString As String = $"Data Source={dbPath};Version=3;"

        ' DataGridView ko save karne se pehle hi aakhiri bar lene ki koshish aur validation chalaye
        Try
            ' 1. DataGridView required fields ki validation
            For Each row As DataGridViewRow In dgvOffices.Rows
                ' Values are trimmed, so whitespace-only name or type fails. The ID may be blank,
                ' in which case the message shows an empty Facility ID.
                If Not row.IsNewRow Then
                    Dim facilityID = If(row.Cells(0).Value?.ToString().Trim(), "")
                    Dim boName = If(row.Cells(1).Value?.ToString().Trim(), "")
                    Dim officeType = If(row.Cells(2).Value?.ToString().Trim(), "")

                    If String.IsNullOrEmpty(boName) OrElse String.IsNullOrEmpty(officeType) Then
                        MessageBox.Show("Please enter 'Name of the BO' and 'Office Type' for Facility ID: " & facilityID, "Missing Data", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ' Setting Cancel keeps the form open, and leaving at once skips both the
                        ' config checks and the save.
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            Next

            ' 2. Configuration textboxes ki validation
            If String.IsNullOrWhiteSpace(TBF1.Text) OrElse
               String.IsNullOrWhiteSpace(TBF2.Text) OrElse
               String.IsNullOrWhiteSpace(TBF3.Text) OrElse
               String.IsNullOrWhiteSpace(TBT1.Text) OrElse
               String.IsNullOrWhiteSpace(TBT2.Text) OrElse
               String.IsNullOrWhiteSpace(TBT3.Text) OrElse
               String.IsNullOrWhiteSpace(TBHigh.Text) Then
                ' Only these seven boxes are checked. SOLID and TBSD are still saved by SaveData,
                ' even when blank.
                MessageBox.Show("All configuration textboxes must be filled before closing the form!", "Missing Data", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                e.Cancel = True
            End If

        Catch ex As Exception
            MessageBox.Show("Error during closing data validation: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End Try

        ' Any validation failure or error above has set Cancel, so SaveData is reached only when
        ' every check passed.
        If e.Cancel Then Exit Sub

        Try
            ' Saving happens only after the checks above pass.
            SaveData()
        Catch ex As Exception
            MessageBox.Show("Error saving data during close: " & ex.Message)
            ' Cancelling keeps the edits on screen so the user can correct them and close again.
            e.Cancel = True ' Save fail hui to closing rok do taaki data loss na ho
            Exit Sub
        End Try

    End Sub

    ' Delete selected Office

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'check if any row selected 
        If dgvOffices.SelectedRows.Count > 0 Then

            ' Nothing is deleted unless the user answers Yes.
            Dim res = MessageBox.Show("Are you sure you want to delete the selected office(s)?", "Confirm Deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

            If res = DialogResult.Yes Then
                For Each row As DataGridViewRow In dgvOffices.SelectedRows
                    If Not row.IsNewRow Then

                        Dim id As String = row.Cells(0).Value.ToString()
                        ' Each row is deleted from BOnamesck at once on its own connection, then
                        ' removed from the grid. Because SaveData only updates, the closing save
                        ' does not bring the row back.
                        DeleteFromDatabase(id)

                        ' Delete from Grid
                        dgvOffices.Rows.Remove(row)
                    End If
                Next
            End If
        Else
            MessageBox.Show("Please select a row to delete.", "No Selection", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Deletes every BOnamesck row with the given ID, and an ID with no match deletes nothing.
    ''' Exceptions are not caught here and go to the caller.
    ''' </summary>
    Private Sub DeleteFromDatabase(facilityID As String)
        ' Database Path
        Dim dbPath As String = System.IO.Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connString As String = $"Data Source={dbPath};Version=3;"

        Using conn As New SQLiteConnection(connString)
            Dim sql As String = "DELETE FROM BOnamesck WHERE [Facility ID] = @ID"
            Using cmd As New SQLiteCommand(sql, conn)
                cmd.Parameters.AddWithValue("@ID", facilityID)
                conn.Open()
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click

    End Sub

    'today added for center panel alignment

    Private Sub CenterPanel()
        Panel1.Dock = DockStyle.Fill
        Panel1.Anchor = AnchorStyles.None
        ' Integer division centers the panel; for example, a client width of 1200 and a panel
        ' width of 800 give Left = 200.
        Panel1.Left = (ClientSize.Width - Panel1.Width) \ 2
        Panel1.Top = (ClientSize.Height - Panel1.Height) \ 2

        ' When the panel is taller than the client area, Top would be negative, so it is clamped
        ' to keep the top edge visible.
        If Panel1.Top < 0 Then Panel1.Top = 0
    End Sub

    ''' <summary>
    ''' Re-centers on every resize, including the maximize done at load.
    ''' </summary>
    Private Sub BOdata_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        CenterPanel()

    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub
End Class
