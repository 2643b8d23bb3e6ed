' Declares the controls of the SBLOD Windows form as fields, plus a SQLite connection field, in a
' designer-generated partial class that inherits from Form.
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.Logging
Imports ZXing
Imports System.Data.SQLite
Imports Xceed.Document.NET

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class SBLOD
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared WithEvents so that methods with a Handles clause naming it receive
    ''' its events. Each is also Friend, so other code in the same assembly can reach it. The fields
    ''' stay Nothing until they are assigned.
    ''' </summary>
    Friend WithEvents Label168 As Label
    Friend WithEvents Label169 As Label
    Friend WithEvents Label170 As Label
    Friend WithEvents TextBox70 As TextBox
    Friend WithEvents Button60 As Button
    Friend WithEvents Label127 As Label
    Friend WithEvents cbb11 As ComboBox
    Friend WithEvents Label172 As Label
    Friend WithEvents GroupBox11 As GroupBox
    Friend WithEvents GroupBox18 As GroupBox
    Friend WithEvents Button24 As Button
    Friend WithEvents Label40 As Label
    Friend WithEvents CBB2 As ComboBox
    Friend WithEvents Label92 As Label
    Friend WithEvents TBB7 As TextBox
    Friend WithEvents Label96 As Label
    Friend WithEvents Label91 As Label
    Friend WithEvents TBB8 As TextBox
    Friend WithEvents CBB1 As ComboBox
    Friend WithEvents Button30 As Button
    Friend WithEvents Button31 As Button
    Friend WithEvents TextBox30 As TextBox
    Friend WithEvents Label99 As Label
    Friend WithEvents Label101 As Label
    ''' <summary>
    ''' DataGridView3 and DgvAtm1 are the only two grid controls among these fields.
    ''' </summary>
    Friend WithEvents DataGridView3 As DataGridView
    Friend WithEvents Label102 As Label
    Friend WithEvents Label103 As Label
    Friend WithEvents TBB6 As TextBox
    Friend WithEvents GroupBox19 As GroupBox
    Friend WithEvents Label43 As Label
    Friend WithEvents Label90 As Label
    Friend WithEvents TBB5 As TextBox
    Friend WithEvents Label104 As Label
    Friend WithEvents TBB4 As TextBox
    Friend WithEvents Label105 As Label
    Friend WithEvents TBB3 As TextBox
    Friend WithEvents Label106 As Label
    Friend WithEvents Button34 As Button
    Friend WithEvents TextBox37 As TextBox
    Friend WithEvents Label107 As Label
    Friend WithEvents DgvAtm1 As DataGridView
    Friend WithEvents TBB2 As TextBox
    Friend WithEvents Label109 As Label
    Friend WithEvents Label110 As Label
    Friend WithEvents Label111 As Label
    Friend WithEvents TBB1 As TextBox
    Friend WithEvents Button42 As Button
    Friend WithEvents Button36 As Button

    ''' <summary>
    ''' Dim at class level makes Conn a private field. It starts as Nothing, so any use needs it
    ''' assigned and opened first.
    ''' </summary>
    Dim Conn As SQLiteConnection
End Class
