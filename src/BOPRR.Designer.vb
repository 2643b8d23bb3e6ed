Partial Class BOPRR
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.TBdate1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TB26Max = New System.Windows.Forms.TextBox()
        Me.btn26 = New System.Windows.Forms.Button()
        Me.TB26 = New System.Windows.Forms.TextBox()
        Me.Dgvc26 = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.CBremarks1 = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TBRBno1 = New System.Windows.Forms.TextBox()
        Me.Dgv26 = New System.Windows.Forms.DataGridView()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TBRno1 = New System.Windows.Forms.TextBox()
        Me.CBOffice1 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TB28Max = New System.Windows.Forms.TextBox()
        Me.TB28 = New System.Windows.Forms.TextBox()
        Me.Dgvc28 = New System.Windows.Forms.DataGridView()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btn28 = New System.Windows.Forms.Button()
        Me.CBremarks2 = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TBRBno2 = New System.Windows.Forms.TextBox()
        Me.Dgv28 = New System.Windows.Forms.DataGridView()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TBRno2 = New System.Windows.Forms.TextBox()
        Me.CBOffice2 = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TBdate2 = New System.Windows.Forms.TextBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TB87Max = New System.Windows.Forms.TextBox()
        Me.TB87 = New System.Windows.Forms.TextBox()
        Me.Dgvc87 = New System.Windows.Forms.DataGridView()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.btn87 = New System.Windows.Forms.Button()
        Me.CBremarks3 = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TBRBno3 = New System.Windows.Forms.TextBox()
        Me.Dgv87 = New System.Windows.Forms.DataGridView()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TBRno3 = New System.Windows.Forms.TextBox()
        Me.CBOffice3 = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TBdate3 = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.CBPRType = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btncancelled = New System.Windows.Forms.Button()
        Me.CBremarks4 = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TBRBno4 = New System.Windows.Forms.TextBox()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TBRno4 = New System.Windows.Forms.TextBox()
        Me.CBOffice4 = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.lblstatusreport = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.TBTo = New System.Windows.Forms.TextBox()
        Me.TBFrom = New System.Windows.Forms.TextBox()
        Me.CBOffice11 = New System.Windows.Forms.ComboBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        CType(Me.Dgvc26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dgv26, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Dgvc28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dgv28, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.Dgvc87, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dgv87, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'TBdate1
        '
        Me.TBdate1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBdate1.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBdate1.Location = New System.Drawing.Point(316, 60)
        Me.TBdate1.Name = "TBdate1"
        Me.TBdate1.Size = New System.Drawing.Size(257, 33)
        Me.TBdate1.TabIndex = 0
        Me.TBdate1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(117, 164)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(0, 24)
        Me.Label3.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(116, 110)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(178, 25)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Name of the BO"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox2.Controls.Add(Me.Label41)
        Me.GroupBox2.Controls.Add(Me.Button10)
        Me.GroupBox2.Controls.Add(Me.Label34)
        Me.GroupBox2.Controls.Add(Me.Button8)
        Me.GroupBox2.Controls.Add(Me.Label35)
        Me.GroupBox2.Controls.Add(Me.Label32)
        Me.GroupBox2.Controls.Add(Me.TB26Max)
        Me.GroupBox2.Controls.Add(Me.btn26)
        Me.GroupBox2.Controls.Add(Me.TB26)
        Me.GroupBox2.Controls.Add(Me.Dgvc26)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Button4)
        Me.GroupBox2.Controls.Add(Me.CBremarks1)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.TBRBno1)
        Me.GroupBox2.Controls.Add(Me.Dgv26)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.TBRno1)
        Me.GroupBox2.Controls.Add(Me.CBOffice1)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.TBdate1)
        Me.GroupBox2.Location = New System.Drawing.Point(-4, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1181, 645)
        Me.GroupBox2.TabIndex = 23
        Me.GroupBox2.TabStop = False
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.Lime
        Me.Button10.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button10.ForeColor = System.Drawing.Color.Black
        Me.Button10.Location = New System.Drawing.Point(325, 432)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(203, 78)
        Me.Button10.TabIndex = 63
        Me.Button10.Text = "Show Help"
        Me.Button10.UseVisualStyleBackColor = False
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(12, 576)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(907, 50)
        Me.Label34.TabIndex = 62
        Me.Label34.Text = "Enter 1 or 2 or 3 to select the office. (e.g., press 2 to select the 2nd office in" & _
    " the list)." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click enter button 2 times after entering receipt no to save the data." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.Red
        Me.Button8.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.ForeColor = System.Drawing.Color.White
        Me.Button8.Location = New System.Drawing.Point(590, 0)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(470, 41)
        Me.Button8.TabIndex = 61
        Me.Button8.Text = "Delete last receipt entry from Table"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(672, 326)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(323, 25)
        Me.Label35.TabIndex = 60
        Me.Label35.Text = "Details of Cancelled Receipts"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(767, 506)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(128, 50)
        Me.Label32.TabIndex = 59
        Me.Label32.Text = "SB26 Max" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Receipt No"
        '
        'TB26Max
        '
        Me.TB26Max.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB26Max.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB26Max.Location = New System.Drawing.Point(915, 506)
        Me.TB26Max.Name = "TB26Max"
        Me.TB26Max.Size = New System.Drawing.Size(130, 33)
        Me.TB26Max.TabIndex = 58
        Me.TB26Max.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn26
        '
        Me.btn26.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn26.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn26.ForeColor = System.Drawing.Color.White
        Me.btn26.Location = New System.Drawing.Point(316, 326)
        Me.btn26.Name = "btn26"
        Me.btn26.Size = New System.Drawing.Size(257, 57)
        Me.btn26.TabIndex = 3
        Me.btn26.Text = "Save"
        Me.btn26.UseVisualStyleBackColor = False
        '
        'TB26
        '
        Me.TB26.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TB26.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB26.Location = New System.Drawing.Point(1348, 606)
        Me.TB26.Name = "TB26"
        Me.TB26.Size = New System.Drawing.Size(10, 33)
        Me.TB26.TabIndex = 55
        Me.TB26.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Dgvc26
        '
        Me.Dgvc26.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgvc26.Location = New System.Drawing.Point(590, 354)
        Me.Dgvc26.Name = "Dgvc26"
        Me.Dgvc26.Size = New System.Drawing.Size(470, 133)
        Me.Dgvc26.TabIndex = 40
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(692, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(272, 25)
        Me.Label1.TabIndex = 39
        Me.Label1.Text = "Details of Receipts Used"
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.Blue
        Me.Button4.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.White
        Me.Button4.Location = New System.Drawing.Point(59, 0)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(524, 46)
        Me.Button4.TabIndex = 38
        Me.Button4.Text = "SB 26 Receipt Data Entry"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'CBremarks1
        '
        Me.CBremarks1.FormattingEnabled = True
        Me.CBremarks1.Location = New System.Drawing.Point(316, 281)
        Me.CBremarks1.Name = "CBremarks1"
        Me.CBremarks1.Size = New System.Drawing.Size(257, 29)
        Me.CBremarks1.TabIndex = 34
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(176, 281)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(104, 25)
        Me.Label14.TabIndex = 33
        Me.Label14.Text = "Remarks"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(106, 231)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(188, 25)
        Me.Label11.TabIndex = 32
        Me.Label11.Text = "Receipt Book No"
        '
        'TBRBno1
        '
        Me.TBRBno1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBRBno1.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRBno1.Location = New System.Drawing.Point(316, 227)
        Me.TBRBno1.Name = "TBRBno1"
        Me.TBRBno1.Size = New System.Drawing.Size(257, 33)
        Me.TBRBno1.TabIndex = 31
        Me.TBRBno1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Dgv26
        '
        Me.Dgv26.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv26.Location = New System.Drawing.Point(590, 77)
        Me.Dgv26.Name = "Dgv26"
        Me.Dgv26.Size = New System.Drawing.Size(470, 246)
        Me.Dgv26.TabIndex = 26
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(166, 168)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(128, 25)
        Me.Label8.TabIndex = 30
        Me.Label8.Text = "Receipt No"
        '
        'TBRno1
        '
        Me.TBRno1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBRno1.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRno1.Location = New System.Drawing.Point(316, 164)
        Me.TBRno1.Name = "TBRno1"
        Me.TBRno1.Size = New System.Drawing.Size(257, 33)
        Me.TBRno1.TabIndex = 2
        Me.TBRno1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CBOffice1
        '
        Me.CBOffice1.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBOffice1.FormattingEnabled = True
        Me.CBOffice1.Location = New System.Drawing.Point(316, 110)
        Me.CBOffice1.Name = "CBOffice1"
        Me.CBOffice1.Size = New System.Drawing.Size(257, 38)
        Me.CBOffice1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(75, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(219, 25)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "Date of Transaction"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.TabControl1.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.ItemSize = New System.Drawing.Size(260, 40)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1184, 611)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 44)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1176, 563)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "SB26 Data Entry"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(106, 548)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(0, 21)
        Me.Label10.TabIndex = 28
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.GroupBox1)
        Me.TabPage5.Location = New System.Drawing.Point(4, 44)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(1176, 563)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "SB28 Data Entry"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.Button12)
        Me.GroupBox1.Controls.Add(Me.Label36)
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Controls.Add(Me.TB28Max)
        Me.GroupBox1.Controls.Add(Me.TB28)
        Me.GroupBox1.Controls.Add(Me.Dgvc28)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.btn28)
        Me.GroupBox1.Controls.Add(Me.CBremarks2)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.TBRBno2)
        Me.GroupBox1.Controls.Add(Me.Dgv28)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.TBRno2)
        Me.GroupBox1.Controls.Add(Me.CBOffice2)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.TBdate2)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1176, 563)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.Red
        Me.Button12.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button12.ForeColor = System.Drawing.Color.White
        Me.Button12.Location = New System.Drawing.Point(595, 0)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(397, 45)
        Me.Button12.TabIndex = 63
        Me.Button12.Text = "Delete last receipt entry from Table"
        Me.Button12.UseVisualStyleBackColor = False
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(657, 321)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(323, 25)
        Me.Label36.TabIndex = 61
        Me.Label36.Text = "Details of Cancelled Receipts"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(657, 503)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(128, 50)
        Me.Label31.TabIndex = 59
        Me.Label31.Text = "SB28 Max" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Receipt No"
        '
        'TB28Max
        '
        Me.TB28Max.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB28Max.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB28Max.Location = New System.Drawing.Point(791, 503)
        Me.TB28Max.Name = "TB28Max"
        Me.TB28Max.Size = New System.Drawing.Size(130, 33)
        Me.TB28Max.TabIndex = 58
        Me.TB28Max.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB28
        '
        Me.TB28.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TB28.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TB28.Location = New System.Drawing.Point(0, 619)
        Me.TB28.Name = "TB28"
        Me.TB28.Size = New System.Drawing.Size(20, 33)
        Me.TB28.TabIndex = 55
        Me.TB28.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Dgvc28
        '
        Me.Dgvc28.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgvc28.Location = New System.Drawing.Point(595, 360)
        Me.Dgvc28.Name = "Dgvc28"
        Me.Dgvc28.Size = New System.Drawing.Size(397, 133)
        Me.Dgvc28.TabIndex = 40
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(643, 45)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(272, 25)
        Me.Label5.TabIndex = 39
        Me.Label5.Text = "Details of Receipts Used"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Blue
        Me.Button1.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(93, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(480, 46)
        Me.Button1.TabIndex = 38
        Me.Button1.Text = "SB 28 Receipt Data Entry"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'btn28
        '
        Me.btn28.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn28.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn28.ForeColor = System.Drawing.Color.White
        Me.btn28.Location = New System.Drawing.Point(316, 336)
        Me.btn28.Name = "btn28"
        Me.btn28.Size = New System.Drawing.Size(257, 57)
        Me.btn28.TabIndex = 3
        Me.btn28.Text = "Save"
        Me.btn28.UseVisualStyleBackColor = False
        '
        'CBremarks2
        '
        Me.CBremarks2.FormattingEnabled = True
        Me.CBremarks2.Location = New System.Drawing.Point(316, 281)
        Me.CBremarks2.Name = "CBremarks2"
        Me.CBremarks2.Size = New System.Drawing.Size(257, 38)
        Me.CBremarks2.TabIndex = 34
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(176, 281)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 25)
        Me.Label6.TabIndex = 33
        Me.Label6.Text = "Remarks"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(106, 231)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(188, 25)
        Me.Label7.TabIndex = 32
        Me.Label7.Text = "Receipt Book No"
        '
        'TBRBno2
        '
        Me.TBRBno2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBRBno2.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRBno2.Location = New System.Drawing.Point(316, 227)
        Me.TBRBno2.Name = "TBRBno2"
        Me.TBRBno2.Size = New System.Drawing.Size(257, 33)
        Me.TBRBno2.TabIndex = 31
        Me.TBRBno2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Dgv28
        '
        Me.Dgv28.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv28.Location = New System.Drawing.Point(595, 73)
        Me.Dgv28.Name = "Dgv28"
        Me.Dgv28.Size = New System.Drawing.Size(397, 246)
        Me.Dgv28.TabIndex = 26
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(166, 168)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(128, 25)
        Me.Label9.TabIndex = 30
        Me.Label9.Text = "Receipt No"
        '
        'TBRno2
        '
        Me.TBRno2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBRno2.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRno2.Location = New System.Drawing.Point(316, 164)
        Me.TBRno2.Name = "TBRno2"
        Me.TBRno2.Size = New System.Drawing.Size(257, 33)
        Me.TBRno2.TabIndex = 2
        Me.TBRno2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CBOffice2
        '
        Me.CBOffice2.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBOffice2.FormattingEnabled = True
        Me.CBOffice2.Location = New System.Drawing.Point(316, 110)
        Me.CBOffice2.Name = "CBOffice2"
        Me.CBOffice2.Size = New System.Drawing.Size(257, 38)
        Me.CBOffice2.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(75, 60)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(219, 25)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "Date of Transaction"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(117, 164)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(0, 24)
        Me.Label13.TabIndex = 4
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(116, 110)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(178, 25)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = "Name of the BO"
        '
        'TBdate2
        '
        Me.TBdate2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBdate2.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBdate2.Location = New System.Drawing.Point(316, 60)
        Me.TBdate2.Name = "TBdate2"
        Me.TBdate2.Size = New System.Drawing.Size(257, 33)
        Me.TBdate2.TabIndex = 0
        Me.TBdate2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 44)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(1176, 563)
        Me.TabPage3.TabIndex = 6
        Me.TabPage3.Text = "MS87 Data Entry"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox3.Controls.Add(Me.Button9)
        Me.GroupBox3.Controls.Add(Me.Label40)
        Me.GroupBox3.Controls.Add(Me.Label27)
        Me.GroupBox3.Controls.Add(Me.TB87Max)
        Me.GroupBox3.Controls.Add(Me.TB87)
        Me.GroupBox3.Controls.Add(Me.Dgvc87)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.Button3)
        Me.GroupBox3.Controls.Add(Me.btn87)
        Me.GroupBox3.Controls.Add(Me.CBremarks3)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.TBRBno3)
        Me.GroupBox3.Controls.Add(Me.Dgv87)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.TBRno3)
        Me.GroupBox3.Controls.Add(Me.CBOffice3)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.TBdate3)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1177, 645)
        Me.GroupBox3.TabIndex = 25
        Me.GroupBox3.TabStop = False
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.Red
        Me.Button9.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button9.ForeColor = System.Drawing.Color.White
        Me.Button9.Location = New System.Drawing.Point(603, 8)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(396, 37)
        Me.Button9.TabIndex = 64
        Me.Button9.Text = "Delete last receipt entry from Table"
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(635, 276)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(323, 25)
        Me.Label40.TabIndex = 61
        Me.Label40.Text = "Details of Cancelled Receipts"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(621, 444)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(128, 50)
        Me.Label27.TabIndex = 57
        Me.Label27.Text = "MS87 Max" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Receipt No"
        '
        'TB87Max
        '
        Me.TB87Max.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TB87Max.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB87Max.Location = New System.Drawing.Point(767, 461)
        Me.TB87Max.Name = "TB87Max"
        Me.TB87Max.Size = New System.Drawing.Size(130, 33)
        Me.TB87Max.TabIndex = 56
        Me.TB87Max.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB87
        '
        Me.TB87.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TB87.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB87.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TB87.Location = New System.Drawing.Point(22, 592)
        Me.TB87.Name = "TB87"
        Me.TB87.Size = New System.Drawing.Size(14, 33)
        Me.TB87.TabIndex = 55
        Me.TB87.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Dgvc87
        '
        Me.Dgvc87.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgvc87.Location = New System.Drawing.Point(603, 304)
        Me.Dgvc87.Name = "Dgvc87"
        Me.Dgvc87.Size = New System.Drawing.Size(396, 133)
        Me.Dgvc87.TabIndex = 40
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(664, 49)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(272, 25)
        Me.Label16.TabIndex = 39
        Me.Label16.Text = "Details of Receipts Used"
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.Blue
        Me.Button3.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.White
        Me.Button3.Location = New System.Drawing.Point(68, 8)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(505, 46)
        Me.Button3.TabIndex = 38
        Me.Button3.Text = "MS87 Receipt Data Entry"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'btn87
        '
        Me.btn87.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn87.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn87.ForeColor = System.Drawing.Color.White
        Me.btn87.Location = New System.Drawing.Point(316, 336)
        Me.btn87.Name = "btn87"
        Me.btn87.Size = New System.Drawing.Size(257, 57)
        Me.btn87.TabIndex = 3
        Me.btn87.Text = "Save"
        Me.btn87.UseVisualStyleBackColor = False
        '
        'CBremarks3
        '
        Me.CBremarks3.FormattingEnabled = True
        Me.CBremarks3.Location = New System.Drawing.Point(316, 281)
        Me.CBremarks3.Name = "CBremarks3"
        Me.CBremarks3.Size = New System.Drawing.Size(257, 38)
        Me.CBremarks3.TabIndex = 34
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(176, 281)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(104, 25)
        Me.Label17.TabIndex = 33
        Me.Label17.Text = "Remarks"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(106, 231)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(188, 25)
        Me.Label18.TabIndex = 32
        Me.Label18.Text = "Receipt Book No"
        '
        'TBRBno3
        '
        Me.TBRBno3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBRBno3.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRBno3.Location = New System.Drawing.Point(316, 227)
        Me.TBRBno3.Name = "TBRBno3"
        Me.TBRBno3.Size = New System.Drawing.Size(257, 33)
        Me.TBRBno3.TabIndex = 31
        Me.TBRBno3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Dgv87
        '
        Me.Dgv87.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv87.Location = New System.Drawing.Point(603, 77)
        Me.Dgv87.Name = "Dgv87"
        Me.Dgv87.Size = New System.Drawing.Size(396, 196)
        Me.Dgv87.TabIndex = 26
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(166, 168)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(128, 25)
        Me.Label19.TabIndex = 30
        Me.Label19.Text = "Receipt No"
        '
        'TBRno3
        '
        Me.TBRno3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBRno3.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRno3.Location = New System.Drawing.Point(316, 164)
        Me.TBRno3.Name = "TBRno3"
        Me.TBRno3.Size = New System.Drawing.Size(257, 33)
        Me.TBRno3.TabIndex = 2
        Me.TBRno3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CBOffice3
        '
        Me.CBOffice3.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBOffice3.FormattingEnabled = True
        Me.CBOffice3.Location = New System.Drawing.Point(316, 110)
        Me.CBOffice3.Name = "CBOffice3"
        Me.CBOffice3.Size = New System.Drawing.Size(257, 38)
        Me.CBOffice3.TabIndex = 1
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(75, 60)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(219, 25)
        Me.Label20.TabIndex = 27
        Me.Label20.Text = "Date of Transaction"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(117, 164)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(0, 24)
        Me.Label21.TabIndex = 4
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(116, 110)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(178, 25)
        Me.Label22.TabIndex = 3
        Me.Label22.Text = "Name of the BO"
        '
        'TBdate3
        '
        Me.TBdate3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBdate3.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBdate3.Location = New System.Drawing.Point(316, 60)
        Me.TBdate3.Name = "TBdate3"
        Me.TBdate3.Size = New System.Drawing.Size(257, 33)
        Me.TBdate3.TabIndex = 0
        Me.TBdate3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Location = New System.Drawing.Point(4, 44)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(1176, 563)
        Me.TabPage2.TabIndex = 5
        Me.TabPage2.Text = "Receipts Cancellation"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox4.Controls.Add(Me.Button13)
        Me.GroupBox4.Controls.Add(Me.CBPRType)
        Me.GroupBox4.Controls.Add(Me.Label30)
        Me.GroupBox4.Controls.Add(Me.Label23)
        Me.GroupBox4.Controls.Add(Me.Button2)
        Me.GroupBox4.Controls.Add(Me.btncancelled)
        Me.GroupBox4.Controls.Add(Me.CBremarks4)
        Me.GroupBox4.Controls.Add(Me.Label24)
        Me.GroupBox4.Controls.Add(Me.Label25)
        Me.GroupBox4.Controls.Add(Me.TBRBno4)
        Me.GroupBox4.Controls.Add(Me.DataGridView2)
        Me.GroupBox4.Controls.Add(Me.Label26)
        Me.GroupBox4.Controls.Add(Me.TBRno4)
        Me.GroupBox4.Controls.Add(Me.CBOffice4)
        Me.GroupBox4.Controls.Add(Me.Label28)
        Me.GroupBox4.Controls.Add(Me.Label29)
        Me.GroupBox4.Location = New System.Drawing.Point(-2, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(1367, 645)
        Me.GroupBox4.TabIndex = 25
        Me.GroupBox4.TabStop = False
        '
        'Button13
        '
        Me.Button13.BackColor = System.Drawing.Color.Red
        Me.Button13.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button13.ForeColor = System.Drawing.Color.White
        Me.Button13.Location = New System.Drawing.Point(1152, 264)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(160, 129)
        Me.Button13.TabIndex = 65
        Me.Button13.Text = "Delete last receipt entry from Table"
        Me.Button13.UseVisualStyleBackColor = False
        '
        'CBPRType
        '
        Me.CBPRType.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBPRType.FormattingEnabled = True
        Me.CBPRType.Location = New System.Drawing.Point(316, 53)
        Me.CBPRType.Name = "CBPRType"
        Me.CBPRType.Size = New System.Drawing.Size(257, 38)
        Me.CBPRType.TabIndex = 0
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(59, 60)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(235, 25)
        Me.Label30.TabIndex = 56
        Me.Label30.Text = "Select PR Book Type"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(698, 32)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(323, 25)
        Me.Label23.TabIndex = 39
        Me.Label23.Text = "Details of Receipts Cancelled"
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Blue
        Me.Button2.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.Location = New System.Drawing.Point(203, 1)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(421, 46)
        Me.Button2.TabIndex = 38
        Me.Button2.Text = "Cancelled receipts - Data Entry"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'btncancelled
        '
        Me.btncancelled.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btncancelled.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btncancelled.ForeColor = System.Drawing.Color.White
        Me.btncancelled.Location = New System.Drawing.Point(316, 336)
        Me.btncancelled.Name = "btncancelled"
        Me.btncancelled.Size = New System.Drawing.Size(257, 57)
        Me.btncancelled.TabIndex = 4
        Me.btncancelled.Text = "Save"
        Me.btncancelled.UseVisualStyleBackColor = False
        '
        'CBremarks4
        '
        Me.CBremarks4.FormattingEnabled = True
        Me.CBremarks4.Location = New System.Drawing.Point(316, 281)
        Me.CBremarks4.Name = "CBremarks4"
        Me.CBremarks4.Size = New System.Drawing.Size(257, 38)
        Me.CBremarks4.TabIndex = 34
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(176, 281)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(104, 25)
        Me.Label24.TabIndex = 33
        Me.Label24.Text = "Remarks"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(106, 231)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(188, 25)
        Me.Label25.TabIndex = 32
        Me.Label25.Text = "Receipt Book No"
        '
        'TBRBno4
        '
        Me.TBRBno4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBRBno4.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRBno4.Location = New System.Drawing.Point(316, 227)
        Me.TBRBno4.Name = "TBRBno4"
        Me.TBRBno4.Size = New System.Drawing.Size(257, 33)
        Me.TBRBno4.TabIndex = 3
        Me.TBRBno4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DataGridView2
        '
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Location = New System.Drawing.Point(603, 60)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Size = New System.Drawing.Size(543, 387)
        Me.DataGridView2.TabIndex = 26
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(54, 172)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(240, 25)
        Me.Label26.TabIndex = 30
        Me.Label26.Text = "Cancelled Receipt No"
        '
        'TBRno4
        '
        Me.TBRno4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBRno4.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBRno4.Location = New System.Drawing.Point(316, 164)
        Me.TBRno4.Name = "TBRno4"
        Me.TBRno4.Size = New System.Drawing.Size(257, 33)
        Me.TBRno4.TabIndex = 2
        Me.TBRno4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CBOffice4
        '
        Me.CBOffice4.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBOffice4.FormattingEnabled = True
        Me.CBOffice4.Location = New System.Drawing.Point(316, 110)
        Me.CBOffice4.Name = "CBOffice4"
        Me.CBOffice4.Size = New System.Drawing.Size(257, 38)
        Me.CBOffice4.TabIndex = 1
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(117, 164)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(0, 24)
        Me.Label28.TabIndex = 4
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(116, 110)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(178, 25)
        Me.Label29.TabIndex = 3
        Me.Label29.Text = "Name of the BO"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox5)
        Me.TabPage4.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage4.Location = New System.Drawing.Point(4, 44)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(1176, 563)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Reports"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox5.Controls.Add(Me.lblstatusreport)
        Me.GroupBox5.Controls.Add(Me.Label37)
        Me.GroupBox5.Controls.Add(Me.Label33)
        Me.GroupBox5.Controls.Add(Me.Button6)
        Me.GroupBox5.Controls.Add(Me.Button7)
        Me.GroupBox5.Controls.Add(Me.TBTo)
        Me.GroupBox5.Controls.Add(Me.TBFrom)
        Me.GroupBox5.Controls.Add(Me.CBOffice11)
        Me.GroupBox5.Controls.Add(Me.Label38)
        Me.GroupBox5.Controls.Add(Me.Label39)
        Me.GroupBox5.Font = New System.Drawing.Font("Segoe UI", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(1367, 645)
        Me.GroupBox5.TabIndex = 26
        Me.GroupBox5.TabStop = False
        '
        'lblstatusreport
        '
        Me.lblstatusreport.AutoSize = True
        Me.lblstatusreport.BackColor = System.Drawing.Color.Lime
        Me.lblstatusreport.Location = New System.Drawing.Point(258, 287)
        Me.lblstatusreport.Name = "lblstatusreport"
        Me.lblstatusreport.Size = New System.Drawing.Size(362, 45)
        Me.lblstatusreport.TabIndex = 42
        Me.lblstatusreport.Text = "Please wait Generating"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(32, 164)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(278, 25)
        Me.Label37.TabIndex = 41
        Me.Label37.Text = "To Date in DD-MM-YYYY"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(19, 111)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(304, 25)
        Me.Label33.TabIndex = 40
        Me.Label33.Text = "From Date in DD-MM-YYYY"
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.Blue
        Me.Button6.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.ForeColor = System.Drawing.Color.White
        Me.Button6.Location = New System.Drawing.Point(243, 6)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(421, 46)
        Me.Button6.TabIndex = 38
        Me.Button6.Text = "Generate - BO PR Index Register"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button7.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.ForeColor = System.Drawing.Color.White
        Me.Button7.Location = New System.Drawing.Point(340, 227)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(257, 57)
        Me.Button7.TabIndex = 3
        Me.Button7.Text = "Generate Report"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'TBTo
        '
        Me.TBTo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBTo.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBTo.Location = New System.Drawing.Point(340, 164)
        Me.TBTo.Name = "TBTo"
        Me.TBTo.Size = New System.Drawing.Size(257, 33)
        Me.TBTo.TabIndex = 2
        Me.TBTo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TBFrom
        '
        Me.TBFrom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TBFrom.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBFrom.Location = New System.Drawing.Point(340, 111)
        Me.TBFrom.Name = "TBFrom"
        Me.TBFrom.Size = New System.Drawing.Size(257, 33)
        Me.TBFrom.TabIndex = 1
        Me.TBFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CBOffice11
        '
        Me.CBOffice11.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBOffice11.FormattingEnabled = True
        Me.CBOffice11.Location = New System.Drawing.Point(340, 60)
        Me.CBOffice11.Name = "CBOffice11"
        Me.CBOffice11.Size = New System.Drawing.Size(257, 38)
        Me.CBOffice11.TabIndex = 0
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(117, 164)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(0, 24)
        Me.Label38.TabIndex = 4
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(132, 67)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(178, 25)
        Me.Label39.TabIndex = 3
        Me.Label39.Text = "Name of the BO"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button5)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1184, 50)
        Me.Panel1.TabIndex = 30
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.Red
        Me.Button5.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ForeColor = System.Drawing.Color.White
        Me.Button5.Location = New System.Drawing.Point(0, 0)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(1362, 52)
        Me.Button5.TabIndex = 1
        Me.Button5.Text = "BO PR CONTINUITY  MONITORING SYSTEM"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.TabControl1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 50)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1184, 611)
        Me.Panel2.TabIndex = 31
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(14, 541)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(507, 16)
        Me.Label41.TabIndex = 64
        Me.Label41.Text = "After entering receipt number press enter button 2 times to save the data." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'BOPRR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1184, 661)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "BOPRR"
        Me.Text = "BO PR Monitoring System"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.Dgvc26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dgv26, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Dgvc28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dgv28, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.Dgvc87, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dgv87, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
