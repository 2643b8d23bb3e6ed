''' <summary>
''' Starts processes as System.Diagnostics.Process does, for the program's own calls to Process. Where the
''' platform is not Windows, a document or folder started through the shell is handed to the desktop's opener
''' (xdg-open), because Mono's shell start refuses documents; programs started by name go on as before.
''' </summary>
Public Class Process
    Public Shared Function Start(startInfo As System.Diagnostics.ProcessStartInfo) As System.Diagnostics.Process
        Dim target As String = startInfo.FileName
        If startInfo.UseShellExecute AndAlso Environment.OSVersion.Platform = PlatformID.Unix AndAlso
            (System.IO.File.Exists(target) OrElse System.IO.Directory.Exists(target)) Then
            Return System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo("xdg-open", """" & target.Replace("\"c, "/"c) & """") With {.UseShellExecute = False})
        End If
        Return System.Diagnostics.Process.Start(startInfo)
    End Function

    Public Shared Function Start(fileName As String, Optional arguments As String = "") As System.Diagnostics.Process
        Return Start(New System.Diagnostics.ProcessStartInfo(fileName, arguments))
    End Function

    Public Shared Function GetProcessesByName(processName As String) As System.Diagnostics.Process()
        Return System.Diagnostics.Process.GetProcessesByName(processName)
    End Function
End Class
