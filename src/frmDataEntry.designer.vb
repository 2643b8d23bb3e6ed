<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDataEntry
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dgvCorrections = New System.Windows.Forms.DataGridView()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnSaveCorrections = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        CType(Me.dgvCorrections, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvCorrections
        '
        Me.dgvCorrections.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCorrections.Location = New System.Drawing.Point(15, 87)
        Me.dgvCorrections.Name = "dgvCorrections"
        Me.dgvCorrections.Size = New System.Drawing.Size(1058, 350)
        Me.dgvCorrections.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Yellow
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(12, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(609, 52)
        Me.Label12.TabIndex = 31
        Me.Label12.Text = "Error Difference between DLT and MDLT (Master File DLT). Please view the accounts" &
    " in HACLI and update BAT and MDLT.. Update the data and click save button."
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSaveCorrections
        '
        Me.btnSaveCorrections.Location = New System.Drawing.Point(679, 13)
        Me.btnSaveCorrections.Name = "btnSaveCorrections"
        Me.btnSaveCorrections.Size = New System.Drawing.Size(292, 42)
        Me.btnSaveCorrections.TabIndex = 32
        Me.btnSaveCorrections.Text = "Save BAT and MDLT"
        Me.btnSaveCorrections.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnSaveCorrections)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.dgvCorrections)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1184, 450)
        Me.Panel1.TabIndex = 33
        '
        'frmDataEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1184, 450)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmDataEntry"
        Me.Text = "Form3"
        CType(Me.dgvCorrections, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgvCorrections As DataGridView
    Friend WithEvents Label12 As Label
    Friend WithEvents btnSaveCorrections As Button
    Friend WithEvents Panel1 As Panel
End Class
