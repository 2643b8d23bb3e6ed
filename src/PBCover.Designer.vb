<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PBCover
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button12 As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TBacc As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents CBOffice1 As ComboBox
    Friend WithEvents BtnPrint As Button
    Friend WithEvents PrintDocument1 As Printing.PrintDocument
    Friend WithEvents CBPrinter As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents BtnSavePrinter As Button
    Friend WithEvents Label6 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label7 As Label
    Friend WithEvents CBOffice2 As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TBacc1 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents PrintDocument2 As Printing.PrintDocument
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents Label8 As Label
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents TBDate As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents TBsch As ComboBox
    Friend WithEvents DgvSB5 As DataGridView
    Friend WithEvents BtnSave50Rows As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents B21 As TextBox
    Friend WithEvents B7 As TextBox
    Friend WithEvents B20 As TextBox
    Friend WithEvents B14 As TextBox
    Friend WithEvents B6 As TextBox
    Friend WithEvents B16 As TextBox
    Friend WithEvents B13 As TextBox
    Friend WithEvents B18 As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents B19 As TextBox
    Friend WithEvents B9 As TextBox
    Friend WithEvents B17 As TextBox
    Friend WithEvents B2 As TextBox
    Friend WithEvents B15 As TextBox
    Friend WithEvents lb3 As Label
    Friend WithEvents B11 As TextBox
    Friend WithEvents B4 As TextBox
    Friend WithEvents B12 As TextBox
    Friend WithEvents B5 As TextBox
    Friend WithEvents B10 As TextBox
    Friend WithEvents B3 As TextBox
    Friend WithEvents B8 As TextBox
    Friend WithEvents B1 As TextBox
    Friend WithEvents lb1stat As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Button3 As Button
    Friend WithEvents BO20 As Button
    Friend WithEvents BO19 As Button
    Friend WithEvents BO18 As Button
    Friend WithEvents BO17 As Button
    Friend WithEvents BO16 As Button
    Friend WithEvents BO15 As Button
    Friend WithEvents BO14 As Button
    Friend WithEvents BO13 As Button
    Friend WithEvents BO12 As Button
    Friend WithEvents BO11 As Button
    Friend WithEvents BO10 As Button
    Friend WithEvents BO9 As Button
    Friend WithEvents BO8 As Button
    Friend WithEvents BO7 As Button
    Friend WithEvents BO6 As Button
    Friend WithEvents BO5 As Button
    Friend WithEvents BO4 As Button
    Friend WithEvents BO3 As Button
    Friend WithEvents BO2 As Button
    Friend WithEvents BO1 As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents Button5 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents Label13 As Label
    Friend WithEvents ComboBox11 As ComboBox
    Friend WithEvents TBsch1 As ComboBox
    Friend WithEvents Label14 As Label
    Friend WithEvents lblStatus As Label
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents lblsb5 As Label
    Friend WithEvents lblsb5A As Label
    Friend WithEvents pblable As Label
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Button7 As Button
End Class
