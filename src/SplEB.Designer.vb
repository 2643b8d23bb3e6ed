Partial Class SplEB
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SplEB))
        Me.CBFY = New System.Windows.Forms.ComboBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.btnSaveFY = New System.Windows.Forms.Button()
        Me.txtWorkingFY = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TBdate = New System.Windows.Forms.TextBox()
        Me.TBaccno = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lb1stat = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnExportPending = New System.Windows.Forms.Button()
        Me.cbReportBO = New System.Windows.Forms.ComboBox()
        Me.cbReportFY = New System.Windows.Forms.ComboBox()
        Me.btnExportReceived = New System.Windows.Forms.Button()
        Me.lblStatus2 = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.btnImportTrans = New System.Windows.Forms.Button()
        Me.dgvEntries = New System.Windows.Forms.DataGridView()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lblLetter = New System.Windows.Forms.Label()
        Me.TBPincode = New System.Windows.Forms.TextBox()
        Me.TBOffice = New System.Windows.Forms.TextBox()
        Me.btnGenerateSplErrorBook = New System.Windows.Forms.Button()
        Me.TBdesignation = New System.Windows.Forms.TextBox()
        Me.btnGenerateLetters = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.lblPBReceived = New System.Windows.Forms.Label()
        Me.lblLiveAccounts = New System.Windows.Forms.Label()
        Me.lblExport = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.btnExportMaster = New System.Windows.Forms.Button()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.dgvErrors = New System.Windows.Forms.DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgvEntries, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.dgvErrors, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'CBFY
        '
        Me.CBFY.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBFY.FormattingEnabled = True
        Me.CBFY.Location = New System.Drawing.Point(50, 71)
        Me.CBFY.Name = "CBFY"
        Me.CBFY.Size = New System.Drawing.Size(237, 32)
        Me.CBFY.TabIndex = 1
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(19, 324)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(338, 20)
        Me.ProgressBar1.TabIndex = 5
        '
        'btnImport
        '
        Me.btnImport.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImport.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImport.Location = New System.Drawing.Point(33, 350)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnImport.Size = New System.Drawing.Size(289, 48)
        Me.btnImport.TabIndex = 6
        Me.btnImport.Text = "Select Last Balance CSV Files"
        Me.btnImport.UseVisualStyleBackColor = False
        '
        'btnSaveFY
        '
        Me.btnSaveFY.BackColor = System.Drawing.Color.Blue
        Me.btnSaveFY.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveFY.ForeColor = System.Drawing.Color.White
        Me.btnSaveFY.Location = New System.Drawing.Point(50, 268)
        Me.btnSaveFY.Name = "btnSaveFY"
        Me.btnSaveFY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSaveFY.Size = New System.Drawing.Size(237, 50)
        Me.btnSaveFY.TabIndex = 7
        Me.btnSaveFY.Text = "Save Previous Financial  Year"
        Me.btnSaveFY.UseVisualStyleBackColor = False
        '
        'txtWorkingFY
        '
        Me.txtWorkingFY.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtWorkingFY.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWorkingFY.Location = New System.Drawing.Point(43, 111)
        Me.txtWorkingFY.Multiline = True
        Me.txtWorkingFY.Name = "txtWorkingFY"
        Me.txtWorkingFY.Size = New System.Drawing.Size(257, 43)
        Me.txtWorkingFY.TabIndex = 8
        Me.txtWorkingFY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(393, 24)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(192, 48)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "ClearMaster"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button2.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(119, 21)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(250, 54)
        Me.Button2.TabIndex = 12
        Me.Button2.Text = "Show Master Data"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(50, 17)
        Me.Button4.Name = "Button4"
        Me.Button4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button4.Size = New System.Drawing.Size(237, 48)
        Me.Button4.TabIndex = 14
        Me.Button4.Text = "Initialise Previous  Financial Year"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(53, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(238, 48)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Financial Year Selected " & vbCrLf & "for Data Entry"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox1.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(26, 158)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(289, 43)
        Me.TextBox1.TabIndex = 16
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(16, 106)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(323, 52)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Enter the first SB or SSA new acc number opened on or after March 11 of current year"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(39, 241)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(221, 24)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Enter Account number"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(63, 166)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(185, 20)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Enter Date of Receipt"
        '
        'TBdate
        '
        Me.TBdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBdate.Location = New System.Drawing.Point(43, 189)
        Me.TBdate.Multiline = True
        Me.TBdate.Name = "TBdate"
        Me.TBdate.Size = New System.Drawing.Size(267, 49)
        Me.TBdate.TabIndex = 0
        Me.TBdate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TBaccno
        '
        Me.TBaccno.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBaccno.Location = New System.Drawing.Point(17, 268)
        Me.TBaccno.Multiline = True
        Me.TBaccno.Name = "TBaccno"
        Me.TBaccno.Size = New System.Drawing.Size(321, 48)
        Me.TBaccno.TabIndex = 1
        Me.TBaccno.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(968, 58)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(204, 20)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "List of Passbooks Received"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.lb1stat)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.btnImport)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.btnSaveFY)
        Me.GroupBox1.Controls.Add(Me.CBFY)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.ProgressBar1)
        Me.GroupBox1.Location = New System.Drawing.Point(101, 72)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(363, 508)
        Me.GroupBox1.TabIndex = 22
        Me.GroupBox1.TabStop = False
        '
        'lb1stat
        '
        Me.lb1stat.AutoSize = True
        Me.lb1stat.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb1stat.ForeColor = System.Drawing.Color.Blue
        Me.lb1stat.Location = New System.Drawing.Point(22, 282)
        Me.lb1stat.Name = "lb1stat"
        Me.lb1stat.Size = New System.Drawing.Size(14, 21)
        Me.lb1stat.TabIndex = 28
        Me.lb1stat.Text = "."
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Red
        Me.Label8.Location = New System.Drawing.Point(16, 414)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(323, 80)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = resources.GetString("Label8.Text")
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Red
        Me.Label11.Location = New System.Drawing.Point(6, 204)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(323, 52)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "If today is 20.04.2026, then current year is 2026. The first SB or SSA account opened after 11.03.2026 is to be entered."
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.TBaccno)
        Me.GroupBox2.Controls.Add(Me.TBdate)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtWorkingFY)
        Me.GroupBox2.Location = New System.Drawing.Point(470, 81)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(375, 413)
        Me.GroupBox2.TabIndex = 23
        Me.GroupBox2.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Font = New System.Drawing.Font("Palatino Linotype", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(67, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(211, 41)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "DATA ENTRY"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox3.Controls.Add(Me.Button6)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.btnExportPending)
        Me.GroupBox3.Controls.Add(Me.cbReportBO)
        Me.GroupBox3.Controls.Add(Me.cbReportFY)
        Me.GroupBox3.Location = New System.Drawing.Point(66, 68)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(368, 324)
        Me.GroupBox3.TabIndex = 24
        Me.GroupBox3.TabStop = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.Location = New System.Drawing.Point(27, 197)
        Me.Button6.Name = "Button6"
        Me.Button6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button6.Size = New System.Drawing.Size(305, 60)
        Me.Button6.TabIndex = 28
        Me.Button6.Text = "Generate letter to IP"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(111, 76)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(92, 18)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "Select Office"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(92, 17)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(145, 18)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "Select Financial Year"
        '
        'btnExportPending
        '
        Me.btnExportPending.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnExportPending.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExportPending.Location = New System.Drawing.Point(27, 131)
        Me.btnExportPending.Name = "btnExportPending"
        Me.btnExportPending.Size = New System.Drawing.Size(311, 60)
        Me.btnExportPending.TabIndex = 3
        Me.btnExportPending.Text = "Generate the List of PBs not received for interest posting"
        Me.btnExportPending.UseVisualStyleBackColor = False
        '
        'cbReportBO
        '
        Me.cbReportBO.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbReportBO.FormattingEnabled = True
        Me.cbReportBO.Location = New System.Drawing.Point(68, 97)
        Me.cbReportBO.Name = "cbReportBO"
        Me.cbReportBO.Size = New System.Drawing.Size(189, 28)
        Me.cbReportBO.TabIndex = 1
        '
        'cbReportFY
        '
        Me.cbReportFY.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbReportFY.FormattingEnabled = True
        Me.cbReportFY.Location = New System.Drawing.Point(68, 38)
        Me.cbReportFY.Name = "cbReportFY"
        Me.cbReportFY.Size = New System.Drawing.Size(189, 28)
        Me.cbReportFY.TabIndex = 0
        '
        'btnExportReceived
        '
        Me.btnExportReceived.Location = New System.Drawing.Point(-4, 595)
        Me.btnExportReceived.Name = "btnExportReceived"
        Me.btnExportReceived.Size = New System.Drawing.Size(10, 60)
        Me.btnExportReceived.TabIndex = 2
        Me.btnExportReceived.Text = "Generate list of PBs Received-If Required"
        Me.btnExportReceived.UseVisualStyleBackColor = True
        '
        'lblStatus2
        '
        Me.lblStatus2.AutoSize = True
        Me.lblStatus2.BackColor = System.Drawing.Color.Red
        Me.lblStatus2.Font = New System.Drawing.Font("Microsoft Sans Serif", 72.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus2.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblStatus2.Location = New System.Drawing.Point(3, 412)
        Me.lblStatus2.Name = "lblStatus2"
        Me.lblStatus2.Size = New System.Drawing.Size(678, 108)
        Me.lblStatus2.TabIndex = 29
        Me.lblStatus2.Text = "Please Wait...."
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.BackColor = System.Drawing.Color.Yellow
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(440, 337)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(0, 55)
        Me.lblStatus.TabIndex = 8
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.Aqua
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(27, 75)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(322, 60)
        Me.Button3.TabIndex = 30
        Me.Button3.Text = "Generate List- Transaction made - But not received for interest Posting"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'btnImportTrans
        '
        Me.btnImportTrans.BackColor = System.Drawing.Color.Yellow
        Me.btnImportTrans.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImportTrans.Location = New System.Drawing.Point(57, 9)
        Me.btnImportTrans.Name = "btnImportTrans"
        Me.btnImportTrans.Size = New System.Drawing.Size(257, 60)
        Me.btnImportTrans.TabIndex = 27
        Me.btnImportTrans.Text = "Import Transactions from Text File 1.SB  2.SSA"
        Me.btnImportTrans.UseVisualStyleBackColor = False
        '
        'dgvEntries
        '
        Me.dgvEntries.AllowUserToAddRows = False
        Me.dgvEntries.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvEntries.Location = New System.Drawing.Point(876, 81)
        Me.dgvEntries.Name = "dgvEntries"
        Me.dgvEntries.Size = New System.Drawing.Size(382, 413)
        Me.dgvEntries.TabIndex = 26
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.TabControl1.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.ItemSize = New System.Drawing.Size(260, 40)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1370, 699)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 29
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Controls.Add(Me.Button11)
        Me.TabPage1.Controls.Add(Me.Button10)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.Button7)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.dgvEntries)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 44)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1362, 651)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Import and  Data Entry"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(467, 548)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(502, 32)
        Me.Label14.TabIndex = 36
        Me.Label14.Text = "Click the above button to  Bulk import from CSV-Data should be in Sheet1 - Column A-Accno and Column B-Date of Receipt"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button11
        '
        Me.Button11.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button11.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button11.ForeColor = System.Drawing.Color.White
        Me.Button11.Location = New System.Drawing.Point(470, 500)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(375, 44)
        Me.Button11.TabIndex = 35
        Me.Button11.Text = "Bulk import of date of receipt"
        Me.Button11.UseVisualStyleBackColor = False
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button10.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button10.ForeColor = System.Drawing.Color.White
        Me.Button10.Location = New System.Drawing.Point(504, 6)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(322, 57)
        Me.Button10.TabIndex = 34
        Me.Button10.Text = "Show Help"
        Me.Button10.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(106, 548)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(0, 21)
        Me.Label10.TabIndex = 28
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button7.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.ForeColor = System.Drawing.Color.White
        Me.Button7.Location = New System.Drawing.Point(101, 6)
        Me.Button7.Name = "Button7"
        Me.Button7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button7.Size = New System.Drawing.Size(322, 69)
        Me.Button7.TabIndex = 27
        Me.Button7.Text = "Set Financial Year and Import Last Balance CSV Reports"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage2.Controls.Add(Me.Button8)
        Me.TabPage2.Controls.Add(Me.lblStatus2)
        Me.TabPage2.Controls.Add(Me.lblStatus)
        Me.TabPage2.Controls.Add(Me.btnExportReceived)
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage2.Location = New System.Drawing.Point(4, 44)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1362, 651)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Reports"
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button8.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.ForeColor = System.Drawing.Color.White
        Me.Button8.Location = New System.Drawing.Point(465, 116)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(322, 114)
        Me.Button8.TabIndex = 33
        Me.Button8.Text = "Show Help"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Yellow
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(836, 7)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(399, 52)
        Me.Label13.TabIndex = 31
        Me.Label13.Text = "Generate the List of PBs in which transaction was made and not received for interest posting. This task may be done whenever required."
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Yellow
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(39, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(730, 58)
        Me.Label12.TabIndex = 30
        Me.Label12.Text = resources.GetString("Label12.Text")
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox4.Controls.Add(Me.lblLetter)
        Me.GroupBox4.Controls.Add(Me.TBPincode)
        Me.GroupBox4.Controls.Add(Me.TBOffice)
        Me.GroupBox4.Controls.Add(Me.btnGenerateSplErrorBook)
        Me.GroupBox4.Controls.Add(Me.TBdesignation)
        Me.GroupBox4.Controls.Add(Me.btnGenerateLetters)
        Me.GroupBox4.Controls.Add(Me.Button3)
        Me.GroupBox4.Controls.Add(Me.btnImportTrans)
        Me.GroupBox4.Location = New System.Drawing.Point(839, 59)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(396, 342)
        Me.GroupBox4.TabIndex = 29
        Me.GroupBox4.TabStop = False
        '
        'lblLetter
        '
        Me.lblLetter.AutoSize = True
        Me.lblLetter.Location = New System.Drawing.Point(6, 143)
        Me.lblLetter.Name = "lblLetter"
        Me.lblLetter.Size = New System.Drawing.Size(0, 25)
        Me.lblLetter.TabIndex = 37
        '
        'TBPincode
        '
        Me.TBPincode.Location = New System.Drawing.Point(27, 418)
        Me.TBPincode.Name = "TBPincode"
        Me.TBPincode.Size = New System.Drawing.Size(222, 33)
        Me.TBPincode.TabIndex = 36
        '
        'TBOffice
        '
        Me.TBOffice.Location = New System.Drawing.Point(27, 379)
        Me.TBOffice.Name = "TBOffice"
        Me.TBOffice.Size = New System.Drawing.Size(222, 33)
        Me.TBOffice.TabIndex = 35
        '
        'btnGenerateSplErrorBook
        '
        Me.btnGenerateSplErrorBook.BackColor = System.Drawing.Color.Aqua
        Me.btnGenerateSplErrorBook.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerateSplErrorBook.Location = New System.Drawing.Point(27, 248)
        Me.btnGenerateSplErrorBook.Name = "btnGenerateSplErrorBook"
        Me.btnGenerateSplErrorBook.Size = New System.Drawing.Size(322, 60)
        Me.btnGenerateSplErrorBook.TabIndex = 32
        Me.btnGenerateSplErrorBook.Text = "Generate Special Error Book"
        Me.btnGenerateSplErrorBook.UseVisualStyleBackColor = False
        '
        'TBdesignation
        '
        Me.TBdesignation.Location = New System.Drawing.Point(27, 340)
        Me.TBdesignation.Name = "TBdesignation"
        Me.TBdesignation.Size = New System.Drawing.Size(222, 33)
        Me.TBdesignation.TabIndex = 34
        '
        'btnGenerateLetters
        '
        Me.btnGenerateLetters.BackColor = System.Drawing.Color.Aqua
        Me.btnGenerateLetters.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGenerateLetters.Location = New System.Drawing.Point(27, 182)
        Me.btnGenerateLetters.Name = "btnGenerateLetters"
        Me.btnGenerateLetters.Size = New System.Drawing.Size(322, 60)
        Me.btnGenerateLetters.TabIndex = 31
        Me.btnGenerateLetters.Text = "Generate letter to Depositors"
        Me.btnGenerateLetters.UseVisualStyleBackColor = False
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.lblPBReceived)
        Me.TabPage3.Controls.Add(Me.lblLiveAccounts)
        Me.TabPage3.Controls.Add(Me.lblExport)
        Me.TabPage3.Controls.Add(Me.DataGridView1)
        Me.TabPage3.Controls.Add(Me.btnExportMaster)
        Me.TabPage3.Controls.Add(Me.Button2)
        Me.TabPage3.Controls.Add(Me.Button1)
        Me.TabPage3.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage3.ForeColor = System.Drawing.Color.Maroon
        Me.TabPage3.Location = New System.Drawing.Point(4, 44)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(1362, 651)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Master Data"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'lblPBReceived
        '
        Me.lblPBReceived.AutoSize = True
        Me.lblPBReceived.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPBReceived.ForeColor = System.Drawing.Color.Blue
        Me.lblPBReceived.Location = New System.Drawing.Point(495, 98)
        Me.lblPBReceived.Name = "lblPBReceived"
        Me.lblPBReceived.Size = New System.Drawing.Size(14, 20)
        Me.lblPBReceived.TabIndex = 23
        Me.lblPBReceived.Text = "."
        '
        'lblLiveAccounts
        '
        Me.lblLiveAccounts.AutoSize = True
        Me.lblLiveAccounts.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLiveAccounts.ForeColor = System.Drawing.Color.Blue
        Me.lblLiveAccounts.Location = New System.Drawing.Point(70, 98)
        Me.lblLiveAccounts.Name = "lblLiveAccounts"
        Me.lblLiveAccounts.Size = New System.Drawing.Size(14, 20)
        Me.lblLiveAccounts.TabIndex = 22
        Me.lblLiveAccounts.Text = "."
        '
        'lblExport
        '
        Me.lblExport.AutoSize = True
        Me.lblExport.BackColor = System.Drawing.Color.White
        Me.lblExport.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExport.ForeColor = System.Drawing.Color.Maroon
        Me.lblExport.Location = New System.Drawing.Point(465, 148)
        Me.lblExport.Name = "lblExport"
        Me.lblExport.Size = New System.Drawing.Size(0, 25)
        Me.lblExport.TabIndex = 17
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(52, 176)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(1274, 408)
        Me.DataGridView1.TabIndex = 16
        '
        'btnExportMaster
        '
        Me.btnExportMaster.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnExportMaster.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExportMaster.Location = New System.Drawing.Point(671, 21)
        Me.btnExportMaster.Name = "btnExportMaster"
        Me.btnExportMaster.Size = New System.Drawing.Size(289, 54)
        Me.btnExportMaster.TabIndex = 15
        Me.btnExportMaster.Text = "Export to Excel"
        Me.btnExportMaster.UseVisualStyleBackColor = False
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Button9)
        Me.TabPage4.Controls.Add(Me.btnSave)
        Me.TabPage4.Controls.Add(Me.dgvErrors)
        Me.TabPage4.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage4.Location = New System.Drawing.Point(4, 44)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(1362, 651)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Update Spl Error Book"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button9.Location = New System.Drawing.Point(700, 3)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(289, 54)
        Me.Button9.TabIndex = 2
        Me.Button9.Text = "Export to Excel"
        Me.Button9.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSave.Location = New System.Drawing.Point(256, 6)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(425, 54)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "Save Data"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'dgvErrors
        '
        Me.dgvErrors.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvErrors.Location = New System.Drawing.Point(85, 66)
        Me.dgvErrors.Name = "dgvErrors"
        Me.dgvErrors.Size = New System.Drawing.Size(970, 527)
        Me.dgvErrors.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button5)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1370, 50)
        Me.Panel1.TabIndex = 30
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.Blue
        Me.Button5.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ForeColor = System.Drawing.Color.White
        Me.Button5.Location = New System.Drawing.Point(0, 0)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(1362, 52)
        Me.Button5.TabIndex = 1
        Me.Button5.Text = "BO INTEREST POSTING MONITORING SYSTEM"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.TabControl1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 50)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1370, 699)
        Me.Panel2.TabIndex = 31
        '
        'SplEB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1370, 749)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "SplEB"
        Me.Text = "Tool to Prepare the list of Passbooks not recceived for intrest posting and Special Error  Book"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.dgvEntries, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        CType(Me.dgvErrors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
