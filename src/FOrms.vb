' Lets the user pick a printer, keeps that choice in a local SQLite table, and prints or opens PDF
' forms stored with the program, one button per form. On load the form maximizes, centers the ATM
' panel, makes sure the PrinterConfig table exists, fills the printer list from the installed
' printers, and then selects the saved printer; the table has to exist before LoadPrinter queries
' it. Each print button passes a base file name to PrintPdfFile, which finds the file under
' supporting_files, renders it with PdfiumViewer and sends it to the chosen printer with the copy
' count from tbnumber. A few buttons pass the name to OpenPdfToDownloads instead, which copies the
' file to the user's Downloads folder and opens it there. All database access reads or writes the
' single PrinterConfig row whose PrinterType is "Forms".
Imports System.Drawing.Printing
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.AccessControl
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports PdfiumViewer
Imports System.Data.SQLite
Imports System.Drawing.Printing.PrintDocument
Imports System.Reflection.Emit
Imports Xceed.Words.NET
Imports System.Security.Policy
Imports zxing

Public Class Forms
    Private BarcodeList As New List(Of String)()
    Private WithEvents pd As New PrintDocument
    Private Sub Forms_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Maximizing raises Resize, and Forms_Resize recenters the panel again, so the explicit
        ' CenterPanel call below only covers the size the form has at that moment.
        WindowState = FormWindowState.Maximized
        ' Center the ATM panel
        CenterPanel()

        'Call CreatePrinterConfigTable to create the printer table
        CreatePrinterConfigTable()
        'Call LoadPrinters to populate printers and call LoadPrinter to show default printer
        LoadPrinters()
        LoadPrinter()

        ' One copy is the default, and PrintPdfFile sets the box back to 1 after each successful
        ' print.
        tbnumber.Text = "1"
    End Sub
    ''' <summary>
    ''' Clearing first keeps repeated calls from adding duplicate entries. The names come straight
    ''' from InstalledPrinters, so they are the same strings PrinterSettings.PrinterName accepts
    ''' when printing.
    ''' </summary>
    Private Sub LoadPrinters()
        CBPrinter.Items.Clear()
        For Each printer As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            CBPrinter.Items.Add(printer)
        Next
    End Sub
    ''' <summary>
    ''' ExecuteScalar returns the first column of the first row, or Nothing when there is no row.
    ''' PrinterType is the primary key, so at most one "Forms" row can match.
    ''' </summary>
    Private Sub LoadPrinter()
        ' SOLLAZA.db sits next to the executable. Opening the connection creates the file if it is
        ' missing, which needs write access to the program folder.
        Dim SOLLAZADatabaseFile As String = Application.StartupPath & "\SOLLAZA.db"
        Dim ConnString As String = "Data Source=" & SOLLAZADatabaseFile & ";Version=3;"
        Using Conn As New SQLiteConnection(ConnString)
            Conn.Open()
            Dim selectQuery As String = "SELECT PrinterName FROM PrinterConfig WHERE PrinterType=@PrinterType"
            Using cmd As New SQLiteCommand(selectQuery, Conn)
                cmd.Parameters.AddWithValue("@PrinterType", "Forms")
                Dim result As Object = cmd.ExecuteScalar()
                ' Nothing means no row has been saved yet; DBNull means a row exists but its
                ' PrinterName is NULL. Both fall through to the default.
                If result IsNot Nothing AndAlso Not IsDBNull(result) Then
                    ' Set printer name if found
                    If CBPrinter.Items.Contains(result.ToString()) Then
                        ' Selecting the item makes SelectedItem non-null, and PrintPdfFile prefers
                        ' SelectedItem. In the branch below only Text is set, so SelectedItem
                        ' stays Nothing and printing uses the text, which IsValid checks at print
                        ' time.
                        CBPrinter.SelectedItem = result.ToString()
                    Else
                        ' If printer doesn't exist in combo list, just show the name
                        CBPrinter.Text = result.ToString()
                    End If
                Else
                    ' Set default value if no printer name is found
                    If CBPrinter.Items.Count > 0 Then
                        ' Falls back to the first installed printer. With no printers installed
                        ' the box stays blank, and PrintPdfFile then asks GetPrinterName for the
                        ' saved value.
                        CBPrinter.SelectedIndex = 0
                    End If
                End If
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Returns the saved "Forms" printer name, or an empty string when no row exists. A NULL
    ''' PrinterName also gives an empty string, because DBNull.ToString returns String.Empty.
    ''' </summary>
    Private Function GetPrinterName() As String
        Dim printerName As String = ""
        Dim SOLLAZADatabaseFile As String = Application.StartupPath & "\SOLLAZA.db"
        Dim ConnString As String = "Data Source=" & SOLLAZADatabaseFile & ";Version=3;"
        Using Conn As New SQLiteConnection(ConnString)
            Conn.Open()
            Dim selectQuery As String = "SELECT PrinterName FROM PrinterConfig WHERE PrinterType='Forms'"
            Using cmd As New SQLiteCommand(selectQuery, Conn)
                Dim result As Object = cmd.ExecuteScalar()
                If result IsNot Nothing Then
                    printerName = result.ToString()
                End If
            End Using
        End Using
        Return printerName
    End Function
    ''' <summary>
    ''' IF NOT EXISTS lets this run on every load without error. Making PrinterType the primary key
    ''' is what lets the INSERT OR REPLACE in BtnSavePrinter_Click overwrite the one "Forms" row
    ''' instead of adding a second one.
    ''' </summary>
    Private Sub CreatePrinterConfigTable()
        Dim SOLLAZADatabaseFile As String = Application.StartupPath & "\SOLLAZA.db"
        Dim ConnString As String = "Data Source=" & SOLLAZADatabaseFile & ";Version=3;"

        Using Conn As New SQLiteConnection(ConnString)
            Conn.Open()
            Dim createTableQuery As String = "CREATE TABLE IF NOT EXISTS PrinterConfig (PrinterType TEXT PRIMARY KEY, PrinterName TEXT)"
            Using cmd As New SQLiteCommand(createTableQuery, Conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' In WinForms, setting Anchor clears Dock, so the panel ends up positioned by hand at Left and
    ''' Top. For example, a client area 1200 wide with an 800-wide panel gives Left = (1200 - 800) \
    ''' 2 = 200.
    ''' </summary>
    Private Sub CenterPanel()
        ' Center the panel in the form
        ATM.Dock = DockStyle.Fill
        ATM.Anchor = AnchorStyles.None
        ' The backslash is integer division, so an odd leftover width rounds down: (1201 - 800) \
        ' 2 = 200.
        ATM.Left = (Me.ClientSize.Width - ATM.Width) \ 2
        ATM.Top = (Me.ClientSize.Height - ATM.Height) \ 2

        ' Ensure the panel does not move out of bounds if the form is resized smaller
        If ATM.Top < 0 Then ATM.Top = 0
    End Sub

    ''' <summary>
    ''' Runs on every size change, including the maximize in Forms_Load, so the panel stays
    ''' centered.
    ''' </summary>
    Private Sub Forms_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        CenterPanel()
    End Sub
    ''' <summary>
    ''' Stores whatever the combo shows, so a typed name that is not in the list is saved too.
    ''' Whether it is a real printer is checked only when printing.
    ''' </summary>
    Private Sub BtnSavePrinter_Click(sender As Object, e As EventArgs) Handles BtnSavePrinter.Click
        ' Validate the printer name
        If CBPrinter.Text.Trim() = "" Then
            MsgBox("Please select a printer.", MsgBoxStyle.Exclamation)
            CBPrinter.Focus()
            Exit Sub
        End If

        ' Save the selected printer to the database
        Dim SOLLAZADatabaseFile As String = Application.StartupPath & "\SOLLAZA.db"
        Dim ConnString As String = "Data Source=" & SOLLAZADatabaseFile & ";Version=3;"
        Using Conn As New SQLiteConnection(ConnString)
            Conn.Open()
            ' Because PrinterType is the primary key, REPLACE deletes the existing "Forms" row and
            ' inserts the new one, so each save overwrites the last.
            Dim insertOrUpdateQuery As String = "INSERT OR REPLACE INTO PrinterConfig (PrinterType, PrinterName) VALUES (@PrinterType, @PrinterName)"
            Using cmd As New SQLiteCommand(insertOrUpdateQuery, Conn)
                cmd.Parameters.AddWithValue("@PrinterType", "Forms")
                cmd.Parameters.AddWithValue("@PrinterName", CBPrinter.Text.Trim())
                cmd.ExecuteNonQuery()

            End Using
        End Using
        MsgBox("Printer saved successfully.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Each print handler below passes a base name without an extension, and PrintPdfFile resolves
    ''' it to a file. Handler names and file names do not always match; for example, SB7C prints
    ''' "Minor" and Button1 prints "ATM".
    ''' </summary>
    Private Sub BtnPrintNomination_Click(sender As Object, e As EventArgs) Handles BtnPrintNomination.Click
        PrintPdfFile("Nomination")
    End Sub

    Private Sub Form97_Click(sender As Object, e As EventArgs) Handles Form97.Click
        PrintPdfFile("Form97")
    End Sub

    Private Sub ECS_Click(sender As Object, e As EventArgs) Handles ECS.Click
        PrintPdfFile("ECS")
    End Sub

    Private Sub DPB_Click(sender As Object, e As EventArgs) Handles DPB.Click
        PrintPdfFile("DPB")
    End Sub

    Private Sub Transfer_Click(sender As Object, e As EventArgs) Handles Transfer.Click
        PrintPdfFile("Transfer")
    End Sub

    Private Sub AT_Click(sender As Object, e As EventArgs) Handles AT.Click
        PrintPdfFile("AT")
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        PrintPdfFile("ATM")
    End Sub

    Private Sub DBT_Click(sender As Object, e As EventArgs) Handles DBT.Click
        PrintPdfFile("DBT")
    End Sub

    Private Sub MSSC_Click(sender As Object, e As EventArgs) Handles MSSC.Click
        PrintPdfFile("MSSC")
    End Sub

    Private Sub Claim_Click(sender As Object, e As EventArgs) Handles Claim.Click
        PrintPdfFile("Claim")
    End Sub

    Private Sub Pledge_Click(sender As Object, e As EventArgs) Handles Pledge.Click
        PrintPdfFile("Pledge")
    End Sub

    Private Sub SB7C_Click(sender As Object, e As EventArgs) Handles SB7C.Click
        PrintPdfFile("Minor")
    End Sub

    Private Sub Form16_Click(sender As Object, e As EventArgs) Handles Form16.Click
        PrintPdfFile("Form16")
    End Sub
    ''' <summary>
    ''' The file is searched in this order: supporting_files\Znext under the startup folder as
    ''' name.pdf, then the same name with no extension, then the same two names under the startup
    ''' folder's parent. For "Form16" the first candidate is
    ''' StartupPath\supporting_files\Znext\Form16.pdf. The not-found message shows only the first
    ''' folder, even when the parent folder was searched as well.
    ''' </summary>
    Private Sub PrintPdfFile(fileName As String)
        Dim baseDir = System.IO.Path.Combine(Application.StartupPath, "supporting_files", "Znext")
        Dim filePath = System.IO.Path.Combine(baseDir, fileName & ".pdf")
        Dim fileExactPath = System.IO.Path.Combine(baseDir, fileName)

        ' If the .pdf version is missing but the exact-name file exists, switch to it
        If Not File.Exists(filePath) AndAlso File.Exists(fileExactPath) Then
            filePath = fileExactPath
        ElseIf Not File.Exists(filePath) Then
            ' Look one level up in supporting_files/Znext
            Dim parentDir = System.IO.Path.Combine(System.IO.Directory.GetParent(Application.StartupPath).FullName, "supporting_files", "Znext")
            Dim parentPdf = System.IO.Path.Combine(parentDir, fileName & ".pdf")
            Dim parentExact = System.IO.Path.Combine(parentDir, fileName)
            If File.Exists(parentPdf) Then
                filePath = parentPdf
            ElseIf File.Exists(parentExact) Then
                filePath = parentExact
            Else
                MessageBox.Show(fileName & " file not found:" & vbCrLf & baseDir, "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        ' Get the selected printer
        Dim targetPrinter As String = If(CBPrinter.SelectedItem IsNot Nothing, CBPrinter.SelectedItem.ToString(), CBPrinter.Text.Trim())
        If String.IsNullOrWhiteSpace(targetPrinter) Then targetPrinter = GetPrinterName()
        If String.IsNullOrWhiteSpace(targetPrinter) Then
            MessageBox.Show("Target printer is not selected or configured.", "Printer Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Read number of copies
        Dim copies As Integer = 1
        ' TryParse sets copies to 0 when parsing fails, so the value has to be reassigned. For
        ' example, "abc" and "0" both become 1, and "150" becomes 99. The cap keeps the CShort
        ' conversion below well inside the Short range.
        If Not Integer.TryParse(tbnumber.Text.Trim(), copies) OrElse copies < 1 Then copies = 1
        If copies > 99 Then copies = 99

        Try
            ' Both Using blocks dispose the PDF and the print document on every exit, including
            ' the Exit Sub on an invalid printer and any exception caught below.
            Using document = PdfiumViewer.PdfDocument.Load(filePath)
                Using printDocument = document.CreatePrintDocument()
                    printDocument.PrinterSettings.PrinterName = targetPrinter
                    ' Assigning an unknown PrinterName does not throw. IsValid is what checks the
                    ' name against the installed printers, so without this check the failure would
                    ' show up only inside Print.
                    If Not printDocument.PrinterSettings.IsValid Then
                        MessageBox.Show("Printer '" & targetPrinter & "' is not available.", "Printer Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    ' Set the number of copies and collate
                    printDocument.PrinterSettings.Copies = CShort(copies)
                    ' With Collate on, three copies of a two-page form come out as 1,2,1,2,1,2
                    ' instead of 1,1,1,2,2,2.
                    printDocument.PrinterSettings.Collate = True

                    ' Set the document name
                    printDocument.DocumentName = fileName

                    ' Set a standard print controller
                    printDocument.PrintController = New StandardPrintController()
                    ' With the StandardPrintController set just above, no page-progress dialog
                    ' appears. Print runs synchronously on the UI thread until the pages are
                    ' spooled.
                    printDocument.Print()
                End Using
            End Using
            ' Reset copies for next print
            tbnumber.Text = "1"
        Catch ex As Exception
            ' The message includes the full exception text, whether the process is 64-bit, and the
            ' path of the PdfiumViewer assembly that was loaded. The native PDFium library has to
            ' match the process bitness for PdfDocument.Load to work.
            MessageBox.Show("Error printing " & fileName & " file:" & vbCrLf & vbCrLf & ex.ToString() & vbCrLf & vbCrLf & "64-bit process: " & Environment.Is64BitProcess.ToString() & vbCrLf & "PDFium wrapper: " & GetType(PdfiumViewer.PdfDocument).Assembly.Location, "Printing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same lookup, printer choice and copy rules as PrintPdfFile, with three
    ''' differences: it shows a bitness message before loading, it checks the printer name with
    ''' IsNullOrEmpty, and on any exception it shows a fixed message.
    ''' </summary>
    Private Sub PrintPdfFileold(fileName As String)
        Dim baseDir = System.IO.Path.Combine(Application.StartupPath, "supporting_files", "Znext")
        Dim filePath = System.IO.Path.Combine(baseDir, fileName & ".pdf")
        Dim fileExactPath = System.IO.Path.Combine(baseDir, fileName)

        ' If the .pdf version is missing but the exact-name file exists, switch to it
        If Not File.Exists(filePath) AndAlso File.Exists(fileExactPath) Then
            filePath = fileExactPath
        ElseIf Not File.Exists(filePath) Then
            ' Look one level up in supporting_files/Znext
            Dim parentDir = System.IO.Path.Combine(System.IO.Directory.GetParent(Application.StartupPath).FullName, "supporting_files", "Znext")
            Dim parentPdf = System.IO.Path.Combine(parentDir, fileName & ".pdf")
            Dim parentExact = System.IO.Path.Combine(parentDir, fileName)
            If File.Exists(parentPdf) Then
                filePath = parentPdf
            ElseIf File.Exists(parentExact) Then
                filePath = parentExact
            Else
                MessageBox.Show(fileName & " file not found in folder: " & vbCrLf & baseDir, "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        ' Get the selected printer
        Dim targetPrinter As String = If(CBPrinter.SelectedItem IsNot Nothing, CBPrinter.SelectedItem.ToString(), CBPrinter.Text.Trim())
        ' IsNullOrEmpty lets a whitespace-only name from GetPrinterName through to the IsValid
        ' check, where PrintPdfFile would have rejected it here.
        If String.IsNullOrEmpty(targetPrinter) Then targetPrinter = GetPrinterName()
        If String.IsNullOrEmpty(targetPrinter) Then
            MessageBox.Show("Target printer is not selected or configured.", "Printer Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Read number of copies
        Dim copies As Integer = 1
        If Not Integer.TryParse(tbnumber.Text.Trim(), copies) OrElse copies < 1 Then copies = 1
        If copies > 99 Then copies = 99

        Try
            ' This box appears on every call, before the PDF is even loaded.
            MessageBox.Show("64-bit process: " & Environment.Is64BitProcess & vbCrLf & "PdfiumViewer loaded from: " & GetType(PdfiumViewer.PdfDocument).Assembly.Location)
            Using document = PdfiumViewer.PdfDocument.Load(filePath)
                Using printDocument = document.CreatePrintDocument()
                    printDocument.PrinterSettings.PrinterName = targetPrinter
                    If Not printDocument.PrinterSettings.IsValid Then
                        MessageBox.Show("Printer '" & targetPrinter & "' is not available.", "Printer Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    ' Set the number of copies and collate
                    printDocument.PrinterSettings.Copies = CShort(copies)
                    printDocument.PrinterSettings.Collate = True

                    ' Set the document name
                    printDocument.DocumentName = fileName

                    ' Set a standard print controller
                    printDocument.PrintController = New StandardPrintController()
                    printDocument.Print()
                End Using
            End Using
            ' Reset copies for next print
            tbnumber.Text = "1"
        Catch ex As Exception
            ' The same text is shown for every exception, including a PDF load or print failure on
            ' a file that does exist.
            MessageBox.Show("Error printing. File not found ")
        End Try
    End Sub

    Private Sub Extension_Click(sender As Object, e As EventArgs) Handles Extension.Click
        PrintPdfFile("Extension")
    End Sub
    ''' <summary>
    ''' Uses the same file lookup as PrintPdfFile, then copies the file into UserProfile\Downloads
    ''' and opens the copy with the shell's default handler. Overwrite is on, so clicking again
    ''' replaces the earlier copy. If the Downloads folder is missing, the copy throws and the catch
    ''' reports it.
    ''' </summary>
    Private Sub OpenPdfToDownloads(fileName As String)
        Dim baseDir = System.IO.Path.Combine(Application.StartupPath, "supporting_files", "Znext")
        Dim filePath = System.IO.Path.Combine(baseDir, fileName & ".pdf")
        Dim fileExactPath = System.IO.Path.Combine(baseDir, fileName)

        ' If the .pdf version is missing but the exact-name file exists, switch to it
        If Not File.Exists(filePath) AndAlso File.Exists(fileExactPath) Then
            filePath = fileExactPath
        ElseIf Not File.Exists(filePath) Then
            ' Look one level up in supporting_files/Znext
            Dim parentDir = System.IO.Path.Combine(System.IO.Directory.GetParent(Application.StartupPath).FullName, "supporting_files", "Znext")
            Dim parentPdf = System.IO.Path.Combine(parentDir, fileName & ".pdf")
            Dim parentExact = System.IO.Path.Combine(parentDir, fileName)
            If File.Exists(parentPdf) Then
                filePath = parentPdf
            ElseIf File.Exists(parentExact) Then
                filePath = parentExact
            Else
                MessageBox.Show(fileName & " file not found in folder: " & vbCrLf & baseDir, "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        ' Copy the PDF to the Downloads folder
        Dim downloadsPath As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "Downloads")
        ' A file found without an extension gets ".pdf" added to the copy's name, so the shell
        ' opens it with a PDF handler. For example, "OLD Records" becomes "OLD Records.pdf". A
        ' name that already ends in .pdf, in any letter case, is kept unchanged.
        Dim tempFileName As String = If(Path.GetExtension(filePath).Equals(".pdf", StringComparison.OrdinalIgnoreCase), Path.GetFileName(filePath), Path.GetFileName(filePath) & ".pdf")
        Dim tempFilePath As String = System.IO.Path.Combine(downloadsPath, tempFileName)

        Try
            ' Copy the file to the Downloads folder
            File.Copy(filePath, tempFilePath, True)

            ' Open the file with the default PDF viewer or browser
            Dim startInfo As New ProcessStartInfo() With {
                .FileName = tempFilePath,
                .UseShellExecute = True
            }
            ' UseShellExecute has to be True to open a document through its file association.
            ' Without it, Process.Start tries to run the PDF as an executable.
            Process.Start(startInfo)
        Catch ex As Exception
            MessageBox.Show("Error opening " & fileName & " file: " & ex.Message, "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Button2, Button6 and Button7 open their PDFs through OpenPdfToDownloads, so they ignore the
    ''' printer and copy settings.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        OpenPdfToDownloads("CBS")
    End Sub

    Private Sub Revival_Click(sender As Object, e As EventArgs) Handles Revival.Click
        PrintPdfFile("Revival")
    End Sub

    Private Sub FPB_Click(sender As Object, e As EventArgs) Handles FPB.Click
        PrintPdfFile("FPB")
    End Sub

    ''' <summary>
    ''' Button3, Button4 and Button5 print the "Leave", "Good" and "PLI" files through the same path
    ''' as the other print buttons.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        PrintPdfFile("Leave")
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        PrintPdfFile("Good")
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        PrintPdfFile("PLI")
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        OpenPdfToDownloads("OLD Records")
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        OpenPdfToDownloads("POSB")
    End Sub
End Class
