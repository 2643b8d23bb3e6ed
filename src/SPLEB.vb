Imports System.ComponentModel
Imports System.Data.SQLite
Imports System.IO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class SplEB
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnExportMaster As Button
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents lblExport As Label
    Friend WithEvents Button8 As Button
    Friend WithEvents Button10 As Button
    Friend WithEvents Button11 As Button
    Friend WithEvents lblLiveAccounts As Label
    Friend WithEvents lblPBReceived As Label
    Friend WithEvents Label14 As Label

    ' --- Public variables ---
    Public WorkingFY As String
    Public WorkingFYColumn As Integer
    Dim conn As SQLiteConnection

    ' HashSet of account numbers that are currently active (not closed) as of today
    Private activeAccounts As New HashSet(Of String)

    ' Active financial year column names
    Private fyColumns() As String

    ' --- DataTables ---
    Private dtEntries As New DataTable()
    Private dtErrors As New DataTable()

    ' --- Database path ---
    Dim dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
    ''' <summary>
    ''' The database file sits in the executable's folder, so that folder must be writable. WAL
    ''' journal mode lets reads go on while a write is in progress, and SQLite keeps SOLLAZA.db-wal and
    ''' SOLLAZA.db-shm files beside the database. dbPath must stay declared above this line, because
    ''' field initializers run in declaration order.
    ''' </summary>
    Dim conStr As String = $"Data Source={dbPath};Version=3;Journal Mode=WAL;"

    ''' <summary>
    ''' Field initializers such as dbPath and conStr run before InitializeComponent, so none of them
    ''' may touch a control; every control is Nothing until InitializeComponent returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form still releases its handle and child controls even
        ' if disposing the component container throws.
        Try
            ' components stays Nothing when the designer added no non-control components. When
            ' disposing is False, only the base class cleanup runs.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
