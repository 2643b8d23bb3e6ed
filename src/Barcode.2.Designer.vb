<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Barcode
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Barcode))
        Me.BtnPrint = New System.Windows.Forms.Button()
        Me.TbBarcode1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TbBarcode3 = New System.Windows.Forms.TextBox()
        Me.TbBarcode2 = New System.Windows.Forms.TextBox()
        Me.TbBarcode4 = New System.Windows.Forms.TextBox()
        Me.TbBarcode5 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BtnSavePrinter = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CBPrinter = New System.Windows.Forms.ComboBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnPrint
        '
        Me.BtnPrint.BackColor = System.Drawing.Color.Lime
        Me.BtnPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnPrint.Location = New System.Drawing.Point(606, 98)
        Me.BtnPrint.Name = "BtnPrint"
        Me.BtnPrint.Size = New System.Drawing.Size(270, 71)
        Me.BtnPrint.TabIndex = 0
        Me.BtnPrint.Text = "Print Barcode"
        Me.BtnPrint.UseVisualStyleBackColor = False
        '
        'TbBarcode1
        '
        Me.TbBarcode1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TbBarcode1.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbBarcode1.Location = New System.Drawing.Point(34, 98)
        Me.TbBarcode1.Name = "TbBarcode1"
        Me.TbBarcode1.Size = New System.Drawing.Size(533, 33)
        Me.TbBarcode1.TabIndex = 1
        Me.TbBarcode1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(30, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(606, 80)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'TbBarcode3
        '
        Me.TbBarcode3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TbBarcode3.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbBarcode3.Location = New System.Drawing.Point(34, 185)
        Me.TbBarcode3.Name = "TbBarcode3"
        Me.TbBarcode3.Size = New System.Drawing.Size(533, 33)
        Me.TbBarcode3.TabIndex = 41
        Me.TbBarcode3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TbBarcode2
        '
        Me.TbBarcode2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TbBarcode2.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbBarcode2.Location = New System.Drawing.Point(34, 137)
        Me.TbBarcode2.Name = "TbBarcode2"
        Me.TbBarcode2.Size = New System.Drawing.Size(533, 33)
        Me.TbBarcode2.TabIndex = 42
        Me.TbBarcode2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TbBarcode4
        '
        Me.TbBarcode4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TbBarcode4.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbBarcode4.Location = New System.Drawing.Point(34, 236)
        Me.TbBarcode4.Name = "TbBarcode4"
        Me.TbBarcode4.Size = New System.Drawing.Size(533, 33)
        Me.TbBarcode4.TabIndex = 43
        Me.TbBarcode4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TbBarcode5
        '
        Me.TbBarcode5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TbBarcode5.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TbBarcode5.Location = New System.Drawing.Point(34, 275)
        Me.TbBarcode5.Name = "TbBarcode5"
        Me.TbBarcode5.Size = New System.Drawing.Size(533, 33)
        Me.TbBarcode5.TabIndex = 44
        Me.TbBarcode5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(30, 342)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(986, 168)
        Me.Label10.TabIndex = 45
        Me.Label10.Text = resources.GetString("Label10.Text")
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.BtnSavePrinter)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.CBPrinter)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.TbBarcode5)
        Me.Panel1.Controls.Add(Me.TbBarcode4)
        Me.Panel1.Controls.Add(Me.TbBarcode2)
        Me.Panel1.Controls.Add(Me.TbBarcode3)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.TbBarcode1)
        Me.Panel1.Controls.Add(Me.BtnPrint)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1284, 661)
        Me.Panel1.TabIndex = 46
        '
        'BtnSavePrinter
        '
        Me.BtnSavePrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BtnSavePrinter.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSavePrinter.Location = New System.Drawing.Point(878, 24)
        Me.BtnSavePrinter.Name = "BtnSavePrinter"
        Me.BtnSavePrinter.Size = New System.Drawing.Size(208, 56)
        Me.BtnSavePrinter.TabIndex = 59
        Me.BtnSavePrinter.Text = "Save Printer"
        Me.BtnSavePrinter.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(699, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 58
        Me.Label2.Text = "Select Printer"
        '
        'CBPrinter
        '
        Me.CBPrinter.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBPrinter.FormattingEnabled = True
        Me.CBPrinter.Location = New System.Drawing.Point(652, 42)
        Me.CBPrinter.Name = "CBPrinter"
        Me.CBPrinter.Size = New System.Drawing.Size(208, 38)
        Me.CBPrinter.TabIndex = 57
        '
        'Barcode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1284, 661)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "Barcode"
        Me.Text = "Print Barcode"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
