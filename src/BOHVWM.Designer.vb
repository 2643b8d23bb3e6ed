<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BOHVWM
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
        dgvBOHVWU = New DataGridView()
        Button1 = New Button()
        Label3 = New Label()
        Button2 = New Button()
        Panel1 = New Panel()
        TBdate = New TextBox()
        Label1 = New Label()
        btnDelete = New Button()
        CType(dgvBOHVWU, ComponentModel.ISupportInitialize).BeginInit()
        Panel1.SuspendLayout()
        SuspendLayout()
        ' 
        ' dgvBOHVWU
        ' 
        dgvBOHVWU.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvBOHVWU.Location = New Point(12, 109)
        dgvBOHVWU.Name = "dgvBOHVWU"
        dgvBOHVWU.Size = New Size(1211, 478)
        dgvBOHVWU.TabIndex = 2
        ' 
        ' Button1
        ' 
        Button1.BackColor = Color.FromArgb(CByte(128), CByte(128), CByte(255))
        Button1.Font = New Font("Microsoft Sans Serif", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Button1.Location = New Point(43, 30)
        Button1.Name = "Button1"
        Button1.Size = New Size(257, 53)
        Button1.TabIndex = 3
        Button1.Text = "Show HVW Master"
        Button1.UseVisualStyleBackColor = False
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.BackColor = Color.Red
        Label3.Font = New Font("Microsoft Sans Serif", 36F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label3.ForeColor = SystemColors.ButtonHighlight
        Label3.Location = New Point(152, 131)
        Label3.Name = "Label3"
        Label3.Size = New Size(720, 55)
        Label3.TabIndex = 41
        Label3.Text = "Please Wait... Exporting Data..."
        ' 
        ' Button2
        ' 
        Button2.BackColor = Color.FromArgb(CByte(128), CByte(255), CByte(128))
        Button2.Font = New Font("Microsoft Sans Serif", 11.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Button2.Location = New Point(895, 30)
        Button2.Name = "Button2"
        Button2.Size = New Size(316, 53)
        Button2.TabIndex = 42
        Button2.Text = "Export Master to Excel"
        Button2.UseVisualStyleBackColor = False
        ' 
        ' Panel1
        ' 
        Panel1.Controls.Add(btnDelete)
        Panel1.Controls.Add(Label1)
        Panel1.Controls.Add(TBdate)
        Panel1.Controls.Add(Button2)
        Panel1.Controls.Add(Label3)
        Panel1.Controls.Add(Button1)
        Panel1.Controls.Add(dgvBOHVWU)
        Panel1.Dock = DockStyle.Fill
        Panel1.Location = New Point(0, 0)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(1264, 661)
        Panel1.TabIndex = 43
        ' 
        ' TBdate
        ' 
        TBdate.Font = New Font("Tahoma", 20.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        TBdate.Location = New Point(331, 43)
        TBdate.Name = "TBdate"
        TBdate.Size = New Size(230, 40)
        TBdate.TabIndex = 43
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(328, 27)
        Label1.Name = "Label1"
        Label1.Size = New Size(316, 13)
        Label1.TabIndex = 44
        Label1.Text = "Enter Memo date in DD-MM-YYYY Format and click delete button"
        ' 
        ' btnDelete
        ' 
        btnDelete.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(192))
        btnDelete.Font = New Font("Microsoft Sans Serif", 15.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        btnDelete.Location = New Point(567, 43)
        btnDelete.Name = "btnDelete"
        btnDelete.Size = New Size(230, 40)
        btnDelete.TabIndex = 45
        btnDelete.Text = "Delete HVW Data"
        btnDelete.UseVisualStyleBackColor = False
        ' 
        ' BOHVWM
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        AutoScroll = True
        ClientSize = New Size(1264, 661)
        Controls.Add(Panel1)
        Name = "BOHVWM"
        Text = "BO High Value withdrawal - Eport master data"
        CType(dgvBOHVWU, ComponentModel.ISupportInitialize).EndInit()
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        ResumeLayout(False)
    End Sub

    Friend WithEvents dgvBOHVWU As DataGridView
    Friend WithEvents Button1 As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents TBdate As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnDelete As Button
End Class
