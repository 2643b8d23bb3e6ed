Partial Class PBCover
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CBOffice1 = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TBacc = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TBsch = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.lblsb5 = New System.Windows.Forms.Label()
        Me.BtnPrint = New System.Windows.Forms.Button()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CBOffice2 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TBacc1 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TBsch1 = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ComboBox11 = New System.Windows.Forms.ComboBox()
        Me.lblsb5A = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CBPrinter = New System.Windows.Forms.ComboBox()
        Me.BtnSavePrinter = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TBDate = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.pblable = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.BO1 = New System.Windows.Forms.Button()
        Me.BO2 = New System.Windows.Forms.Button()
        Me.BO3 = New System.Windows.Forms.Button()
        Me.BO4 = New System.Windows.Forms.Button()
        Me.BO5 = New System.Windows.Forms.Button()
        Me.BO6 = New System.Windows.Forms.Button()
        Me.BO7 = New System.Windows.Forms.Button()
        Me.BO8 = New System.Windows.Forms.Button()
        Me.BO9 = New System.Windows.Forms.Button()
        Me.BO10 = New System.Windows.Forms.Button()
        Me.BO11 = New System.Windows.Forms.Button()
        Me.BO12 = New System.Windows.Forms.Button()
        Me.BO13 = New System.Windows.Forms.Button()
        Me.BO14 = New System.Windows.Forms.Button()
        Me.BO15 = New System.Windows.Forms.Button()
        Me.BO16 = New System.Windows.Forms.Button()
        Me.BO17 = New System.Windows.Forms.Button()
        Me.BO18 = New System.Windows.Forms.Button()
        Me.BO19 = New System.Windows.Forms.Button()
        Me.BO20 = New System.Windows.Forms.Button()
        Me.DgvSB5 = New System.Windows.Forms.DataGridView()
        Me.BtnSave50Rows = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.B1 = New System.Windows.Forms.TextBox()
        Me.B2 = New System.Windows.Forms.TextBox()
        Me.B3 = New System.Windows.Forms.TextBox()
        Me.B4 = New System.Windows.Forms.TextBox()
        Me.B5 = New System.Windows.Forms.TextBox()
        Me.B6 = New System.Windows.Forms.TextBox()
        Me.B7 = New System.Windows.Forms.TextBox()
        Me.B8 = New System.Windows.Forms.TextBox()
        Me.B9 = New System.Windows.Forms.TextBox()
        Me.B10 = New System.Windows.Forms.TextBox()
        Me.B11 = New System.Windows.Forms.TextBox()
        Me.B12 = New System.Windows.Forms.TextBox()
        Me.B13 = New System.Windows.Forms.TextBox()
        Me.B14 = New System.Windows.Forms.TextBox()
        Me.B15 = New System.Windows.Forms.TextBox()
        Me.B16 = New System.Windows.Forms.TextBox()
        Me.B17 = New System.Windows.Forms.TextBox()
        Me.B18 = New System.Windows.Forms.TextBox()
        Me.B19 = New System.Windows.Forms.TextBox()
        Me.B20 = New System.Windows.Forms.TextBox()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DgvSB5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button12)
        Me.GroupBox2.Controls.Add(Me.BtnPrint)
        Me.GroupBox2.Controls.Add(Me.lblsb5)
        Me.GroupBox2.Controls.Add(Me.ComboBox1)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.TBsch)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.TBacc)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.CBOffice1)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(420, 262)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "SB5 Passbook Cover"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Office Name"
        '
        'CBOffice1
        '
        Me.CBOffice1.FormattingEnabled = True
        Me.CBOffice1.Location = New System.Drawing.Point(170, 28)
        Me.CBOffice1.Name = "CBOffice1"
        Me.CBOffice1.Size = New System.Drawing.Size(240, 26)
        Me.CBOffice1.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(10, 66)
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Account Number"
        '
        'TBacc
        '
        Me.TBacc.Location = New System.Drawing.Point(170, 62)
        Me.TBacc.Name = "TBacc"
        Me.TBacc.Size = New System.Drawing.Size(240, 24)
        Me.TBacc.TabIndex = 3
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(10, 100)
        Me.Label17.Name = "Label17"
        Me.Label17.TabIndex = 4
        Me.Label17.Text = "Scheme"
        '
        'TBsch
        '
        Me.TBsch.FormattingEnabled = True
        Me.TBsch.Location = New System.Drawing.Point(170, 96)
        Me.TBsch.Name = "TBsch"
        Me.TBsch.Size = New System.Drawing.Size(240, 26)
        Me.TBsch.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 134)
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "PB Type New or FPB"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(170, 130)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(240, 26)
        Me.ComboBox1.TabIndex = 7
        '
        'lblsb5
        '
        Me.lblsb5.AutoSize = True
        Me.lblsb5.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsb5.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblsb5.Location = New System.Drawing.Point(10, 170)
        Me.lblsb5.Name = "lblsb5"
        Me.lblsb5.TabIndex = 8
        Me.lblsb5.Text = "SB5 stock is-0(0/25) (0/50)"
        '
        'BtnPrint
        '
        Me.BtnPrint.Location = New System.Drawing.Point(10, 204)
        Me.BtnPrint.Name = "BtnPrint"
        Me.BtnPrint.Size = New System.Drawing.Size(190, 44)
        Me.BtnPrint.TabIndex = 9
        Me.BtnPrint.Text = "Print SB5 Cover"
        Me.BtnPrint.UseVisualStyleBackColor = True
        '
        'PrintDocument1
        '
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(210, 204)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(200, 44)
        Me.Button12.TabIndex = 10
        Me.Button12.Text = "SB5 PB Size Settings"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.lblsb5A)
        Me.GroupBox1.Controls.Add(Me.ComboBox11)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.TBsch1)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.TBacc1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.CBOffice2)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Location = New System.Drawing.Point(436, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(420, 262)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "SB5A Passbook Cover"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Office Name"
        '
        'CBOffice2
        '
        Me.CBOffice2.FormattingEnabled = True
        Me.CBOffice2.Location = New System.Drawing.Point(170, 28)
        Me.CBOffice2.Name = "CBOffice2"
        Me.CBOffice2.Size = New System.Drawing.Size(240, 26)
        Me.CBOffice2.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Account Number"
        '
        'TBacc1
        '
        Me.TBacc1.Location = New System.Drawing.Point(170, 62)
        Me.TBacc1.Name = "TBacc1"
        Me.TBacc1.Size = New System.Drawing.Size(240, 24)
        Me.TBacc1.TabIndex = 3
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(10, 100)
        Me.Label14.Name = "Label14"
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Scheme"
        '
        'TBsch1
        '
        Me.TBsch1.FormattingEnabled = True
        Me.TBsch1.Location = New System.Drawing.Point(170, 96)
        Me.TBsch1.Name = "TBsch1"
        Me.TBsch1.Size = New System.Drawing.Size(240, 26)
        Me.TBsch1.TabIndex = 5
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(10, 134)
        Me.Label13.Name = "Label13"
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "PB Type New or FPB"
        '
        'ComboBox11
        '
        Me.ComboBox11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox11.FormattingEnabled = True
        Me.ComboBox11.Location = New System.Drawing.Point(170, 130)
        Me.ComboBox11.Name = "ComboBox11"
        Me.ComboBox11.Size = New System.Drawing.Size(240, 26)
        Me.ComboBox11.TabIndex = 7
        '
        'lblsb5A
        '
        Me.lblsb5A.AutoSize = True
        Me.lblsb5A.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsb5A.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblsb5A.Location = New System.Drawing.Point(10, 170)
        Me.lblsb5A.Name = "lblsb5A"
        Me.lblsb5A.TabIndex = 8
        Me.lblsb5A.Text = "SB5A stock is-0(0/25) (0/50)"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(10, 204)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(190, 44)
        Me.Button2.TabIndex = 9
        Me.Button2.Text = "Print SB5A Cover"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'PrintDocument2
        '
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(210, 204)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(200, 44)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "SB5A PB Size Settings"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(864, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Select Printer"
        '
        'CBPrinter
        '
        Me.CBPrinter.FormattingEnabled = True
        Me.CBPrinter.Location = New System.Drawing.Point(864, 32)
        Me.CBPrinter.Name = "CBPrinter"
        Me.CBPrinter.Size = New System.Drawing.Size(330, 26)
        Me.CBPrinter.TabIndex = 3
        '
        'BtnSavePrinter
        '
        Me.BtnSavePrinter.Location = New System.Drawing.Point(1202, 30)
        Me.BtnSavePrinter.Name = "BtnSavePrinter"
        Me.BtnSavePrinter.Size = New System.Drawing.Size(134, 30)
        Me.BtnSavePrinter.TabIndex = 4
        Me.BtnSavePrinter.Text = "Save Printer"
        Me.BtnSavePrinter.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(864, 70)
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "Date of Issue of PB"
        '
        'TBDate
        '
        Me.TBDate.Location = New System.Drawing.Point(864, 92)
        Me.TBDate.Name = "TBDate"
        Me.TBDate.Size = New System.Drawing.Size(130, 24)
        Me.TBDate.TabIndex = 6
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(1004, 94)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.TabIndex = 7
        Me.CheckBox1.Text = "Update PB Stock"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(1202, 88)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(134, 30)
        Me.Button6.TabIndex = 8
        Me.Button6.Text = "PB Stock"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.ProgressBar1)
        Me.GroupBox4.Controls.Add(Me.Button7)
        Me.GroupBox4.Controls.Add(Me.TextBox1)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Location = New System.Drawing.Point(864, 126)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(472, 140)
        Me.GroupBox4.TabIndex = 9
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Import BO New Account Data"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(10, 28)
        Me.Label16.Name = "Label16"
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "LOT Folder"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(100, 25)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(362, 24)
        Me.TextBox1.TabIndex = 1
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(10, 58)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(452, 36)
        Me.Button7.TabIndex = 2
        Me.Button7.Text = "Import New Accounts from LOT Folder"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(10, 102)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(452, 24)
        Me.ProgressBar1.TabIndex = 3
        '
        'pblable
        '
        Me.pblable.AutoSize = True
        Me.pblable.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pblable.ForeColor = System.Drawing.Color.DarkGreen
        Me.pblable.Location = New System.Drawing.Point(8, 272)
        Me.pblable.Name = "pblable"
        Me.pblable.TabIndex = 10
        Me.pblable.Text = "Passbook Stock updated"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.BO20)
        Me.Panel1.Controls.Add(Me.BO19)
        Me.Panel1.Controls.Add(Me.BO18)
        Me.Panel1.Controls.Add(Me.BO17)
        Me.Panel1.Controls.Add(Me.BO16)
        Me.Panel1.Controls.Add(Me.BO15)
        Me.Panel1.Controls.Add(Me.BO14)
        Me.Panel1.Controls.Add(Me.BO13)
        Me.Panel1.Controls.Add(Me.BO12)
        Me.Panel1.Controls.Add(Me.BO11)
        Me.Panel1.Controls.Add(Me.BO10)
        Me.Panel1.Controls.Add(Me.BO9)
        Me.Panel1.Controls.Add(Me.BO8)
        Me.Panel1.Controls.Add(Me.BO7)
        Me.Panel1.Controls.Add(Me.BO6)
        Me.Panel1.Controls.Add(Me.BO5)
        Me.Panel1.Controls.Add(Me.BO4)
        Me.Panel1.Controls.Add(Me.BO3)
        Me.Panel1.Controls.Add(Me.BO2)
        Me.Panel1.Controls.Add(Me.BO1)
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Location = New System.Drawing.Point(8, 298)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1328, 110)
        Me.Panel1.TabIndex = 11
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(4, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "BO new account codes - click an office to copy its code"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(1222, 2)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(100, 28)
        Me.Button3.TabIndex = 1
        Me.Button3.Text = "Config"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'BO1
        '
        Me.BO1.Location = New System.Drawing.Point(4, 34)
        Me.BO1.Name = "BO1"
        Me.BO1.Size = New System.Drawing.Size(128, 34)
        Me.BO1.TabIndex = 2
        Me.BO1.Text = "BO1"
        Me.BO1.UseVisualStyleBackColor = True
        '
        'BO2
        '
        Me.BO2.Location = New System.Drawing.Point(136, 34)
        Me.BO2.Name = "BO2"
        Me.BO2.Size = New System.Drawing.Size(128, 34)
        Me.BO2.TabIndex = 3
        Me.BO2.Text = "BO2"
        Me.BO2.UseVisualStyleBackColor = True
        '
        'BO3
        '
        Me.BO3.Location = New System.Drawing.Point(268, 34)
        Me.BO3.Name = "BO3"
        Me.BO3.Size = New System.Drawing.Size(128, 34)
        Me.BO3.TabIndex = 4
        Me.BO3.Text = "BO3"
        Me.BO3.UseVisualStyleBackColor = True
        '
        'BO4
        '
        Me.BO4.Location = New System.Drawing.Point(400, 34)
        Me.BO4.Name = "BO4"
        Me.BO4.Size = New System.Drawing.Size(128, 34)
        Me.BO4.TabIndex = 5
        Me.BO4.Text = "BO4"
        Me.BO4.UseVisualStyleBackColor = True
        '
        'BO5
        '
        Me.BO5.Location = New System.Drawing.Point(532, 34)
        Me.BO5.Name = "BO5"
        Me.BO5.Size = New System.Drawing.Size(128, 34)
        Me.BO5.TabIndex = 6
        Me.BO5.Text = "BO5"
        Me.BO5.UseVisualStyleBackColor = True
        '
        'BO6
        '
        Me.BO6.Location = New System.Drawing.Point(664, 34)
        Me.BO6.Name = "BO6"
        Me.BO6.Size = New System.Drawing.Size(128, 34)
        Me.BO6.TabIndex = 7
        Me.BO6.Text = "BO6"
        Me.BO6.UseVisualStyleBackColor = True
        '
        'BO7
        '
        Me.BO7.Location = New System.Drawing.Point(796, 34)
        Me.BO7.Name = "BO7"
        Me.BO7.Size = New System.Drawing.Size(128, 34)
        Me.BO7.TabIndex = 8
        Me.BO7.Text = "BO7"
        Me.BO7.UseVisualStyleBackColor = True
        '
        'BO8
        '
        Me.BO8.Location = New System.Drawing.Point(928, 34)
        Me.BO8.Name = "BO8"
        Me.BO8.Size = New System.Drawing.Size(128, 34)
        Me.BO8.TabIndex = 9
        Me.BO8.Text = "BO8"
        Me.BO8.UseVisualStyleBackColor = True
        '
        'BO9
        '
        Me.BO9.Location = New System.Drawing.Point(1060, 34)
        Me.BO9.Name = "BO9"
        Me.BO9.Size = New System.Drawing.Size(128, 34)
        Me.BO9.TabIndex = 10
        Me.BO9.Text = "BO9"
        Me.BO9.UseVisualStyleBackColor = True
        '
        'BO10
        '
        Me.BO10.Location = New System.Drawing.Point(1192, 34)
        Me.BO10.Name = "BO10"
        Me.BO10.Size = New System.Drawing.Size(128, 34)
        Me.BO10.TabIndex = 11
        Me.BO10.Text = "BO10"
        Me.BO10.UseVisualStyleBackColor = True
        '
        'BO11
        '
        Me.BO11.Location = New System.Drawing.Point(4, 72)
        Me.BO11.Name = "BO11"
        Me.BO11.Size = New System.Drawing.Size(128, 34)
        Me.BO11.TabIndex = 12
        Me.BO11.Text = "BO11"
        Me.BO11.UseVisualStyleBackColor = True
        '
        'BO12
        '
        Me.BO12.Location = New System.Drawing.Point(136, 72)
        Me.BO12.Name = "BO12"
        Me.BO12.Size = New System.Drawing.Size(128, 34)
        Me.BO12.TabIndex = 13
        Me.BO12.Text = "BO12"
        Me.BO12.UseVisualStyleBackColor = True
        '
        'BO13
        '
        Me.BO13.Location = New System.Drawing.Point(268, 72)
        Me.BO13.Name = "BO13"
        Me.BO13.Size = New System.Drawing.Size(128, 34)
        Me.BO13.TabIndex = 14
        Me.BO13.Text = "BO13"
        Me.BO13.UseVisualStyleBackColor = True
        '
        'BO14
        '
        Me.BO14.Location = New System.Drawing.Point(400, 72)
        Me.BO14.Name = "BO14"
        Me.BO14.Size = New System.Drawing.Size(128, 34)
        Me.BO14.TabIndex = 15
        Me.BO14.Text = "BO14"
        Me.BO14.UseVisualStyleBackColor = True
        '
        'BO15
        '
        Me.BO15.Location = New System.Drawing.Point(532, 72)
        Me.BO15.Name = "BO15"
        Me.BO15.Size = New System.Drawing.Size(128, 34)
        Me.BO15.TabIndex = 16
        Me.BO15.Text = "BO15"
        Me.BO15.UseVisualStyleBackColor = True
        '
        'BO16
        '
        Me.BO16.Location = New System.Drawing.Point(664, 72)
        Me.BO16.Name = "BO16"
        Me.BO16.Size = New System.Drawing.Size(128, 34)
        Me.BO16.TabIndex = 17
        Me.BO16.Text = "BO16"
        Me.BO16.UseVisualStyleBackColor = True
        '
        'BO17
        '
        Me.BO17.Location = New System.Drawing.Point(796, 72)
        Me.BO17.Name = "BO17"
        Me.BO17.Size = New System.Drawing.Size(128, 34)
        Me.BO17.TabIndex = 18
        Me.BO17.Text = "BO17"
        Me.BO17.UseVisualStyleBackColor = True
        '
        'BO18
        '
        Me.BO18.Location = New System.Drawing.Point(928, 72)
        Me.BO18.Name = "BO18"
        Me.BO18.Size = New System.Drawing.Size(128, 34)
        Me.BO18.TabIndex = 19
        Me.BO18.Text = "BO18"
        Me.BO18.UseVisualStyleBackColor = True
        '
        'BO19
        '
        Me.BO19.Location = New System.Drawing.Point(1060, 72)
        Me.BO19.Name = "BO19"
        Me.BO19.Size = New System.Drawing.Size(128, 34)
        Me.BO19.TabIndex = 20
        Me.BO19.Text = "BO19"
        Me.BO19.UseVisualStyleBackColor = True
        '
        'BO20
        '
        Me.BO20.Location = New System.Drawing.Point(1192, 72)
        Me.BO20.Name = "BO20"
        Me.BO20.Size = New System.Drawing.Size(128, 34)
        Me.BO20.TabIndex = 21
        Me.BO20.Text = "BO20"
        Me.BO20.UseVisualStyleBackColor = True
        '
        'DgvSB5
        '
        Me.DgvSB5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DgvSB5.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvSB5.Location = New System.Drawing.Point(8, 414)
        Me.DgvSB5.Name = "DgvSB5"
        Me.DgvSB5.Size = New System.Drawing.Size(1146, 268)
        Me.DgvSB5.TabIndex = 12
        '
        'BtnSave50Rows
        '
        Me.BtnSave50Rows.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSave50Rows.Location = New System.Drawing.Point(1162, 414)
        Me.BtnSave50Rows.Name = "BtnSave50Rows"
        Me.BtnSave50Rows.Size = New System.Drawing.Size(174, 40)
        Me.BtnSave50Rows.TabIndex = 13
        Me.BtnSave50Rows.Text = "Save Grid"
        Me.BtnSave50Rows.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button4.Location = New System.Drawing.Point(1162, 460)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(174, 40)
        Me.Button4.TabIndex = 14
        Me.Button4.Text = "Clear All Data"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button5.Location = New System.Drawing.Point(1162, 506)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(174, 40)
        Me.Button5.TabIndex = 15
        Me.Button5.Text = "Export to Excel"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.B20)
        Me.GroupBox3.Controls.Add(Me.B19)
        Me.GroupBox3.Controls.Add(Me.B18)
        Me.GroupBox3.Controls.Add(Me.B17)
        Me.GroupBox3.Controls.Add(Me.B16)
        Me.GroupBox3.Controls.Add(Me.B15)
        Me.GroupBox3.Controls.Add(Me.B14)
        Me.GroupBox3.Controls.Add(Me.B13)
        Me.GroupBox3.Controls.Add(Me.B12)
        Me.GroupBox3.Controls.Add(Me.B11)
        Me.GroupBox3.Controls.Add(Me.B10)
        Me.GroupBox3.Controls.Add(Me.B9)
        Me.GroupBox3.Controls.Add(Me.B8)
        Me.GroupBox3.Controls.Add(Me.B7)
        Me.GroupBox3.Controls.Add(Me.B6)
        Me.GroupBox3.Controls.Add(Me.B5)
        Me.GroupBox3.Controls.Add(Me.B4)
        Me.GroupBox3.Controls.Add(Me.B3)
        Me.GroupBox3.Controls.Add(Me.B2)
        Me.GroupBox3.Controls.Add(Me.B1)
        Me.GroupBox3.Location = New System.Drawing.Point(1162, 552)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(174, 130)
        Me.GroupBox3.TabIndex = 16
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "BO Codes"
        '
        'B1
        '
        Me.B1.Location = New System.Drawing.Point(6, 20)
        Me.B1.Name = "B1"
        Me.B1.Size = New System.Drawing.Size(38, 22)
        Me.B1.TabIndex = 0
        '
        'B2
        '
        Me.B2.Location = New System.Drawing.Point(47, 20)
        Me.B2.Name = "B2"
        Me.B2.Size = New System.Drawing.Size(38, 22)
        Me.B2.TabIndex = 1
        '
        'B3
        '
        Me.B3.Location = New System.Drawing.Point(88, 20)
        Me.B3.Name = "B3"
        Me.B3.Size = New System.Drawing.Size(38, 22)
        Me.B3.TabIndex = 2
        '
        'B4
        '
        Me.B4.Location = New System.Drawing.Point(129, 20)
        Me.B4.Name = "B4"
        Me.B4.Size = New System.Drawing.Size(38, 22)
        Me.B4.TabIndex = 3
        '
        'B5
        '
        Me.B5.Location = New System.Drawing.Point(6, 41)
        Me.B5.Name = "B5"
        Me.B5.Size = New System.Drawing.Size(38, 22)
        Me.B5.TabIndex = 4
        '
        'B6
        '
        Me.B6.Location = New System.Drawing.Point(47, 41)
        Me.B6.Name = "B6"
        Me.B6.Size = New System.Drawing.Size(38, 22)
        Me.B6.TabIndex = 5
        '
        'B7
        '
        Me.B7.Location = New System.Drawing.Point(88, 41)
        Me.B7.Name = "B7"
        Me.B7.Size = New System.Drawing.Size(38, 22)
        Me.B7.TabIndex = 6
        '
        'B8
        '
        Me.B8.Location = New System.Drawing.Point(129, 41)
        Me.B8.Name = "B8"
        Me.B8.Size = New System.Drawing.Size(38, 22)
        Me.B8.TabIndex = 7
        '
        'B9
        '
        Me.B9.Location = New System.Drawing.Point(6, 62)
        Me.B9.Name = "B9"
        Me.B9.Size = New System.Drawing.Size(38, 22)
        Me.B9.TabIndex = 8
        '
        'B10
        '
        Me.B10.Location = New System.Drawing.Point(47, 62)
        Me.B10.Name = "B10"
        Me.B10.Size = New System.Drawing.Size(38, 22)
        Me.B10.TabIndex = 9
        '
        'B11
        '
        Me.B11.Location = New System.Drawing.Point(88, 62)
        Me.B11.Name = "B11"
        Me.B11.Size = New System.Drawing.Size(38, 22)
        Me.B11.TabIndex = 10
        '
        'B12
        '
        Me.B12.Location = New System.Drawing.Point(129, 62)
        Me.B12.Name = "B12"
        Me.B12.Size = New System.Drawing.Size(38, 22)
        Me.B12.TabIndex = 11
        '
        'B13
        '
        Me.B13.Location = New System.Drawing.Point(6, 83)
        Me.B13.Name = "B13"
        Me.B13.Size = New System.Drawing.Size(38, 22)
        Me.B13.TabIndex = 12
        '
        'B14
        '
        Me.B14.Location = New System.Drawing.Point(47, 83)
        Me.B14.Name = "B14"
        Me.B14.Size = New System.Drawing.Size(38, 22)
        Me.B14.TabIndex = 13
        '
        'B15
        '
        Me.B15.Location = New System.Drawing.Point(88, 83)
        Me.B15.Name = "B15"
        Me.B15.Size = New System.Drawing.Size(38, 22)
        Me.B15.TabIndex = 14
        '
        'B16
        '
        Me.B16.Location = New System.Drawing.Point(129, 83)
        Me.B16.Name = "B16"
        Me.B16.Size = New System.Drawing.Size(38, 22)
        Me.B16.TabIndex = 15
        '
        'B17
        '
        Me.B17.Location = New System.Drawing.Point(6, 104)
        Me.B17.Name = "B17"
        Me.B17.Size = New System.Drawing.Size(38, 22)
        Me.B17.TabIndex = 16
        '
        'B18
        '
        Me.B18.Location = New System.Drawing.Point(47, 104)
        Me.B18.Name = "B18"
        Me.B18.Size = New System.Drawing.Size(38, 22)
        Me.B18.TabIndex = 17
        '
        'B19
        '
        Me.B19.Location = New System.Drawing.Point(88, 104)
        Me.B19.Name = "B19"
        Me.B19.Size = New System.Drawing.Size(38, 22)
        Me.B19.TabIndex = 18
        '
        'B20
        '
        Me.B20.Location = New System.Drawing.Point(129, 104)
        Me.B20.Name = "B20"
        Me.B20.Size = New System.Drawing.Size(38, 22)
        Me.B20.TabIndex = 19
        '
        'PBCover
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1344, 690)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.BtnSave50Rows)
        Me.Controls.Add(Me.DgvSB5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pblable)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.TBDate)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.BtnSavePrinter)
        Me.Controls.Add(Me.CBPrinter)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "PBCover"
        Me.Text = "Passbook Cover Page Print"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.DgvSB5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
