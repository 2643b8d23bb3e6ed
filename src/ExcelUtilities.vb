' Each wired button handler copies a bundled zip archive from the "supporting_files" folder under
' the application's startup folder to a path the user picks, then reports either success or the
' exception message. Every handler repeats the same steps: check the source exists, open a save
' dialog suggesting the same file name, copy with overwrite, reset attributes, confirm. The
' handlers share no state; each builds its own dialog. The Load handler does nothing.
Imports System.Data.SQLite
Imports System.IO
Public Class ExcelUtilities

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click

        ' Built from Application.StartupPath, so the source is found next to the executable
        ' whatever the current directory is.
        Dim originalFilePath As String = Path.Combine(Application.StartupPath, "supporting_files", "SODA Master 1.9.zip")

        ' Checking first gives a specific message and returns before any dialog opens; a file
        ' removed after this check still ends in the Catch below.
        If Not File.Exists(originalFilePath) Then
            MessageBox.Show("The file 'SODA Master 1.9.zip' was not found in the application path.", "File Missing", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If


        ' The suggested name matches the source archive, and the filter limits the dialog to .zip
        ' names.
        Dim aaSaveFileDialog As New SaveFileDialog With {
        .Filter = "Zip Files (*.zip)|*.zip",
        .FileName = "SODA Master 1.9.zip"
    }


        ' Cancelling the dialog skips everything, so nothing is copied and no message appears.
        If aaSaveFileDialog.ShowDialog() = DialogResult.OK Then
            Try

                ' Passing True replaces an existing file at the chosen path instead of throwing
                ' IOException.
                File.Copy(originalFilePath, aaSaveFileDialog.FileName, True)


                ' Clearing attributes drops any carried over from the source, such as read-only,
                ' so the user can later edit or delete the copy.
                File.SetAttributes(aaSaveFileDialog.FileName, FileAttributes.Normal)

                MessageBox.Show("File downloaded successfully to: " & vbCrLf & aaSaveFileDialog.FileName, "Download Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                ' Any failure from the copy or attribute reset, for example denied access or a
                ' locked target, is shown here rather than propagated.
                MessageBox.Show("An error occurred during download: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    Private Sub Excel_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click

        ' Same steps as Button10_Click, for a different archive.
        Dim originalFilePath As String = Path.Combine(Application.StartupPath, "supporting_files", "VP and COD Register.zip")

        If Not File.Exists(originalFilePath) Then
            MessageBox.Show("The file 'VP and COD Register.zip' was not found in the application path.", "File Missing", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If


        Dim aaSaveFileDialog As New SaveFileDialog With {
        .Filter = "Zip Files (*.zip)|*.zip",
        .FileName = "VP and COD Register.zip"
    }


        If aaSaveFileDialog.ShowDialog() = DialogResult.OK Then
            Try

                File.Copy(originalFilePath, aaSaveFileDialog.FileName, True)


                File.SetAttributes(aaSaveFileDialog.FileName, FileAttributes.Normal)

                MessageBox.Show("File downloaded successfully to: " & vbCrLf & aaSaveFileDialog.FileName, "Download Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show("An error occurred during download: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Same steps as Button10_Click, for a different archive.
        Dim originalFilePath As String = Path.Combine(Application.StartupPath, "supporting_files", "Silent Acc report.zip")

        If Not File.Exists(originalFilePath) Then
            MessageBox.Show("The file 'Silent Acc report.zip' was not found in the application path.", "File Missing", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If


        Dim aaSaveFileDialog As New SaveFileDialog With {
        .Filter = "Zip Files (*.zip)|*.zip",
        .FileName = "Silent Acc report.zip"
    }


        If aaSaveFileDialog.ShowDialog() = DialogResult.OK Then
            Try

                File.Copy(originalFilePath, aaSaveFileDialog.FileName, True)


                File.SetAttributes(aaSaveFileDialog.FileName, FileAttributes.Normal)

                MessageBox.Show("File downloaded successfully to: " & vbCrLf & aaSaveFileDialog.FileName, "Download Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show("An error occurred during download: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' No Handles clause ties this method to a control event, so it runs only if attached
    ''' elsewhere.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs)
        ' Unlike the other handlers, this path omits supporting_files, so the archive must sit
        ' directly in the startup folder.
        Dim originalFilePath As String = Path.Combine(Application.StartupPath, "SO HVW 1.3.zip")

        If Not File.Exists(originalFilePath) Then
            MessageBox.Show("The file 'SO HVW 1.3.zip' was not found in the application path.", "File Missing", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If


        Dim aaSaveFileDialog As New SaveFileDialog With {
        .Filter = "Zip Files (*.zip)|*.zip",
        .FileName = "SO HVW 1.3.zip"
    }


        If aaSaveFileDialog.ShowDialog() = DialogResult.OK Then
            Try

                File.Copy(originalFilePath, aaSaveFileDialog.FileName, True)


                File.SetAttributes(aaSaveFileDialog.FileName, FileAttributes.Normal)

                MessageBox.Show("File downloaded successfully to: " & vbCrLf & aaSaveFileDialog.FileName, "Download Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show("An error occurred during download: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub
End Class
