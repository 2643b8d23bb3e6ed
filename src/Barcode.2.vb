' Lets the user enter up to five codes, prints each as a Code 128 barcode with its text beneath on
' a chosen printer, and remembers that printer in a local SQLite database. Printer choice is
' stored as one row of the PrinterConfig table keyed by the type "Barcode". On load the form lists
' installed printers and preselects the stored one. BtnPrint_Click fills BarcodeList, and
' ExecutePrintPage reads that list while the print job runs. Every database method opens its own
' short-lived connection to SOLLAZA.db in the startup folder.
Imports System.Data.SQLite
Imports System.Runtime.InteropServices
Imports ZXing
Imports ZXing.Common
Imports System.Drawing
Imports System.Drawing.Printing
Public Class Barcode
    ''' <summary>
    ''' Shared between BtnPrint_Click, which rebuilds it before each job, and ExecutePrintPage,
    ''' which draws every entry on one page.
    ''' </summary>
    Private BarcodeList As New List(Of String)
    Private WithEvents pd As New PrintDocument

    Private Sub Barcode_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        CenterPanel()
        ' The table must exist before LoadPrinter queries it, or the SELECT would fail on a fresh
        ' database.
        CreatePrinterConfigTable()
        LoadPrinters()
        LoadPrinter()
        ' The first four boxes take 15 characters and the fifth takes 20.
        TbBarcode1.MaxLength = 15
        TbBarcode2.MaxLength = 15
        TbBarcode3.MaxLength = 15
        TbBarcode4.MaxLength = 15
        TbBarcode5.MaxLength = 20
    End Sub

    Private Sub LoadPrinters()
        CBPrinter.Items.Clear()
        For Each prt As String In PrinterSettings.InstalledPrinters
            CBPrinter.Items.Add(prt)
        Next
    End Sub
    Private Sub LoadPrinter()
        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString As String = "Data Source=" & dbPath & ";Version=3;"

        Using conn As New SQLiteConnection(connectionString)
            conn.Open()
            Dim query As String = "SELECT PrinterName FROM PrinterConfig WHERE PrinterType=@PrinterType"
            Using cmd As New SQLiteCommand(query, conn)
                cmd.Parameters.AddWithValue("@PrinterType", "Barcode")
                Dim result = cmd.ExecuteScalar()
                ' With no stored row, the first installed printer is preselected, if there is one.
                If result IsNot Nothing AndAlso Not IsDBNull(result) Then

                    If CBPrinter.Items.Contains(result.ToString()) Then
                        CBPrinter.SelectedItem = result.ToString()
                    Else

                        ' A stored name that is not installed is still shown as text, so saving
                        ' again keeps it unchanged.
                        CBPrinter.Text = result.ToString()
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
    ''' Returns an empty string when no row exists; a NULL column also turns into an empty string
    ''' through ToString, so both cases trigger the "not configured" message.
    ''' </summary>
    Private Function GetPrinterName() As String
        Dim printerName As String = ""
        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString As String = "Data Source=" & dbPath & ";Version=3;"

        Using conn As New SQLiteConnection(connectionString)
            conn.Open()
            Dim query As String = "SELECT PrinterName FROM PrinterConfig WHERE PrinterType='Barcode'"
            Using cmd As New SQLiteCommand(query, conn)
                Dim result = cmd.ExecuteScalar()
                If result IsNot Nothing Then
                    printerName = result.ToString()
                End If
            End Using
        End Using
        Return printerName
    End Function

    Private Sub CreatePrinterConfigTable()
        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString As String = "Data Source=" & dbPath & ";Version=3;"

        Using conn As New SQLiteConnection(connectionString)
            conn.Open()
            ' PrinterType is the primary key, so each printer type can have at most one row; this
            ' lets INSERT OR REPLACE act as an upsert.
            Dim createTableQuery As String = "CREATE TABLE IF NOT EXISTS PrinterConfig (PrinterType TEXT PRIMARY KEY, PrinterName TEXT)"
            Using cmd As New SQLiteCommand(createTableQuery, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Sub BtnPrint_Click(sender As Object, e As EventArgs) Handles BtnPrint.Click

        ' Blank boxes are skipped, so the list order follows only the filled boxes. For example,
        ' filling boxes 2 and 5 gives two entries.
        BarcodeList.Clear()
        If Not String.IsNullOrWhiteSpace(TbBarcode1.Text) Then BarcodeList.Add(TbBarcode1.Text.Trim())
        If Not String.IsNullOrWhiteSpace(TbBarcode2.Text) Then BarcodeList.Add(TbBarcode2.Text.Trim())
        If Not String.IsNullOrWhiteSpace(TbBarcode3.Text) Then BarcodeList.Add(TbBarcode3.Text.Trim())
        If Not String.IsNullOrWhiteSpace(TbBarcode4.Text) Then BarcodeList.Add(TbBarcode4.Text.Trim())
        If Not String.IsNullOrWhiteSpace(TbBarcode5.Text) Then BarcodeList.Add(TbBarcode5.Text.Trim())
        If BarcodeList.Count = 0 Then
            MessageBox.Show("Enter at least one barcode.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ' Prints to the saved printer, not to the current combo box selection, so an unsaved
        ' selection is ignored.
        Dim barcodePrinterName As String = GetPrinterName()
        If String.IsNullOrEmpty(barcodePrinterName) Then
            MessageBox.Show("Barcode printer is not configured in the database.", "Printer Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        Try
            Using pd As New PrintDocument()
                pd.PrinterSettings.PrinterName = barcodePrinterName
                If Not pd.PrinterSettings.IsValid Then
                    MessageBox.Show("The printer '" & barcodePrinterName & "' is invalid or not accessible.", "Printer Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End If
                ' The handler is attached only for this one job and removed afterwards, so
                ' ExecutePrintPage runs once per Print call.
                AddHandler pd.PrintPage, AddressOf ExecutePrintPage
                pd.Print()
                RemoveHandler pd.PrintPage, AddressOf ExecutePrintPage
            End Using
        Catch ex As Exception
            MessageBox.Show("Error printing barcode: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Stacks the barcodes down a single page, starting at y=15 and moving 55 units each time. Five
    ''' entries land at 15, 70, 125, 180 and 235.
    ''' </summary>
    Private Sub ExecutePrintPage(sender As Object, e As PrintPageEventArgs)
        Try

            Dim yPos As Integer = 15


            For Each barcodeText As String In BarcodeList

                Dim writer As New BarcodeWriter()
                writer.Format = ZXing.BarcodeFormat.CODE_128
                writer.Options = New EncodingOptions() With {
                    .Width = 300,
                    .Height = 40,
                    .Margin = 0,
                    .PureBarcode = True
                }
                ' The 300x40 bitmap is drawn scaled down to 180x20 at x=10; the smoothing modes
                ' apply to that scaling.
                Using bitmap As Bitmap = writer.Write(barcodeText)
                    e.Graphics.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                    e.Graphics.PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.HighQuality
                    e.Graphics.DrawImage(bitmap, 10, yPos, 180, 20)
                End Using

                Using textFont As New Font("Arial", 12, FontStyle.Regular)
                ' Calculate center position
                Dim textWidth As Single = e.Graphics.MeasureString(barcodeText, textFont).Width
                ' Centres the text under the 180-wide image. A text width of 100 gives 10 + (180 -
                ' 100) / 2 = 50.
                Dim centerX As Single = 10 + (180 - textWidth) / 2  ' 10 = left margin, 180 = image width
                ' Starting the text at yPos + 22 places it 2 units below the 20-high image.
                e.Graphics.DrawString(barcodeText, textFont, Brushes.Black, centerX, yPos + 22)
                End Using
                yPos += 55
            Next


        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
        ' All barcodes fit on one page, so no further pages are requested, even after an error.
        e.HasMorePages = False

    End Sub

    ''' <summary>
    ''' Setting Anchor clears the Dock value set just before it. The panel then keeps its own size
    ''' and is centred by hand. Top is clamped at 0 so the panel is not pushed above the form when
    ''' the form is shorter than the panel.
    ''' </summary>
    Private Sub CenterPanel()
        Panel1.Dock = DockStyle.Fill
        Panel1.Anchor = AnchorStyles.None
        Panel1.Left = (Me.ClientSize.Width - Panel1.Width) \ 2
        Panel1.Top = (Me.ClientSize.Height - Panel1.Height) \ 2
        If Panel1.Top < 0 Then Panel1.Top = 0
    End Sub

    Private Sub Barcode_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        CenterPanel()
    End Sub
    ''' <summary>
    ''' Saves whatever text is in the combo box, including a typed name that is not installed. This
    ''' replaces any earlier "Barcode" row.
    ''' </summary>
    Private Sub BtnSavePrinter_Click(sender As Object, e As EventArgs) Handles BtnSavePrinter.Click
        If CBPrinter.Text.Trim() = "" Then
            MsgBox("Please select a printer.", MsgBoxStyle.Exclamation)
            CBPrinter.Focus()
            Exit Sub
        End If

        Dim dbPath As String = Application.StartupPath & "\SOLLAZA.db"
        Dim connectionString As String = "Data Source=" & dbPath & ";Version=3;"

        Using conn As New SQLiteConnection(connectionString)
            conn.Open()
            Dim query As String = "INSERT OR REPLACE INTO PrinterConfig (PrinterType, PrinterName) VALUES (@PrinterType, @PrinterName)"
            Using cmd As New SQLiteCommand(query, conn)
                cmd.Parameters.AddWithValue("@PrinterType", "Barcode")
                cmd.Parameters.AddWithValue("@PrinterName", CBPrinter.Text.Trim())
                cmd.ExecuteNonQuery()
            End Using
        End Using

        MsgBox("Printer saved successfully.", MsgBoxStyle.Information)
    End Sub

End Class
