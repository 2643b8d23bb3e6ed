Public Class BarcodeTests
    <Fact>
    Public Sub SavePrinterStoresTheLabelPrinter()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim f = UI.Open(Of Barcode)()
                   UI.C(Of ComboBox)(f, "CBPrinter").Text = "PDF"
                   UI.Click(f, "BtnSavePrinter")
                   Assert.NotNull(UI.Said("Printer saved successfully"))
               End Sub)
        Assert.Equal("PDF", CStr(UI.Sql("SELECT PrinterName FROM PrinterConfig WHERE PrinterType = 'Barcode'").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub PrintPutsTheLabelsOfTheAccountsOnOnePage()
        UI.FreshDb()
        Dim accounts = {"0123456789", "4455667788", "998877665544"}
        Dim since = DateTime.Now
        UI.Run(Sub()
                   Dim f = UI.Open(Of Barcode)()
                   UI.Click(f, "BtnPrint")
                   Assert.NotNull(UI.Said("Enter at least one barcode"))
                   UI.Type(f, "TbBarcode1", accounts(0))
                   UI.Type(f, "TbBarcode3", accounts(1))
                   UI.Type(f, "TbBarcode5", accounts(2))
                   UI.Click(f, "BtnPrint")
                   Assert.NotNull(UI.Said("not configured"))
                   UI.C(Of ComboBox)(f, "CBPrinter").SelectedItem = "PDF"
                   UI.Click(f, "BtnSavePrinter")
                   UI.Click(f, "BtnPrint")
               End Sub)
        Dim pdf = Printed.WaitFor(accounts(2), since)
        Assert.Equal(1, Printed.Pages(pdf))
        Assert.Equal(3, Printed.Images(pdf))
        Dim text = Printed.Text(pdf)
        Assert.True(text.IndexOf(accounts(0)) < text.IndexOf(accounts(1)) AndAlso text.IndexOf(accounts(1)) < text.IndexOf(accounts(2)), text)
    End Sub
End Class

''' <summary>Reads back what the CUPS printer PDF printed: each job lands as a PDF in ~/PDF.</summary>
Friend Module Printed
    Public Function Text(pdf As String) As String
        Return Run("pdftotext", "-layout """ & pdf & """ -")
    End Function

    Public Function Pages(pdf As String) As Integer
        Return CInt(System.Text.RegularExpressions.Regex.Match(Run("pdfinfo", """" & pdf & """"), "Pages:\s+(\d+)").Groups(1).Value)
    End Function

    Public Function Images(pdf As String) As Integer
        Return Run("pdfimages", "-list """ & pdf & """").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length - 2
    End Function

    ''' <summary>The first PDF written since the given time whose text holds mark; waits up to 30 seconds for it.</summary>
    Public Function WaitFor(mark As String, since As DateTime) As String
        Dim folder = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        For i = 1 To 60
            If Directory.Exists(folder) Then
                For Each pdf In Directory.GetFiles(folder, "*.pdf").Where(Function(p) File.GetLastWriteTime(p) >= since.AddSeconds(-1)).OrderBy(Function(p) File.GetLastWriteTime(p))
                    If Text(pdf).Contains(mark) Then Return pdf
                Next
            End If
            Threading.Thread.Sleep(500)
        Next
        Throw New Exception("nothing printed holding " & mark)
    End Function

    Private Function Run(exe As String, args As String) As String
        Using p = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo(exe, args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim out = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return out
        End Using
    End Function
End Module
