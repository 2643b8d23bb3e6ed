<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TempInt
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TempInt))
        Me.DgvInt = New System.Windows.Forms.DataGridView()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtWorkingFY = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LB1 = New System.Windows.Forms.Label()
        Me.LB2 = New System.Windows.Forms.Label()
        Me.LB3 = New System.Windows.Forms.Label()
        Me.LB4 = New System.Windows.Forms.Label()
        CType(Me.DgvInt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DgvInt
        '
        Me.DgvInt.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvInt.Location = New System.Drawing.Point(120, 105)
        Me.DgvInt.Name = "DgvInt"
        Me.DgvInt.Size = New System.Drawing.Size(529, 358)
        Me.DgvInt.TabIndex = 1
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(324, 12)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(143, 52)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "Update Invalid account"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(486, 13)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(196, 59)
        Me.Button3.TabIndex = 3
        Me.Button3.Text = "Transfer Data to Master"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Red
        Me.lblStatus.Location = New System.Drawing.Point(228, 67)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(88, 24)
        Me.lblStatus.TabIndex = 4
        Me.lblStatus.Text = "lblStatus"
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(105, 12)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(184, 52)
        Me.Button4.TabIndex = 5
        Me.Button4.Text = "Import Data from CSV"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(678, 105)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(493, 358)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = resources.GetString("Button1.Text")
        Me.Button1.UseVisualStyleBackColor = False
        '
        'txtWorkingFY
        '
        Me.txtWorkingFY.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtWorkingFY.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWorkingFY.Location = New System.Drawing.Point(699, 29)
        Me.txtWorkingFY.Multiline = True
        Me.txtWorkingFY.Name = "txtWorkingFY"
        Me.txtWorkingFY.Size = New System.Drawing.Size(257, 43)
        Me.txtWorkingFY.TabIndex = 9
        Me.txtWorkingFY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(749, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 24)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Financial Year "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LB4)
        Me.Panel1.Controls.Add(Me.LB3)
        Me.Panel1.Controls.Add(Me.LB2)
        Me.Panel1.Controls.Add(Me.LB1)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtWorkingFY)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.Button4)
        Me.Panel1.Controls.Add(Me.lblStatus)
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.DgvInt)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1264, 561)
        Me.Panel1.TabIndex = 17
        '
        'LB1
        '
        Me.LB1.AutoSize = True
        Me.LB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB1.ForeColor = System.Drawing.Color.Red
        Me.LB1.Location = New System.Drawing.Point(39, 477)
        Me.LB1.Name = "LB1"
        Me.LB1.Size = New System.Drawing.Size(243, 24)
        Me.LB1.TabIndex = 17
        Me.LB1.Text = "Total Accounts imported:"
        Me.LB1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LB2
        '
        Me.LB2.AutoSize = True
        Me.LB2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB2.ForeColor = System.Drawing.Color.Red
        Me.LB2.Location = New System.Drawing.Point(600, 477)
        Me.LB2.Name = "LB2"
        Me.LB2.Size = New System.Drawing.Size(221, 24)
        Me.LB2.TabIndex = 18
        Me.LB2.Text = "Total Invalid Accounts:"
        Me.LB2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LB3
        '
        Me.LB3.AutoSize = True
        Me.LB3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB3.ForeColor = System.Drawing.Color.Blue
        Me.LB3.Location = New System.Drawing.Point(39, 511)
        Me.LB3.Name = "LB3"
        Me.LB3.Size = New System.Drawing.Size(289, 24)
        Me.LB3.TabIndex = 19
        Me.LB3.Text = "No of Already Received Accs:"
        Me.LB3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LB4
        '
        Me.LB4.AutoSize = True
        Me.LB4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LB4.Location = New System.Drawing.Point(600, 511)
        Me.LB4.Name = "LB4"
        Me.LB4.Size = New System.Drawing.Size(208, 24)
        Me.LB4.TabIndex = 20
        Me.LB4.Text = "Total Valid Accounts:"
        Me.LB4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TempInt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1264, 561)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "TempInt"
        Me.Text = "Import AccountNo and Date of receipt"
        CType(Me.DgvInt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DgvInt As DataGridView
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents lblStatus As Label
    Friend WithEvents Button4 As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents txtWorkingFY As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents LB4 As Label
    Friend WithEvents LB3 As Label
    Friend WithEvents LB2 As Label
    Friend WithEvents LB1 As Label
End Class
