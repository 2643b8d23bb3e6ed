' Lets the user edit twenty passbook print settings, which are stored as key/value rows in the
' PassbookPrintConfig5A table of the SOLLAZA.db file beside the executable. On load, LoadSettings
' reads every row and copies each recognised value into its text box. On save, BtnSave_Click
' rejects blank boxes and then non-numeric ones. Only when both checks pass does it write each box
' back through SaveConfig, on one shared connection and command.
Imports System.Data.SQLite
Imports System.IO

Public Class PBSize5A
    Private Sub BtnImport_Click(sender As Object, e As EventArgs)

    End Sub
    Private Sub PBSize5A_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The boxes are filled before the form is shown, and a key with no row leaves its box
        ' holding the design-time text.
        LoadSettings()


    End Sub
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
        Dim connectionString As String = "Data Source=" & dbPath & ";Version=3;"

        ' --- validate inputs ---
        For Each grp As Control In Me.Controls
            For Each ctrl As Control In grp.Controls
                If TypeOf ctrl Is TextBox AndAlso Trim(ctrl.Text) = "" Then
                    MessageBox.Show(ctrl.Name & " cannot be blank.", "SOLLAZA Help",
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ctrl.Focus()
                    Exit Sub
                End If
            Next
        Next

        ' --- every saved value must be a number in the current locale ---
        Dim number As Double
        ' This list must stay in step with the SaveConfig calls below and the Case lines in
        ' LoadSettings, so a new box needs an entry in all three.
        For Each tb As TextBox In {TBPW, TBPH, TBPR, TBPX, TBPY, TBOL, TBOT, TBOW, TBOH, TBAL, TBAT, TBAW, TBAH, TBSL, TBST, TBSW, TBSH, TBOF, TBAF, TBSF}
            ' TryParse uses the current culture, as Double.Parse in SaveConfig does, so a box that
            ' passes here cannot make that later call throw.
            If Not Double.TryParse(tb.Text, number) Then
                MessageBox.Show(tb.Name & " must be a number.", "SOLLAZA Help",
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                tb.Focus()
                Exit Sub
            End If
        Next

        ' --- save data to DB ---
        Using conn As New SQLiteConnection(connectionString)
            ' No transaction is opened, so each UPDATE commits on its own and an exception
            ' part-way leaves the earlier keys already saved.
            conn.Open()

            ' Only existing rows are updated, so a key with no row changes nothing, raises no
            ' error, and the success message still appears.
            Dim query As String =
            "UPDATE PassbookPrintConfig5A SET ConfigValue=@Value WHERE ConfigKey=@Key"

            ' One command serves all twenty keys; for example, TBPW holding "210" runs the update
            ' with @Value = 210.0 and @Key = "PageWidth".
            Using cmd As New SQLiteCommand(query, conn)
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

        MessageBox.Show("Settings saved successfully.", "SOLLAZA Help",
                        MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub
    Private Sub SaveConfig(cmd As SQLiteCommand, key As String, value As String)
        ' AddWithValue appends, so without this clear the parameters from the previous key would
        ' pile up on the shared command.
        cmd.Parameters.Clear()
        ' The value is read with the current locale's decimal sign, the same one used when
        ' the settings are loaded. BtnSave_Click has already checked that it is a number.
        cmd.Parameters.AddWithValue("@Value", Double.Parse(value))
        cmd.Parameters.AddWithValue("@Key", key)
        cmd.ExecuteNonQuery()
    End Sub
    Private Sub LoadSettings()

        ' This builds the same file path as BtnSave_Click, by plain concatenation instead of
        ' Path.Combine.
        Dim dbPath = Application.StartupPath & "\SOLLAZA.db"
        Dim cs = "Data Source=" & dbPath & ";Version=3;"

        Using conn As New SQLiteConnection(cs)
            conn.Open()

            Dim sql = "SELECT ConfigKey, ConfigValue FROM PassbookPrintConfig5A"

            Using cmd As New SQLiteCommand(sql, conn)
                Using rd = cmd.ExecuteReader()
                    While rd.Read()
                        ' Keys that match no Case are skipped, and if a key appears in several
                        ' rows, the last row read wins.
                        Dim key = rd("ConfigKey").ToString()
                        Select Case key
                            ' A NULL ConfigValue shows as a blank box, which BtnSave_Click refuses
                            ' to save until it is filled.
                            Case "PageWidth" : TBPW.Text = rd("ConfigValue").ToString()
                            Case "PageHeight" : TBPH.Text = rd("ConfigValue").ToString()
                            Case "RightMargin" : TBPR.Text = rd("ConfigValue").ToString()
                            Case "OffsetX" : TBPX.Text = rd("ConfigValue").ToString()
                            Case "OffsetY" : TBPY.Text = rd("ConfigValue").ToString()
                            Case "OfficeLeft" : TBOL.Text = rd("ConfigValue").ToString()
                            Case "OfficeTop" : TBOT.Text = rd("ConfigValue").ToString()
                            Case "OfficeWidth" : TBOW.Text = rd("ConfigValue").ToString()
                            Case "OfficeHeight" : TBOH.Text = rd("ConfigValue").ToString()
                            Case "AccountLeft" : TBAL.Text = rd("ConfigValue").ToString()
                            Case "AccountTop" : TBAT.Text = rd("ConfigValue").ToString()
                            Case "AccountWidth" : TBAW.Text = rd("ConfigValue").ToString()
                            Case "AccountHeight" : TBAH.Text = rd("ConfigValue").ToString()
                            Case "SchemeLeft" : TBSL.Text = rd("ConfigValue").ToString()
                            Case "SchemeTop" : TBST.Text = rd("ConfigValue").ToString()
                            Case "SchemeWidth" : TBSW.Text = rd("ConfigValue").ToString()
                            Case "SchemeHeight" : TBSH.Text = rd("ConfigValue").ToString()
                            Case "FontOffice" : TBOF.Text = rd("ConfigValue").ToString()
                            Case "FontAccount" : TBAF.Text = rd("ConfigValue").ToString()
                            Case "FontScheme" : TBSF.Text = rd("ConfigValue").ToString()
                        End Select
                    End While
                End Using
            End Using
        End Using

    End Sub


End Class
