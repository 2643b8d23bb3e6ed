''' <summary>
''' Exercises the passbook stock form against a freshly reset database. It checks that receipts and
''' issues land in two ledger tables, Pbstock for SB5 and Pbstock1 for SB5A, each carrying a running
''' Balance. Every test resets the database, drives the form inside one block and then reads rows
''' back with SQL to confirm what was stored. Ledger rows hold the date twice, as dd-MM-yyyy text in
''' Date and as yyyy-MM-dd in Date1, so seeded rows fill both.
''' </summary>
Public Class PBStockTests
    ''' <summary>
    ''' Matches the dd-MM-yyyy text expected in the Date column and in the form's messages, so
    ''' expected strings can be built from it.
    ''' </summary>
    Private Shared ReadOnly Today As String = DateTime.Today.ToString("dd-MM-yyyy")

    ''' <summary>
    ''' Seeds an opening receipt as SNo 1 of the named ledger; count fills both Receipt and Balance
    ''' because a first row's balance equals its receipt, and AccType holds the invoice INV1.
    ''' </summary>
    Private Shared Sub Receipt(table As String, count As Integer)
        UI.Sql("INSERT INTO " & table & " (SNo, Date, Date1, NewAccount, FreshPB, Scheme, AccType, OfficeName, Receipt, Balance) VALUES (1, @p0, @p1, '', '', '', 'INV1', 'HO', @p2, @p2)",
               Today, DateTime.Today.ToString("yyyy-MM-dd"), count)
    End Sub

    <Fact>
    Public Sub ReceivingPassbooksAddsThemToTheSb5AndSb5aLedgers()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim f = UI.ShowTab(UI.Open(Of PBStock)(), "TabPage3")
                   UI.Type(f, "TB2", "HO Lucknow") : UI.Type(f, "TB3", "INV-7") : UI.Type(f, "TB4", "50")
                   UI.Click(f, "btn87")
                   UI.Type(f, "TB22", "HO Lucknow") : UI.Type(f, "TB33", "INV-8") : UI.Type(f, "TB44", "25")
                   UI.Click(f, "Button12")
                   ' Both save buttons are expected to show the same confirmation, so it must
                   ' appear exactly twice.
                   Assert.Equal(2, UI.Seen.Where(Function(s) s = "Passbook receipt saved successfully.").Count())
               End Sub)
        ' The invoice from TB3 is expected in AccType; on an empty ledger the balance equals the
        ' 50 received.
        Assert.Equal("1|" & Today & "|INV-7|HO Lucknow|50|50", String.Join("|", UI.Sql("SELECT SNo, Date, AccType, OfficeName, Receipt, Balance FROM Pbstock").Rows(0).ItemArray))
        Assert.Equal("INV-8|25|25", String.Join("|", UI.Sql("SELECT AccType, Receipt, Balance FROM Pbstock1").Rows(0).ItemArray))
    End Sub

    <Fact>
    Public Sub IssuingAPassbookTakesOneFromTheStockOnceForEachNewAccount()
        UI.FreshDb()
        UI.Sql("INSERT INTO BOnamesck ([Facility ID], [Name of the BO], [Office Type]) VALUES ('BO21309111001', 'Rampur BO', 'BO')")
        UI.Run(Sub()
                   Dim f = UI.Open(Of PBStock)()
                   UI.Type(f, "CBOffice1", "Rampur BO") : UI.Type(f, "TBacc", "020012345678")
                   ' No receipt row exists yet, so there is no balance to draw from and the issue
                   ' is expected to be refused.
                   UI.Click(f, "btn26")
                   Assert.NotNull(UI.Said("Opening Passbook Balance is not available"))
                   Receipt("Pbstock", 5)
                   ' The first press after seeding issues one book (balance 5 to 4); the second
                   ' press for the same account on the same day is expected to be refused.
                   UI.Click(f, "btn26")
                   UI.Click(f, "btn26")
                   Assert.NotNull(UI.Said("Passbook already issued for this account number on " & Today))
                   Receipt("Pbstock1", 3)
                   UI.ShowTab(f, "TabPage5")
                   UI.Type(f, "CBOffice2", "Rampur BO") : UI.Type(f, "TBacc1", "TD445566")
                   UI.Click(f, "Button10")
                   ' Row 0 is the receipt of 3, so the issue is row 1 with balance 3 - 1 = 2; an
                   ' account starting TD is expected under the scheme "TD - 1 Year".
                   Dim shown = UI.C(Of DataGridView)(f, "DgvSB5A").Rows(1)
                   Assert.Equal("TD445566|TD - 1 Year|2", shown.Cells("NewAccount").Value & "|" & shown.Cells("Scheme").Value & "|" & shown.Cells("Balance").Value)
               End Sub)
        ' Single proves the refused duplicate added no second row; the stored balance is 5 - 1 =
        ' 4.
        Assert.Equal("Rampur BO|SB|NEW PB|4", String.Join("|", UI.Sql("SELECT OfficeName, Scheme, AccType, Balance FROM Pbstock WHERE NewAccount = '020012345678'").Rows.Cast(Of DataRow).Single().ItemArray))
    End Sub

    <Fact>
    Public Sub CorrectingTheLedgerSavesGridEditsAndDeletesAnEntry()
        UI.FreshDb()
        Receipt("Pbstock", 10)
        UI.Sql("INSERT INTO Pbstock (SNo, Date, Date1, NewAccount, FreshPB, Scheme, AccType, OfficeName, Receipt, Balance) VALUES (2, @p0, @p1, '0200111', '', 'SB', 'NEW PB', 'Rampur BO', 0, 9)", Today, DateTime.Today.ToString("yyyy-MM-dd"))
        UI.Run(Sub()
                   Dim f = UI.Open(Of PBStock)()
                   Dim grid = UI.C(Of DataGridView)(f, "DgvSB5")
                   grid.Focus()
                   grid.CurrentCell = grid.Rows(1).Cells("NewAccount")
                   grid.BeginEdit(True)
                   grid.EditingControl.Text = "0200999"
                   grid.EndEdit()
                   ' Row 0, the receipt, is left current, and the later delete acts on it.
                   grid.CurrentCell = grid.Rows(0).Cells("Date")
                   UI.Click(f, "BtnSaveDgvSB5Changes")
                   Assert.NotNull(UI.Said("Grid changes saved"))
                   Assert.Equal(1, UI.Sql("SELECT * FROM Pbstock WHERE NewAccount = '0200999'").Rows.Count)
                   grid.CurrentCell = grid.Rows(0).Cells("Date")
                   UI.Click(f, "BtnDeleteLastReceipt")
                   Assert.NotNull(UI.Said("Record deleted and stock recalculated"))
               End Sub)
        ' Once the receipt is gone, the issue row is renumbered SNo 1 and recalculated to 0 - 1 =
        ' -1, and its edited account survives.
        Assert.Equal("1|0200999|-1", String.Join("|", UI.Sql("SELECT SNo, NewAccount, Balance FROM Pbstock").Rows.Cast(Of DataRow).Single().ItemArray))
    End Sub

    <Fact>
    Public Sub SchemesAreAddedOnceAndDeleted()
        UI.FreshDb()
        UI.Run(Sub()
                   Dim f = UI.Open(Of PBStock)()
                   UI.C(Of ComboBox)(f, "ComboBox5").SelectedItem = "SB5A"
                   UI.Type(f, "TBSM", "MSSC")
                   UI.Click(f, "Button2")
                   UI.Click(f, "Button2")
                   Assert.NotNull(UI.Said("This scheme already exists"))
                   Assert.Equal(1, UI.Sql("SELECT * FROM Schemes WHERE Type = 'SB5A' AND Scheme = 'MSSC'").Rows.Count)
                   Dim grid = UI.C(Of DataGridView)(f, "DataGridView2")
                   grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) Convert.ToString(r.Cells("Scheme").Value) = "PPF").Cells(1)
                   UI.Click(f, "BtnDeleteScheme")
                   Assert.NotNull(UI.Said("Scheme deleted successfully"))
               End Sub)
        Assert.Equal(0, UI.Sql("SELECT * FROM Schemes WHERE Scheme = 'PPF'").Rows.Count)
        Assert.Equal(12, UI.Sql("SELECT * FROM Schemes").Rows.Count)
    End Sub

    <Fact>
    Public Sub ExportWritesTheStockRegisterOfTheChosenPeriod()
        UI.FreshDb()
        Receipt("Pbstock", 25)
        ' This 2020 issue row falls outside the chosen period.
        UI.Sql("INSERT INTO Pbstock (SNo, Date, Date1, NewAccount, Receipt, Balance) VALUES (2, '01-01-2020', '2020-01-01', '0200111', 0, 24)")
        Dim file = Path.Combine(Path.GetTempPath(), "pb" & Guid.NewGuid().ToString("N") & ".xlsx")
        UI.Run(Sub()
                   Dim f = UI.ShowTab(UI.Open(Of PBStock)(), "TabPage4")
                   ' Starting three days back covers today's receipt.
                   UI.Type(f, "TBFrom", DateTime.Today.AddDays(-3).ToString("dd-MM-yyyy"))
                   UI.Answer(file)
                   UI.Click(f, "Button7")
                   Assert.NotNull(UI.Said("Excel file created successfully"))
               End Sub)
        Using wb As New ClosedXML.Excel.XLWorkbook(file)
            Dim ws = wb.Worksheet(1)
            Assert.Equal("SB5 PASSBOOK STOCK REGISTER", ws.Cell("A1").GetString())
            Assert.Equal("SNo|Date|NewAccount|FreshPB|Scheme|AccType|OfficeName|Receipt|Balance", String.Join("|", ws.Range("A4:I4").Cells().Select(Function(c) c.GetString())))
            Assert.Equal(DateTime.Today, ws.Cell("B5").GetDateTime())
            ' I5 expects 24, not the stored 25, so the 2020 issue still counts toward the balance
            ' even though its row is left out.
            Assert.Equal("INV1|HO|25|24", String.Join("|", {"F5", "G5", "H5", "I5"}.Select(Function(a) ws.Cell(a).GetString())))
            ' Only one ledger row falls in the period, so row 6 stays empty.
            Assert.True(ws.Cell("A6").IsEmpty())
        End Using
    End Sub
End Class
