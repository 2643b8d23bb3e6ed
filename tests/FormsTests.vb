''' <summary>
''' Tests the Forms module. It covers saving the printer to PrinterConfig as type Forms, printing a
''' blank form a set number of times to the CUPS PDF printer, and copying a reference PDF into the
''' user's Downloads folder.
''' </summary>
Public Class FormsTests
    <Fact>
    Public Sub SavePrinterStoresTheFormsPrinter()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim f = UI.Open(Of Forms)()
                   UI.C(Of ComboBox)(f, "CBPrinter").SelectedItem = "PDF"
                   UI.Click(f, "BtnSavePrinter")
                   Assert.NotNull(UI.Said("Printer saved successfully"))
               End Sub)
        Assert.Equal("PDF", CStr(UI.Sql("SELECT PrinterName FROM PrinterConfig WHERE PrinterType = 'Forms'").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub PrintPrintsTheChosenBlankFormTheGivenNumberOfTimes()
        UI.FreshDb()
        Dim since = DateTime.Now
        UI.Run(Sub()
                   Dim f = UI.Open(Of Forms)()
                   UI.C(Of ComboBox)(f, "CBPrinter").SelectedItem = "PDF"
                   ' Three copies are asked for; after printing, the count box is reset to 1.
                   UI.Type(f, "tbnumber", "3")
                   ' WaitFor below finds this job by the text Minor.pdf within it.
                   UI.Click(f, "SB7C")
                   Assert.Equal("1", UI.C(Of TextBox)(f, "tbnumber").Text)
               End Sub)
        Dim pdf = Printed.WaitFor("Minor.pdf", since)
        ' Three pages from three copies of a form whose text reads Page 1 of 1.
        Assert.Equal(3, Printed.Pages(pdf))
        Assert.Contains("Page 1 of 1", Printed.Text(pdf))
    End Sub

    <Fact>
    Public Sub ReferenceDocumentIsCopiedToDownloadsAndOpened()
        UI.FreshDb()
        Dim copy = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "Downloads", "OLD Records.pdf")
        Directory.CreateDirectory(Path.GetDirectoryName(copy)) ' every Windows profile has one
        ' Deleted first, so the comparison below sees a new copy.
        File.Delete(copy)
        UI.Run(Sub()
                   Dim f = UI.Open(Of Forms)()
                   UI.Click(f, "Button6")
                   ' No message box is expected when the copy succeeds.
                   Assert.Empty(UI.Seen)
               End Sub)
        Assert.Equal(File.ReadAllBytes(Path.Combine(UI.Dir, "supporting_files", "Znext", "OLD Records.pdf")), File.ReadAllBytes(copy))
    End Sub
End Class
