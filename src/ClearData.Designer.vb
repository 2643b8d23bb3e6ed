<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ClearData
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
        lblCounts = New Label()
        Label1 = New Label()
        dtpBefore = New DateTimePicker()
        btnDelete = New Button()
        SuspendLayout()
        ' 
        ' lblCounts
        ' 
        lblCounts.AutoSize = True
        lblCounts.Font = New Font("Microsoft Sans Serif", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblCounts.Location = New Point(20, 20)
        lblCounts.Name = "lblCounts"
        lblCounts.Size = New Size(60, 20)
        lblCounts.TabIndex = 0
        lblCounts.Text = "."
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label1.Location = New Point(20, 95)
        Label1.Name = "Label1"
        Label1.Size = New Size(420, 16)
        Label1.TabIndex = 1
        Label1.Text = "Delete all SO and BO transactions with a Value Date before:"
        ' 
        ' dtpBefore
        ' 
        dtpBefore.CustomFormat = "dd-MM-yyyy"
        dtpBefore.Font = New Font("Tahoma", 15.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        dtpBefore.Format = DateTimePickerFormat.Custom
        dtpBefore.Location = New Point(23, 120)
        dtpBefore.Name = "dtpBefore"
        dtpBefore.Size = New Size(200, 33)
        dtpBefore.TabIndex = 2
        ' 
        ' btnDelete
        ' 
        btnDelete.BackColor = Color.FromArgb(CByte(255), CByte(128), CByte(128))
        btnDelete.Font = New Font("Microsoft Sans Serif", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        btnDelete.Location = New Point(240, 116)
        btnDelete.Name = "btnDelete"
        btnDelete.Size = New Size(220, 40)
        btnDelete.TabIndex = 3
        btnDelete.Text = "Delete Old Data"
        btnDelete.UseVisualStyleBackColor = False
        ' 
        ' ClearData
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(484, 181)
        Controls.Add(btnDelete)
        Controls.Add(dtpBefore)
        Controls.Add(Label1)
        Controls.Add(lblCounts)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        Name = "ClearData"
        StartPosition = FormStartPosition.CenterParent
        Text = "Delete Old SO and BO Trans Data"
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents lblCounts As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents dtpBefore As DateTimePicker
    Friend WithEvents btnDelete As Button
End Class
