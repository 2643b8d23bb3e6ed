''' <summary>Help for BO interest posting and the special error book (SplEB).</summary>
Public Class SPEB
    Inherits HelpPage

    ''' <summary>
    ''' VB calls the parameterless HelpPage constructor before these lines run, so anything the base
    ''' class sets up is already in place here. Nothing else runs, so the page shows only fixed
    ''' text.
    ''' </summary>
    Public Sub New()
        ' The caption is set here, so the base class's title is replaced for this page.
        Text = "Help - BO Interest Posting Monitoring System"
        ' Assigning Lines replaces any earlier text. Each array element becomes one displayed
        ' line, in array order. The empty strings give the blank lines between the four sections,
        ' so a new section needs a "" entry before its heading to stay visually separate.
        txtHelp.Lines = {
            "IMPORT AND DATA ENTRY",
            "1. Click 'Set Financial Year and Import Last Balance CSV Reports'.",
            "2. Click 'Initialise Previous Financial Year', select the previous financial year (on 20.04.2026 it is 2025-2026), enter the first SB or SSA account opened on or after March 11 of the current year, and click 'Save Previous Financial Year'.",
            "3. Click 'Select Last Balance CSV Files' and choose the Last Balance CSV reports of the offices.",
            "4. Data entry: enter the date of receipt, then each passbook's account number and press Enter. A passbook already received shows its date.",
            "5. 'Bulk import of date of receipt' takes a CSV with the account number in column A and the date of receipt in column B.",
            "",
            "REPORTS",
            "1. Select the office and the financial year. Close all Excel files before generating reports.",
            "2. 'Generate the List of PBs not received for interest posting' and 'Generate list of PBs Received-If Required' give Excel lists.",
            "3. 'Generate letter to IP' writes the letter to the Inspector of Posts.",
            "4. 'Import Transactions from Text File 1.SB 2.SSA': choose the SB and SSA transaction files. Then 'Generate List- Transaction made - But not received for interest Posting' gives the Word list.",
            "5. Enter the designation, office name and pincode and click 'Generate letter to Depositors'. Letters come from supporting_files\Template.rtf, with a CSV for bulk booking. Mismatched BAT/MDLT dates are asked for first.",
            "6. 'Generate Special Error Book' works only after the letters have been generated the same day.",
            "",
            "MASTER DATA",
            "- 'Show Master Data' shows the imported accounts; 'Export to Excel' exports them.",
            "- 'ClearMaster' wipes all tables after the admin password.",
            "",
            "UPDATE SPL ERROR BOOK",
            "- Enter the RL number and the date of receipt for every row and click 'Save Data'. 'Export to Excel' exports the error book."
        }
    End Sub
End Class
