' Click handlers that switch the form between stock panels and run stock actions. Each panel
' handler moves its group boxes onto the form itself, hides competing panels, then centers and
' raises the target box. Some handlers first prepare data, such as register tables, status and
' receipt combos or cheque books, before showing the panel. The remaining handlers pass straight
' to save, export and delete routines of the class.
Imports System.Data.SQLite
Partial Public Class SBLOD
    Inherits System.Windows.Forms.Form

    Private Sub Button36_Click(sender As Object, e As EventArgs) Handles Button36.Click
        ' Data setup runs before the panel is shown, and the grid is filled last, after the panel
        ' is positioned.
        CreateATMRegisterTables()
        LoadCbb2StatusOptions()
        LoadCbb1WithNextReceipt()
        ' Setting Parent to the form takes each box out of any container, so its visibility no
        ' longer depends on whether an old parent is hidden.
        GroupBox11.Parent = Me
        GroupBox3.Parent = Me
        GroupBox9.Parent = Me
        GroupBox18.Parent = Me
        GroupBox19.Visible = False
        GroupBox18.Visible = True
        GroupBox1.Visible = False
        GroupBox3.Visible = False
        Const TopMargin As Integer = 120
        ' Centering uses GroupBox9's size rather than the shown box's size; with a 1000x700 client
        ' and a 600x400 GroupBox9, x is 200 and y is Max(120, 150), which is 150. Integer division
        ' drops remainders.
        Dim x As Integer = Math.Max(0, (Me.ClientSize.Width - GroupBox9.Width) \ 2)
        ' The top is never above 120; with a 500-high client, (500-400)\2 is 50, which is raised
        ' to 120.
        Dim y As Integer = Math.Max(TopMargin, (Me.ClientSize.Height - GroupBox9.Height) \ 2)
        GroupBox18.Location = New Point(x, y)
        GroupBox18.BringToFront()
        GroupBox18.Visible = True
        LoadRegisterToGrid(DataGridView3)
    End Sub
    Private Sub Button42_Click(sender As Object, e As EventArgs) Handles Button42.Click
        GroupBox11.Parent = Me
        GroupBox3.Parent = Me
        GroupBox19.Parent = Me
        GroupBox18.Parent = Me
        GroupBox19.Visible = True
        GroupBox18.Visible = False
        Const TopMargin As Integer = 120
        Dim x As Integer = Math.Max(0, (Me.ClientSize.Width - GroupBox9.Width) \ 2)
        Dim y As Integer = Math.Max(TopMargin, (Me.ClientSize.Height - GroupBox9.Height) \ 2)
        ' GroupBox19 is placed with the same GroupBox9-based formula, so these panels share one
        ' spot.
        GroupBox19.Location = New Point(x, y)
        GroupBox19.BringToFront()
        GroupBox19.Visible = True
    End Sub

    Private Sub Button31_Click_1(sender As Object, e As EventArgs) Handles Button31.Click
        SaveATMStockIssue()
    End Sub

    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click
        ExportATMRegisterToExcel()
    End Sub

    Private Sub Button30_Click_1(sender As Object, e As EventArgs) Handles Button30.Click
        ' Works on DataGridView3, the grid that Button36 fills from the register.
        DeleteLastIssuedRow(DataGridView3)
    End Sub

    Private Sub Button34_Click_1(sender As Object, e As EventArgs) Handles Button34.Click
        SaveATMReceipt()
    End Sub

    Private Sub Button48_Click(sender As Object, e As EventArgs) Handles Button48.Click
        GroupBox11.Parent = Me
        GroupBox21.Parent = Me
        GroupBox22.Parent = Me
        GroupBox23.Parent = Me
        GroupBox3.Parent = Me
        GroupBox9.Parent = Me
        GroupBox18.Parent = Me
        GroupBox19.Visible = False
        GroupBox18.Visible = True
        GroupBox1.Visible = False
        GroupBox3.Visible = False
        ' GroupBox22 is hidden here and GroupBox23 is shown, which is the reverse of Button60, so
        ' only one of the two is visible at a time.
        GroupBox22.Visible = False
        Const TopMargin As Integer = 120
        Dim x As Integer = Math.Max(0, (Me.ClientSize.Width - GroupBox9.Width) \ 2)
        Dim y As Integer = Math.Max(TopMargin, (Me.ClientSize.Height - GroupBox9.Height) \ 2)
        GroupBox23.Location = New Point(x, y)
        GroupBox23.BringToFront()
        GroupBox23.Visible = True
    End Sub

    Private Sub Button60_Click(sender As Object, e As EventArgs) Handles Button60.Click
        ' The combo is filled before the panel appears, so the choices are current when it opens.
        LoadAvailableChequeBooksToComboBox()
        GroupBox11.Parent = Me
        GroupBox21.Parent = Me
        GroupBox22.Parent = Me
        GroupBox23.Parent = Me
        GroupBox3.Parent = Me
        GroupBox9.Parent = Me
        GroupBox18.Parent = Me
        GroupBox19.Visible = False
        GroupBox18.Visible = True
        GroupBox1.Visible = False
        GroupBox3.Visible = False
        GroupBox23.Visible = False
        Const TopMargin As Integer = 120
        Dim x As Integer = Math.Max(0, (Me.ClientSize.Width - GroupBox9.Width) \ 2)
        Dim y As Integer = Math.Max(TopMargin, (Me.ClientSize.Height - GroupBox9.Height) \ 2)
        GroupBox22.Location = New Point(x, y)
        GroupBox22.BringToFront()
        GroupBox22.Visible = True
    End Sub

End Class
