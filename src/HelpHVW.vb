''' <summary>Help for BO high value withdrawal memos (BOHVW).</summary>
Public Class HelpHVW
    Inherits HelpPage

    ''' <summary>
    ''' The base HelpPage constructor runs implicitly before this body, so the title and text set
    ''' here are applied on top of what the base sets up. Every new instance starts with the same
    ''' content.
    ''' </summary>
    Public Sub New()
        ' The title names the module that the page describes. HelpVC follows the same pattern with
        ' its own title.
        Text = "Help - BO High Value Withdrawal Memos"
        ' Assigning Lines replaces the whole text at once, with one array element per displayed
        ' line. Empty strings give the blank lines between the capitalised section headings. The
        ' numbered steps must stay in this order because step 4 sends the user back to step 3 to
        ' choose the same file again.
        txtHelp.Lines = {
            "BEFORE YOU START",
            "- Enter the BO names and the HVW amount in Office Configuration on the home page.",
            "",
            "GENERATING MEMOS",
            "1. Click '1.Delete Old Address Data' and answer Yes. The old Last Balance addresses are removed.",
            "2. Click '2.Import Address from Last Balance CSV file' and choose the Last Balance CSV file. Names and addresses are copied.",
            "3. Generate the HFTR report as a text file with Delivery Channel 'SDP', GL code '30001', Part Transaction Type 'D' and the HVW amount as the low amount. Click '3.Select the Text file -Generated through HFTR' and choose it. Any other file is refused.",
            "4. If an address is missing, the list opens: type the name and address and click 'Save Address Data'. If new offices are found, the office list opens: enter their names and save. In either case click '3.Select the Text file -Generated through HFTR' again and choose the same file, so that the memo details are filled in.",
            "5. Click '4.Generate HVW Data'. The memos are saved for the financial year (records already saved are not added again) and the memo page opens.",
            "6. On the memo page, change the first memo number if needed, then generate the half margin memos and the letter to the IP.",
            "",
            "AFTER THE MEMOS",
            "- 'Update Verification Result': enter the date of receipt and the result for one memo or a range of memos, and the reminder dates.",
            "- 'Show HVW Master Data': shows all memos and exports them to Excel.",
            "- To delete the memos of one day, enter the memo date in DD-MM-YYYY and click 'Delete HVW Data'."
        }
    End Sub
End Class
