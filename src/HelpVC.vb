''' <summary>Help for BO voucher checking (Form2) and SO/HO voucher checking (SOV).</summary>
Public Class HelpVC
    Inherits HelpPage

    ''' <summary>
    ''' As in HelpHVW, the implicit base constructor runs first. This body only sets the title and
    ''' the text, so every instance shows the same content for both BO and SO/HO voucher checking.
    ''' </summary>
    Public Sub New()
        ' One title covers both modules because the text below has a section for each.
        Text = "Help - BO and SO Voucher Checking"
        ' Lines replaces the text with one line per element. Empty strings split it into three
        ' sections: shared setup, then the BO steps, then the SO/HO steps. The BO and SO/HO steps
        ' are each numbered from 1 independently, so adding or removing a step means renumbering
        ' only within its own section. The last element follows a blank line, outside both
        ' numbered lists, so it reads as applying to both modules rather than as a further step of
        ' either.
        txtHelp.Lines = {
            "BEFORE YOU START",
            "- Enter the BO names in Office Configuration on the home page. The module asks for them when none are saved.",
            "- Up to 200 transaction dates are kept for BO and for SO. When the home page refuses to open the module, use 'Delete Old SO and BO Trans Data'.",
            "",
            "BO VOUCHER CHECKING",
            "1. Click 'Select LOT Folder' and choose the folder where the day's reports are saved. The folder is remembered.",
            "2. Download the 'Long Book Detailed Report - SDP & AO' (Today or Previous Day) in Excel and save it in the LOT folder as REPORT or REPORTMIS (.xls or .xlsx). Any other report gives 'Report mismatch'.",
            "3. Click 'Get BO Transactions'. The transactions of the report date are stored; importing the same date again replaces them.",
            "4. If new offices are found, the office list opens: enter their names and save. Then click 'Get BO Transactions' again: the report is imported once more and the vouchers show the office names.",
            "5. The voucher page shows one voucher at a time. Check it against the paper voucher and press Enter for the next one.",
            "6. Close the voucher page before importing again.",
            "7. To check an earlier day, enter its date in DD-MM-YYYY and click 'Fetch Old Trascation data'.",
            "8. 'Show BO Transactions' opens the vouchers of the last import or fetch again.",
            "9. IPPB: save the IPPB Cash Management Detailed Report (S.No-4, all offices) in the LOT folder with a name starting with IPPB and click 'Get IPPB Transactions'. The office-wise totals are shown in the grid.",
            "",
            "SO/HO VOUCHER CHECKING",
            "1. Click 'Select LOT Folder' and choose the LOT folder.",
            "2. Download the 'Long Book Detailed report - BRN' (Today or Previous Day) in Excel and save it in the LOT folder as SOREPORT (.xls or .xlsx). Any other report is refused.",
            "3. Click 'Get SO Transactions'. Bulk RD, closure, cheque and ECS entries are merged and the day's transactions are stored; the voucher page opens.",
            "4. Check each voucher and press Enter for the next one. Close the voucher page before importing again.",
            "5. To check an earlier day, enter its date in DD-MM-YYYY and click 'Fetch Old Trascation data'.",
            "6. 'Show SO Transactions' opens the vouchers of the last import or fetch again.",
            "7. RD DI month and DI calculator: enter the date of opening (DD-MM-YYYY), the denomination and the passbook balance (a multiple of the denomination) and click 'Calculate'. It shows the month paid up to, the months due (at most 6), the amount due and the default fee.",
            "",
            "'Generate COC/COP/MAP' opens the COC, COP and MAP letters page."
        }
    End Sub
End Class
