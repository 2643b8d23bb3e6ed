' Declares a Windows form that holds labels, buttons, text boxes, combo boxes, a grid and a group
' box, and builds a connection string for a SQLite database file. The constructor and the Dispose
' override set up and release the form's components.
Imports System.Data.SQLite
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class BOPRR
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses, and Friend
    ''' makes the controls reachable from other code in the same assembly.
    ''' </summary>
    Friend WithEvents Label23 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents btncancelled As Button
    Friend WithEvents CBremarks4 As ComboBox
    Friend WithEvents Label24 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents TBRBno4 As TextBox
    Friend WithEvents DataGridView2 As DataGridView
    Friend WithEvents Label26 As Label
    Friend WithEvents TBRno4 As TextBox
    Friend WithEvents CBOffice4 As ComboBox
    Friend WithEvents Label28 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents TB87Max As TextBox
    Friend WithEvents Label32 As Label
    Friend WithEvents TB26Max As TextBox
    Friend WithEvents Label31 As Label
    Friend WithEvents TB28Max As TextBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents Label37 As Label
    Friend WithEvents Label33 As Label
    Friend WithEvents Button6 As Button
    Friend WithEvents Button7 As Button
    Friend WithEvents TBTo As TextBox
    Friend WithEvents TBFrom As TextBox
    Friend WithEvents CBOffice11 As ComboBox
    Friend WithEvents Label38 As Label
    Friend WithEvents Label39 As Label
    Friend WithEvents lblstatusreport As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents Button8 As Button
    Friend WithEvents Button12 As Button
    Friend WithEvents Button9 As Button
    Friend WithEvents Button13 As Button
    Friend WithEvents Label34 As Label
    Friend WithEvents Button10 As Button
    Friend WithEvents Label41 As Label

    Dim Conn As SQLiteConnection
    ''' <summary>
    ''' The path is built from the executable's folder rather than the current directory, so the
    ''' database is found next to the program however it is launched.
    ''' </summary>
    Dim dbPath As String = System.IO.Path.Combine(Application.StartupPath(), "SOLLAZA.db")
    ''' <summary>
    ''' Fields are initialised in declaration order, so dbPath must stay above this line or the
    ''' string would be built from an empty path.
    ''' </summary>
    Dim conString As String = "Data Source=" & dbPath & ";Version=3;"

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is still disposed even if disposing the
        ' components throws.
        Try
            ' When disposing is False, the component list is left untouched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
