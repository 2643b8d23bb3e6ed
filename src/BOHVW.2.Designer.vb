<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BOHVW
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.dgvImportedData = New System.Windows.Forms.DataGridView()
        Me.DgvTempAddress = New System.Windows.Forms.DataGridView()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.tempsave = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.LB1 = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.TBdate = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.dgvImportedData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DgvTempAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pProgressBar1
        '
        Me.pProgressBar1.Location = New System.Drawing.Point(66, 11)
        Me.pProgressBar1.Name = "pProgressBar1"
        Me.pProgressBar1.Size = New System.Drawing.Size(800, 30)
        Me.pProgressBar1.TabIndex = 2
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(66, 47)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(230, 80)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "1.Delete Old Address Data"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'dgvImportedData
        '
        Me.dgvImportedData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvImportedData.Location = New System.Drawing.Point(51, 285)
        Me.dgvImportedData.Name = "dgvImportedData"
        Me.dgvImportedData.Size = New System.Drawing.Size(956, 261)
        Me.dgvImportedData.TabIndex = 5
        '
        'DgvTempAddress
        '
        Me.DgvTempAddress.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvTempAddress.Location = New System.Drawing.Point(123, 301)
        Me.DgvTempAddress.Name = "DgvTempAddress"
        Me.DgvTempAddress.Size = New System.Drawing.Size(973, 245)
        Me.DgvTempAddress.TabIndex = 7
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(370, 47)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(230, 80)
        Me.Button5.TabIndex = 8
        Me.Button5.Text = "3.Select the Text file -Generated through HFTR"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'tempsave
        '
        Me.tempsave.BackColor = System.Drawing.Color.Red
        Me.tempsave.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tempsave.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tempsave.Location = New System.Drawing.Point(356, 552)
        Me.tempsave.Name = "tempsave"
        Me.tempsave.Size = New System.Drawing.Size(510, 70)
        Me.tempsave.TabIndex = 9
        Me.tempsave.Text = "Save Address Data"
        Me.tempsave.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.Location = New System.Drawing.Point(370, 133)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(230, 80)
        Me.Button6.TabIndex = 10
        Me.Button6.Text = "4.Generate HVW Data"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'LB1
        '
        Me.LB1.AutoSize = True
        Me.LB1.BackColor = System.Drawing.Color.Red
        Me.LB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB1.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.LB1.Location = New System.Drawing.Point(71, 226)
        Me.LB1.Name = "LB1"
        Me.LB1.Size = New System.Drawing.Size(529, 39)
        Me.LB1.TabIndex = 34
        Me.LB1.Text = "Please wait.... Processing Data"
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.Location = New System.Drawing.Point(66, 133)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(230, 80)
        Me.Button7.TabIndex = 37
        Me.Button7.Text = "2.Import Address from Last Balance CSV file"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(636, 48)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(230, 79)
        Me.Button1.TabIndex = 38
        Me.Button1.Text = "Update Verification Result"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(951, 170)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(230, 43)
        Me.Button3.TabIndex = 39
        Me.Button3.Text = "Help"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(636, 133)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(230, 80)
        Me.Button4.TabIndex = 40
        Me.Button4.Text = "Show HVW Master Data"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.TBdate)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.Button4)
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.Button7)
        Me.Panel1.Controls.Add(Me.LB1)
        Me.Panel1.Controls.Add(Me.Button6)
        Me.Panel1.Controls.Add(Me.tempsave)
        Me.Panel1.Controls.Add(Me.Button5)
        Me.Panel1.Controls.Add(Me.DgvTempAddress)
        Me.Panel1.Controls.Add(Me.dgvImportedData)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.pProgressBar1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1264, 711)
        Me.Panel1.TabIndex = 41
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.Location = New System.Drawing.Point(951, 79)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(230, 48)
        Me.btnDelete.TabIndex = 41
        Me.btnDelete.Text = "Delete HVW Data"
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'TBdate
        '
        Me.TBdate.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBdate.Location = New System.Drawing.Point(951, 33)
        Me.TBdate.Name = "TBdate"
        Me.TBdate.Size = New System.Drawing.Size(230, 40)
        Me.TBdate.TabIndex = 42
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(894, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(316, 13)
        Me.Label1.TabIndex = 43
        Me.Label1.Text = "Enter Memo date in DD-MM-YYYY Format and click delete button"
        '
        'BOHVW
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1264, 711)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "BOHVW"
        Me.Text = "BO High Value Withdrawal Memo Generation"
        CType(Me.dgvImportedData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DgvTempAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
