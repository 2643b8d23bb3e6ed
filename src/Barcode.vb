' A Windows Forms screen that prints up to five Code 128 barcodes, each with its text beneath it,
' on a printer whose name is stored in a SQLite table keyed by printer type. On load it makes sure
' the PrinterConfig table exists, fills the printer combo box with the installed printers, then
' preselects the saved "Barcode" printer. Saving writes the combo text under the "Barcode" key and
' replaces any earlier row. Printing gathers the non-blank text boxes into BarcodeList, which the
' print-page handler reads to draw one row per entry on a single page. The printer used is the one
' read back from the database, not the current combo selection.
Imports System.Data.SQLite
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports ZXing
Imports ZXing.Common
Imports System.Drawing.Printing

Public Class Barcode
    ''' <summary>
    ''' Rebuilt by BtnPrint_Click just before each print and read by ExecutePrintPage; holds
    ''' trimmed, non-blank entries in text-box order.
    ''' </summary>
    Private BarcodeList As New List(Of String)
    Private WithEvents pd As New PrintDocument()

    Private Sub Barcode_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        CenterPanel()
        ' Order matters: the table must exist before LoadPrinter queries it, and LoadPrinters must
        ' fill the items before LoadPrinter checks them with Contains.
        CreatePrinterConfigTable()
        LoadPrinters()
        LoadPrinter()

        ' The first four boxes accept 15 characters and the fifth accepts 20.
        TbBarcode1.MaxLength = 15
        TbBarcode2.MaxLength = 15
        TbBarcode3.MaxLength = 15
        TbBarcode4.MaxLength = 15
        TbBarcode5.MaxLength = 20
    End Sub
    Private Sub LoadPrinters()
        CBPrinter.Items.Clear()
        For Each printer As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            CBPrinter.Items.Add(printer)
        Next
    End Sub
    ''' <summary>
    ''' A saved name that is no longer installed is still shown as combo text rather than dropped.
    ''' With no saved row, the first installed printer is selected, or nothing if none are
    ''' installed.
    ''' </summary>
    Private Sub LoadPrinter()
        Dim dbpath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim connstr As String = "Data Source=" & dbpath & ";Version=3;"
        Using con As New SQLiteConnection(connstr)
            con.Open()
            Dim sql As String = "SELECT PrinterName FROM PrinterConfig WHERE PrinterType=@PrinterType"
            Using cmd As New SQLiteCommand(sql, con)
                cmd.Parameters.AddWithValue("@PrinterType", "Barcode")
                Dim result As Object = cmd.ExecuteScalar()
                If result IsNot Nothing AndAlso Not IsDBNull(result) Then
                    Dim printerName As String = result.ToString()
                    If CBPrinter.Items.Contains(printerName) Then
                        CBPrinter.SelectedItem = printerName
                    Else
                        CBPrinter.Text = printerName
                    End If
                Else
                    If CBPrinter.Items.Count > 0 Then
                        CBPrinter.SelectedIndex = 0
                    End If
                End If
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Returns an empty string when no "Barcode" row exists, which BtnPrint_Click treats as not
    ''' configured.
    ''' </summary>
    Private Function GetPrinterName() As String
        Dim checkprinter As String = ""
        Dim dbpath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim connstr As String = "Data Source=" & dbpath & ";Version=3;"
        Using conn As New SQLiteConnection(connstr)
            conn.Open()
            Dim printercheckquery As String = "SELECT PrinterName FROM PrinterConfig WHERE PrinterType='Barcode'"
            Using cmd As New SQLiteCommand(printercheckquery, conn)
                Dim result = cmd.ExecuteScalar()
                If result IsNot Nothing Then checkprinter = result.ToString()
            End Using
        End Using
        Return checkprinter
    End Function
    Private Sub CreatePrinterConfigTable()
        Dim dbpath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim connstr As String = "Data Source=" & dbpath & ";Version=3;"
        Using con As New SQLiteConnection(connstr)
            con.Open()
            ' PrinterType is the primary key, so each type has at most one row; this is what lets
            ' INSERT OR REPLACE in BtnSavePrinter_Click overwrite the earlier choice.
            Dim sql As String = "CREATE TABLE IF NOT EXISTS PrinterConfig (PrinterType TEXT PRIMARY KEY, PrinterName TEXT)"
            Using cmd As New SQLiteCommand(sql, con)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
    Private Sub BtnPrint_Click(sender As Object, e As EventArgs) Handles BtnPrint.Click
        BarcodeList.Clear()
        If Not String.IsNullOrWhiteSpace(TbBarcode1.Text) Then BarcodeList.Add(TbBarcode1.Text.Trim())
        If Not String.IsNullOrWhiteSpace(TbBarcode2.Text) Then BarcodeList.Add(TbBarcode2.Text.Trim())
        If Not String.IsNullOrWhiteSpace(TbBarcode3.Text) Then BarcodeList.Add(TbBarcode3.Text.Trim())
        If Not String.IsNullOrWhiteSpace(TbBarcode4.Text) Then BarcodeList.Add(TbBarcode4.Text.Trim())
        If Not String.IsNullOrWhiteSpace(TbBarcode5.Text) Then BarcodeList.Add(TbBarcode5.Text.Trim())
        If BarcodeList.Count = 0 Then
            MessageBox.Show("Enter at least one barcode.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Printing uses the saved printer, so a combo change that has not been saved has no effect
        ' here.
        Dim BarcodePrinterName As String = GetPrinterName()
        If String.IsNullOrEmpty(BarcodePrinterName) Then
            MessageBox.Show("Barcode printer is not configured in the database.", "Printer Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Try
            Using doc As New PrintDocument()
                doc.PrinterSettings.PrinterName = BarcodePrinterName
                ' IsValid is false when the name does not match a printer the system can reach.
                If Not doc.PrinterSettings.IsValid Then
                    MessageBox.Show("The printer '" & BarcodePrinterName & "' is invalid or not accessible.", "Printer Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                ' The handler is attached only for this one document and detached after Print
                ' returns.
                AddHandler doc.PrintPage, AddressOf ExecutePrintPage
                doc.Print()
                RemoveHandler doc.PrintPage, AddressOf ExecutePrintPage
            End Using
        Catch ex As Exception
            MessageBox.Show("Error printing barcode: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Everything goes on one page. Each barcode is rendered at 300x40 and scaled down into a
    ''' 180x20 box at x=10, and its text is drawn 22 below that. Rows are 55 apart, so five entries
    ''' start at y=15, 70, 125, 180 and 235.
    ''' </summary>
    Private Sub ExecutePrintPage(sender As Object, e As PrintPageEventArgs)
        Try
            Dim yPos As Integer = 15
            For Each barcode As String In BarcodeList
                Dim writer As New ZXing.BarcodeWriter
                writer.Format = ZXing.BarcodeFormat.CODE_128
                writer.Options = New ZXing.Common.EncodingOptions() With {
                    .Width = 300,
                    .Height = 40,
                    .Margin = 0,
                    .PureBarcode = True
                }

                Using bmp As Bitmap = writer.Write(barcode)
                    e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    e.Graphics.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
                    e.Graphics.DrawImage(bmp, 10, yPos, 180, 20)
                End Using

                Using font As New Drawing.Font("Arial", 12, FontStyle.Regular)
                Dim textSize = e.Graphics.MeasureString(barcode, font)
                Dim leftMargin As Integer = 10
                Dim availableWidth As Integer = 180
                ' This centres the text under the 180-wide barcode. For example, text measuring
                ' 100 wide gives xPos = 10 + (180 - 100) / 2 = 50.
                Dim xPos As Single = leftMargin + (availableWidth - textSize.Width) / 2
                e.Graphics.DrawString(barcode, font, Brushes.Black, xPos, yPos + 22)
                End Using

                yPos += 55
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
        ' Set to False, so any number of entries still prints as a single page.
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Setting Anchor after Dock clears the docking, so the panel keeps its own size and is centred
    ''' by hand; Top is kept at 0 when the form is shorter than the panel.
    ''' </summary>
    Private Sub CenterPanel()
        Panel1.Dock = DockStyle.Fill
        Panel1.Anchor = AnchorStyles.None
        Panel1.Left = (Me.ClientSize.Width - Panel1.Width) \ 2
        Panel1.Top = (Me.ClientSize.Height - Panel1.Height) \ 2
        If Panel1.Top < 0 Then Panel1.Top = 0
    End Sub
    ''' <summary>
    ''' Re-centres the panel whenever the form's size changes, including the maximise done on load.
    ''' </summary>
    Private Sub Barcode_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        CenterPanel()
    End Sub
    Private Sub BtnSavePrinter_Click(sender As Object, e As EventArgs) Handles BtnSavePrinter.Click
        ' Only blank text is rejected; a typed name that is not an installed printer is still
        ' saved.
        If CBPrinter.Text.Trim() = "" Then
            MsgBox("Please select a printer.", vbExclamation)
            CBPrinter.Focus()
            Exit Sub
        End If

        Dim dbpath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim connstr As String = "Data Source=" & dbpath & ";Version=3;"
        Using con As New SQLiteConnection(connstr)
            con.Open()
            ' Writes the row under the fixed "Barcode" type, the same key that LoadPrinter and
            ' GetPrinterName read back.
            Dim sql As String = "INSERT OR REPLACE INTO PrinterConfig (PrinterType, PrinterName) VALUES (@PrinterType, @PrinterName)"
            Using cmd As New SQLiteCommand(sql, con)
                cmd.Parameters.AddWithValue("@PrinterType", "Barcode")
                cmd.Parameters.AddWithValue("@PrinterName", CBPrinter.Text.Trim())
                cmd.ExecuteNonQuery()
            End Using
        End Using
        MsgBox("Printer saved successfully.", vbInformation)
    End Sub
End Class
