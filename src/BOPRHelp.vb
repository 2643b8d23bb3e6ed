''' <summary>Help for the BO PR watch register (BOPRR).</summary>
Public Class BOPRHelp
    Inherits HelpPage

    ''' <summary>
    ''' Fills the page with fixed help text only. Nothing is read from the database or the
    ''' configuration, so this text has to be edited by hand when the save rules change.
    ''' </summary>
    Public Sub New()
        Text = "Help - BO PR Monitoring System"
        ' Assigning Lines replaces the whole text, one array item per line, and the empty strings
        ' give blank lines between sections. Step 5 follows the save checks: the next receipt must
        ' be one above the book's highest, and a new book must start at 1 once the previous book
        ' reached its maximum.
        txtHelp.Lines = {
            "BEFORE YOU START",
            "- Enter the BO names and the receipts per book for SB26, SB28 and MS87 (Max26, Max28, Max87) in Office Configuration on the home page.",
            "- Enter moves to the next field. After entering the receipt number, press Enter 2 times to save.",
            "",
            "RECEIPTS USED (SB26, SB28 and MS87 tabs)",
            "1. Select the office: type 1, 2 or 3 to pick the 1st, 2nd or 3rd office in the list.",
            "2. Type the day of the transaction (DD-MM-YYYY, no future date).",
            "3. Enter the receipt number. The book number is filled in; check it.",
            "4. Remarks: Used, or Cancelled for a receipt registered under Receipts Cancellation.",
            "5. Save. The receipt must follow the last one of the office (no gaps, no repeats), the date cannot be earlier than the last receipt, and a new book starts at receipt 1 only after the previous book is complete.",
            "6. 'Delete last receipt entry from Table' removes the last entry after asking.",
            "",
            "RECEIPTS CANCELLATION",
            "1. Select the PR book type and the office, enter the cancelled receipt number and the book number, and click Save. When that receipt is entered in its tab, its remarks must be Cancelled.",
            "2. 'Delete last receipt entry from Table' removes the last cancelled entry.",
            "",
            "REPORTS",
            "- Select the office, enter the From and To dates in DD-MM-YYYY and click 'Generate Report' for the BO PR Index Register in Excel."
        }
    End Sub
End Class
