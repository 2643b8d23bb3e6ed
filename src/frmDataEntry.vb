Imports System.Data.SQLite

Public Class frmDataEntry
    ' Stores the database connection string to be established elsewhere
    Public Property ConnectionString As String

    ' Tracks if the user successfully finished editing and clicked Save
    Private IsSaved As Boolean = False

#Region "Form Load & Database Table Setup"

    Private Sub frmDataEntry_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Restrict extra rows and lock grid appearance formatting
        With dgvCorrections
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        End With

        Call CenterPanel()

        ' Parse table layout and query mismatched rows
        LoadMismatchedRows()
    End Sub

    Private Sub LoadMismatchedRows()
        Try
            Using con As New SQLiteConnection(ConnectionString)
                con.Open()
                ' IS NOT compares NULL as a value, so a row with only one of DLT or MDLT NULL is
                ' listed.
                Dim sql As String = "SELECT AccountNo, Name, Amount, DLT, MDLT, BAT FROM TempTrans WHERE DLT IS NOT MDLT"

                Using adp As New SQLiteDataAdapter(sql, con)
                    Dim dt As New DataTable()
                    adp.Fill(dt)

                    ' Blank out any left-over values for correction fields prior to entry
                    For Each r As DataRow In dt.Rows
                        ' Both correction fields start empty so the save check rejects every row
                        ' until staff type a new value; only the save UPDATE writes to the table.
                        r("BAT") = DBNull.Value
                        r("MDLT") = DBNull.Value
                    Next

                    dgvCorrections.DataSource = dt

                    ' Apply appearance formatting and header instructions
                    With dgvCorrections
                        ' Only MDLT and BAT stay editable.
                        .Columns("AccountNo").ReadOnly = True
                        .Columns("Name").ReadOnly = True
                        .Columns("Amount").ReadOnly = True
                        .Columns("DLT").ReadOnly = True

                        .Columns("MDLT").HeaderCell.Value = "Enter MDLT (Date)*"
                        .Columns("BAT").HeaderCell.Value = "Enter BAT (Balance)*"
                    End With
                End Using
            End Using
        Catch ex As Exception
            MsgBox("Error loading corrections layout: " & ex.Message, MsgBoxStyle.Critical)
            ' Nothing was loaded, so there is nothing to save; the window may be closed and the
            ' letters are not produced.
            btnSaveCorrections.Enabled = False
            IsSaved = True
        End Try
    End Sub

#End Region

#Region "Row Data Saving Scripts"

    Private Sub btnSaveCorrections_Click(sender As Object, e As EventArgs) Handles btnSaveCorrections.Click
        ' Ensure all entry boxes have text populated before commencing execution path
        For Each gridRow As DataGridViewRow In dgvCorrections.Rows
            ' A grid with no rows passes this check, so saving commits nothing and closes the
            ' window.
            If gridRow.Cells("MDLT").Value Is DBNull.Value OrElse
               String.IsNullOrEmpty(gridRow.Cells("MDLT").Value?.ToString()) OrElse
               gridRow.Cells("BAT").Value Is DBNull.Value OrElse
               String.IsNullOrEmpty(gridRow.Cells("BAT").Value?.ToString()) Then

                MsgBox("All row entries for MDLT and BAT fields must be completed before saving.", MsgBoxStyle.Exclamation, "Missing Data")
                Return
            End If
        Next

        Try
            Using con As New SQLiteConnection(ConnectionString)
                con.Open()

                ' All rows are written in one transaction; an exception before Commit leaves every
                ' row unchanged and IsSaved False.
                Using trans As SQLiteTransaction = con.BeginTransaction()
                    Dim sql As String = "UPDATE TempTrans SET MDLT = @mdlt, BAT = @bat WHERE AccountNo = @acc"

                    Using cmd As New SQLiteCommand(sql, con, trans)
                        cmd.Parameters.Add("@mdlt", DbType.String)
                        cmd.Parameters.Add("@bat", DbType.String)
                        cmd.Parameters.Add("@acc", DbType.String)

                        For Each gridRow As DataGridViewRow In dgvCorrections.Rows
                            ' The check above guarantees Value is not Nothing here.
                            cmd.Parameters("@mdlt").Value = gridRow.Cells("MDLT").Value.ToString().Trim()
                            cmd.Parameters("@bat").Value = gridRow.Cells("BAT").Value.ToString().Trim()
                            ' The update matches on AccountNo, so rows sharing an account number
                            ' each overwrite all of them, and the last row written wins.
                            cmd.Parameters("@acc").Value = gridRow.Cells("AccountNo").Value.ToString().Trim()
                            cmd.ExecuteNonQuery()
                        Next
                    End Using
                    trans.Commit()
                End Using
            End Using

            ' Record the successful correction state
            Me.IsSaved = True

            ' Confirmation notification
            MsgBox("Data corrections saved successfully! Resuming letter generation...", MsgBoxStyle.Information)

            ' Close out the correction window; ShowDialog returns OK
            Me.DialogResult = DialogResult.OK

        Catch ex As Exception
            MsgBox("Database error updating entries: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

#End Region

#Region "Form Control State"

    Private Sub frmDataEntry_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' IsSaved is set only after Commit, so every close, from the title bar too, is cancelled
        ' until a save succeeds.
        If Me.IsSaved = False Then
            MsgBox("You cannot close this window until all missing BAT and MDLT records are filled and saved.", MsgBoxStyle.Critical, "Action Required")
            e.Cancel = True
        End If
    End Sub

#End Region

    Private Sub CenterPanel()
        ' Anchor the panel dynamically to the center
        Panel1.Dock = DockStyle.Fill
        ' Setting Anchor clears the Dock set just above, so the panel keeps its own size and is
        ' placed by the Left/Top arithmetic below.
        Panel1.Anchor = AnchorStyles.None

        ' Calculate coordinates to center panel horizontally and vertically
        Panel1.Left = (Me.ClientSize.Width - Panel1.Width) \ 2
        ' With a 1400-wide client and the 1184-wide panel, Left is (1400 - 1184) \ 2 = 108.
        Panel1.Top = (Me.ClientSize.Height - Panel1.Height) \ 2

        ' Safeguard frame push limits for very low screen resolutions
        If Panel1.Top < 0 Then Panel1.Top = 0
    End Sub

    Private Sub Form3_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Call CenterPanel()
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub
End Class
