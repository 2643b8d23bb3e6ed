<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class VoucherView
    Inherits System.Windows.Forms.Form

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        lblCount = New Label()
        dgvVoucher = New DataGridView()
        colField = New DataGridViewTextBoxColumn()
        colValue = New DataGridViewTextBoxColumn()
        btnNext = New Button()
        CType(dgvVoucher, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' lblCount
        ' 
        lblCount.AutoSize = True
        lblCount.Font = New Font("Microsoft Sans Serif", 15.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblCount.ForeColor = Color.Navy
        lblCount.Location = New Point(12, 15)
        lblCount.Name = "lblCount"
        lblCount.Size = New Size(220, 25)
        lblCount.TabIndex = 0
        lblCount.Text = "No vouchers to display"
        ' 
        ' dgvVoucher
        ' 
        dgvVoucher.AllowUserToAddRows = False
        dgvVoucher.AllowUserToDeleteRows = False
        dgvVoucher.AllowUserToResizeRows = False
        dgvVoucher.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        dgvVoucher.BackgroundColor = Color.White
        dgvVoucher.ColumnHeadersVisible = False
        dgvVoucher.Columns.AddRange(New DataGridViewColumn() {colField, colValue})
        dgvVoucher.DefaultCellStyle.Font = New Font("Tahoma", 14.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        dgvVoucher.Location = New Point(12, 55)
        dgvVoucher.MultiSelect = False
        dgvVoucher.Name = "dgvVoucher"
        dgvVoucher.ReadOnly = True
        dgvVoucher.RowHeadersVisible = False
        dgvVoucher.RowTemplate.Height = 32
        dgvVoucher.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvVoucher.Size = New Size(660, 490)
        dgvVoucher.TabIndex = 1
        ' 
        ' colField
        ' 
        colField.DefaultCellStyle.ForeColor = Color.DimGray
        colField.Name = "colField"
        colField.ReadOnly = True
        colField.Width = 220
        ' 
        ' colValue
        ' 
        colValue.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        colValue.Name = "colValue"
        colValue.ReadOnly = True
        ' 
        ' btnNext
        ' 
        btnNext.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btnNext.BackColor = Color.FromArgb(CByte(128), CByte(255), CByte(128))
        btnNext.Font = New Font("Microsoft Sans Serif", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        btnNext.Location = New Point(452, 8)
        btnNext.Name = "btnNext"
        btnNext.Size = New Size(220, 40)
        btnNext.TabIndex = 2
        btnNext.Text = "Next Voucher (Enter)"
        btnNext.UseVisualStyleBackColor = False
        ' 
        ' VoucherView
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(684, 557)
        Controls.Add(btnNext)
        Controls.Add(dgvVoucher)
        Controls.Add(lblCount)
        Name = "VoucherView"
        StartPosition = FormStartPosition.CenterScreen
        Text = "Voucher Checking"
        CType(dgvVoucher, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents lblCount As Label
    Friend WithEvents dgvVoucher As DataGridView
    Friend WithEvents colField As DataGridViewTextBoxColumn
    Friend WithEvents colValue As DataGridViewTextBoxColumn
    Friend WithEvents btnNext As Button
End Class
