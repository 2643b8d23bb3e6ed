Public Class Probe
    <Fact>
    Public Sub Dialogs()
        UI.Run(Sub()
                   UI.Answer(DialogResult.No, "hello", "/tmp/x.txt", "/tmp")
                   Dim r = MessageBox.Show("question?", "t", MessageBoxButtons.YesNo)
                   Assert.Equal(DialogResult.No, r)
                   Dim s = InputBox("Enter:", "t")
                   Assert.Equal("hello", s)
                   Dim sfd As New SaveFileDialog With {.FileName = "a.txt"}
                   Assert.Equal(DialogResult.OK, sfd.ShowDialog())
                   Assert.Equal("/tmp/x.txt", sfd.FileName)
                   Dim fb As New FolderBrowserDialog
                   Assert.Equal(DialogResult.OK, fb.ShowDialog())
                   Assert.Equal("/tmp", fb.SelectedPath)
                   MessageBox.Show("plain")
               End Sub)
        Assert.Equal({"question?", "plain"}, UI.Seen.ToArray())
    End Sub
End Class
