''' <summary>
''' Drives the Barcode form through the harness. Saving a chosen printer must write a PrinterConfig
''' row of type Barcode. Printing must refuse an empty form and then an unsaved printer before it
''' puts three typed account labels on one PDF page. Printed reads that PDF back from the CUPS
''' printer folder.
''' </summary>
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
        ' Read only after Run returns, when every form of the run has been disposed.
        Assert.Equal("PDF", CStr(UI.Sql("SELECT PrinterName FROM PrinterConfig WHERE PrinterType = 'Barcode'").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub PrintPutsTheLabelsOfTheAccountsOnOnePage()
        UI.FreshDb()
        ' The third account has 12 digits and is typed last, and WaitFor uses it as the mark that
        ' finds the PDF.
        Dim accounts = {"0123456789", "4455667788", "998877665544"}
        ' Taken before the run, so WaitFor only looks at PDFs written since then, less one second.
        Dim since = DateTime.Now
        UI.Run(Sub()
                   Dim f = UI.Open(Of Barcode)()
                   UI.Click(f, "BtnPrint")
                   Assert.NotNull(UI.Said("Enter at least one barcode"))
                   ' Boxes 1, 3 and 5 are filled with gaps between them, and the labels are
                   ' expected in box order on a single page.
                   UI.Type(f, "TbBarcode1", accounts(0))
                   UI.Type(f, "TbBarcode3", accounts(1))
                   UI.Type(f, "TbBarcode5", accounts(2))
                   UI.Click(f, "BtnPrint")
                   ' On a fresh database no printer has been saved yet, so printing is refused.
                   Assert.NotNull(UI.Said("not configured"))
                   UI.C(Of ComboBox)(f, "CBPrinter").SelectedItem = "PDF"
                   UI.Click(f, "BtnSavePrinter")
                   UI.Click(f, "BtnPrint")
               End Sub)
        Dim pdf = Printed.WaitFor(accounts(2), since)
        Assert.Equal(1, Printed.Pages(pdf))
        ' Three images, one per label, as counted from the pdfimages -list output.
        Assert.Equal(3, Printed.Images(pdf))
        Dim text = Printed.Text(pdf)
        ' IndexOf order checks that the labels appear in the order typed, and the page text is the
        ' failure message.
        Assert.True(text.IndexOf(accounts(0)) < text.IndexOf(accounts(1)) AndAlso text.IndexOf(accounts(1)) < text.IndexOf(accounts(2)), text)
    End Sub
End Class
