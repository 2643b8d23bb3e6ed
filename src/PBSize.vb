' Shows and edits passbook print layout settings, which are stored as key/value rows in the
' PassbookPrintConfig table of SOLLAZA.db in the application's startup folder. On load,
' LoadSettings copies each known key's value into its matching text box, and a model picture is
' shown for reference. Saving first rejects blank or non-numeric input, then writes one row per
' key through a single reused command. Saving only updates rows that already exist, so a key with
' no row stays absent.
Imports System.Data.SQLite
Imports System.IO

Public Class PBSize
    Private Sub BtnImport_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub PBSize_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The text boxes are filled before the form appears, so a later save writes back the
        ' stored values unless the user edits them.
        LoadSettings()
        Me.PictureBox1.Image = My.Resources.PBModel
        ' Zoom scales the picture to fit the box while keeping its aspect ratio.
        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        PictureBox1.Visible = True
        PictureBox1.BringToFront()
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"

        ' This checks only two levels: each control on the form and that control's direct
        ' children. A TextBox placed directly on the form, or nested deeper, is not checked here.
        ' The first blank box found is focused, and the save stops before the database is touched.
        For Each container As Control In Me.Controls
            For Each ctrl As Control In container.Controls
                If TypeOf ctrl Is TextBox AndAlso Trim(ctrl.Text) = "" Then
                    MessageBox.Show($"{ctrl.Name} cannot be blank.", "SOLLAZA Help", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ctrl.Focus()
                    Return
                End If
            Next
        Next

        ' Every saved value must be a number in the current locale.
        Dim number As Double
        ' The array order decides which bad box is reported first. Every value is checked before
        ' the connection opens, so Double.Parse in SaveConfig cannot fail partway through the
        ' writes.
        For Each tb As TextBox In {TBPW, TBPH, TBPR, TBPX, TBPY, TBOL, TBOT, TBOW, TBOH, TBAL, TBAT, TBAW, TBAH, TBSL, TBST, TBSW, TBSH, TBOF, TBAF, TBSF}
            If Not Double.TryParse(tb.Text, number) Then
                MessageBox.Show($"{tb.Name} must be a number.", "SOLLAZA Help", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                tb.Focus()
                Return
            End If
        Next

        ' The Using blocks close the command and connection even if an update throws. The updates
        ' are not wrapped in a transaction, so an exception after some calls leaves the earlier
        ' keys saved.
        Using conn As New SQLiteConnection(connectionString)
            conn.Open()

            ' If no row has a given ConfigKey, this UPDATE changes zero rows. The row count is not
            ' read, so the success message still appears.
            Dim updateQuery As String = "UPDATE PassbookPrintConfig SET ConfigValue=@Value WHERE ConfigKey=@Key"

            Using cmd As New SQLiteCommand(updateQuery, conn)
                SaveConfig(cmd, "PageWidth", TBPW.Text)
                SaveConfig(cmd, "PageHeight", TBPH.Text)
                SaveConfig(cmd, "RightMargin", TBPR.Text)
                SaveConfig(cmd, "OffsetX", TBPX.Text)
                SaveConfig(cmd, "OffsetY", TBPY.Text)

                SaveConfig(cmd, "OfficeLeft", TBOL.Text)
                SaveConfig(cmd, "OfficeTop", TBOT.Text)
                SaveConfig(cmd, "OfficeWidth", TBOW.Text)
                SaveConfig(cmd, "OfficeHeight", TBOH.Text)

                SaveConfig(cmd, "AccountLeft", TBAL.Text)
                SaveConfig(cmd, "AccountTop", TBAT.Text)
                SaveConfig(cmd, "AccountWidth", TBAW.Text)
                SaveConfig(cmd, "AccountHeight", TBAH.Text)

                SaveConfig(cmd, "SchemeLeft", TBSL.Text)
                SaveConfig(cmd, "SchemeTop", TBST.Text)
                SaveConfig(cmd, "SchemeWidth", TBSW.Text)
                SaveConfig(cmd, "SchemeHeight", TBSH.Text)
                SaveConfig(cmd, "FontOffice", TBOF.Text)
                SaveConfig(cmd, "FontAccount", TBAF.Text)
                SaveConfig(cmd, "FontScheme", TBSF.Text)
            End Using
        End Using

        MessageBox.Show("Settings saved successfully.", "SOLLAZA Help", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub SaveConfig(cmd As SQLiteCommand, key As String, value As String)
        ' The same command is reused for all twenty keys. Without Clear, each call would add
        ' further @Value and @Key parameters: the second call would carry four parameters, and the
        ' third six.
        cmd.Parameters.Clear()
        ' The value is read with the current locale's decimal sign, the same one used when the
        ' settings are loaded. BtnSave_Click has already checked that it is a number.
        cmd.Parameters.AddWithValue("@Value", Double.Parse(value))
        cmd.Parameters.AddWithValue("@Key", key)
        ' Each call runs one UPDATE, which makes twenty statements per save.
        cmd.ExecuteNonQuery()
    End Sub

    Private Sub LoadSettings()
        ' This must be the same SOLLAZA.db that BtnSave_Click writes to.
        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString As String = $"Data Source={dbPath};Version=3;"

        Using conn As New SQLiteConnection(connectionString)
            conn.Open()

            ' Every row is read. Row order does not matter because each key fills a single box.
            ' Keys not named below are ignored. A box whose key has no row keeps the text it
            ' already had.
            Dim selectQuery As String = "SELECT ConfigKey, ConfigValue FROM PassbookPrintConfig"

            Using cmd As New SQLiteCommand(selectQuery, conn)
                Using reader As SQLiteDataReader = cmd.ExecuteReader()
                    While reader.Read()
                        ' Each row is matched by its exact key string.
                        Dim key As String = reader("ConfigKey").ToString()

                        Select Case key
                            Case "PageWidth"
                                ' When ConfigValue comes back as a Double, ToString formats it in
                                ' the current locale. For example, 12.5 shows as "12,5" under a
                                ' comma-decimal locale, and that text parses back to 12.5 under
                                ' the same locale on save.
                                TBPW.Text = reader("ConfigValue").ToString()
                            Case "PageHeight"
                                TBPH.Text = reader("ConfigValue").ToString()
                            Case "RightMargin"
                                TBPR.Text = reader("ConfigValue").ToString()
                            Case "OffsetX"
                                TBPX.Text = reader("ConfigValue").ToString()
                            Case "OffsetY"
                                TBPY.Text = reader("ConfigValue").ToString()

                            Case "OfficeLeft"
                                TBOL.Text = reader("ConfigValue").ToString()
                            Case "OfficeTop"
                                TBOT.Text = reader("ConfigValue").ToString()
                                TBOT.Text = reader("ConfigValue").ToString()
                                TBOT.Text = reader("ConfigValue").ToString()
                            Case "OfficeWidth"
                                TBOW.Text = reader("ConfigValue").ToString()
                            Case "OfficeHeight"
                                TBOH.Text = reader("ConfigValue").ToString()

                            Case "AccountLeft"
                                TBAL.Text = reader("ConfigValue").ToString()
                            Case "AccountTop"
                                TBAT.Text = reader("ConfigValue").ToString()
                            Case "AccountWidth"
                                TBAW.Text = reader("ConfigValue").ToString()
                            Case "AccountHeight"
                                TBAH.Text = reader("ConfigValue").ToString()

                            Case "SchemeLeft"
                                TBSL.Text = reader("ConfigValue").ToString()
                            Case "SchemeTop"
                                TBST.Text = reader("ConfigValue").ToString()
                            Case "SchemeWidth"
                                TBSW.Text = reader("ConfigValue").ToString()
                            Case "SchemeHeight"
                                TBSH.Text = reader("ConfigValue").ToString()

                            ' The three font keys are handled like the layout keys, as plain
                            ' numeric text in their boxes.
                            Case "FontOffice"
                                TBOF.Text = reader("ConfigValue").ToString()
                            Case "FontAccount"
                                TBAF.Text = reader("ConfigValue").ToString()
                            Case "FontScheme"
                                TBSF.Text = reader("ConfigValue").ToString()
                        End Select
                    End While
                End Using
            End Using
        End Using
    End Sub


End Class
