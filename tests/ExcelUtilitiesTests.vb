''' <summary>
''' Checks that three download buttons of ExcelUtilities each copy a packaged zip from
''' supporting_files to the path given to the save dialog, byte for byte.
''' </summary>
Public Class ExcelUtilitiesTests
    <Fact>
    Public Sub DownloadButtonsCopyTheirPackagedZipToTheChosenPlace()
        UI.FreshDb()
        ' A new folder per run, so the copies cannot meet files left by earlier runs.
        Dim dest = Path.Combine(Path.GetTempPath(), "utilities-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dest)
        Dim packages = {("Button10", "SODA Master 1.9.zip"), ("Button12", "VP and COD Register.zip"), ("Button1", "Silent Acc report.zip")}
        UI.Run(Sub()
                   Dim f = UI.Open(Of ExcelUtilities)()
                   For Each p In packages
                       ' Answers are used in order, so one path is queued just before each click
                       ' for the file dialog it opens.
                       UI.Answer(Path.Combine(dest, "copy of " & p.Item2))
                       UI.Click(f, p.Item1)
                       Assert.NotNull(UI.Said("downloaded successfully to: " & vbCrLf & Path.Combine(dest, "copy of " & p.Item2)))
                   Next
               End Sub)
        For Each p In packages
            Assert.Equal(File.ReadAllBytes(Path.Combine(UI.Dir, "supporting_files", p.Item2)), File.ReadAllBytes(Path.Combine(dest, "copy of " & p.Item2)))
        Next
    End Sub
End Class
