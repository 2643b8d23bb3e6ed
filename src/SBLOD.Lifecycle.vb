' Holds the form's SQLite database location and connection strings, a per-grid adapter map and a
' saving flag, and disposes designer components on teardown.
Imports System.Data.SQLite
Imports System.IO
Partial Public Class SBLOD
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Private dbPath As String = Path.Combine(Application.StartupPath, "SOLLAZA.db")
    Private conString As String = "Data Source=" & dbPath & ";Version=3;"
    ''' <summary>
    ''' One adapter is kept per DataGridView key.
    ''' </summary>
    Private adapters As New Dictionary(Of DataGridView, SQLiteDataAdapter)
    Private conStr As String = "Data Source=" & Application.StartupPath & "\SOLLAZA.db;Version=3;"
    Private isSaving As Boolean = False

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
            ' Runs in Finally so the base form is disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
