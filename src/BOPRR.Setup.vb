' Sets up a data-entry form: on load it opens the SQLite connection held in the shared field Conn,
' fills the date, limit, type and remarks controls, and loads office names into five office combo
' boxes. Later handlers reuse that same open connection. RefreshGrid reads BOPR rows into Dgv26,
' and FormClosing closes and disposes the connection. Date boxes are checked against future dates
' when they lose focus. Office combos let a single digit pick an item by its position.
Imports System.Data.SQLite
Imports System.Globalization
Partial Public Class BOPRR
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Paints each tab header itself: the selected tab is filled red and the others light gray,
    ''' with the caption centred in black.
    ''' </summary>
    Private Sub TabControl1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles TabControl1.DrawItem
        Dim selectedBackColor As Color = Color.Red
        Dim otherBackColor As Color = Color.LightGray
        Dim g As Graphics = e.Graphics
        Dim tabBounds As Rectangle = TabControl1.GetTabRect(e.Index)
        ' State is a set of flags, so the Selected bit is masked out before comparing, not
        ' compared to State directly.
        Dim isSelected As Boolean = (e.State And DrawItemState.Selected) = DrawItemState.Selected
        Dim backBrush As New SolidBrush(If(isSelected, selectedBackColor, otherBackColor))
        g.FillRectangle(backBrush, tabBounds)
        Dim tabText As String = TabControl1.TabPages(e.Index).Text
        Dim textBrush As New SolidBrush(Color.Black)
        Dim stringFormat As New StringFormat()
        stringFormat.Alignment = StringAlignment.Center
        stringFormat.LineAlignment = StringAlignment.Center
        g.DrawString(tabText, e.Font, textBrush, tabBounds, stringFormat)
        ' Brushes and StringFormat hold GDI+ resources, and this handler runs on every repaint, so
        ' they are released each time.
        backBrush.Dispose()
        textBrush.Dispose()
        stringFormat.Dispose()
    End Sub

    Private Sub BOPRR_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Conn is created only once and opened only if it is not already open, so repeated
            ' setup reuses one connection.
            If Conn Is Nothing Then
                Conn = New SQLiteConnection(conString)
            End If
            If Conn.State <> ConnectionState.Open Then Conn.Open()
        Catch ex As Exception
            ' A connection failure skips all remaining setup, leaving the dates, lists and office
            ' combos unfilled.
            MsgBox("Connection Error: " & ex.Message)
            Exit Sub
        End Try

        ' Dates are written as dd-MM-yyyy, the same exact format that ValidateDateNotFuture
        ' parses.
        TBFrom.Text = DateTime.Today.ToString("dd-MM-yyyy")
        TBTo.Text = DateTime.Today.ToString("dd-MM-yyyy")
        Me.KeyPreview = True
        TB26Max.Text = GetConfigValue("Max26")
        TB28Max.Text = GetConfigValue("Max28")
        TB87Max.Text = GetConfigValue("Max87")
        lblstatusreport.Visible = False
        CBPRType.Items.Clear()
        CBPRType.Items.Add("SB26")
        CBPRType.Items.Add("SB28")
        CBPRType.Items.Add("MS87")
        CBPRType.SelectedIndex = 0
        Dim today As DateTime = DateTime.Today
        ' The day part "00" is a placeholder. Selecting the first two characters lets typing
        ' replace just the day. ValidateDateNotFuture ignores text starting with "00-", so an
        ' untouched box passes the check.
        TBdate1.Text = "00-" & today.ToString("MM-yyyy")
        TBdate1.SelectionStart = 0
        TBdate1.SelectionLength = 2
        TBdate1.Focus()
        TB26.Text = "SB26"
        TB28.Text = "SB28"
        TB87.Text = "MS87"
        TB26.ReadOnly = True
        TB28.ReadOnly = True
        TB87.ReadOnly = True
        TBdate2.Text = "00-" & today.ToString("MM-yyyy")
        TBdate2.SelectionStart = 0
        TBdate2.SelectionLength = 2
        TBdate2.Focus()
        TBdate3.Text = "00-" & today.ToString("MM-yyyy")
        TBdate3.SelectionStart = 0
        TBdate3.SelectionLength = 2
        ' Focus is called on each date box in turn, so this last call, on TBdate3, is the one that
        ' decides focus.
        TBdate3.Focus()
        CBremarks1.Items.Clear()
        CBremarks2.Items.Clear()
        CBremarks3.Items.Clear()
        Dim remarksOptions As String() = {"Used", "Cancelled"}
        CBremarks1.Items.AddRange(remarksOptions)
        CBremarks2.Items.AddRange(remarksOptions)
        CBremarks3.Items.AddRange(remarksOptions)
        CBremarks4.Items.AddRange(remarksOptions)
        CBremarks1.SelectedIndex = 0
        CBremarks2.SelectedIndex = 0
        CBremarks3.SelectedIndex = 0
        ' The fourth remarks box is fixed to "Cancelled" (index 1) and disabled, so the user
        ' cannot change it.
        CBremarks4.SelectedIndex = 1
        CBremarks4.Enabled = False
        ' Autocomplete from the list items is set only on the first three office combos.
        For Each cb As ComboBox In {CBOffice1, CBOffice2, CBOffice3}
            cb.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            cb.AutoCompleteSource = AutoCompleteSource.ListItems
        Next
        AddHandler TBdate1.Leave, AddressOf ValidateDateNotFuture
        AddHandler TBdate3.Leave, AddressOf ValidateDateNotFuture
        AddHandler TBdate2.Leave, AddressOf ValidateDateNotFuture
        AddHandler TBFrom.Leave, AddressOf ValidateDateNotFuture
        AddHandler TBTo.Leave, AddressOf ValidateDateNotFuture
        Try
            ' Only offices whose Office Type is 'BO' are listed. Each name is added to all five
            ' combos in the order the reader returns them.
            Dim query As String = "SELECT [Name of the BO] FROM BOnamesck WHERE [Office Type] = 'BO'"
            Using cmd As New SQLiteCommand(query, Conn)
                Using reader As SQLiteDataReader = cmd.ExecuteReader()
                    ' The lists are cleared before filling, so running this again does not add
                    ' duplicate names.
                    CBOffice1.Items.Clear()
                    CBOffice2.Items.Clear()
                    CBOffice3.Items.Clear()
                    CBOffice4.Items.Clear()
                    CBOffice11.Items.Clear()
                    While reader.Read()
                        Dim boName As String = reader("Name of the BO").ToString()
                        CBOffice1.Items.Add(boName)
                        CBOffice2.Items.Add(boName)
                        CBOffice3.Items.Add(boName)
                        CBOffice4.Items.Add(boName)
                        CBOffice11.Items.Add(boName)
                    End While
                End Using
            End Using
        Catch ex As Exception
            MsgBox("Error loading data: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs)

    End Sub


    Private Sub Button10_Click(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Runs on Leave for the five date boxes. Empty text, the "00-" placeholder, and text that does
    ''' not exactly match dd-MM-yyyy are all let through. Only a valid date later than today, such
    ''' as tomorrow's, shows an error and returns focus to the box. The text itself is left
    ''' unchanged.
    ''' </summary>
    Private Sub ValidateDateNotFuture(sender As Object, e As EventArgs)
        Dim tb As TextBox = DirectCast(sender, TextBox)
        Dim inputDate As String = tb.Text.Trim()

        If Not String.IsNullOrEmpty(inputDate) AndAlso Not inputDate.StartsWith("00-") Then
            Dim d As DateTime
            If DateTime.TryParseExact(inputDate, "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then
                If d.Date > DateTime.Today Then
                    MsgBox("Future date is not allowed. Please enter today's date or a past date.", MsgBoxStyle.Critical)
                    tb.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Conn may still be Nothing if it was never created, so it is checked before it is closed and
    ''' disposed.
    ''' </summary>
    Private Sub BOPRR_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Conn IsNot Nothing Then
            If Conn.State = ConnectionState.Open Then Conn.Close()
            Conn.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Loads the SB26 rows for one office into Dgv26, sorted by Date and then PRNo. The office name
    ''' is passed as a parameter, not joined into the SQL. Each call builds a new DataTable and
    ''' replaces the grid's data source.
    ''' </summary>
    Private Sub RefreshGrid(boName As String)
        Try
            Dim query As String = "SELECT * FROM BOPR WHERE BOName = @BOName AND PRType = 'SB26' ORDER BY Date ASC, PRNo ASC"
            Using cmd As New SQLiteCommand(query, Conn)
                cmd.Parameters.AddWithValue("@BOName", boName)
                Dim dt As New DataTable()
                Using da As New SQLiteDataAdapter(cmd)
                    da.Fill(dt)
                End Using
                Dgv26.DataSource = dt
                If Dgv26.Rows.Count > 0 Then
                    ' Scrolls so that the last row, at index RowCount - 1, is visible after the
                    ' load.
                    Dgv26.FirstDisplayedScrollingRowIndex = Dgv26.RowCount - 1
                End If
            End Using
        Catch ex As Exception
            MsgBox("Error refreshing grid: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' A digit key selects the item at that 1-based position: pressing 3 selects index 2 if there
    ''' are at least three items. Zero, or a digit beyond the item count, changes nothing. Any digit
    ''' is still marked handled, so digits are never typed into the box. Only the first nine items
    ''' can be reached this way.
    ''' </summary>
    Private Sub CBOffice1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CBOffice1.KeyPress
        If Char.IsDigit(e.KeyChar) Then
            Dim index As Integer = CInt(e.KeyChar.ToString())
            If index >= 1 AndAlso index <= CBOffice1.Items.Count Then
                CBOffice1.SelectedIndex = index - 1
            End If
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same digit-to-position selection as CBOffice1, applied to CBOffice11.
    ''' </summary>
    Private Sub CBOffice11_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CBOffice11.KeyPress
        If Char.IsDigit(e.KeyChar) Then
            Dim index As Integer = CInt(e.KeyChar.ToString())
            If index >= 1 AndAlso index <= CBOffice11.Items.Count Then
                CBOffice11.SelectedIndex = index - 1
            End If
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same digit-to-position selection, applied to CBOffice2.
    ''' </summary>
    Private Sub CBOffice2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CBOffice2.KeyPress
        If Char.IsDigit(e.KeyChar) Then
            Dim index As Integer = CInt(e.KeyChar.ToString())
            If index >= 1 AndAlso index <= CBOffice2.Items.Count Then
                CBOffice2.SelectedIndex = index - 1
            End If
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same digit-to-position selection, applied to CBOffice3.
    ''' </summary>
    Private Sub CBOffice3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CBOffice3.KeyPress
        If Char.IsDigit(e.KeyChar) Then
            Dim index As Integer = CInt(e.KeyChar.ToString())
            If index >= 1 AndAlso index <= CBOffice3.Items.Count Then
                CBOffice3.SelectedIndex = index - 1
            End If
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same digit-to-position selection, applied to CBOffice4.
    ''' </summary>
    Private Sub CBOffice4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CBOffice4.KeyPress
        If Char.IsDigit(e.KeyChar) Then
            Dim index As Integer = CInt(e.KeyChar.ToString())
            If index >= 1 AndAlso index <= CBOffice4.Items.Count Then
                CBOffice4.SelectedIndex = index - 1
            End If
            e.Handled = True
        End If
    End Sub
End Class
